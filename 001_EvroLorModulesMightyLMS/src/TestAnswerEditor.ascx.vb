' Edits a single test answer, either adding a new one or updating or just viewing an existing one,
' depending on the mode and IDs in the navigator data loaded on every request. Page_Load fills
' _myInfo first; loadAnswer then sets up the form once, and the button handlers reuse _myInfo on
' postback. Saving first runs checkClearIsCorrectAnswerFlags, then inserts or updates through the
' TestAnswersController. Afterwards GoBack redirects to the control named in the data, or in add
' mode the form is reset for another answer.
Imports System.Web.UI
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Public Class TestAnswerEditor
    Inherits MightyLMSModuleBase

#Region "Private Members"
    ''' <summary>
    ''' Filled on every request, postbacks included, because the click handlers read the mode, IDs
    ''' and student flag from it.
    ''' </summary>
    Private _myInfo As navigator.TestAnswerEditorData
#End Region

#Region "Event Handlers"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Page_Load runs before the button click events in the page lifecycle, so _myInfo is
        ' always set when btnAddUpdateAnswer_Click reads it.
        _myInfo = CType(navigator.GetUserControlData(Me.Page, navigator.UserControlKeyType.TestAnswerEditor), navigator.TestAnswerEditorData)
        If Not IsPostBack Then
            loadAnswer()
        End If
    End Sub
#End Region

