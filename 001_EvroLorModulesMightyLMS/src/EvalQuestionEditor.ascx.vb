Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports System.Web.UI

''' <summary>
''' Each request rebuilds this control, so nothing here is kept between postbacks except what the
''' controls hold in view state and what GetUserControlData returns for this control key.
''' </summary>
Public Class EvalQuestionEditor
    Inherits MightyLMSModuleBase
    ''' <summary>
    ''' Filled in Page_Load on every request, postbacks included; the click handlers and GoBack read
    ''' its mode, IDs and return key from it.
    ''' </summary>
    Private _myInfo As EvalQuestionEditorData

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Read before the IsPostBack test, because btnAddUpdateQuestion_Click and btnReturn_Click
        ' run after Page_Load on a postback and would otherwise find this field empty.
        _myInfo = CType(GetUserControlData(Page, UserControlKeyType.EvalQuestionEditor), EvalQuestionEditorData)
        If Not IsPostBack Then
            loadQuestion()
        End If
    End Sub

    ''' <summary>
    ''' Runs only on the first load; on postbacks the labels, text box and checkbox keep their
    ''' values through view state.
    ''' </summary>
    Private Sub loadQuestion()
        'Prepare the controls per the update mode
        Select Case _myInfo.EvalQuestionUpdateMode
            ' A mode other than add or edit prepares none of the controls, but the evaluation name
            ' below is still shown.
            Case EvalQuestionUpdateMode.add
                prepareForNewQuestion()
            Case EvalQuestionUpdateMode.edit
                prepareForQuestionUpdate()
        End Select
        'Show the Evaluation name
        Dim e As EvaluationsInfo = EvaluationsController.Evaluations_SelectByID(_myInfo.EvaluationID)
        lblEvaluationInfo.Text = "for Evaluation [" & e.EvalName & "]"
    End Sub

    Private Function getNextQuestionNumber() As Integer
        ' The next number is the current count plus one, for example 3 questions give 4. It is
        ' based on the count, not on the highest existing number.
        Return EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(_myInfo.EvaluationID).Count + 1
    End Function

    ''' <summary>
    ''' In add mode the number already shown in lblQuestionNumber is saved with the new question; in
    ''' edit mode only the text is saved and the page always returns to the caller.
    ''' </summary>
    Protected Sub btnAddUpdateQuestion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddUpdateQuestion.Click
        Dim eq As EvalQuestionsInfo = Nothing
        Select Case _myInfo.EvalQuestionUpdateMode
            Case EvalQuestionUpdateMode.add
                ' addQuestion returns the object it passed to the insert, so its
                ' EvalQuestionNumber is the number that was displayed.
                eq = addQuestion()
                If chkStayAfterAdd.Checked Then
                    ShowModuleMessage("Question#" & eq.EvalQuestionNumber.ToString & " added.", MessageType.IsSuccess)
                    ' Run after the insert, so the displayed number moves on to count + 1 for the
                    ' next question.
                    prepareForNewQuestion()
                Else
                    ' Without the checkbox ticked, a successful add leaves this editor at once.
                    GoBack()
                End If
            Case EvalQuestionUpdateMode.edit
                updateQuestion()
                ' An update never stays on this screen, which is why prepareForQuestionUpdate
                ' hides chkStayAfterAdd.
                GoBack()
        End Select

    End Sub


    Private Sub prepareForNewQuestion()
        lblEvalQuestionUpdateMode.Text = "Add a New Question"
        btnAddUpdateQuestion.Text = "Add"
        ' addQuestion reads this label back with CInt, so it must hold a plain integer.
        lblQuestionNumber.Text = CStr(getNextQuestionNumber())
        txtQuestionText.Text = ""
        chkStayAfterAdd.Visible = True
    End Sub

    ''' <summary>
    ''' The number is only displayed here; updateQuestion writes back the text alone, so editing can
    ''' never renumber a question.
    ''' </summary>
    Private Sub prepareForQuestionUpdate()
        btnAddUpdateQuestion.Text = "Update"
        Dim eq As EvalQuestionsInfo = EvalQuestionsController.EvalQuestions_SelectByID(_myInfo.EvalQuestionId)
        lblQuestionNumber.Text = eq.EvalQuestionNumber.ToString
        txtQuestionText.Text = eq.EvalQuestionText
        chkStayAfterAdd.Visible = False
        lblEvalQuestionUpdateMode.Text = "Update this Question"
    End Sub

    Private Function addQuestion() As EvalQuestionsInfo
        ' CreatedDate is stored as text from the server's local clock.
        Dim e As New EvalQuestionsInfo With {._EvaluationID = _myInfo.EvaluationID,
                                             .EvalQuestionNumber = CInt(lblQuestionNumber.Text),
                                             .EvalQuestionText = txtQuestionText.Text.Trim(),
                                             .CreatedByUser = UserId,
                                             .CreatedDate = DateTime.Now.ToString}
        ' Returns the object after the insert so the caller can report the number that was saved.
        EvalQuestionsController.EvalQuestions_Insert(e)
        Return e
    End Function

    Private Sub updateQuestion()
        Dim eq As EvalQuestionsInfo = EvalQuestionsController.EvalQuestions_SelectByID(_myInfo.EvalQuestionId)
        ' Only the text changes; the question keeps its number.
        eq.EvalQuestionText = txtQuestionText.Text.Trim()
        EvalQuestionsController.EvalQuestions_Update(eq)
    End Sub

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        GoBack()
    End Sub

    Private Sub GoBack()
        ' Both the return button and every finished save leave through here, to whichever control
        ' key the caller recorded in the data for this editor.
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
    End Sub
End Class
