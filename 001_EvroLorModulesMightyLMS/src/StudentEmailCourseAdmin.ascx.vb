' Lets a student send a free-text question about one course to that course's administrator by
' email. Page_Load reads the navigator data on every request, since the send and return handlers
' need its CourseId and return key, but fills the course labels only on the first request. Sending
' looks up the administrator's address through the course's admin user. Success or failure is then
' shown on the page and logged.
Imports System.Net.Mail
Imports DotNetNuke.Services
Imports DotNetNuke.Entities
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.UI
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Exceptions 'Provides the Exception Logging Services
Imports DotNetNuke.Services.Mail
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Public Class StudentEmailCourseAdmin
    Inherits MightyLMSModuleBase

    Private _myInfo As navigator.StudentEmailCourseAdminData
#Region "Module Events"

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _myInfo = navigator.GetUserControlData(Page, navigator.UserControlKeyType.StudentEmailCourseAdmin)

        If Not Page.IsPostBack Then

            loadCourseInfo()

        End If

    End Sub


#End Region

#Region "Sub"

    Private Sub loadCourseInfo()

        Dim myCourse As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)

        lblNumber.Text = myCourse.CourseIDNumber
        lblName.Text = myCourse.CourseName

        myCourse = Nothing

    End Sub


    ''' <summary>
    ''' Uses the one user in the course's admin ID field. If the lookup throws, it shows the module
    ''' message and returns an empty string, so the caller carries on with no recipient address.
    ''' </summary>
    Private Function getCourseAdminEmail() As String

        '----------------------------------------
        'THIS FUNCTION ASSUMES A SINGLE ADMIN
        '----------------------------------------

        Dim returnValue As String = ""

        Try

            Dim myCourse As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)
            returnValue = (New DotNetNuke.Entities.Users.UserController).GetUser(PortalId, myCourse._CourseAdminID).Email

        Catch ex As Exception
            Me.ShowModuleMsgAndLogEx(ex, "sending your Email to the Course Administrator")
        End Try

        Return returnValue

    End Function

#End Region

#Region "Button Handlers"

    Protected Sub btnEmailCourseAdmin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEmailCourseAdmin.Click

        Try
            Dim mail As New sendMailHelper
            mail.FromEmail = UserInfo.Email
            mail.ToEmail = getCourseAdminEmail()
            ' The subject uses the course name already shown in lblName, which keeps its text
            ' across postbacks.
            mail.Subject = "Question from " & UserInfo.DisplayName & " regarding course '" & lblName.Text & "'"
            mail.Body = txtMessage.Text
            mail.SendEmail()
            ' Disabling the message box and Send button after success stops the same question
            ' being sent twice.
            disableFields()
            Dim strMessage As String = "Email successfully sent to eLearning Course Administrator."
            lblMainMessage.Text = strMessage
            lblMainMessage.CssClass = "dnnFormMessage dnnFormSuccess"
            lblMainMessage.Visible = True
            utility.LogEvent("StudentEmailCourseAdmin", strMessage, PortalSettings, UserInfo.UserID)
        Catch ex As Exception
            ' Any failure from building or sending the mail lands here; ex.Message is added both
            ' to what the student sees and to the log.
            Dim strMessage As String = "Unable to send email to eLearning Course Administrator: " & ex.Message
            lblMainMessage.Text = strMessage
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            lblMainMessage.Visible = True
            utility.LogException("StudentEmailCourseAdmin", strMessage, PortalSettings, UserInfo.UserID)
        End Try

    End Sub

    Private Sub disableFields()

        txtMessage.Enabled = False
        btnEmailCourseAdmin.Enabled = False

    End Sub

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click

        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)

    End Sub

#End Region

End Class
