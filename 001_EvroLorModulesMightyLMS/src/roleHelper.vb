' Holds the DNN and module role names and provides helpers to list a role's users and to create a
' role when it is missing. GetUsersByRole turns each user-role record into a full UserInfo through
' dnnHelper, making one lookup per member. CreateSecurityRole first looks the role up by name and
' then adds a private, approved, non-auto-assigned role. Every outcome is logged through utility
' and reported as a RoleCreationResult rather than thrown.
Imports DotNetNuke.Security.Roles
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Entities.Portals
Imports System.Collections

''' <summary>
''' Basic logic code for DNN Roles
''' </summary>
''' <remarks></remarks>
Public Class roleHelper

    Public Const ROLE_DNN_ADMINISTRATORS As String = "Administrators"
    Public Const ROLE_DNN_REGISTERED_USERS As String = "Registered Users"

    'Different roles used by the Module
    Public Const ROLE_MIGHTYLMS_STUDENTS As String = "MightyLMS Students"
    Public Const ROLE_MIGHTYLMS_COURSEADMINISTRATORS As String = "MightyLMS Course Administrators"
    Public Const ROLE_MIGHTYLMS_SYSTEMADMINISTRATORS As String = "MightyLMS System Administrators"

    ''' <summary>
    ''' Get the DNN UserInfo object of all the users in the provided role
    ''' </summary>
    ''' <param name="portalId"></param>
    ''' <param name="role"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetUsersByRole(ByVal portalId As Integer, ByVal role As String) As ArrayList
        Dim rc As New RoleController
        Dim ul As New ArrayList
        ' Nothing is passed as the user name, so the records are selected by role name within the
        ' portal.
        For Each ur As UserRoleInfo In rc.GetUserRoles(portalId, Nothing, role)
            ' Each member costs a separate user lookup, so the time grows with the role's size.
            ul.Add(dnnHelper.GetDnnUserInfoByUserId(portalId, ur.UserID))
        Next
        Return ul
    End Function

    ''' <summary>
    ''' Lets callers tell an existing role apart from a real failure.
    ''' </summary>
    Public Enum RoleCreationResult
        created
        notCreatedAlreadyExists
        failed
    End Enum

    Public Shared Function CreateSecurityRole(ByVal portalSettings As PortalSettings, _
                                             ByVal roleController As DotNetNuke.Security.Roles.RoleController, _
                                             ByVal roleName As String, _
                                             ByVal desc As String) As RoleCreationResult

        Try
            Dim role As RoleInfo = Nothing
            ' The lookup is by name within this portal only.
            role = roleController.GetRoleByName(portalSettings.PortalId, roleName)

            'Does the role exist?
            If (Not role Is Nothing) Then
                'yes, abort
                utility.LogEvent("Security Role " + roleName + " not added because it already exists", portalSettings)
                ' An existing role is left untouched, so repeated setup calls do not create
                ' duplicates.
                Return RoleCreationResult.notCreatedAlreadyExists
            End If

            'Instantiate a new RoleInfo object
            role = New RoleInfo

            'Set its properties...
            role.RoleGroupID = -1
            ' Not auto-assigned and not public, so users join only when they are added explicitly.
            role.AutoAssignment = False
            role.Description = desc
            role.IsPublic = False
            role.PortalID = portalSettings.PortalId
            role.RoleName = roleName
            ' Approved status makes the role usable at once. AddRole then returns the new role ID,
            ' and any value above -1 counts as created.
            role.Status = DotNetNuke.Security.Roles.RoleStatus.Approved

            'Persist the newly instatiated role
            If roleController.AddRole(role) > -1 Then
                'Role added with ID of >-1
                utility.LogEvent("Security Role " + roleName + " added", portalSettings)
                Return RoleCreationResult.created
            Else
                'failed...
                utility.LogEvent("Security Role " + roleName + " not added - failed", portalSettings)
                Return RoleCreationResult.failed
            End If
        Catch ex As Exception
            'failed...
            utility.LogEvent("Security Role " + roleName + " not added - failed due to Exception", portalSettings)
            ' The full exception text goes to the exception log, while the event log gets the
            ' short message above.
            utility.LogException("Security Role Add failed: " + ex.ToString, portalSettings)
            ' Exceptions never leave this method; callers see only the failed result.
            Return RoleCreationResult.failed
        End Try

    End Function

End Class
