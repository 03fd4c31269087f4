Imports System.Web
Imports System.Web.UI.WebControls

Public Class StudentTest
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Marked serializable because an instance, including its question list, is stored in the page
    ''' ViewState through LastAnswerStatus and must survive the round trip between postbacks.
    ''' </summary>
    <Serializable()> _
    Protected Class AnswerData

        'data class for answer status

        ' variables moved to ViewState for more granular AJAX capability and strong type variables
        Public Const KEY_LAST_ANSWER_STATUS As String = "LastAnswerStatus"


        ''' <summary>
        ''' Status starts at firstAnswer in a new instance; the code shown never moves it to another
        ''' value.
        ''' </summary>
        Enum AnswerStatusEnum
            firstAnswer
            correctAnswer
            wrongAnswer
        End Enum

        ' instance variables

        Private _status As AnswerStatusEnum = AnswerStatusEnum.firstAnswer
        ''' <summary>
        ''' Starts at -1, a value that no answer row is assumed to use; the property converts the
        ''' stored object to and from Integer on access.
        ''' </summary>
        Private _lastCorrectTestAnswerId As Object = -1
        Private _lastQuestionAnsweredCorrectly As Object = False
        ''' <summary>
        ''' Number of questions picked for this session, not the course total; it is 0 when nothing
        ''' is left to ask, which makes loadNextQuestion report the end at once.
        ''' </summary>
        Private _questionCount As Integer = 0
        ''' <summary>
        ''' Index of the next question to show in QuestionList. loadNextQuestion increments it right
        ''' after reading, so between requests it equals the number of questions already shown.
        ''' </summary>
        Private _currQuestionIndex As Integer = 0
        Private _correctAnswerCount As Integer = 0
        ''' <summary>
        ''' Randomized questions for this session, built by buildQuestionList. It stays Nothing when
        ''' no questions remain, and that is only safe because QuestionCount is then 0.
        ''' </summary>
        Private _questionList As List(Of EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo) = Nothing

        'properties

        Public Property Status() As AnswerStatusEnum
            Get
                Return _status
            End Get
            Set(ByVal value As AnswerStatusEnum)
                _status = value
            End Set
        End Property

        Public Property LastCorrectTestAnswerId() As Integer
            Get
                Return _lastCorrectTestAnswerId
            End Get
            Set(ByVal value As Integer)
                _lastCorrectTestAnswerId = value
            End Set
        End Property

        Public Property LastQuestionAnsweredCorrectly() As Boolean
            Get
                Return _lastQuestionAnsweredCorrectly
            End Get
            Set(ByVal value As Boolean)
                _lastQuestionAnsweredCorrectly = value
            End Set
        End Property

        Public Property QuestionCount() As Integer
            Get
                Return _questionCount
            End Get
            Set(ByVal value As Integer)
                _questionCount = value
            End Set
        End Property

        Public Property CorrectAnswerCount() As Integer
            Get
                Return _correctAnswerCount
            End Get
            Set(ByVal value As Integer)
                _correctAnswerCount = value
            End Set
        End Property

        Public Property QuestionList() As List(Of EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo)
            Get
                Return _questionList
            End Get
            Set(ByVal value As List(Of EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo))
                _questionList = value
            End Set
        End Property

        Public Property CurrQuestionIndex() As Integer
            Get
                Return _currQuestionIndex
            End Get
            Set(ByVal value As Integer)
                _currQuestionIndex = value
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Leaves QuestionList and CurrQuestionIndex at their defaults, so an instance built this
        ''' way has no questions until buildQuestionList fills them.
        ''' </summary>
        Public Sub New(ByVal status As AnswerStatusEnum, ByVal lastCorrectTestAnswerId As Integer, ByVal lastQuestionAnsweredCorrectly As Boolean, ByVal questionCount As Integer, ByVal correctAnswerCount As Integer)
            _status = status
            _lastCorrectTestAnswerId = lastCorrectTestAnswerId
            _lastQuestionAnsweredCorrectly = lastQuestionAnsweredCorrectly
            _questionCount = questionCount
            _correctAnswerCount = correctAnswerCount
        End Sub


    End Class

    ''' <summary>
    ''' When ViewState holds nothing, the getter returns a new, unstored object, so changes made
    ''' through it are lost. Page_Load therefore assigns a fresh instance before buildQuestionList
    ''' and loadNextQuestion change its members in place.
    ''' </summary>
    Private Property LastAnswerStatus As AnswerData
        'Page ViewState 

        Get
            If (ViewState.Item("LastAnswerStatus") Is Nothing) Then
                Return New AnswerData
            Else
                Return DirectCast(ViewState.Item("LastAnswerStatus"), AnswerData)
            End If
        End Get
        Set(value As AnswerData)
            ViewState.Item("LastAnswerStatus") = value
        End Set
    End Property

    ''' <summary>
    ''' The button caption doubles as the page state. btnSubmit_Click switches on these exact
    ''' strings, so a caption set anywhere else would match neither case and the click would do
    ''' nothing.
    ''' </summary>
    Private Const BUTTON_CAPTION_NEXT_QUESTION As String = "Next Question"
    Private Const BUTTON_CAPTION_SUBMIT_ANSWER As String = "Submit Answer"



    ''' <summary>
    ''' These three fields are not kept between requests; Page_Load reloads them from the navigator
    ''' and the database on every request, including postbacks.
    ''' </summary>
    Private _myInfo As navigator.StudentTestData
    Private _infoCourseStudent As SqlDataProvider.CourseStudentsInfo
    Private _infoCourse As SqlDataProvider.CoursesInfo

