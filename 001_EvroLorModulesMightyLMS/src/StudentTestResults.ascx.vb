' Shows a student's result for a course test and emails that result when the page first loads.
' Page_Load runs three steps in order, and they share the htmlResults buffer. loadCourseInfo
' writes the course header and sets lblName. Binding the question grid fires RowDataBound once per
' data row, which adds one block per question. emailResults then sends the whole buffer and uses
' lblName.Text in the subject, so reordering these steps would send an incomplete email. The two
' buttons redirect either to the dashboard or to the course evaluation.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke.Entities.Users
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Public Class StudentTestResults
    Inherits MightyLMSModuleBase

#Region " Private Members "

    ''' <summary>
    ''' Read from the page on every load, postbacks included, so the button handlers also have
    ''' CourseStudentID and CourseId.
    ''' </summary>
    Private _myInfo As navigator.StudentTestResultsData
    ''' <summary>
    ''' HTML email body that the steps of the first load build piece by piece; it is only sent from
    ''' emailResults.
    ''' </summary>
    Private htmlResults As New StringBuilder
    ''' <summary>
    ''' Running row counter for the grid; starting at zero makes the first data row show 1.
    ''' </summary>
    Private intQuestionCount As Integer = 0

#End Region

#Region " Event Handlers "

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This must run before the IsPostBack check because the click handlers need _myInfo on
        ' postback.
        _myInfo = navigator.GetUserControlData(Me.Page, navigator.UserControlKeyType.StudentTestResults)
        If Not IsPostBack Then
            loadCourseInfo()
            loadQuestionList()
            emailResults()
        End If
    End Sub

    Private Sub loadCourseInfo()
        Dim myCourseStudents As CourseStudentsInfo = CourseStudentsController.CourseStudents_SelectByID(_myInfo.CourseStudentID)
        Dim myCourse As CoursesInfo = CoursesController.Courses_SelectByID(myCourseStudents._CourseID)

        lblNumber.Text = myCourse.CourseIDNumber
        lblName.Text = myCourse.CourseName

        ' Passed with evaluation required shows only the evaluation button. Passed without
        ' evaluation marks the evaluation done and shows the dashboard button. Failed shows only
        ' the dashboard button.
        If (myCourseStudents.HasPassed) Then
            lblStatus.Text = "PASSED"
            lblStatus.CssClass = "dnnFormMessage dnnFormSuccess"
            If myCourse.IsEvaluationRequired Then
                btnCourseEval.Visible = True
            Else
                btnMyeLearningCenter.Visible = True
                ' mark the IsEvalCompleted flag
                markCourseEvalCompletedForStudent(myCourseStudents)
            End If
        Else
            lblStatus.Text = "FAILED"
            lblStatus.CssClass = "dnnFormMessage dnnFormWarning"
            btnMyeLearningCenter.Visible = True
        End If

        htmlResults.Append("Course Number: " & myCourse.CourseIDNumber & "<br />")
        htmlResults.Append("Course Name: " & myCourse.CourseName & "<br /><br />")
        htmlResults.Append("Student Name: " & UserInfo.FirstName & " " & UserInfo.LastName & "<br />")
        ' lblStatus.Text has already been set to PASSED or FAILED above, so the email repeats what
        ' the page shows.
        htmlResults.Append("Test Result: " & lblStatus.Text & "<br /><br />")
        htmlResults.Append("Details: <br /><br />")

    End Sub

    ''' <summary>
    ''' Sets the flag on the caller's object and then saves it through CourseStudents_Update.
    ''' </summary>
    Private Sub markCourseEvalCompletedForStudent(ByRef courseStudentsInfo As CourseStudentsInfo)
        courseStudentsInfo.IsEvalCompleted = True
        CourseStudentsController.CourseStudents_Update(courseStudentsInfo)
    End Sub

    Private Sub loadQuestionList()
        Dim myTestQuestions As List(Of TestQuestionsInfo) = TestQuestionsController.TestQuestions_SelectAnsweredWithResults(_myInfo.CourseStudentID)
        gvQuestionList.DataSource = myTestQuestions
        ' DataBind raises gvQuestionList_RowDataBound for each row, which appends to htmlResults
        ' before emailResults runs.
        gvQuestionList.DataBind()
    End Sub

    Protected Sub gvQuestionList_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvQuestionList.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            ' solve part of the sequential numbering problem
            Dim lblTestQuestionNumber As Label = e.Row.FindControl("lblTestQuestionNumber")
            ' Header and footer rows are skipped by the RowType check, so only answered questions
            ' are numbered (1, 2, 3...).
            lblTestQuestionNumber.Text = (intQuestionCount + 1)
            intQuestionCount += 1

            Dim myTestQuestion As TestQuestionsInfo = e.Row.DataItem
            ' set image based on the IsCorrectAnswer flag
            Dim imgResult As Image = e.Row.FindControl("imgResult")

            ' Only wrong answers change the image. Correct answers keep the image's existing
            ' ImageUrl and ToolTip, and that ToolTip becomes the Result line in the email.
            If Not myTestQuestion.IsCorrectAnswer Then imgResult.ImageUrl = "~/DesktopModules/EvroLor/MightyLMS/images/actions/incorrect.gif" : imgResult.ToolTip() = "Incorrect"

            htmlResults.Append("Question: " & myTestQuestion.TestQuestionText & "<br />")
            htmlResults.Append("Answer: " & myTestQuestion.TestAnswerText & "<br />")
            htmlResults.Append("Result: " & imgResult.ToolTip & "<br /><br />")
        End If
    End Sub

    Protected Sub emailResults()
        Dim sbFinalMessage As New System.Text.StringBuilder
        Try
            Dim sbResults As New StringBuilder

            ' When this setting is on, the course admin receives a copy first, sent from the
            ' student's address.
            Dim blnNotifyCourseAdmin As Boolean = settingsHelper.NotifyCourseAdminsOfStudentTestResults(TabModuleId)

            ' One helper object is reused for both sends; only the From and To addresses change,
            ' while Subject and Body stay the same.
            Dim notifyMail As New sendMailHelper
            notifyMail.Subject = "Test results for " & UserInfo.DisplayName & " (" & lblName.Text & ")"
            notifyMail.Body = htmlResults.ToString()
            sbResults.Append("Email successfully sent to ")

            If blnNotifyCourseAdmin Then
                notifyMail.FromEmail = UserInfo.Email
                notifyMail.ToEmail = getCourseAdminEmail()
                notifyMail.SendEmail()
                sbFinalMessage.Append("eLearning Course Administrator and ")
            End If

            ' The student's copy is always attempted and appears to come from the course admin.
            notifyMail.FromEmail = getCourseAdminEmail()
            notifyMail.ToEmail = UserInfo.Email
            notifyMail.SendEmail()

            sbFinalMessage.Append("Student.")

            lblMainMessage.Text = sbResults.ToString & sbFinalMessage.ToString
            lblMainMessage.CssClass = "dnnFormMessage dnnFormInfo"
            lblMainMessage.Visible = True
            utility.LogEvent("StudentTestResults", sbResults.ToString & sbFinalMessage.ToString(), PortalSettings, UserInfo.UserID)

        Catch ex As Exception
            ' Any failure ends up here, including a wrapped lookup error from getCourseAdminEmail;
            ' the message is both shown on the page and logged.
            Dim strError As String = "Unable to send email to " & sbFinalMessage.ToString & ": " & ex.Message

            lblMainMessage.Text = strError
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            lblMainMessage.Visible = True
            utility.LogException("StudentTestResults", strError, PortalSettings, UserInfo.UserID)
        End Try

    End Sub

    Private Function getCourseAdminEmail() As String
        Dim strCourseAdminEmail As String
        Dim objCourse As CoursesInfo
        Try
            ' Looks up the course by _myInfo.CourseId, not through the CourseStudents record. It
            ' runs once per send, so twice when admins are notified.
            objCourse = CoursesController.Courses_SelectByID(_myInfo.CourseId)
            strCourseAdminEmail = (New UserController).GetUser(PortalId, objCourse._CourseAdminID).Email
        Catch ex As Exception
            ' Wraps any lookup failure with the CourseId so the message that emailResults logs
            ' names the course.
            Throw New Exception("Sorry, unable to retrieve the Course Administrator's Email Address based on the CourseID = " & _myInfo.CourseId.ToString & ", because: " & ex.Message)
        End Try
        Return strCourseAdminEmail
    End Function

    Protected Sub btnMyeLearningCenter_Click(sender As Object, e As EventArgs) Handles btnMyeLearningCenter.Click
        navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentDashboard)
    End Sub

    Protected Sub btnCourseEval_Click(sender As Object, e As EventArgs) Handles btnCourseEval.Click
        ' Passes the evaluation as the target, this control as the return key, and both IDs, so
        ' the evaluation page can find the enrolment and come back here.
        Dim data As New navigator.StudentCourseEvalData(navigator.UserControlKeyType.StudentCourseEval, navigator.UserControlKeyType.StudentTestResults, _myInfo.CourseStudentID, _myInfo.CourseId)
        navigator.SetUserControlData(Me.Page, data)
        navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentCourseEval)
    End Sub

#End Region

End Class
