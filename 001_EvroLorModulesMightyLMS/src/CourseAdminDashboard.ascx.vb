' Serves as the course administration dashboard: on each load it sends the user to a different
' place by role, and it lists courses for those allowed to manage them. Page_Load fills the grid
' through loadCourses only on the first request. Postbacks from the grid rebind it only after a
' delete. Before each redirect, the code stores a data object on the page through
' navigator.SetUserControlData, with a return key of SysAdminDashboard. RowDataBound formats the
' date columns of each row as it is bound.
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.WebControls
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Modules.Actions
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports DotNetNuke.Security
Imports System.Web.UI

Partial Class CourseAdminDashboard
    Inherits MightyLMSModuleBase
    Implements DotNetNuke.Entities.Modules.IActionable
#Region "Page events"
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The error query value is shown before any role check, so it appears even when the user
        ' is redirected later in the same load.
        If Me.Request.QueryString("error") IsNot Nothing Then
            lblMessage.ForeColor = Drawing.Color.Red
            ' HtmlEncode makes the query text render as literal text rather than as markup.
            lblMessage.Text = "Unexpected Condition:<br />" & Server.HtmlEncode(Me.Request.QueryString("error"))
            pnlMessage.Visible = True
        End If

        '
        ' Process only if the user is logged in
        '
        If PortalSecurity.IsInRole("Registered Users") Then
            '
            ' If normal user, redirect to Student Dashboard
            ' 
            If PortalSecurity.IsInRole("MightyLMS Students") And Not UserInfo.IsSuperUser Then
                ' Students are checked first, so a user who is both a student and a course
                ' administrator reaches the student dashboard. Superusers skip this branch.
                Navigator.RedirectToUserControlByKey(Navigator.UserControlKeyType.StudentDashboard)
                Return
            End If
            '
            ' If course administrator, display the course list
            ' 
            If PortalSecurity.IsInRole("MightyLMS Course Administrators") And Not UserInfo.IsSuperUser Then
                ' Return here means course administrators never reach the admin or profile branch
                ' below.
                If Not IsPostBack Then loadCourses()
                Return
            End If
            '
            ' If the user is a Administrator or SysAdministrator, display the Manage Options
            ' Otherwise, redirect the user to his/her profile
            '
            If PortalSecurity.IsInRole("MightyLMS System Administrators") Or PortalSecurity.IsInRole("Administrators") Or UserInfo.IsSuperUser Then
                ' Superusers fall through to this branch, because the two checks above both
                ' exclude them.
                If Not IsPostBack Then
                    loadCourses()
                End If
            Else
                ' Registered users in none of the roles above get StudentID reset to -1 before
                ' being handed to the profile.
                utility.StudentID = -1
                '
                ' Set module data
                '
                navigator.SetUserControlData(Me.Page, New navigator.StudentProfileData(navigator.UserControlKeyType.StudentProfile, navigator.UserControlKeyType.SysAdminDashboard, False))
                '
                ' Redirect to Student / Trainer profile
                '
                Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentProfile)
                Return
            End If
        Else
            '
            ' The user is not authenticated, display the login form
            '
            Response.Redirect(DotNetNuke.Common.Globals.NavigateURL(TabId, "Login", "return=" & 7), True)

        End If
    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Called on first load and again after a delete, because postbacks do not rebind the grid in
    ''' Page_Load.
    ''' </summary>
    Private Sub loadCourses()
        gvCourseList.DataSource = CoursesController.Courses_SelectAll(ModuleId)
        gvCourseList.DataBind()
    End Sub
#End Region

#Region "Event Handlers"
    Protected Sub btnAddNewCourse_Click(sender As Object, e As EventArgs) Handles btnAddNewCourse.Click
        '
        ' Set module data
        '
        navigator.SetUserControlData(Me.Page, New navigator.SysAdminManageCourseDetailsData(navigator.UserControlKeyType.SysAdminManageCourse,
                                                    navigator.UserControlKeyType.SysAdminDashboard,
                                                    utility.CourseUpdateMode.add,
                                                    -1,
                                                    False))
        '
        ' Redirect to add new course
        '
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.SysAdminManageCourse)
    End Sub

    Protected Sub gvCourseList_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvCourseList.RowCommand
        ' CommandArgument must hold an integer course ID, or Integer.Parse throws a
        ' FormatException.
        Dim commandID As Integer = Integer.Parse(CStr(e.CommandArgument))
        ' The course is fetched before the Select, so this lookup runs for every command, edit
        ' included.
        Dim commandCourse As CoursesInfo = CoursesController.Courses_SelectByID(commandID)
        Dim hasStudents As Boolean


        ' Command names are lowercased, so matching ignores case. Unknown names do nothing.
        Select Case e.CommandName.ToLower
            Case "editcourse"
                ' The student flag travels with the edit data to the manage page.
                hasStudents = courseStudentHelper.CourseHasStudents(commandID)
                '
                ' Set module data
                '
                navigator.SetUserControlData(Me.Page, New navigator.SysAdminManageCourseDetailsData(navigator.UserControlKeyType.SysAdminManageCourse,
                                                    navigator.UserControlKeyType.SysAdminDashboard,
                                                    utility.CourseUpdateMode.edit,
                                                    commandID,
                                                    hasStudents))
                '
                ' Redirect to edit course
                '
                Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.SysAdminManageCourse)
            Case "deletecourse"
                CoursesController.Courses_Delete(commandCourse)
                ' Rebinding here refreshes the grid without the deleted course, because Page_Load
                ' skips loading on a postback.
                loadCourses()
        End Select
    End Sub

    Protected Sub gvCourseList_RowDataBound(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvCourseList.RowDataBound
        ' Header, footer and pager rows have no data item, so only data rows are formatted.
        If e.Row.RowType = DataControlRowType.DataRow Then
            ' Assumes every bound item is a CoursesInfo; any other type throws an
            ' InvalidCastException.
            Dim row As CoursesInfo = DirectCast(e.Row.DataItem, CoursesInfo)
            CType(e.Row.FindControl("lblCourseStartDate"), Label).Text = utility.FormatStringDateTime(row.CourseStartDate)
            CType(e.Row.FindControl("lblCourseEndDate"), Label).Text = utility.FormatStringDateTime(row.CourseEndDate)
        End If
    End Sub

#End Region

#Region "Optional Interfaces"

    Public ReadOnly Property ModuleActions() As ModuleActionCollection Implements DotNetNuke.Entities.Modules.IActionable.ModuleActions
        Get
            ' A new empty collection is returned on each call, so the module adds no actions to
            ' its menu.
            Return New ModuleActionCollection
        End Get
    End Property


#End Region

    Protected Sub lnkbtnAdminProfessions_Click(sender As Object, e As EventArgs) Handles lnkbtnAdminProfessions.Click
        '
        '  Set module data
        '
        ' no need to set since Profession List doen not require parameters
        '
        '  Redirect to Profession list
        '
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.ProfessionList, "ReturnToUserControl=" & navigator.UserControlKeyType.SysAdminDashboard)
    End Sub
End Class
