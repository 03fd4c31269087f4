' Lets a user add or edit one evaluation in the current module and set whether it is the module's
' default. Each request starts in Page_Load, which reads the shared EvaluationEditorData into
' _myInfo; every handler depends on it. The update button either inserts a new evaluation or saves
' changes and returns to the caller. Marking an evaluation as default first clears the flag on the
' module's other default evaluation, and the button gets a browser confirm prompt. Requests from
' the embedded question list store the evaluation's context and redirect to the question editor.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports System.Web.UI

Public Class EvaluationEditor
    Inherits MightyLMSModuleBase


    ''' <summary>
    ''' ID of another evaluation in this module that is currently the default, or -1 if there is
    ''' none; it is recomputed in each place it is used.
    ''' </summary>
    Protected _evaluationIDCurrentlyIsDefault As Integer = -1
    Private _myInfo As EvaluationEditorData
#Region "Page Events"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            HideModuleMessage()

            ' This runs on postbacks too, because the click and question-list handlers run after
            ' Load and read _myInfo.
            _myInfo = CType(GetUserControlData(Page, UserControlKeyType.EvaluationEditor), EvaluationEditorData)

            'The related questions control
            EvalQuestionList1.Navigator = Navigator
            EvalQuestionList1.EvaluationId = _myInfo.EvaluationId
            EvalQuestionList1.EvaluationHasStudentEvals = _myInfo.EvaluationHasStudentEvals

            ' The form is filled only on first display, so a postback does not overwrite what the
            ' user typed.
            If Not IsPostBack Then
                loadEvaluationInfo()
            End If
        Catch ex As Exception
            ShowModuleMsgAndLogEx(ex, "attempting to show the list of Evaluations")
        End Try

    End Sub
#End Region

    Private Sub loadEvaluationInfo()
        ' In add mode there is no saved evaluation ID yet, so the question list is hidden until
        ' the first save.
        If _myInfo.EvaluationUpdateMode = EvaluationUpdateMode.edit Then
            Dim e As EvaluationsInfo = EvaluationsController.Evaluations_SelectByID(_myInfo.EvaluationId)
            txtName.Text = e.EvalName
            txtDesc.Text = e.EvalDesc
            chkIsDefault.Checked = e.IsDefault
            EvalQuestionList1.Visible = True
            btnUpdate.Text = "Update"
        Else
            EvalQuestionList1.Visible = False
            btnUpdate.Text = "Add"

        End If
    End Sub

#Region "EvalQuestion Handlers"
    Protected Sub EvalQuestionList1_AddEvalQuestionRequest(ByVal sender As Object) Handles EvalQuestionList1.AddEvalQuestionRequest
        Try
            ' The question ID is -1 in add mode. EvaluationEditor is passed as the return key so
            ' the question editor can navigate back here.
            SetUserControlData(Page, New EvalQuestionEditorData(UserControlKeyType.EvalQuestionEditor, UserControlKeyType.EvaluationEditor, _myInfo.EvaluationUpdateMode, _myInfo.EvaluationId, _myInfo.EvaluationHasStudentEvals, EvalQuestionUpdateMode.add, -1))
            Navigator.RedirectToUserControlByKey(UserControlKeyType.EvalQuestionEditor)
        Catch ex As Exception
            ShowModuleMsgAndLogEx(ex, "attempting to show the Evaluation Question add screen")
        End Try
    End Sub

    Protected Sub EvalQuestionList1_EditEvalQuestionRequest(ByVal sender As System.Object, ByVal evalQuestionUpdateMode As EvalQuestionUpdateMode, ByVal evalQuestionId As Integer) Handles EvalQuestionList1.EditEvalQuestionRequest
        Try
            SetUserControlData(Page, New EvalQuestionEditorData(UserControlKeyType.EvalQuestionEditor, UserControlKeyType.EvaluationEditor, _myInfo.EvaluationUpdateMode, _myInfo.EvaluationId, _myInfo.EvaluationHasStudentEvals, evalQuestionUpdateMode, evalQuestionId))
            Navigator.RedirectToUserControlByKey(UserControlKeyType.EvalQuestionEditor)
        Catch ex As Exception
            ShowModuleMsgAndLogEx(ex, "attempting to show the Evaluation Question edit screen")
        End Try
    End Sub