#Region " Event Handlers "

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'set standard data shared information by navigator
        _myInfo = DirectCast(navigator.GetUserControlData(Page, navigator.UserControlKeyType.StudentTest), navigator.StudentTestData)
        ' Resolves the course through the enrollment record, so a bad CourseStudentId in the
        ' navigator data fails here before any control is touched.
        _infoCourseStudent = SqlDataProvider.CourseStudentsController.CourseStudents_SelectByID(_myInfo.CourseStudentId)
        _infoCourse = SqlDataProvider.CoursesController.Courses_SelectByID(_infoCourseStudent._CourseID) 'NumQuestionsToAsk 

        'only the first pass
        If Not IsPostBack Then

            'populate labels
            lblCourseNumber.Text = _infoCourse.CourseIDNumber
            lblCourseName.Text = _infoCourse.CourseName

            'only temporary
            Dim questions As List(Of SqlDataProvider.TestQuestionsInfo) =
                SqlDataProvider.TestQuestionsController.TestQuestions_SelectWithAnswersBy_CourseID(_infoCourseStudent._CourseID)

            ' Binds the full question list with answers to a diagnostic grid on the first load
            ' only; the grid keeps its rows across postbacks through its own state.
            gvQuestionsWithAnswers.DataSource = questions
            gvQuestionsWithAnswers.DataBind()


            ' Must be stored before buildQuestionList runs, so that its writes to QuestionList and
            ' QuestionCount land on the object that ViewState will carry to the next postback.
            LastAnswerStatus = New AnswerData

            ' build a randomized list of question for the test
            buildQuestionList(_infoCourse.CourseID,
                              _myInfo.CourseStudentId,
                              _infoCourse.NumQuestionsToAsk)

            ' Nothing here means no questions were picked, because the earlier answers already
            ' reach NumQuestionsToAsk or none are unanswered. The test is then scored and the page
            ' redirects without showing a question.
            If loadNextQuestion() IsNot Nothing Then
                btnSubmit.Text = BUTTON_CAPTION_SUBMIT_ANSWER
                pnlInner.Visible = True
            Else
                'edge case - something went wrong with last session
                Dim errorMsg As String = "This student course experience was left in an abnormal state. All questions and answers appear to have been completed for this course. Advancing to next step."
                utility.LogEvent("StudentTest",
                                   errorMsg,
                                    PortalSettings,
                                    UserInfo.UserID)

                handleLastQuestion()
            End If

        End If

        ' Runs on every request, so the counters always show the ViewState values from the end of
        ' the previous request. Changes made later in a click handler are only seen on the next
        ' postback.
        lblQuestionCount.Text = LastAnswerStatus.QuestionCount
        lblCurrQuestionIndex.Text = LastAnswerStatus.CurrQuestionIndex
        lblCorrectAnswerCount.Text = LastAnswerStatus.CorrectAnswerCount

    End Sub

    Private Sub buildQuestionList(ByVal courseId As Integer, ByVal courseStudentId As Integer, ByVal numQuestionsToAsk As Integer)

        Dim listAnsweredQuestions As List(Of EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo)
        Dim listUnAnsweredQuestions As List(Of EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo)

        Dim random As Random

        Dim numRandomQuestions As Integer
        Dim numRandomQuestionAdded As Integer

        ' On a retake, every answer stored for this enrollment is deleted first, so the answered
        ' list loaded next comes back empty and the whole test is asked again.
        If courseStudentHelper.IsStudentRetakingCourse Then
            'throw away the old answers when student retaking course
            Dim listAnswers As List(Of SqlDataProvider.StudentTestAnswersInfo) =
                SqlDataProvider.StudentTestAnswersController.StudentTestAnswers_SelectBy_CourseStudentID(courseStudentId)
            For Each testAnswer As SqlDataProvider.StudentTestAnswersInfo In listAnswers
                SqlDataProvider.StudentTestAnswersController.StudentTestAnswers_Delete(testAnswer)
            Next
        End If
        'build list of  answered questions - only possible when restart test
        listAnsweredQuestions = SqlDataProvider.TestQuestionsController.TestQuestions_SelectAnswered(courseStudentId)
        gvQuestionsAnswered.DataSource = listAnsweredQuestions
        gvQuestionsAnswered.DataBind()

        'set random selection type
        ' get list of all unanswered questions
        listUnAnsweredQuestions = SqlDataProvider.TestQuestionsController.TestQuestions_SelectUnanswered(courseStudentId)
        gvQuestionsUnAnswered.DataSource = listUnAnsweredQuestions
        gvQuestionsUnAnswered.DataBind()

        'get random generator
        random = New Random()

        'pick random questions
        numRandomQuestionAdded = 0
        ' Example: NumQuestionsToAsk 10 with 3 questions already answered gives 7 still to pick. A
        ' count of zero or less means the test is already covered.
        numRandomQuestions = numQuestionsToAsk - listAnsweredQuestions.Count

        'catch mistakes
        If numRandomQuestions <= 0 Then
            ' Leaves QuestionList as Nothing; QuestionCount 0 makes loadNextQuestion return
            ' Nothing before it indexes the list.
            numRandomQuestions = 0
            LastAnswerStatus.QuestionCount = 0
            Exit Sub
        End If

        ' pick randomly from unanswered list for remainder of the questions
        LastAnswerStatus.QuestionList = New List(Of EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo)
        ' Each pick is removed from the source list, so no question appears twice. The loop also
        ' ends early if fewer unanswered questions exist than needed, and QuestionCount then
        ' records the smaller number actually added.
        While listUnAnsweredQuestions.Count > 0
            Dim randomIndex As Integer = random.Next(0, listUnAnsweredQuestions.Count)
            LastAnswerStatus.QuestionList.Add(listUnAnsweredQuestions(randomIndex))
            numRandomQuestionAdded += 1
            listUnAnsweredQuestions.RemoveAt(randomIndex)
            If numRandomQuestionAdded = numRandomQuestions Then Exit While
        End While

        gvRandomizedQuestions.DataSource = LastAnswerStatus.QuestionList
        gvRandomizedQuestions.DataBind()
        ' Example: 7 needed but only 5 unanswered gives QuestionCount 5, and the session ends
        ' after those 5.
        LastAnswerStatus.QuestionCount = numRandomQuestionAdded

    End Sub

    Private Function loadNextQuestion() As EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo

        'out of questions
        If LastAnswerStatus.CurrQuestionIndex = LastAnswerStatus.QuestionCount Then
            Return Nothing
        End If

        Dim question As EvroLor.Modules.MightyLMS.SqlDataProvider.TestQuestionsInfo = LastAnswerStatus.QuestionList(LastAnswerStatus.CurrQuestionIndex)
        ' Counts questions answered in earlier sessions so the displayed number continues from
        ' them. Example: 10 to ask, QuestionCount 7, index 0 gives "Question 4 of 10".
        Dim numAnsweredQuestion As Integer = _infoCourse.NumQuestionsToAsk - LastAnswerStatus.QuestionCount
        lblQuestionNumber.Text = "Question " + (LastAnswerStatus.CurrQuestionIndex + numAnsweredQuestion + 1).ToString() + " of " + _infoCourse.NumQuestionsToAsk.ToString()
        ' Incremented before the answers are bound, so for the rest of the request the index
        ' already points past the question now shown.
        LastAnswerStatus.CurrQuestionIndex += 1

        lblQuestion.Text = question.TestQuestionText
        ' The description is stored HTML-encoded and decoded here for display.
        lblQuestionDesc.Text = HttpUtility.HtmlDecode(question.TestQuestionDesc)

        Dim answers As List(Of SqlDataProvider.TestAnswersInfo) =
            SqlDataProvider.TestAnswersController.TestAnswers_SelectBy_TestQuestionID(question.TestQuestionID)

        optlstAnswers.DataTextField = "TestAnswerText"
        ' The item value is the answer ID, which checkAnswer parses back into an Integer to look
        ' up the chosen answer.
        optlstAnswers.DataValueField = "TestAnswerID"
        optlstAnswers.DataSource = answers
        optlstAnswers.DataBind()
        optlstAnswers.ClearSelection() 'the answer posted for the last question stays selected through DataBind
        optlstAnswers.Enabled = True 'in case disabled bc wrong answer

        Return question
    End Function

    ''' <summary>
    ''' Every click comes through here; the button caption decides whether it submits an answer or
    ''' moves on after a wrong answer.
    ''' </summary>
    Protected Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click

        'decide what to do based on flag
        Select Case btnSubmit.Text
            Case BUTTON_CAPTION_NEXT_QUESTION
                ' set to get next question
                lblMainMessage.Visible = True
                lblMainMessage.Text = "Here is your next question..."
                lblMainMessage.CssClass = "dnnFormMessage dnnFormInfo"
                pnlCorrectAnswerMsg.Visible = False
                lblCorrectAnswerMsg.Text = ""
                ' The caption is set back to Submit before loading, so the next click is handled
                ' as an answer submission.
                btnSubmit.Text = BUTTON_CAPTION_SUBMIT_ANSWER

                'If Last Question Answered Incorrectly, Display Next Question 
                If loadNextQuestion() Is Nothing Then
                    'reached end of questions
                    handleLastQuestion()
                End If
            Case BUTTON_CAPTION_SUBMIT_ANSWER

                'check if submitted answer was correct
                checkAnswer()
        End Select


    End Sub

    Private Sub checkAnswer()

        ' SelectedIndex below zero means no option was chosen. The warning shows and nothing is
        ' saved, so the same question stays open.
        If optlstAnswers.SelectedValue Is Nothing Or optlstAnswers.SelectedIndex < 0 Then
            lblMainMessage.Visible = True
            lblMainMessage.Text = "You must select an Answer."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            Exit Sub
        Else
            lblMainMessage.Visible = False
            lblMainMessage.Text = ""
        End If

        ' The answer is looked up again in the database by the posted ID, so correctness comes
        ' from the stored row and not from anything on the page.
        Dim answerInfo As SqlDataProvider.TestAnswersInfo =
            SqlDataProvider.TestAnswersController.TestAnswers_SelectByID(Integer.Parse(optlstAnswers.SelectedValue))

        'record the answer in db
        Dim infoSelectedAnswer As New SqlDataProvider.StudentTestAnswersInfo _
        With {._CourseStudentID = _myInfo.CourseStudentId,
                ._TestAnswerID = answerInfo.TestAnswerID,
                .IsCorrectAnswer = answerInfo.IsCorrectAnswer,
                .CreatedByUser = UserId,
                .CreatedDate = Date.Now.ToString()}
        'prepare for inserting new one
        SqlDataProvider.StudentTestAnswersController.StudentTestAnswers_Insert(infoSelectedAnswer)

        ' A correct answer moves straight to the next question in the same postback. A wrong one
        ' stops on the current question until the Next Question click.
        If answerInfo.IsCorrectAnswer Then
            ' if selected an *correct* answer

            'If Last Question Answered Incorrectly, Display Next Question 
            lblMainMessage.Visible = True
            lblMainMessage.Text = "That was the correct answer, here is your next question..."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormSuccess"
            pnlCorrectAnswerMsg.Visible = False
            lblCorrectAnswerMsg.Text = ""
            btnSubmit.Text = BUTTON_CAPTION_SUBMIT_ANSWER

            If loadNextQuestion() Is Nothing Then
                'reached end of questions
                handleLastQuestion()
                'done
                Exit Sub
            End If

        Else

            'Last Question Answered Incorrectly

            ' Show Correct Answer 
            lblMainMessage.Visible = True
            lblMainMessage.Text = "You answered incorrectly..."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            ' Whether the correct answer is revealed depends on a per-module setting; without it,
            ' only the warning is shown.
            If settingsHelper.DisplayCorrectAnswersDuringTest(TabModuleId) Then
                pnlCorrectAnswerMsg.Visible = True
                lblCorrectAnswerMsg.Text = "The CORRECT answer is:"
                lblCorrectAnswerMsg.CssClass = "dnnFormMessage dnnFormInfo"

                'find the one correct answer
                Dim testAnswerID As Integer = getCorrectTestAnswerID(answerInfo)

                'SELECT THE CORRECT ANSWER ON THE FORM
                'select corresponding item on Datalist
                For Each item As ListItem In optlstAnswers.Items

                    ' Selects only the correct option so the student sees it. If no correct answer
                    ' was found, the ID is -1 and every option ends up unselected.
                    If item.Value = testAnswerID.ToString Then
                        item.Selected = True
                    Else
                        item.Selected = False
                    End If

                Next
            End If

            'no more answers are accepted
            optlstAnswers.Enabled = False
            btnSubmit.Text = BUTTON_CAPTION_NEXT_QUESTION

        End If

    End Sub

    ''' <summary>
    ''' Reloads all answers of the selected answer's question and returns the ID of the first one
    ''' flagged correct, or -1 if none is flagged.
    ''' </summary>
    Private Function getCorrectTestAnswerID(ByVal infoTestAnswerSelected As SqlDataProvider.TestAnswersInfo) As Integer

        Dim listTestAnswers As List(Of SqlDataProvider.TestAnswersInfo) =
                   SqlDataProvider.TestAnswersController.TestAnswers_SelectBy_TestQuestionID(infoTestAnswerSelected._TestQuestionID)

        'find the one correct answer
        Dim testAnswerID As Integer = -1
        For Each testQuestionAnswer As SqlDataProvider.TestAnswersInfo In listTestAnswers
            If testQuestionAnswer.IsCorrectAnswer Then
                testAnswerID = testQuestionAnswer.TestAnswerID
                Exit For
            End If
        Next

        Return testAnswerID
    End Function

    'navigator link set
    Private Sub handleLastQuestion()

        ' Reloaded from the database instead of using the fields from Page_Load, so the update
        ' below starts from the current row.
        Dim thisCourseStudentInfo As SqlDataProvider.CourseStudentsInfo =
            SqlDataProvider.CourseStudentsController.CourseStudents_SelectByID(_myInfo.CourseStudentId)
        pnlInner.Visible = False

        Dim infoCourse As SqlDataProvider.CoursesInfo =
                SqlDataProvider.CoursesController.Courses_SelectByID(thisCourseStudentInfo._CourseID)

        ' Counts correct answers stored for the whole enrollment, so questions answered correctly
        ' in earlier sessions count toward the score.
        Dim listQuestionsCorrectlyAnswered As List(Of SqlDataProvider.TestQuestionsInfo) = SqlDataProvider.TestQuestionsController.TestQuestions_SelectCorrectlyAnswered(_myInfo.CourseStudentId)
        Dim hasPassed As Boolean = False
        'decide if passed
        If infoCourse._PassCriteriaTypeID = 1 Then 'percentage
            ' Example: 8 correct of 10 to ask gives 100 * 0.8 = 80, which passes when
            ' PassCriteriaValue is 75.
            Dim percentPassed As Single = 100 * (CSng(listQuestionsCorrectlyAnswered.Count) / CSng(infoCourse.NumQuestionsToAsk))
            If percentPassed >= CSng(infoCourse.PassCriteriaValue) Then
                hasPassed = True
                Dim msg As String = "You passed the Test with a grade of " + (percentPassed * 100.0).ToString("##0.00") + "%" +
                    "<br><br>The minimum passing grade is " + CSng(infoCourse.PassCriteriaValue).ToString("##0.00") +
                    "%  correct answers." +
                    "<br><br>"
            Else
                Dim msg As String = "You did not pass the Test - your grade was " + (percentPassed * 100.0).ToString("##0.00") + "%" +
                                   "<br><br>The minimum passing grade is " + CSng(infoCourse.PassCriteriaValue).ToString("##0.00") +
                                   "%  correct answers." +
                                   "<br><br>"
            End If
        Else
            ' Example: with PassCriteriaValue 7, eight correct answers pass and six fail, whatever
            ' NumQuestionsToAsk is.
            If listQuestionsCorrectlyAnswered.Count >= infoCourse.PassCriteriaValue Then
                Dim msg As String = "You passed the Test by answering " + listQuestionsCorrectlyAnswered.Count.ToString() + " out of " + infoCourse.NumQuestionsToAsk.ToString + " questions.<br><br>The minimum passing score is " + infoCourse.PassCriteriaValue.ToString() + " correct answers.<br><br>"
                hasPassed = True
            Else
                Dim msg As String = "You did NOT pass the Test. You correctly answered " + listQuestionsCorrectlyAnswered.Count.ToString() + " out of " + infoCourse.NumQuestionsToAsk.ToString() + " questions.<br><br>You needed to have answered " + infoCourse.PassCriteriaValue.ToString() + " questions in order to have passed the Test.<br><br>"
            End If
        End If

        'set new values
        With thisCourseStudentInfo
            ' Marks the test completed and stores the result whether or not the student passed.
            .DateCompleted = Date.Now().ToString()
            .IsTestCompleted = True
            .HasPassed = hasPassed

        End With

        'update with new values
        SqlDataProvider.CourseStudentsController.CourseStudents_Update(thisCourseStudentInfo)

        'move on
        navigator.SetUserControlData(Page, New navigator.StudentTestResultsData(navigator.UserControlKeyType.StudentTestResults,
                navigator.UserControlKeyType.StudentDashboard,
                _myInfo.CourseStudentId,
                thisCourseStudentInfo._CourseID))
        ' Redirecting ends the request on this screen; the results screen reads the data set on
        ' the line before.
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentTestResults)
    End Sub

    ''' <summary>
    ''' The link text is the toggle state: "+" opens the test panel and anything else closes it.
    ''' </summary>
    Protected Sub lnkbtnTest_Click(sender As Object, e As EventArgs) Handles lnkbtnTest.Click

        If lnkbtnTest.Text = "+" Then
            pnlTest.Visible = True
            lnkbtnTest.Text = "-"
        Else
            pnlTest.Visible = False
            lnkbtnTest.Text = "+"
        End If

    End Sub

    ''' <summary>
    ''' Leaves the test without scoring; answers already saved stay in the database and count when
    ''' the test is resumed.
    ''' </summary>
    Protected Sub btnReviewCourse_Click(sender As Object, e As EventArgs) Handles btnReviewCourse.Click

        'set standard data shared information by navigator
        navigator.SetUserControlData(Page,
                                   New navigator.StudentViewCourseData(navigator.UserControlKeyType.StudentViewCourse,
                                                        navigator.UserControlKeyType.StudentDashboard,
                                                        _myInfo.CourseStudentId))


        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentViewCourse)

    End Sub

#End Region

End Class
