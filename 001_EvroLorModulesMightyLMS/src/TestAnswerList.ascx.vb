' Lists a question's test answers in a grid, supporting delete and up/down reordering in place.
' Editing and adding are only raised as events for the hosting page. The question ID is kept in
' session and the course's has-students flag in ViewState. Each change reloads the list through
' loadAnswerList, which also warns when no answer is marked correct.
Imports System.Web.UI.WebControls
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Public Class TestAnswerList
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Raised with the edit mode and the answer ID, so the host can open the editor for that
    ''' answer.
    ''' </summary>
    Public Event EditTestAnswerRequest(sender As Object, answerUpdateMode As utility.AnswerUpdateMode, answerId As Integer)
    Public Event AddTestAnswerRequest(sender As Object)

#Region "UserControl Properties"
    Const KEY_ANSWER_LIST_COURSE_HAS_STUDENTS As String = "TestAnswerListCourseHasStudents"
    Public Property CourseHasStudents() As Boolean
        Get
            ' The value is stored as a Boolean and read back through its string form; when nothing
            ' is stored, the result is False.
            If Not ViewState(KEY_ANSWER_LIST_COURSE_HAS_STUDENTS) Is Nothing Then
                Return Boolean.Parse(CStr(ViewState(KEY_ANSWER_LIST_COURSE_HAS_STUDENTS)))
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState(KEY_ANSWER_LIST_COURSE_HAS_STUDENTS) = value
        End Set
    End Property

    Public Property QuestionId() As Integer
        Get
            ' Kept in session rather than ViewState under the key "TestQuestionID", so it persists
            ' across requests and can be read elsewhere under that key.
            Return sessionHelper.IntegerValue(Page, "TestQuestionID")
        End Get
        Set(ByVal value As Integer)
            sessionHelper.IntegerValue(Page, "TestQuestionID") = value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Lets the host rebuild the grid, for example after returning from the answer editor.
    ''' </summary>
    Public Sub Refresh()
        loadAnswerList()
    End Sub
#End Region

#Region "Event Procedures"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' The flag must be set before the first load for the add button to be disabled.
            If CourseHasStudents Then
                btnAddUpdateAnswer.Enabled = False
            End If
            loadAnswerList()
        End If
    End Sub

    Protected Sub gvAnswerList_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvAnswerList.RowCommand
        ' Every command argument is parsed as an integer answer ID, so each grid command must
        ' carry one; command names are matched in lower case.
        Dim itemId As Integer = CInt(e.CommandArgument.ToString())
        Select Case e.CommandName.ToLower()
            Case "editanswer"
                loadAnswerForEdit(itemId)
            Case "deleteanswer"
                TestAnswersController.TestAnswers_Delete(itemId)
                loadAnswerList()
            Case "up"
                reorderAnswers(itemId, reorder.direction.up)
            Case "down"
                reorderAnswers(itemId, reorder.direction.down)
        End Select
    End Sub

    Protected Sub gvAnswerList_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvAnswerList.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim testAnswer As TestAnswersInfo = CType(e.Row.DataItem, TestAnswersInfo)
            Dim imgButton As ImageButton = CType(e.Row.FindControl("imgbtnAnswerEdit"), ImageButton)
            ' With students enrolled, both the edit and delete buttons are hidden per row; the
            ' delete button first gets a browser confirm naming the answer number.
            If CourseHasStudents Then imgButton.Visible = False
            imgButton = CType(e.Row.FindControl("imgbtnAnswerDelete"), ImageButton)
            imgButton.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete Answer # " & testAnswer.TestAnswerNumber.ToString() & "?')")
            If CourseHasStudents Then imgButton.Visible = False
        End If
    End Sub

    Protected Sub btnAddUpdateAnswer_Click(sender As Object, e As EventArgs) Handles btnAddUpdateAnswer.Click
        RaiseEvent AddTestAnswerRequest(Me)
    End Sub
#End Region

#Region "Methods"
    Private Sub loadAnswerList()
        Dim allAnswers As List(Of TestAnswersInfo) = TestAnswersController.TestAnswers_SelectBy_TestQuestionID(QuestionId)
        gvAnswerList.DataSource = allAnswers
        gvAnswerList.DataBind()
        ' check for presence of a Correct Answer
        Dim isCorrectAnswerPresent As Boolean = False
        For Each tai As TestAnswersInfo In allAnswers
            If tai.IsCorrectAnswer Then
                isCorrectAnswerPresent = True
                Exit For
            End If
        Next
        If isCorrectAnswerPresent Then
            HideModuleMessage()
        Else
            ' Also shown for a question with no answers at all, since the loop then finds nothing.
            ShowModuleMessage("Warning: no Correct Answer has yet been specified.", utility.MessageType.IsWarning)
        End If
    End Sub

    Private Sub loadAnswerForEdit(testAnswerId As Integer)
        RaiseEvent EditTestAnswerRequest(Me, utility.AnswerUpdateMode.edit, testAnswerId)
    End Sub

    Private Sub reorderAnswers(testAnswerId As Integer, direction As reorder.direction)
        Dim allAnswers As List(Of TestAnswersInfo) = TestAnswersController.TestAnswers_SelectBy_TestQuestionID(QuestionId)
        ' The full answer list is reordered in memory, saved as a whole, and reloaded; the moved
        ' row is then reselected by matching its ID in the lblTestAnswerID label.
        reorder.ReorderTestAnswers(allAnswers, testAnswerId, direction)
        TestAnswersController.TestAnswers_UpdateList(allAnswers)
        loadAnswerList()
        gridViewHelper.selectGridViewRowByItemId(testAnswerId, gvAnswerList, "lblTestAnswerID")
    End Sub
#End Region

End Class