#End Region

    Protected Sub btnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdate.Click
        Try

            Dim eval As EvaluationsInfo = Nothing
            Select Case _myInfo.EvaluationUpdateMode
                Case EvaluationUpdateMode.add
                    eval = addEvaluation()
                    ' After an insert, the screen switches to edit mode with the new ID and
                    ' reloads, so the user stays here and the question list appears. An edit
                    ' instead redirects back with a message.
                    _myInfo.EvaluationUpdateMode = EvaluationUpdateMode.edit
                    _myInfo.EvaluationId = eval.EvaluationID
                    loadEvaluationInfo()
                    ShowModuleMessage("Evaluation [" & eval.EvalName & "] Added", MessageType.IsSuccess)
                Case EvaluationUpdateMode.edit
                    eval = updateEvaluation()
                    GoBack(MessageType.IsSuccess, "Evaluation [" & eval.EvalName & "] Updated")
            End Select
        Catch ex As Exception
            ShowModuleMsgAndLogEx(ex, "attempting to add/update an Evaluation")
        End Try
    End Sub

    Private Function addEvaluation() As EvaluationsInfo
        Dim e As New EvaluationsInfo With {._ModuleID = ModuleId,
                                           .EvalName = txtName.Text.Trim(),
                                           .EvalDesc = txtDesc.Text.Trim()}
        With e
            If chkIsDefault.Checked Then
                ' The old default is cleared before the insert, so the new evaluation replaces it
                ' as the module's default.
                _evaluationIDCurrentlyIsDefault = GetEvaluationIdCurrentlyIsDefault()
                If _evaluationIDCurrentlyIsDefault <> -1 Then
                    Dim e2 As EvaluationsInfo = EvaluationsController.Evaluations_SelectByID(_evaluationIDCurrentlyIsDefault)
                    e2.IsDefault = False
                    EvaluationsController.Evaluations_Update(e2)
                End If
            End If
            .IsDefault = chkIsDefault.Checked
            .CreatedByUser = UserId
            ' DateTime.ToString with no arguments formats the local time using the current
            ' culture.
            .CreatedDate = DateTime.Now.ToString
            EvaluationsController.Evaluations_Insert(e)
        End With
        Return e
    End Function


    Private Function updateEvaluation() As EvaluationsInfo
        ' The stored record is loaded first, so fields this form does not edit, such as the
        ' creator, keep their values on update.
        Dim e As EvaluationsInfo = EvaluationsController.Evaluations_SelectByID(_myInfo.EvaluationId)
        With e
            .EvaluationID = _myInfo.EvaluationId
            ._ModuleID = ModuleId
            .EvalName = txtName.Text.Trim()
            .EvalDesc = txtDesc.Text.Trim()
            If chkIsDefault.Checked Then
                _evaluationIDCurrentlyIsDefault = GetEvaluationIdCurrentlyIsDefault()
                If _evaluationIDCurrentlyIsDefault <> -1 Then
                    Dim e2 As EvaluationsInfo = EvaluationsController.Evaluations_SelectByID(_evaluationIDCurrentlyIsDefault)
                    e2.IsDefault = False
                    EvaluationsController.Evaluations_Update(e2)
                End If
            End If
            .IsDefault = chkIsDefault.Checked
            EvaluationsController.Evaluations_Update(e)
        End With
        Return e
    End Function

    Protected Sub chkIsDefault_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIsDefault.CheckedChanged
        Try
            ' This runs before the button is clicked, so the confirm prompt is added to or removed
            ' from the button right after the checkbox changes.
            _evaluationIDCurrentlyIsDefault = GetEvaluationIdCurrentlyIsDefault()
        Catch ex As Exception
            ShowModuleMsgAndLogEx(ex, "attempting to set the current Evaluation as the default")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first evaluation in the module, other than the one being edited, that has
    ''' IsDefault set. For example, with evaluation 3 as the default and evaluation 7 being edited
    ''' and checked, it returns 3 and the prompt names evaluation 3. When editing evaluation 3
    ''' itself, it returns -1. When the box is unchecked, it returns -1.
    ''' </summary>
    Private Function GetEvaluationIdCurrentlyIsDefault() As Integer
        Dim result As Integer = -1
        If chkIsDefault.Checked Then
            Dim currentEvaluations As List(Of EvaluationsInfo) = EvaluationsController.Evaluations_SelectAll(ModuleId)
            For Each ei As EvaluationsInfo In currentEvaluations
                If ei.EvaluationID <> _myInfo.EvaluationId Then
                    If ei.IsDefault Then
                        result = ei.EvaluationID
                        ' The name is encoded so quotes in it cannot break the script. Returning
                        ' false when the user cancels stops the postback.
                        btnUpdate.Attributes.Add("onclick", "if (!confirm('By clicking OK, [" & System.Web.HttpUtility.JavaScriptStringEncode(ei.EvalName) & "] will no longer be the default evaluation. Are you sure you want to set this evaluation as the new default?')){return false;}")
                        Exit For
                    End If
                End If
            Next
        Else
            ' This clears every attribute on the button, not just the onclick prompt.
            btnUpdate.Attributes.Clear()

        End If
        Return result
    End Function

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        GoBack()
    End Sub

    ''' <summary>
    ''' With no message, it simply redirects. With a message but no type, only the ShowMessage
    ''' parameter is sent. Otherwise the message type is also passed.
    ''' </summary>
    Private Sub GoBack(Optional ByVal msgType As MessageType = MessageType.none, Optional ByVal msg As String = "")
        If msg = String.Empty Then
            Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
            Exit Sub
        End If
        If msgType = MessageType.none Then
            Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey, "ShowMessage=" & msg)
        Else
            Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey, msgType, "ShowMessage=" & msg)
        End If
    End Sub


End Class
