' Stand-in for DotNetNuke: DotNetNuke.Security (PortalSecurity.IsInRole) and
' DotNetNuke.Security.Roles (roles and user roles, in the Roles and UserRoles tables).
Imports System.Web
Imports DotNetNuke.Data
Imports DotNetNuke.Entities.Users

Namespace DotNetNuke.Security

    Public Class PortalSecurity

        Private Const ItemKey As String = "DotNetNuke.CurrentUserRoles"

        ''' <summary>
        ''' Whether the current user is in the role (by name, within portal 0). A SuperUser is in
        ''' every role. Memberships outside their effective/expiry dates do not count.
        ''' </summary>
        Public Shared Function IsInRole(role As String) As Boolean
            If String.IsNullOrEmpty(role) Then Return False
            Dim user As UserInfo = CurrentUser.GetUser()
            If user.IsSuperUser Then Return True
            Return CurrentRoles(user).Contains(role)
        End Function

        Private Shared Function CurrentRoles(user As UserInfo) As HashSet(Of String)
            Dim ctx As HttpContext = HttpContext.Current
            Dim roles As HashSet(Of String) = Nothing
            If ctx IsNot Nothing Then roles = TryCast(ctx.Items(ItemKey), HashSet(Of String))
            If roles Is Nothing Then
                roles = New HashSet(Of String)(DotNetNuke.Security.Roles.RoleController.RoleNamesOf(user.UserID), StringComparer.OrdinalIgnoreCase)
                If ctx IsNot Nothing Then ctx.Items(ItemKey) = roles
            End If
            Return roles
        End Function

    End Class

End Namespace

Namespace DotNetNuke.Security.Roles

    Public Enum RoleStatus
        Approved = 1
    End Enum

    Public Class RoleInfo
        Public Property RoleID As Integer = -1
        Public Property PortalID As Integer
        Public Property RoleName As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property RoleGroupID As Integer = -1
        Public Property IsPublic As Boolean
        Public Property AutoAssignment As Boolean
        Public Property Status As RoleStatus = RoleStatus.Approved
    End Class

    Public Class UserRoleInfo
        Public Property UserID As Integer
    End Class

    Public Class RoleController

        ''' <summary>The role of that name in the portal, or Nothing.</summary>
        Public Function GetRoleByName(portalId As Integer, roleName As String) As RoleInfo
            Dim dt As DataTable = Db.Query("SELECT RoleID, PortalID, RoleName, Description, RoleGroupID, IsPublic, AutoAssignment, Status FROM Roles WHERE PortalID = ? AND RoleName = ?", portalId, roleName)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            Return New RoleInfo With {
                .RoleID = Db.Int(r("RoleID")),
                .PortalID = Db.Int(r("PortalID")),
                .RoleName = Db.Str(r("RoleName")),
                .Description = Db.Str(r("Description")),
                .RoleGroupID = Db.Int(r("RoleGroupID")),
                .IsPublic = Db.Bool(r("IsPublic")),
                .AutoAssignment = Db.Bool(r("AutoAssignment")),
                .Status = CType(Db.Int(r("Status"), 1), RoleStatus)}
        End Function

        ''' <summary>Adds the role and returns its new id (-1 when a role of that name already exists in the portal).</summary>
        Public Function AddRole(role As RoleInfo) As Integer
            If role Is Nothing OrElse String.IsNullOrEmpty(role.RoleName) Then Return -1
            If GetRoleByName(role.PortalID, role.RoleName) IsNot Nothing Then Return -1
            role.RoleID = Db.Insert("INSERT INTO Roles (PortalID, RoleName, Description, RoleGroupID, IsPublic, AutoAssignment, Status, CreatedByUserID, CreatedOnDate) VALUES (?, ?, ?, ?, ?, ?, ?, ?, NOW())",
                                    role.PortalID, role.RoleName, role.Description, If(role.RoleGroupID < 0, CObj(DBNull.Value), role.RoleGroupID),
                                    role.IsPublic, role.AutoAssignment, CInt(role.Status), CurrentUser.GetUser().UserID)
            Return role.RoleID
        End Function

        ''' <summary>Puts the user into the role (or updates the dates of an existing membership). Null.NullDate means no limit.</summary>
        Public Sub AddUserRole(portalId As Integer, userId As Integer, roleId As Integer, effectiveDate As Date, expiryDate As Date)
            Db.Execute("INSERT INTO UserRoles (UserID, RoleID, EffectiveDate, ExpiryDate, CreatedOnDate) VALUES (?, ?, ?, ?, NOW()) " &
                       "ON DUPLICATE KEY UPDATE EffectiveDate = VALUES(EffectiveDate), ExpiryDate = VALUES(ExpiryDate)",
                       userId, roleId, DateOrNull(effectiveDate), DateOrNull(expiryDate))
            If HttpContext.Current IsNot Nothing Then HttpContext.Current.Items.Remove("DotNetNuke.CurrentUserRoles")
        End Sub

        ''' <summary>
        ''' The memberships of the portal, narrowed to a user (by username) and/or a role (by name)
        ''' when those are given; an ArrayList of UserRoleInfo.
        ''' </summary>
        Public Function GetUserRoles(portalId As Integer, userName As String, roleName As String) As ArrayList
            Dim sql As String = "SELECT ur.UserID FROM UserRoles ur JOIN Roles r ON r.RoleID = ur.RoleID JOIN Users u ON u.UserID = ur.UserID WHERE r.PortalID = ?"
            Dim args As New List(Of Object) From {portalId}
            If Not String.IsNullOrEmpty(userName) Then
                sql &= " AND u.Username = ?"
                args.Add(userName)
            End If
            If Not String.IsNullOrEmpty(roleName) Then
                sql &= " AND r.RoleName = ?"
                args.Add(roleName)
            End If
            sql &= " ORDER BY u.UserID"
            Dim result As New ArrayList()
            For Each r As DataRow In Db.Query(sql, args.ToArray()).Rows
                result.Add(New UserRoleInfo With {.UserID = Db.Int(r("UserID"))})
            Next
            Return result
        End Function

        Private Shared Function DateOrNull(d As Date) As Object
            If d = Date.MinValue Then Return DBNull.Value
            Return d
        End Function

        ''' <summary>Names of the roles the user is in now (within their dates).</summary>
        Friend Shared Function RoleNamesOf(userId As Integer) As List(Of String)
            Dim result As New List(Of String)
            If userId < 0 Then Return result
            For Each r As DataRow In Db.Query("SELECT r.RoleName FROM UserRoles ur JOIN Roles r ON r.RoleID = ur.RoleID " &
                                              "WHERE ur.UserID = ? AND (ur.EffectiveDate IS NULL OR ur.EffectiveDate <= NOW()) AND (ur.ExpiryDate IS NULL OR ur.ExpiryDate > NOW())", userId).Rows
                result.Add(Db.Str(r("RoleName")))
            Next
            Return result
        End Function

        ''' <summary>Every role of the portal (for the sign-in page).</summary>
        Friend Shared Function AllRoles(portalId As Integer) As DataTable
            Return Db.Query("SELECT RoleID, RoleName FROM Roles WHERE PortalID = ? ORDER BY RoleName", portalId)
        End Function

    End Class

End Namespace
