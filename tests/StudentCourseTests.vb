Imports System.IO
Imports System.Text.RegularExpressions
Imports World = EvroLor.Modules.MightyLMS.Tests.StudentTests.World

''' <summary>
''' Issue 9: a student registered for an active course views it, takes its test, sees the results (and the mail),
''' evaluates it and retakes it when failed, driven through the running site. Data comes from Db.Insert
''' and StudentTests.World (a new user in a module of their own).
''' </summary>
Public Class StudentCourseTests

    ''' <summary>A course of the world's module with questions "Qn" whose answers are "Right n" and "Wrong n".</summary>
    Private Shared Function NewCourse(w As World, number As String, questions As Integer, toAsk As Integer,
                                      Optional evaluationId As Integer = 0, Optional criteriaTypeId As Integer = 0, Optional criteriaValue As Integer = 1) As Integer
        ' The defaults leave criteria type 0 with value 1, so one correct answer passes, as
        ' AFailedCourseIsRetakenFromTheStart shows. With evaluationId 0 the course offers no
        ' evaluation step, as ACourseWithoutEvaluationCompletesWhenPassed shows.
        Dim courseId = w.NewCourse(number, evaluationId:=evaluationId, criteriaTypeId:=criteriaTypeId, criteriaValue:=criteriaValue, toAsk:=toAsk)
        For n = 1 To questions
            ' The question text is "<number> Q<n>", which is the pattern Question() reads back
            ' from the test page.
            Dim q = Db.Insert("EvroLorMLMS_TestQuestions", "_CourseID", courseId, "TestQuestionNumber", n, "TestQuestionText", number & " Q" & n, "DisplayOrder", n)
            ' Answer 1 is always right and answer 2 wrong, both listed in that order; Answer()
            ' picks by label text, not by position.
            Db.Insert("EvroLorMLMS_TestAnswers", "_TestQuestionID", q, "TestAnswerNumber", 1, "TestAnswerText", "Right " & n, "DisplayOrder", 1, "IsCorrectAnswer", 1)
            Db.Insert("EvroLorMLMS_TestAnswers", "_TestQuestionID", q, "TestAnswerNumber", 2, "TestAnswerText", "Wrong " & n, "DisplayOrder", 2, "IsCorrectAnswer", 0)
        Next
        Return courseId
    End Function

    ''' <summary>An evaluation with two questions and a three-step scale.</summary>
    Private Shared Function NewEvaluation(w As World) As Integer
        ' The evaluation is stored as its module's default and returned for use as a course's
        ' evaluationId.
        Dim e = Db.Insert("EvroLorMLMS_Evaluations", "_ModuleID", w.ModuleId, "EvalName", "Eval " & w.UserName, "IsDefault", 1)
        For n = 1 To 2
            Db.Insert("EvroLorMLMS_EvalQuestions", "_EvaluationID", e, "EvalQuestionNumber", n, "EvalQuestionText", "Rate point " & n, "DisplayOrder", n)
        Next
        ' The ScaleValues run 1 to 3 in display order, so "Excellent" is the last radio of each
        ' question's list, which EvaluatingThePassedCourseCompletesIt relies on.
        Dim scale = {"Poor", "Good", "Excellent"}
        For n = 0 To 2
            Db.Insert("EvroLorMLMS_EvalScaleValues", "_EvaluationID", e, "ScaleDisplay", scale(n), "ScaleValue", n + 1, "DisplayOrder", n + 1)
        Next
        Return e
    End Function

    ''' <summary>From the dashboard: resume the course's row, then (the course files viewed) take the test.</summary>
    Private Shared Function StartTest(w As World, number As String) As WebPage
        ' Resume is clicked in the course's row of the active-courses grid. It either lands on the
        ' view-course page or, for a test left half-way, goes straight to the test.
        Dim d = w.Open("StudentDashboard")
        Dim p = w.Browser.PostBack(d, w.RowTarget(d, "gvMyActiveCourse", number, "imgbtnResume"))
        ' On the view-course page the hidden field is posted as "true", as the page's onclick
        ' script sets it once a file is opened; without it Take Test is refused.
        If p.Url.Contains("ctl=StudentViewCourse") Then p = w.Browser.PostBack(p, w.Id("btnTakeTest"), "", Values("hfHasClickedCourse", "true"))
        Assert.Contains("ctl=StudentTest", p.Url)
        Return p
    End Function

    ''' <summary>The answers offered on the test page: (form name, value, text).</summary>
    Private Shared Function Options(p As WebPage) As List(Of String())
        ' The pattern allows disabled="disabled", which the page shows after a wrong answer. Each
        ' entry is {radio name, answer id, label text}.
        Return Regex.Matches(p.Html, "type=""radio"" name=""([^""]*optlstAnswers)"" (?:disabled=""disabled"" )?value=""(\d+)""[^>]*>\s*<label[^>]*>([^<]*)<").
            Cast(Of Match)().Select(Function(m) {m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value}).ToList()
    End Function

    ''' <summary>Chooses the right or the wrong answer and submits it; after a wrong one, moves on to the next question.</summary>
    Private Shared Function Answer(w As World, p As WebPage, right As Boolean) As WebPage
        ' First throws when no label starts with the wanted word, so a page that offers no answers
        ' fails here.
        Dim o = Options(p).First(Function(x) x(2).StartsWith(If(right, "Right", "Wrong")))
        ' Posting the radio's name with an answer id selects that answer, since WebPage.Fields
        ' holds no radio unless one is checked.
        p = w.Browser.Post(p, "btnSubmit", Values(o(0), o(1)))
        ' A wrong answer leaves a page that shows the correct answer with a Next Question button,
        ' so a second submit is needed to move on. A right answer moves on at once.
        If Not right Then p = w.Browser.Post(p, "btnSubmit")
        Return p
    End Function

    Private Shared Function Question(p As WebPage) As String
        ' Reads "Question x of y <course number> Qn" with single digits, so it suits the small
        ' tests here. With no match it returns "".
        Return Regex.Match(p.Text, "Question \d of \d \S+ Q\d").Value
    End Function

    <Fact>
    Public Sub ViewCourseOpensItsFilesAndLinksAndConfirmsViewing()
        Dim w As New World()
        w.MakeStudent()
        Dim courseId = NewCourse(w, "VIEW-1", 1, 1)
        ' The files are written into the running site's folder, so the links on the page can serve
        ' them.
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("MLMS_SITE_DIR"), "Portals", "0", "eLearningCourseFiles")
        Directory.CreateDirectory(folder)
        ' Prefixing the file names with the test's user name keeps them apart from files written
        ' by other tests.
        Dim lesson = w.UserName & "-lesson.txt", extra = w.UserName & "-extra.txt"
        File.WriteAllText(Path.Combine(folder, lesson), "lesson text")
        File.WriteAllText(Path.Combine(folder, extra), "extra text")
        ' File 1 lives on the site and file 2 is an external URL; one supplementary file and one
        ' link are added as well.
        Db.Insert("EvroLorMLMS_CourseFiles", "_CourseID", courseId, "FileNumber", 1, "FileTitle", "Lesson file", "IsExternalURL", 0, "WebFileSystemFileName", lesson)
        Db.Insert("EvroLorMLMS_CourseFiles", "_CourseID", courseId, "FileNumber", 2, "FileTitle", "Lesson video", "IsExternalURL", 1, "ExternalURL", "http://example.com/video")
        Db.Insert("EvroLorMLMS_CourseSuppFiles", "_CourseID", courseId, "FileNumber", 1, "FileTitle", "Extra reading", "WebFileSystemFileName", extra)
        Db.Insert("EvroLorMLMS_CourseLinks", "_ModuleID", w.ModuleId, "_CourseID", courseId, "LinkNumber", 1, "LinkTitle", "Guideline", "LinkURL", "http://example.com/guide")
        Dim enrolment = w.Enrol(courseId, False, False, False)
        Dim d = w.Open("StudentDashboard")
        Dim p = w.Browser.PostBack(d, w.RowTarget(d, "gvMyActiveCourse", "VIEW-1", "imgbtnResume"))
        Assert.Contains("ctl=StudentViewCourse", p.Url)
        ' Finds the href of the anchor whose text is exactly the title. Links to the site's own
        ' files are relative, hence the "/" prefix when opening them.
        Dim href = Function(title As String) Regex.Match(p.Html, "href=""([^""]*)""[^>]*>" & title & "<").Groups(1).Value
        Assert.Equal("lesson text", w.Browser.Get("/" & href("Lesson file")).Html)
        Assert.Equal("extra text", w.Browser.Get("/" & href("Extra reading")).Html)
        ' External files and links keep the URL as stored.
        Assert.Equal("http://example.com/video", href("Lesson video"))
        Assert.Equal("http://example.com/guide", href("Guideline"))
        ' The quotes in the onclick script are HTML-encoded as &#39;.
        Assert.Matches("onclick=""[^""]*hfHasClickedCourse&#39;\)\.value=&#39;true&#39;", p.Html)
        ' The module requires the course viewed before the test (the default).
        Dim refused = w.Browser.PostBack(p, w.Id("btnTakeTest"))
        Assert.Contains("You must view the course files before proceeding.", refused.Text)
        Dim viewed = Values("chkCourseCompleted", "on", "hfHasClickedCourse", "true")
        ' The check box posts back by itself, so it is raised as the event target, with the box
        ' ticked and the hidden field set.
        p = w.Browser.PostBack(p, w.Id("chkCourseCompleted"), "", viewed)
        Assert.Contains("You have successfully completed viewing of the course files.", p.Text)
        ' CONCAT turns the stored flag into the text "1", whatever the column's type.
        Assert.Equal("1", Db.Scalar("SELECT CONCAT(IsSignedCompleted) FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = @p0", enrolment))
        Assert.Contains("ctl=StudentTest", w.Browser.PostBack(p, w.Id("btnTakeTest")).Url)
    End Sub

    <Fact>
    Public Sub TestAsksItsQuestionsOneAtATimeAndShowsTheCorrectAnswer()
        Dim w As New World()
        w.MakeStudent()
        ' Two of three questions are asked, so which ones appear is not fixed; the patterns
        ' therefore accept Q1 to Q3.
        Dim enrolment = w.Enrol(NewCourse(w, "ASK-1", 3, 2), False, False, False)
        Dim p = StartTest(w, "ASK-1")
        Dim first = Question(p)
        Assert.Matches("^Question 1 of 2 ASK-1 Q[123]$", first)
        ' Each question offers exactly its two answers, one right and one wrong.
        Assert.Equal(2, Options(p).Count)
        Dim wrong = Options(p).First(Function(x) x(2).StartsWith("Wrong"))
        p = w.Browser.Post(p, "btnSubmit", Values(wrong(0), wrong(1)))
        Assert.Contains("You answered incorrectly...", p.Text)
        Assert.Contains("The CORRECT answer is:", p.Text)
        ' After a wrong answer the right one is shown checked and disabled.
        Assert.Matches("disabled=""disabled"" value=""\d+"" checked=""checked""[^>]*>\s*<label[^>]*>Right", p.Html)
        Assert.Contains("value=""Next Question""", p.Html)
        p = w.Browser.Post(p, "btnSubmit")
        Dim second = Question(p)
        Assert.Matches("^Question 2 of 2 ASK-1 Q[123]$", second)
        ' The last two characters ("Q1", "Q2" or "Q3") show that the second question differs from
        ' the first.
        Assert.NotEqual(first.Substring(first.Length - 2), second.Substring(second.Length - 2))
        p = Answer(w, p, True)
        Assert.Contains("ctl=StudentTestResults", p.Url)
        ' Both asked questions are stored as answered, counted through each stored answer's
        ' question.
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(DISTINCT a._TestQuestionID) FROM EvroLorMLMS_StudentTestAnswers s JOIN EvroLorMLMS_TestAnswers a ON a.TestAnswerID = s._TestAnswerID WHERE s._CourseStudentID = @p0", enrolment))
    End Sub

    <Fact>
    Public Sub SubmittingWithNoAnswerChosenIsRefused()
        Dim w As New World()
        w.MakeStudent()
        Dim enrolment = w.Enrol(NewCourse(w, "NONE-1", 2, 2), False, False, False)
        Dim p = StartTest(w, "NONE-1")
        Dim asked = Question(p)
        ' No radio is checked, so the post carries no answer.
        p = w.Browser.Post(p, "btnSubmit")
        Assert.Contains("You must select an Answer.", p.Text)
        ' The refused post keeps the same question and stores nothing.
        Assert.Equal(asked, Question(p))
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_StudentTestAnswers WHERE _CourseStudentID = @p0", enrolment))
        ' The next question opens with no answer chosen, and is refused the same way.
        p = Answer(w, p, True)
        Assert.Contains("That was the correct answer", p.Text)
        ' No answer input on the new question carries a checked attribute.
        Assert.DoesNotContain("checked", String.Join("", Regex.Matches(p.Html, "<input[^>]*optlstAnswers[^>]*>").Cast(Of Match)().Select(Function(m) m.Value)))
        Assert.Contains("You must select an Answer.", w.Browser.Post(p, "btnSubmit").Text)
        ' Only the one right answer is stored.
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_StudentTestAnswers WHERE _CourseStudentID = @p0", enrolment))
    End Sub

    <Fact>
    Public Sub ATestLeftHalfWayResumesFromTheDashboard()
        Dim w As New World()
        w.MakeStudent()
        w.Enrol(NewCourse(w, "HALF-1", 2, 2), False, False, False)
        Dim p = StartTest(w, "HALF-1")
        Dim first = Question(p)
        Answer(w, p, True)
        Dim d = w.Open("StudentDashboard")
        ' The course stays in the active grid, marked as a test still in progress.
        Assert.Contains("HALF-1 Course HALF-1 1.5", w.GridText(d, "gvMyActiveCourse"))
        Assert.Contains("Test Incomplete", w.GridText(d, "gvMyActiveCourse"))
        p = StartTest(w, "HALF-1")
        ' Resume goes straight to the second question, so StartTest skips the view-course page
        ' here.
        Assert.Matches("^Question 2 of 2 HALF-1 Q[12]$", Question(p))
        Assert.NotEqual(first.Substring(first.Length - 2), Question(p).Substring(Question(p).Length - 2))
        ' The results grid lists both questions, the one answered before leaving and the one
        ' answered now.
        Assert.Equal(2, Regex.Matches(w.GridText(Answer(w, p, True), "gvQuestionList"), "HALF-1 Q").Count)
    End Sub

    <Fact>
    Public Sub FinishGradesByPercentageOrByCountAndMailsTheStudent()
        Dim w As New World()
        w.MakeStudent()
        ' The code grades pass criteria type 1 as a percentage, any other as a number of correct answers. Neither
        ' course asks for an evaluation, so the passed one is complete at once.
        Dim byPercent = w.Enrol(NewCourse(w, "PCT-1", 2, 2, criteriaTypeId:=1, criteriaValue:=50), False, False, False)
        ' PCT-1 passes at 50%, and one right answer of two is exactly 50%. CNT-1 needs 2 right
        ' answers, so one right of two fails.
        Dim byCount = w.Enrol(NewCourse(w, "CNT-1", 2, 2, criteriaValue:=2), False, False, False)
        ' One right answer and then one wrong, for each course.
        Dim p = Answer(w, Answer(w, StartTest(w, "PCT-1"), True), False)
        Assert.Contains("ctl=StudentTestResults", p.Url)
        Assert.Contains("Result: PASSED", p.Text)
        Dim marks = w.Grid(p, "gvQuestionList")
        ' The results grid marks each question with an icon titled Correct or Incorrect.
        Assert.Equal(1, Regex.Matches(marks, "title=""Correct""").Count)
        Assert.Equal(1, Regex.Matches(marks, "title=""Incorrect""").Count)
        Assert.Contains("Email successfully sent to Student.", p.Text)
        p = Answer(w, Answer(w, StartTest(w, "CNT-1"), True), False)
        Assert.Contains("Result: FAILED", p.Text)
        Assert.Contains("Return to My eLearning Center", p.Text)
        ' The passed course is already evaluated, since it has no evaluation; the failed one is
        ' tested but neither passed nor evaluated.
        Assert.Equal("1|1|1", Db.Scalar("SELECT CONCAT_WS('|', IsTestCompleted, HasPassed, IsEvalCompleted) FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = @p0", byPercent))
        Assert.Equal("1|0|0", Db.Scalar("SELECT CONCAT_WS('|', IsTestCompleted, HasPassed, IsEvalCompleted) FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = @p0", byCount))
        ' Each mail is read as {headers, body}: the sender is checked in the first part and the
        ' result text in the second.
        Dim mails = World.MailsTo(w.UserName & "@example.com")
        Assert.Equal(2, mails.Count)
        Assert.All(mails, Sub(m) Assert.Contains("From: " & w.AdminEmail, m(0)))
        Assert.Contains(mails, Function(m) m(1).Contains("Course Number: PCT-1") AndAlso m(1).Contains("Test Result: PASSED") AndAlso m(1).Contains("Result: Incorrect"))
        Assert.Contains(mails, Function(m) m(1).Contains("Course Number: CNT-1") AndAlso m(1).Contains("Test Result: FAILED"))
        ' With the notify setting off, the course administrator gets nothing.
        Assert.Empty(World.MailsTo(w.AdminEmail))
    End Sub

    <Fact>
    Public Sub ResultsGoToTheCourseAdministratorTooWhenTheSettingSaysSo()
        Dim w As New World()
        w.MakeStudent()
        ' Turns on mailing of results to the course administrator for this module's tab.
        w.SetSetting("MightyLmsNotifyCourseAdminsOfStudentTestResults", "True")
        w.Enrol(NewCourse(w, "NOTE-1", 1, 1), False, False, False)
        Dim p = Answer(w, StartTest(w, "NOTE-1"), True)
        Assert.Contains("Email successfully sent to eLearning Course Administrator and Student.", p.Text)
        Dim toAdmin = Assert.Single(World.MailsTo(w.AdminEmail))
        Assert.Contains("From: " & w.UserName & "@example.com", toAdmin(0))
        ' The subject carries the student's name after "Test results for ".
        Assert.Contains("Subject: Test results for Stu ", toAdmin(0))
        Assert.Contains("Test Result: PASSED", toAdmin(1))
        ' The student still gets exactly one mail.
        Assert.Single(World.MailsTo(w.UserName & "@example.com"))
    End Sub

    <Fact>
    Public Sub EvaluatingThePassedCourseCompletesIt()
        Dim w As New World()
        w.MakeStudent()
        Dim enrolment = w.Enrol(NewCourse(w, "EVAL-1", 1, 1, evaluationId:=NewEvaluation(w)), False, False, False)
        Dim p = Answer(w, StartTest(w, "EVAL-1"), True)
        Assert.Contains("Result: PASSED", p.Text)
        p = w.Browser.PostBack(p, w.Id("btnCourseEval"))
        Assert.Contains("ctl=StudentCourseEval", p.Url)
        Assert.Contains("Rate point 1", p.Text)
        ' Each evaluation question has its own radio list, named with the question's id after
        ' "_eqid".
        Dim scales = Regex.Matches(p.Html, "type=""radio"" name=""([^""]*optlstAnswers_eqid\d+)"" value=""(\d+)""").Cast(Of Match)().ToList()
        Dim lists = scales.Select(Function(m) m.Groups(1).Value).Distinct().ToList()
        Assert.Equal(2, lists.Count)
        ' Only the first question is answered, so the evaluation is refused.
        Dim incomplete = w.Browser.PostBack(p, w.Id("btnSubmitEval"), "", Values(lists(0), scales(0).Groups(2).Value))
        Assert.Contains("Please Answer ALL Questions.", incomplete.Text)
        ' Takes the last radio of each list, which is "Excellent" with ScaleValue 3.
        Dim all = lists.ToDictionary(Function(l) l, Function(l) scales.Last(Function(m) m.Groups(1).Value = l).Groups(2).Value)
        p = w.Browser.PostBack(p, w.Id("btnSubmitEval"), "", all)
        Assert.Contains("ctl=StudentDashboard", p.Url)
        Assert.Matches("EVAL-1 Course EVAL-1 1.5 \S+ Passed", w.GridText(p, "gvMyCompletedCourses"))
        Assert.DoesNotContain("EVAL-1", w.GridText(p, "gvMyActiveCourse"))
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_StudentCourseEvalAnswers WHERE _CourseStudentID = @p0", enrolment))
        ' "Excellent" sorts before "Good" and "Poor", so MIN is "Excellent" whenever a stored
        ' answer is Excellent.
        Assert.Equal("Excellent", Db.Scalar("SELECT MIN(v.ScaleDisplay) FROM EvroLorMLMS_StudentCourseEvalAnswers a JOIN EvroLorMLMS_EvalScaleValues v ON v.EvaluationScaleID = a._EvaluationScaleID WHERE a._CourseStudentID = @p0", enrolment))

        ' The same evaluation sent again from a second window stores no second set of answers.
        Dim completed = Db.Scalar("SELECT DateCompleted FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = @p0", enrolment)
        ' Posts again from the older page, as a second window would. The answer count and
        ' DateCompleted must stay as they were.
        p = w.Browser.PostBack(incomplete, w.Id("btnSubmitEval"), "", all)
        Assert.Contains("You have already completed the Evaluation for this Course.", p.Text)
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_StudentCourseEvalAnswers WHERE _CourseStudentID = @p0", enrolment))
        Assert.Equal(completed, Db.Scalar("SELECT DateCompleted FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = @p0", enrolment))
    End Sub

    <Fact>
    Public Sub ACourseWithoutEvaluationCompletesWhenPassed()
        Dim w As New World()
        w.MakeStudent()
        Dim enrolment = w.Enrol(NewCourse(w, "NOEV-1", 1, 1), False, False, False)
        Dim p = Answer(w, StartTest(w, "NOEV-1"), True)
        Assert.Contains("Result: PASSED", p.Text)
        ' No evaluation button is rendered at all for a course without an evaluation.
        Assert.DoesNotContain(w.Id("btnCourseEval"), p.Html)
        ' Passing marks the evaluation complete at once, giving "1|1".
        Assert.Equal("1|1", Db.Scalar("SELECT CONCAT_WS('|', HasPassed, IsEvalCompleted) FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = @p0", enrolment))
        p = w.Browser.PostBack(p, w.Id("btnMyeLearningCenter"))
        Assert.Contains("NOEV-1", w.GridText(p, "gvMyCompletedCourses"))
    End Sub

    <Fact>
    Public Sub AFailedCourseIsRetakenFromTheStart()
        Dim w As New World()
        w.MakeStudent()
        Dim enrolment = w.Enrol(NewCourse(w, "RTK-1", 1, 1), False, False, False)
        ' With the default of one correct answer required, one wrong answer fails.
        Assert.Contains("Result: FAILED", Answer(w, StartTest(w, "RTK-1"), False).Text)
        Dim d = w.Open("StudentDashboard")
        Assert.Contains("RTK-1 Course RTK-1 1.5", w.GridText(d, "gvMyActiveCourse"))
        Assert.Contains("Failed", w.GridText(d, "gvMyActiveCourse"))
        Dim p = w.Browser.PostBack(d, w.RowTarget(d, "gvMyActiveCourse", "RTK-1", "imgbtnResume"))
        Assert.Contains("ctl=StudentViewCourse", p.Url)
        ' Resuming a failed course resets viewing, test and pass flags to 0, so the student starts
        ' again with the course files.
        Assert.Equal("0|0|0", Db.Scalar("SELECT CONCAT_WS('|', IsSignedCompleted, IsTestCompleted, HasPassed) FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = @p0", enrolment))
        p = w.Browser.PostBack(p, w.Id("btnTakeTest"), "", Values("hfHasClickedCourse", "true"))
        Assert.Matches("^Question 1 of 1 RTK-1 Q1$", Question(p))
        ' The answers from the failed attempt are gone, so the new attempt starts from question 1.
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_StudentTestAnswers WHERE _CourseStudentID = @p0", enrolment))
        Assert.Contains("Result: PASSED", Answer(w, p, True).Text)
    End Sub

End Class
