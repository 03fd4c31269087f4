' Lists the questions of one evaluation in a grid and turns row commands into edits, deletes and
' up/down reorders. The evaluation id is kept in session under a key built from the control's ID.
' A flag telling whether student evaluations already exist is kept in view state. loadQuestionList
' refreshes both that flag and the grid, and it must run before row binding because RowDataBound
' reads the flag to pick its confirm prompts. Editing and adding are not done here: the control
' raises events so the hosting page can switch to an editor.
Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Partial Public Class EvalQuestionList
    Inherits System.Web.UI.UserControl

#Region " Members "

    ''' <summary>
    ''' Session key for EvaluationId, built from this control's ID, so each instance keeps its own
    ''' evaluation id.
    ''' </summary>
    Private ReadOnly Property KEY_EVALUATION_ID As String
        Get
            Return Me.ID & "EvaluationID"
        End Get
    End Property

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised for the edit command with edit mode and the question id; the host opens the editor,
    ''' since this control never loads the question itself.
    ''' </summary>
    Public Event EditEvalQuestionRequest(ByVal sender As Object, ByVal evalQuestionUpdateMode As utility.EvalQuestionUpdateMode, ByVal QuestionId As Integer)
    ''' <summary>
    ''' Raised by the add-new link; the host decides how creating a question begins.
    ''' </summary>
    Public Event AddEvalQuestionRequest(ByVal sender As Object)

#End Region

#Region " constants "

    ''' <summary>
    ''' View state key for the cached student-evaluation flag, which is kept per page state rather
    ''' than in session like the evaluation id.
    ''' </summary>
    Const KEY_EVALUATION_HAS_STUDENT_EVALS As String = "EvaluationHasStudentEvals"

#End Region

#Region "Properties"


    Public Property EvaluationHasStudentEvals() As Boolean
        Get
            ' A missing entry, as before the first load, reads as False. The setter stores a
            ' Boolean, and CType turns it into "True" or "False" so Boolean.Parse gets a parseable
            ' string.
            If Not ViewState.Item(KEY_EVALUATION_HAS_STUDENT_EVALS) Is Nothing Then
                Return Boolean.Parse(CType(ViewState.Item(KEY_EVALUATION_HAS_STUDENT_EVALS), String))
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState.Item(KEY_EVALUATION_HAS_STUDENT_EVALS) = value
        End Set
    End Property

#End Region

#Region " properties "

    Public Property EvaluationId() As Integer
        Get
            ' Held through sessionHelper so it survives postbacks; two instances with different
            ' IDs keep separate values.
            Return sessionHelper.IntegerValue(Page, KEY_EVALUATION_ID)
        End Get
        Set(ByVal Value As Integer)
            sessionHelper.IntegerValue(Page, KEY_EVALUATION_ID) = Value
        End Set
    End Property

    Private _navigator As navigator

    Public Property Navigator() As navigator
        Get
            Return _navigator
        End Get
        Set(ByVal value As navigator)
            _navigator = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    Public Sub Refresh()
        loadQuestionList()
    End Sub

#End Region

#Region "Private Methods"

    Private Sub loadQuestionList()
        Dim EvalQuestionsInfoList As List(Of EvalQuestionsInfo) = EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(EvaluationId)
        If EvalQuestionsInfoList.Count > 0 Then
            ' Only the first returned question's id goes to the helper, and its answer is used as
            ' the flag for the whole evaluation. An empty list sets False, so a value left from an
            ' earlier load does not remain.
            EvaluationHasStudentEvals = evalHelper.EvaluationHasStudentEvals(EvalQuestionsInfoList(0).EvaluationQuestionID)
        Else
            EvaluationHasStudentEvals = False
        End If


        gvQuestionList.DataSource = EvalQuestionsInfoList
        gvQuestionList.DataBind()
    End Sub

    Private Sub deleteQuestion(ByVal evaluationQuestionId As Integer)
        ' The grid is not refreshed here; the delete command handler reloads it afterwards.
        EvalQuestionsController.EvalQuestions_DeleteComplete(evaluationQuestionId)
    End Sub

    ''' <summary>
    ''' Reads the full list, lets reorder move the target question in the given direction, then
    ''' writes the whole list back so the stored order stays consistent across all questions.
    ''' </summary>
    Private Sub reorderQuestions(ByVal evaluationQuestionId As Integer, dir As reorder.direction)
        ' reorder all evaluationQuestions in this evaluation
        Dim EvalQuestionsInfoList As List(Of EvalQuestionsInfo) = EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(EvaluationId)
        reorder.ReorderEvalQuestions(EvalQuestionsInfoList, evaluationQuestionId, dir)
        EvalQuestionsController.EvalQuestions_UpdateList(EvalQuestionsInfoList)

        ' reload quetsionlist and reselect current question
        loadQuestionList()
        ' After rebinding, the row whose lblEvaluationQuestionID label matches the moved id is
        ' selected again, so the user keeps sight of the question they moved.
        gridViewHelper.selectGridViewRowByItemId(evaluationQuestionId, gvQuestionList, "lblEvaluationQuestionID")

    End Sub

    Private Sub loadQuestionForEdit(evaluationQuestionId As Integer)
        RaiseEvent EditEvalQuestionRequest(Me, utility.EvalQuestionUpdateMode.edit, evaluationQuestionId)
    End Sub

#End Region

#Region " event handlers "

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' put user code to initialize the page here
        If Not (IsPostBack) Then
            loadQuestionList()
        End If
    End Sub

    Protected Sub lnkbtnAddNewQuestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkbtnAddNewQuestion.Click
        RaiseEvent AddEvalQuestionRequest(Me)
    End Sub

    ''' <summary>
    ''' CommandArgument is parsed as the evaluation question id, not a row index; a non-numeric
    ''' argument makes CInt throw.
    ''' </summary>
    Protected Sub gvQuestionList_RowCommand1(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvQuestionList.RowCommand
        ' Convert the row index stored in the CommandArgument
        ' property to an Integer.
        Dim evaluationQuestionId As Integer = CInt(e.CommandArgument.ToString())

        ' Perform the toggle action indicated by the
        ' CommandName property value
        Select Case e.CommandName.ToLower
            Case "editquestion"
                loadQuestionForEdit(evaluationQuestionId)

            Case "deletequestion"
                deleteQuestion(evaluationQuestionId)
                ' Reload after deleting so both the grid and the student-evaluation flag reflect
                ' the removal; the reorder cases reload inside reorderQuestions.
                loadQuestionList()

            Case "up"
                reorderQuestions(evaluationQuestionId, reorder.direction.up)

            Case "down"
                reorderQuestions(evaluationQuestionId, reorder.direction.down)

        End Select
    End Sub

    ''' <summary>
    ''' Runs once per row during DataBind and relies on EvaluationHasStudentEvals having been set by
    ''' loadQuestionList just before binding.
    ''' </summary>
    Protected Sub gvQuestionList_RowDataBound1(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvQuestionList.RowDataBound

        If (e.Row.RowType = DataControlRowType.DataRow) Then 'if the select button is clicked
            ' confirm evalQuestion delete
            Dim currentEvalQuestionsInfo As EvalQuestionsInfo = CType(e.Row.DataItem, EvalQuestionsInfo)
            Dim imgEdit As ImageButton = CType(e.Row.FindControl("imgbtnQuestionEdit"), ImageButton)
            ' Edit gets a confirm prompt only when student evaluations exist; otherwise it posts
            ' back without asking.
            If EvaluationHasStudentEvals Then
                imgEdit.Attributes.Add("onclick", "javascript:return confirm('CAUTION: Since student evaluations already exist for this question, editing may invalidate responses. Are you sure you want to edit Question #" & currentEvalQuestionsInfo.EvalQuestionNumber.ToString & "?')")
            End If
            Dim imgDelete As ImageButton = CType(e.Row.FindControl("imgbtnQuestionDelete"), ImageButton)
            ' Delete always asks for confirmation, and the wording adds a caution when student
            ' evaluations exist; a false return from confirm cancels the postback.
            If Not EvaluationHasStudentEvals Then
                imgDelete.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete Question # " & currentEvalQuestionsInfo.EvalQuestionNumber.ToString & "?')")
            Else
                imgDelete.Attributes.Add("onclick", "javascript:return confirm('CAUTION: Since student evaluations already exist for this question, deleting may invalidate responses. Are you sure you want to delete Question #" & currentEvalQuestionsInfo.EvalQuestionNumber.ToString & "?')")
            End If

        End If
    End Sub


#End Region

End Class
