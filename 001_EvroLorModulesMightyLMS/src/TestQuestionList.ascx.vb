' Lists a course's test questions in a grid and lets the user delete a question or move it up or
' down. Editing and adding are not done here: the control raises events that the host page must
' handle. CourseId is kept in session under a key built from the control's ID, and
' CourseHasStudents is kept in view state. When CourseHasStudents is true, the add link is
' disabled and each row's edit and delete buttons are hidden. The grid is bound on the first load
' and after each delete or reorder, and Refresh lets the host rebind it.
#Region " Namespaces "
Imports System.Data
Imports System.Data.SqlClient
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Entities
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
#End Region

Public Class TestQuestionList
    Inherits System.Web.UI.UserControl

#Region " Private Members "
    ''' <summary>
    ''' Prefixed with the control's ID, so ID "tql1" gives "tql1CourseID". Instances with different
    ''' IDs keep separate course ids in the same session.
    ''' </summary>
    Private ReadOnly Property KEY_COURSE_ID As String
        Get
            Return Me.ID + "CourseID"
        End Get
    End Property
    ''' <summary>
    ''' Carries the edit mode and the question's id. The host decides how to present the editor.
    ''' </summary>
    Public Event EditTestQuestionRequest(ByVal sender As Object, ByVal questionUpdateMode As utility.QuestionUpdateMode, ByVal QuestionId As Integer)
    Public Event AddTestQuestionRequest(ByVal sender As Object)

#End Region

    Public Property CourseHasStudents() As Boolean
        Get
            ' With no stored value the flag reads as False, so adding, editing and deleting stay
            ' available until a host sets it.
            If ViewState(KEY_QUESTION_LIST_COURSE_HAS_STUDENTS) IsNot Nothing Then
                Return Boolean.Parse(CStr(ViewState(KEY_QUESTION_LIST_COURSE_HAS_STUDENTS)))
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ViewState(KEY_QUESTION_LIST_COURSE_HAS_STUDENTS) = value

            ' Toggling the link here takes effect immediately, including on postbacks where
            ' Page_Load does not re-apply the flag.
            If value = True Then
                Me.lnkbtnAddNewQuestion.Enabled = False
            Else
                Me.lnkbtnAddNewQuestion.Enabled = True
            End If

        End Set
    End Property

    Public Property CourseId() As Integer
        Get
            ' The id round-trips through session as a string, so it must have been set before the
            ' grid is bound.
            Return CInt(sessionHelper.StringValue(Page, KEY_COURSE_ID))
        End Get
        Set(ByVal value As Integer)
            sessionHelper.StringValue(Page, KEY_COURSE_ID) = CStr(value)
        End Set
    End Property


#Region " Public Members "
    Private Const KEY_QUESTION_LIST_COURSE_HAS_STUDENTS As String = "TestQuestionListCourseHasStudents"

    Private _navigator As navigator
    Public Sub Refresh()
        loadQuestionList()
    End Sub

#End Region
    Public Property Navigator() As navigator
        Get
            Return _navigator
        End Get
        Set(value As navigator)
            _navigator = value
        End Set
    End Property

#Region " Event Handlers "

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack Then
            ' Repeats the setter's effect on the first request so the link matches the flag
            ' already stored in view state.
            If CourseHasStudents Then
                Me.lnkbtnAddNewQuestion.Enabled = False
            End If

            loadQuestionList()
        End If
    End Sub

#End Region

#Region " Private Methods "
    Private Sub loadQuestionList()
        Dim lst As List(Of SqlDataProvider.TestQuestionsInfo)
        lst = TestQuestionsController.TestQuestions_SelectBy_CourseID(CourseId)

        gvQuestionList.DataSource = lst
        gvQuestionList.DataBind()
    End Sub

    Private Sub deleteQuestion(ByVal testQuestionId As Integer)
        TestQuestionsController.TestQuestions_DeleteComplete(testQuestionId)
    End Sub

    ''' <summary>
    ''' Reads the full list fresh from the store, reorders it in memory, and writes the whole list
    ''' back. It then rebinds and reselects the moved question's row by the id in its hidden label,
    ''' so the user can see where the question went.
    ''' </summary>
    Private Sub reorderQuestions(ByVal testQuestionId As Integer, ByVal direction As reorder.direction)
        Dim lst As List(Of TestQuestionsInfo)
        lst = TestQuestionsController.TestQuestions_SelectBy_CourseID(CourseId)

        reorder.ReorderTestQuestions(lst, testQuestionId, direction)

        TestQuestionsController.TestQuestions_UpdateList(lst)

        loadQuestionList()
        gridViewHelper.selectGridViewRowByItemId(testQuestionId, Me.gvQuestionList, "lblTestQuestionID")
    End Sub

    Private Sub loadQuestionForEdit(ByVal testQuestionId As Integer)
        RaiseEvent EditTestQuestionRequest(Me, utility.QuestionUpdateMode.edit, testQuestionId)

    End Sub
#End Region

    Protected Sub lnkbtnAddNewQuestion_Click(sender As Object, e As EventArgs) Handles lnkbtnAddNewQuestion.Click
        RaiseEvent AddTestQuestionRequest(Me)
    End Sub

    Protected Sub gvQuestionList_RowCommand1(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvQuestionList.RowCommand
        ' Parsed before the command name is checked, so every row command, even an unhandled one,
        ' needs an integer argument.
        Dim testQuestionId As Integer = CInt(e.CommandArgument.ToString)

        ' Lowercased so the casing of command names in the markup doesn't matter. Delete rebinds
        ' here, reorder rebinds inside reorderQuestions, and edit leaves the grid as it is.
        Select Case e.CommandName.ToLower
            Case "editquestion"
                loadQuestionForEdit(testQuestionId)
                Exit Sub
            Case "deletequestion"
                deleteQuestion(testQuestionId)
                loadQuestionList()
                Exit Sub
            Case "up"
                reorderQuestions(testQuestionId, reorder.direction.up)
                Exit Sub
            Case "down"
                reorderQuestions(testQuestionId, reorder.direction.down)
                Exit Sub
            Case Else
                Exit Sub
        End Select

    End Sub

    Protected Sub gvQuestionList_RowDataBound1(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvQuestionList.RowDataBound
        ' Header and footer rows carry no question, so only data rows are handled.
        If e.Row.RowType = System.Web.UI.WebControls.DataControlRowType.DataRow Then
            Dim oQuestion As TestQuestionsInfo = CType(e.Row.DataItem, TestQuestionsInfo)

            Dim imgbtnQuestionEdit As System.Web.UI.WebControls.ImageButton = CType(e.Row.FindControl("imgbtnQuestionEdit"), System.Web.UI.WebControls.ImageButton)
            If CourseHasStudents Then
                imgbtnQuestionEdit.Visible = False
            End If
            Dim imgbtnQuestionDelete As System.Web.UI.WebControls.ImageButton = CType(e.Row.FindControl("imgbtnQuestionDelete"), System.Web.UI.WebControls.ImageButton)

            ' Without students, the delete button gets a browser confirm naming the question, for
            ' example "Question # 3". Returning false from the confirm cancels the postback. With
            ' students, the button is hidden, just as the edit button is above.
            If Not CourseHasStudents Then
                imgbtnQuestionDelete.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete Question # " & oQuestion.TestQuestionNumber.ToString() & "?')")
            Else
                imgbtnQuestionDelete.Visible = False
            End If

        End If
    End Sub
End Class
