' Shows a student the evaluation questionnaire for a course and stores their answers. Page_Load
' loads the course-student record and its course from data passed by navigator, then binds one
' grid row per evaluation question. The grid's RowDataBound handler puts a radio list of the
' evaluation's scale values into each row. On submit, isValidData and saveAnswers find those lists
' again by the ID that getButtonListId derives from the question ID, so both sides must use the
' same scheme. Once the answers are inserted, the course-student record is flagged and the student
' is redirected to the dashboard.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports System.Web.UI.WebControls

Public Class StudentCourseEval
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Holds the course-student ID used to load the record, and the course ID passed on when the
    ''' student emails the course admin.
    ''' </summary>
    Private _myInfo As navigator.StudentCourseEvalData
    Private _evalAnsButtonList As RadioButtonList
    Private _infoScaleValues As List(Of EvalScaleValuesInfo)
    ''' <summary>
    ''' Reloaded on every request, so its completion flags match the stored record at the time of
    ''' that request.
    ''' </summary>
    Private _infoCourseStudent As CourseStudentsInfo
    Private _infoCourse As CoursesInfo

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs on every request, postbacks included, because the submit handler relies on
        ' _infoCourseStudent already being loaded.
        _myInfo = CType(navigator.GetUserControlData(Me.Page, navigator.UserControlKeyType.StudentCourseEval), navigator.StudentCourseEvalData)
        _infoCourseStudent = CourseStudentsController.CourseStudents_SelectByID(_myInfo.CourseStudentID)
        _infoCourse = CoursesController.Courses_SelectByID(_infoCourseStudent._CourseID)
        lblCourseNumber.Text = _infoCourse.CourseIDNumber
        lblCourseName.Text = _infoCourse.CourseName
        Dim evaluationId As Integer = _infoCourse._EvaluationID

        ' Sits outside the IsPostBack check because the radio lists are built at runtime. They
        ' must be recreated on each request with the same IDs so the posted selections can be
        ' found when btnSubmitEval_Click runs.
        loadEvaluationQuestions(evaluationId)

        If (Not Me.IsPostBack) Then

            ' Test completion is checked first, so a student who has not finished the test sees
            ' that warning even if the evaluation flag is already set.
            If (Not _infoCourseStudent.IsTestCompleted) Then
                pnlInner.Visible = False
                lblMainMessage.Text = "You have NOT finished the Test for this Course, please Return and finish the Course Test."
                lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
                lblMainMessage.Visible = True
                btnSubmitEval.Enabled = False
            Else

                If (_infoCourseStudent.IsEvalCompleted) Then
                    pnlInner.Visible = False
                    lblMainMessage.Text = "You have already completed the Evaluation for this Course."
                    lblMainMessage.CssClass = "dnnFormMessage dnnFormInfo"
                    lblMainMessage.Visible = True
                    btnSubmitEval.Enabled = False
                Else
                    pnlInner.Visible = True
                    lblMainMessage.Text = ""
                    lblMainMessage.Visible = False

                    ' Show appropriate Support Options
                    If (EvroLor.Modules.MightyLMS.settingsHelper.UseExternalSupport(Me.TabModuleId)) Then
                        btnSendCommentsToCourseAdmin.Visible = False
                        btnGetSupport.Visible = True
                        ' The trailing return false stops the button from posting back, so only
                        ' the popup window opens.
                        btnGetSupport.Attributes.Add("onclick", "window.open('" & EvroLor.Modules.MightyLMS.settingsHelper.ExternalSupportURL(Me.TabModuleId) & "','Support','toolbar=0,scrollbars=1,location=0,statusbar=0,menubar=0,resizable=0,left=0,top=0,titlebar=yes'); return false;")
                    Else
                        btnSendCommentsToCourseAdmin.Visible = True
                        btnGetSupport.Visible = False
                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a horizontal radio list in which each item's text is a scale value's ScaleDisplay and
    ''' its value is that EvaluationScaleID. The scale values are fetched on each call, which means
    ''' once per question row.
    ''' </summary>
    Private Function buildEvalAnswerButtonlist(ByVal evaluationId As Integer, _
                                               ByVal evaluationQuestionId As Integer) As RadioButtonList
        Dim evalAnsButtonList As New RadioButtonList
        evalAnsButtonList.ID = getButtonListId(evaluationQuestionId)
        evalAnsButtonList.RepeatDirection = RepeatDirection.Horizontal
        evalAnsButtonList.RepeatLayout = System.Web.UI.WebControls.RepeatLayout.Table
        Dim infoEvalScaleValues As List(Of EvalScaleValuesInfo)
        infoEvalScaleValues = EvalScaleValuesController.EvalScaleValues_SelectBy_EvaluationID(evaluationId)
        evalAnsButtonList.DataTextField = "ScaleDisplay"
        evalAnsButtonList.DataValueField = "EvaluationScaleID"
        evalAnsButtonList.DataSource = infoEvalScaleValues
        evalAnsButtonList.DataBind()
        Return evalAnsButtonList
    End Function

    ''' <summary>
    ''' For question ID 7 this yields "optlstAnswers_eqid7". The same string is used when the list
    ''' is added and when it is looked up.
    ''' </summary>
    Private Function getButtonListId(ByVal evalQuestionId As Integer) As String
        Return "optlstAnswers_eqid" & evalQuestionId.ToString
    End Function

    Private Sub loadEvaluationQuestions(ByVal evaluationId As Integer)
        Dim infoEvalQuestions As List(Of EvalQuestionsInfo)
        infoEvalQuestions = EvalQuestionsController.EvalQuestions_SelectBy_EvaluationID(evaluationId)
        EvalScaleValuesController.EvalScaleValues_SelectBy_EvaluationID(evaluationId)
        gvEvalQuestions.DataSource = infoEvalQuestions
        gvEvalQuestions.DataBind()
    End Sub

    ''' <summary>
    ''' Header and footer rows are skipped. Each data row must contain a PlaceHolder named
    ''' phButtonList to receive its list.
    ''' </summary>
    Protected Sub gvEvalQuestions_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvEvalQuestions.RowDataBound
        Dim theButtonList As RadioButtonList
        Dim phButtonList As PlaceHolder
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim infoEvalQuestion As EvalQuestionsInfo = CType(e.Row.DataItem, EvalQuestionsInfo)
            phButtonList = CType(e.Row.FindControl("phButtonList"), PlaceHolder)
            theButtonList = buildEvalAnswerButtonlist(infoEvalQuestion._EvaluationID, infoEvalQuestion.EvaluationQuestionID)
            phButtonList.Controls.Add(theButtonList)
        End If
    End Sub

    Protected Sub btnSubmitEval_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmitEval.Click
        If (_infoCourseStudent.IsEvalCompleted) Then
            ' Completed in another window since this page was opened: no second set of answers is stored.
            lblMainMessage.Text = "You have already completed the Evaluation for this Course."
            lblMainMessage.Visible = True
        ElseIf (isValidData()) Then
            saveAnswers()
            ' Answers are stored before the flag is set, so if an insert throws, the flag stays
            ' unset and the student can submit again.
            markCourseCompletedForStudent()

            Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentDashboard)

        Else
            lblMainMessage.Text = "Please Answer ALL Questions."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            lblMainMessage.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Checks every data row instead of stopping at the first gap, and returns True when the grid
    ''' has no rows. Each question ID is read back from the row's lblEvaluationQuestionID label so
    ''' the list's ID can be rebuilt.
    ''' </summary>
    Private Function isValidData() As Boolean
        Dim valid As Boolean = True

        Dim evaluationQuestionId As Integer
        For Each gvrEvalQuestion As GridViewRow In gvEvalQuestions.Rows
            If gvrEvalQuestion.RowType = DataControlRowType.DataRow Then
                evaluationQuestionId = Integer.Parse(CType(gvrEvalQuestion.FindControl("lblEvaluationQuestionID"), Label).Text)
                Dim rblOptions As RadioButtonList = CType(CType(gvrEvalQuestion.FindControl("phButtonList"), PlaceHolder).FindControl(getButtonListId(evaluationQuestionId)), RadioButtonList)
                ' SelectedIndex is -1 when no option in that list is chosen.
                If rblOptions.SelectedIndex < 0 Then
                    valid = False
                End If
            End If
        Next

        Return valid
    End Function

    ''' <summary>
    ''' Inserts one answer record per data row, pairing the question ID with the chosen scale ID. It
    ''' is called only after isValidData returns True, which matters because a list with nothing
    ''' selected gives an empty SelectedValue that Integer.Parse cannot read.
    ''' </summary>
    Private Sub saveAnswers()
        '    CourseStudentId
        '    EnvaluationScaleId
        '    CreatedByUser
        '    CreatedDate
        Dim courseStudentId As Integer = _infoCourseStudent.CourseStudentID
        Dim evaluationQuestionId As Integer
        Dim evaluationScaleId As Integer
        For Each gvrEvalQuestion As GridViewRow In gvEvalQuestions.Rows
            If gvrEvalQuestion.RowType = DataControlRowType.DataRow Then
                evaluationQuestionId = Integer.Parse(CType(gvrEvalQuestion.FindControl("lblEvaluationQuestionID"), Label).Text)
                Dim rblOptions As RadioButtonList = CType(CType(gvrEvalQuestion.FindControl("phButtonList"), PlaceHolder).FindControl(getButtonListId(evaluationQuestionId)), RadioButtonList)
                evaluationScaleId = Integer.Parse(rblOptions.SelectedValue)

                Dim infoSCEA = New StudentCourseEvalAnswersInfo With _
                                {._CourseStudentID = courseStudentId, _
                                 ._EvaluationQuestionID = evaluationQuestionId, _
                                 ._EvaluationScaleID = evaluationScaleId, _
                                  .CreatedByUser = Me.UserId, _
                                  .CreatedDate = Date.Now.ToString}
                StudentCourseEvalAnswersController.StudentCourseEvalAnswers_Insert(infoSCEA)
            End If

        Next
    End Sub


    ''' <summary>
    ''' Sets the evaluation flag and completion time on the record loaded in Page_Load, then writes
    ''' it back. Both Page_Load and the submit handler check this flag to block a second evaluation.
    ''' </summary>
    Private Sub markCourseCompletedForStudent()
        _infoCourseStudent.IsEvalCompleted = True
        _infoCourseStudent.DateCompleted = DateTime.Now.ToString
        CourseStudentsController.CourseStudents_Update(_infoCourseStudent)
    End Sub

    Protected Sub btnSendCommentsToCourseAdmin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSendCommentsToCourseAdmin.Click
        ' Passes this control's key as the return target, along with the course ID, so the email
        ' page knows where to come back to.
        navigator.SetUserControlData(Me.Page, New navigator.StudentEmailCourseAdminData(navigator.UserControlKeyType.StudentEmailCourseAdmin, navigator.UserControlKeyType.StudentCourseEval, _myInfo.CourseID))
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentEmailCourseAdmin)
    End Sub


End Class