#Region "Methods"
    Private Sub loadAnswer()
        ' A mode other than add or edit leaves the answer fields at their markup defaults; the
        ' course and question labels below are still filled.
        Select Case _myInfo.AnswerUpdateMode
            Case utility.AnswerUpdateMode.add
                prepareForNewAnswer()
            Case utility.AnswerUpdateMode.edit
                prepareForAnswerUpdate()
        End Select
        Dim courseInfo As CoursesInfo = SqlDataProvider.CoursesController.Courses_SelectByID(_myInfo.CourseID)
        ' The course ID and name are HTML-encoded before being shown in the label.
        lblCourseInfo.Text = Server.HtmlEncode("for Course [" & courseInfo.CourseIDNumber & "] - " & courseInfo.CourseName)
        Dim questionInfo As TestQuestionsInfo = SqlDataProvider.TestQuestionsController.TestQuestions_SelectByID(_myInfo.QuestionId)
        lblQuestionInfo.Text = Server.HtmlEncode("for Question# " & questionInfo.TestQuestionNumber.ToString() & " - " & questionInfo.TestQuestionText)
    End Sub

    Private Sub prepareForNewAnswer()
        lblAnswerUpdateMode.Text = "Add a New Answer"
        chkStayAfterAdd.Visible = True
        chkIsCorrectAnswer.Checked = False
        btnAddUpdateAnswer.Text = "Add"
        lblAnswerText.Text = "New Answer#:"
        ' The number shown here is only a preview; addNewAnswer counts the answers again when it
        ' saves.
        lblAnswerNumber.Text = CStr(getNextAnswerNumber())
        txtAnswer.Text = ""
    End Sub

    Private Sub prepareForAnswerUpdate()
        chkStayAfterAdd.Visible = False
        btnAddUpdateAnswer.Text = "Update"
        Dim answerInfo As TestAnswersInfo = SqlDataProvider.TestAnswersController.TestAnswers_SelectByID(_myInfo.AnswerId)
        lblAnswerText.Text = "Answer#:"
        lblAnswerNumber.Text = answerInfo.TestAnswerNumber.ToString()
        txtAnswer.Text = answerInfo.TestAnswerText
        chkIsCorrectAnswer.Checked = answerInfo.IsCorrectAnswer
        ' With students enrolled, the form becomes read-only; btnAddUpdateAnswer_Click also checks
        ' this flag on the server.
        If _myInfo.CourseHasStudents Then
            lblAnswerUpdateMode.Text = "View this Answer"
            btnAddUpdateAnswer.Enabled = False
            chkStayAfterAdd.Visible = False
            chkIsCorrectAnswer.Enabled = False
            txtAnswer.ReadOnly = True
        Else
            lblAnswerUpdateMode.Text = "Update this Answer"
        End If
    End Sub

    Private Function getNextAnswerNumber() As Integer
        ' The next number is the current count of the question's answers plus one, e.g. 3 existing
        ' answers give 4.
        Return SqlDataProvider.TestAnswersController.TestAnswers_SelectBy_TestQuestionID(_myInfo.QuestionId).Count + 1
    End Function

    Protected Sub btnReturn_Click(sender As Object, e As EventArgs) Handles btnReturn.Click
        GoBack()
    End Sub

    Protected Sub btnAddUpdateAnswer_Click(sender As Object, e As EventArgs) Handles btnAddUpdateAnswer.Click
        ' The student check is repeated here so a postback cannot save changes while the course
        ' has students.
        If Not _myInfo.CourseHasStudents Then
            Dim answerInfo As TestAnswersInfo = Nothing
            Select Case _myInfo.AnswerUpdateMode
                Case utility.AnswerUpdateMode.add
                    answerInfo = addNewAnswer()
                    If chkStayAfterAdd.Checked Then
                        ' TestAnswerNumber comes from the object built in addNewAnswer, not from
                        ' the database.
                        ShowModuleMessage("Answer#" & CStr(answerInfo.TestAnswerNumber) & " added.", utility.MessageType.IsSuccess)
                        prepareForNewAnswer()
                    Else
                        GoBack()
                    End If
                Case utility.AnswerUpdateMode.edit
                    updateAnswer()
                    GoBack()
            End Select
        Else
            ShowModuleMessage("Sorry, since Students have already registered for this Course you can't add or update an Answer.", utility.MessageType.IsWarning)
        End If
    End Sub

    Private Function addNewAnswer() As SqlDataProvider.TestAnswersInfo
        ' Runs before the insert so that the new answer's flag is written after the existing flags
        ' have been cleared.
        checkClearIsCorrectAnswerFlags()
        Dim answerInfo As SqlDataProvider.TestAnswersInfo = New TestAnswersInfo() With
            {
                .CreatedByUser = UserId,
                .CreatedDate = CStr(DateTime.Now),
                .IsCorrectAnswer = chkIsCorrectAnswer.Checked,
                .TestAnswerNumber = getNextAnswerNumber(),
                .TestAnswerText = txtAnswer.Text.Trim(),
                ._TestQuestionID = _myInfo.QuestionId
            }
        SqlDataProvider.TestAnswersController.TestAnswers_Insert(answerInfo)
        Return answerInfo
    End Function

    Private Sub updateAnswer()
        checkClearIsCorrectAnswerFlags()
        ' The answer is read only after the flags are cleared; only its text and correct flag are
        ' overwritten, and other stored fields are kept.
        Dim answerInfo As TestAnswersInfo = SqlDataProvider.TestAnswersController.TestAnswers_SelectByID(_myInfo.AnswerId)
        answerInfo.TestAnswerText = txtAnswer.Text.Trim()
        answerInfo.IsCorrectAnswer = chkIsCorrectAnswer.Checked
        SqlDataProvider.TestAnswersController.TestAnswers_Update(answerInfo)
    End Sub

    Private Sub checkClearIsCorrectAnswerFlags()
        ' Does nothing unless the correct-answer box is ticked; then every answer of the question
        ' is passed to TestAnswers_ClearIsCorrectFlags, if the question has any.
        If chkIsCorrectAnswer.Checked Then
            Dim allAnswers As List(Of TestAnswersInfo) = SqlDataProvider.TestAnswersController.TestAnswers_SelectBy_TestQuestionID(_myInfo.QuestionId)
            If allAnswers.Count > 0 Then SqlDataProvider.TestAnswersController.TestAnswers_ClearIsCorrectFlags(allAnswers)
        End If
    End Sub

    Private Sub GoBack()
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
    End Sub
#End Region

End Class
