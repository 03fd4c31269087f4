' Shows the evaluations of the current module in a grid and lets the user create, edit or delete
' one, or go back to a control named in the query string. Create and edit do not happen here. They
' store an EvaluationEditorData record through navigator.SetUserControlData and then redirect to
' the evaluation editor by key, and edit also passes whether student evaluations exist. Deletion
' runs in this page: it removes each question of the evaluation before the evaluation itself and
' reports the outcome through ShowModuleMessage. Row binding attaches a delete confirmation whose
' wording depends on questions and student evaluations.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

#End Region

Partial Public Class EvaluationList
    Inherits MightyLMSModuleBase

#Region " Controls "

    Protected WithEvents lblMainMessage As EvroLorLabel
    Protected WithEvents pnlMain As System.Web.UI.WebControls.Panel
    Protected WithEvents gvEvaluationList As System.Web.UI.WebControls.GridView
    Protected WithEvents btnNewEvaluation As System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnReturn As System.Web.UI.WebControls.LinkButton

#End Region

#Region " Private Members "

    ''' <summary>
    ''' Return target used when the query string has no ReturnToUserControl value.
    ''' </summary>
    Private _returnToUserControl As navigator.UserControlKeyType = navigator.UserControlKeyType.SysAdminDashboard

#End Region

#Region " Event Handlers "

    Protected Sub Page_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Read on every request, postbacks included, because the field is not persisted and
        ' btnReturn_Click needs it on the postback that handles the click.
        If Request.QueryString("ReturnToUserControl") IsNot Nothing Then
            _returnToUserControl = CType(Request.QueryString("ReturnToUserControl"), navigator.UserControlKeyType)
        End If

        ' The grid is loaded once; later requests rely on view state, and a successful delete
        ' reloads it.
        If (Not IsPostBack) Then
            '
            ' load all evaluations available
            '
            loadEvaluationList()

        End If
    End Sub

    Private Sub loadEvaluationList()
        'load the course data
        Dim EvaluationsInfoList As List(Of EvaluationsInfo) = EvaluationsController.Evaluations_SelectAll(ModuleId)
        gvEvaluationList.DataSource = EvaluationsInfoList
        gvEvaluationList.DataBind()
    End Sub

    Protected Sub btnNewEvaluation_Click(sender As Object, e As System.EventArgs) Handles btnNewEvaluation.Click
        ' Add mode passes -1 as the evaluation id and False for student evaluations, and records
        ' the evaluation list as the control to return to.
        navigator.SetUserControlData(Page, New navigator.EvaluationEditorData(navigator.UserControlKeyType.EvaluationEditor, navigator.UserControlKeyType.EvaluationList, utility.EvaluationUpdateMode.add, -1, False))
        ' The editor data is stored before redirecting so it is already in place when the redirect
        ' happens.
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.EvaluationEditor)

    End Sub

    ''' <summary>
    ''' Both commands carry the evaluation id in CommandArgument; a non-numeric value makes CInt
    ''' throw.
    ''' </summary>
    Protected Sub gvEvaluationList_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvEvaluationList.RowCommand

        ' Convert the evaluation ID stored in the CommandArgument
        ' property to an Integer.
        Dim evaluationId As Integer = CInt(e.CommandArgument.ToString())

        ' Perform the toggle action indicated by the
        ' CommandName property value
        Select Case e.CommandName.ToLower
            Case "editevaluation"
                editEvaluation(evaluationId)
                Exit Select

            Case "deleteevaluation"
                ' The grid is reloaded only on success; on failure it keeps its rows and the
                ' warning message is shown.
                If deleteEvaluation(evaluationId) Then
                    loadEvaluationList()
                End If
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only if every question deletion and the evaluation deletion finish without an
    ''' exception. Questions go first, so if one fails midway the questions already deleted stay
    ''' deleted, the evaluation remains, and False is returned.
    ''' </summary>
    Private Function deleteEvaluation(evaluationId As Integer) As Boolean
        Dim result As Boolean
        Dim evaluationToDelete As EvaluationsInfo = EvaluationsController.Evaluations_SelectByID(evaluationId)

        Try
            '
            ' first delete all the evalquestions associated with the evaluation
            '
            Dim questionsToDelete As List(Of EvalQuestionsInfo) = EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(evaluationToDelete.EvaluationID)
            For Each question In questionsToDelete
                EvalQuestionsController.EvalQuestions_DeleteComplete(question.EvaluationQuestionID)
            Next

            '
            ' now delete the evaluation
            '
            EvaluationsController.Evaluations_Delete(evaluationToDelete)
            ' The name comes from the record fetched before deletion, so it is still available for
            ' the message.
            ShowModuleMessage("[" & evaluationToDelete.EvalName & "] Deleted", utility.MessageType.IsSuccess)
            result = True

        Catch ex As Exception
            ShowModuleMessage("Sorry...unable to delete the Evaluation named [" & evaluationToDelete.EvalName & "]", utility.MessageType.IsWarning)
            result = False

        End Try

        Return result

    End Function

    Protected Sub gvEvaluationList_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvEvaluationList.RowDataBound
        If (e.Row.RowType = DataControlRowType.DataRow) Then 'if the select button is clicked

            Dim currentEvaluation As EvaluationsInfo = CType(e.Row.DataItem, EvaluationsInfo)
            Dim imgDelete As ImageButton = DirectCast(e.Row.FindControl("imgbtnDelete"), ImageButton)

            ' Three prompt variants: no questions gives a plain prompt; questions without student
            ' evaluations mention the questions; with student evaluations both are mentioned. As
            ' in the question list control, only the first question is checked for student
            ' evaluations.
            If evalHelper.EvalHasQuestions(currentEvaluation.EvaluationID) Then
                Dim evalHasStudentEvals As Boolean = False
                Dim evalQuestionList As List(Of EvalQuestionsInfo) = EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(currentEvaluation.EvaluationID)
                ' The list comes from a separate query from EvalHasQuestions, so its count is
                ' checked again before reading item 0.
                If evalQuestionList.Count > 0 Then
                    evalHasStudentEvals = evalHelper.EvaluationHasStudentEvals(evalQuestionList(0).EvaluationQuestionID)
                End If
                If evalHasStudentEvals Then
                    ' JavaScriptStringEncode escapes quotes in the name so it cannot end the
                    ' single-quoted confirm string early.
                    imgDelete.Attributes.Add("onclick", "javascript:return confirm('Deleting this evaluation will automatically remove all associated questions and student evals. Are you sure you want to delete the evaluation [" & System.Web.HttpUtility.JavaScriptStringEncode(currentEvaluation.EvalName) & "]?')")
                Else
                    imgDelete.Attributes.Add("onclick", "javascript:return confirm('Deleting this evaluation will automatically remove all associated questions. Are you sure you want to delete the evaluation [" & System.Web.HttpUtility.JavaScriptStringEncode(currentEvaluation.EvalName) & "]?')")
                End If
            Else
                imgDelete.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete the evaluation [" & System.Web.HttpUtility.JavaScriptStringEncode(currentEvaluation.EvalName) & "]?')")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Computes the student-evaluation flag the same way as the row binder and hands it to the
    ''' editor with edit mode and the id; an evaluation with no questions gets False.
    ''' </summary>
    Private Sub editEvaluation(evaluationId As Integer)
        ' check
        Dim evalHasStudentEvals As Boolean = False

        Dim evalQuestionList As List(Of EvalQuestionsInfo) = EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(evaluationId)
        If evalQuestionList.Count > 0 Then
            evalHasStudentEvals = evalHelper.EvaluationHasStudentEvals(evalQuestionList(0).EvaluationQuestionID)
        End If
        navigator.SetUserControlData(Page, New navigator.EvaluationEditorData(navigator.UserControlKeyType.EvaluationEditor, navigator.UserControlKeyType.EvaluationList, utility.EvaluationUpdateMode.edit, evaluationId, evalHasStudentEvals))
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.EvaluationEditor)

    End Sub

    Protected Sub btnReturn_Click(sender As Object, e As System.EventArgs) Handles btnReturn.Click

        ' Goes to the control taken from the query string, or to SysAdminDashboard when none was
        ' given.
        Navigator.RedirectToUserControlByKey(_returnToUserControl)

    End Sub

#End Region

End Class
