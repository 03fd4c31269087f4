' Stand-in for DotNetNuke: DotNetNuke.Entities.Users (users and their profile properties, in the
' Users and UserProfile tables; the current user is the one picked on SignIn.aspx).
Imports System.Web
Imports DotNetNuke.Data

Namespace DotNetNuke.Entities.Users

    Public Class UserInfo

        ''' <summary>
        ''' Only this assembly can create a UserInfo here, while DNN's UserInfo has a public
        ''' constructor.
        ''' </summary>
        Friend Sub New()
            Profile = New UserProfile()
        End Sub

        Public Property UserID As Integer = -1
        ''' <summary>The sign-in name (shown by the host pages).</summary>
        Public Property Username As String = String.Empty
        Public Property FirstName As String = String.Empty
        Public Property LastName As String = String.Empty
        Public Property DisplayName As String = String.Empty
        Public Property Email As String = String.Empty
        Public Property IsSuperUser As Boolean
        Public Property Profile As UserProfile

    End Class

    ''' <summary>A user's profile properties by name; the named properties read the stored value or "".</summary>
    Public Class UserProfile

        Friend ReadOnly Properties As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Only this assembly can create a profile here, unlike DNN's UserProfile, which has a
        ''' public constructor.
        ''' </summary>
        Friend Sub New()
        End Sub

        Private Function GetValue(name As String) As String
            Dim v As String = Nothing
            If Properties.TryGetValue(name, v) AndAlso v IsNot Nothing Then Return v
            Return String.Empty
        End Function

        Public ReadOnly Property Street As String
            Get
                Return GetValue("Street")
            End Get
        End Property

        Public ReadOnly Property Unit As String
            Get
                Return GetValue("Unit")
            End Get
        End Property

        Public ReadOnly Property City As String
            Get
                Return GetValue("City")
            End Get
        End Property

        Public ReadOnly Property Region As String
            Get
                Return GetValue("Region")
            End Get
        End Property

        Public ReadOnly Property Country As String
            Get
                Return GetValue("Country")
            End Get
        End Property

        Public ReadOnly Property PostalCode As String
            Get
                Return GetValue("PostalCode")
            End Get
        End Property

        Public ReadOnly Property Telephone As String
            Get
                Return GetValue("Telephone")
            End Get
        End Property

        ''' <summary>Sets the value in memory; UserController.UpdateUser stores it.</summary>
        Public Sub SetProfileProperty(propName As String, propValue As String)
            ' Any name is added, and Nothing is stored as "", whereas DNN sets a value only for a
            ' property already defined on the profile.
            Properties(propName) = If(propValue, String.Empty)
        End Sub

    End Class

    Public Class UserController

        ''' <summary>The user with this id, or Nothing when there is none.</summary>
        Public Function GetUser(portalId As Integer, userId As Integer) As UserInfo
            ' portalId is ignored and the user is found by id alone, while DNN looks the user up
            ' within that portal.
            Return Load("UserID = ?", userId)
        End Function

        ''' <summary>Stores the user's names and e-mail and every profile property set on it.</summary>
        Public Shared Sub UpdateUser(portalId As Integer, user As UserInfo)
            ' portalId is ignored here, and only the names, e-mail and profile properties reach
            ' the database.
            If user Is Nothing OrElse user.UserID < 0 Then Return
            Db.Execute("UPDATE Users SET FirstName = ?, LastName = ?, DisplayName = ?, Email = ? WHERE UserID = ?",
                       user.FirstName, user.LastName, user.DisplayName, user.Email, user.UserID)
            For Each kv As KeyValuePair(Of String, String) In user.Profile.Properties
                Db.Execute("INSERT INTO UserProfile (UserID, PropertyName, PropertyValue, LastUpdatedDate) VALUES (?, ?, ?, NOW()) " &
                           "ON DUPLICATE KEY UPDATE PropertyValue = VALUES(PropertyValue), LastUpdatedDate = NOW()",
                           user.UserID, kv.Key, kv.Value)
            Next
        End Sub

        Friend Shared Function GetUserByName(username As String) As UserInfo
            If String.IsNullOrEmpty(username) Then Return Nothing
            Return Load("Username = ?", username)
        End Function

        Friend Shared Function GetAllUsers() As List(Of UserInfo)
            Dim result As New List(Of UserInfo)
            For Each r As DataRow In Db.Query("SELECT UserID FROM Users ORDER BY UserID").Rows
                result.Add(Load("UserID = ?", Db.Int(r("UserID"))))
            Next
            Return result
        End Function

        Private Shared Function Load(where As String, key As Object) As UserInfo
            Dim dt As DataTable = Db.Query("SELECT UserID, Username, FirstName, LastName, DisplayName, Email, IsSuperUser FROM Users WHERE " & where, key)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            Dim u As New UserInfo With {
                .UserID = Db.Int(r("UserID")),
                .Username = Db.Str(r("Username")),
                .FirstName = Db.Str(r("FirstName")),
                .LastName = Db.Str(r("LastName")),
                .DisplayName = Db.Str(r("DisplayName")),
                .Email = Db.Str(r("Email")),
                .IsSuperUser = Db.Bool(r("IsSuperUser"))}
            For Each p As DataRow In Db.Query("SELECT PropertyName, PropertyValue FROM UserProfile WHERE UserID = ?", u.UserID).Rows
                u.Profile.Properties(Db.Str(p("PropertyName"))) = Db.Str(p("PropertyValue"))
            Next
            Return u
        End Function

    End Class

    ''' <summary>
    ''' The current user: the username in the sign-in cookie that SignIn.aspx sets (no real
    ''' authentication). Without the cookie, or for an unknown name, the user is anonymous (UserID -1).
    ''' </summary>
    Friend NotInheritable Class CurrentUser

        Friend Const CookieName As String = "DNNStandInUser"
        Private Const ItemKey As String = "DotNetNuke.CurrentUser"

        Private Sub New()
        End Sub

        Friend Shared Function GetUser() As UserInfo
            Dim ctx As HttpContext = HttpContext.Current
            If ctx Is Nothing Then Return Anonymous()
            Dim u As UserInfo = TryCast(ctx.Items(ItemKey), UserInfo)
            If u Is Nothing Then
                Dim cookie As HttpCookie = ctx.Request.Cookies(CookieName)
                If cookie IsNot Nothing AndAlso Not String.IsNullOrEmpty(cookie.Value) Then
                    u = UserController.GetUserByName(HttpUtility.UrlDecode(cookie.Value))
                End If
                If u Is Nothing Then u = Anonymous()
                ctx.Items(ItemKey) = u
            End If
            Return u
        End Function

        Friend Shared Function Anonymous() As UserInfo
            Return New UserInfo() With {.UserID = -1, .DisplayName = "Anonymous"}
        End Function

        Friend Shared Sub SignIn(ctx As HttpContext, username As String)
            Dim c As New HttpCookie(CookieName, HttpUtility.UrlEncode(username)) With {.HttpOnly = True, .Path = "/"}
            ctx.Response.Cookies.Set(c)
            ctx.Items.Remove(ItemKey)
            Dim u As UserInfo = UserController.GetUserByName(username)
            If u IsNot Nothing Then ctx.Items(ItemKey) = u
        End Sub

        Friend Shared Sub SignOut(ctx As HttpContext)
            Dim c As New HttpCookie(CookieName, String.Empty) With {.HttpOnly = True, .Path = "/", .Expires = Date.Now.AddDays(-1)}
            ctx.Response.Cookies.Set(c)
            ctx.Items(ItemKey) = Anonymous()
        End Sub

        ''' <summary>Drops this request's cached roles, after a change to them.</summary>
        Friend Shared Sub Forget()
            Dim ctx As HttpContext = HttpContext.Current
            If ctx IsNot Nothing Then ctx.Items.Remove("DotNetNuke.CurrentUserRoles")
        End Sub

    End Class

End Namespace
