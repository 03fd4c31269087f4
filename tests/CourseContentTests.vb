' Issue 6: the system administrator's jobs on a course's test questions, answers, files and links
' (SysAdminManageCourseDetails and the screens it opens), driven over HTTP as the portal administrator.
Imports System.IO
Imports System.Text.RegularExpressions
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>
''' Every test here shares the one module instance in Mid and the course administrator that
''' CourseAdmin sets up once. Each test builds a course of its own with NewCourse, works the
''' administrator screens through a Browser, and checks what is stored with direct SQL.
''' </summary>
Public Class CourseContentTests

    ''' <summary>This class's own module instance, unique to the run: its courses and its upload setting are its own.</summary>
    Private Shared ReadOnly Mid As Integer = 60006 + New Random().Next(0, 5000) * 10
    ''' <summary>
    ''' One generator for course numbers; Next(10000, 99999) yields 10000 to 99998, since the upper
    ''' bound is excluded.
    ''' </summary>
    Private Shared ReadOnly Seq As New Random()
    ''' <summary>
    ''' Guards the one-time setup below. _courseAdminId stays 0 until that setup has finished.
    ''' </summary>
    Private Shared ReadOnly SetupLock As New Object
    Private Shared _courseAdminId As Integer

#Region "Helpers"

    ''' <summary>The module as an administrator leaves it after the first visit, with a course administrator
    ''' (whom each course names) and the file extensions that the tests upload allowed.</summary>
    Private Shared Function CourseAdmin() As Integer
        ' The lock lets only one caller run the setup, even if several tests create courses at
        ' once.
        SyncLock SetupLock
            If _courseAdminId = 0 Then
                ' The administrator's first visit to the module comes before anything else, as the
                ' summary above describes; NewCourse's seeded lookups rely on what it leaves.
                Call New Browser("admin").Open(Mid)
                Dim id = Db.EnsureUser("m6cadmin", "M6 Course Admin", "M6", "Admin")
                Browser.AddToRole("m6cadmin", "MightyLMS Course Administrators")
                ' Mixes entries with and without a dot and in different cases; the upload screen
                ' lists them as ".pdf, .TXT, .swf".
                Db.SetSetting(Mid, "MightyLmsCourseFileUploadExt", "pdf,.TXT,swf")
                ' Set only after every setup step has succeeded. If a step throws, the id stays 0
                ' and the next call runs the setup again.
                _courseAdminId = id
            End If
            Return _courseAdminId
        End SyncLock
    End Function

    ''' <summary>A course of this module with a unique number, on the module's seeded type, location and pass criteria.</summary>
    Private Shared Function NewCourse(Optional testRequired As Boolean = True) As CoursesInfo
        ' Appends the module filter and passes Mid as @p0, so each lookup returns this module's
        ' own row.
        Dim seeded = Function(sql As String) Db.ScalarInteger(sql & " AND _ModuleID = @p0", Mid)
        ' Called before the seeded lookups run, so the first visit to the module has happened by
        ' the time they query.
        Dim admin = CourseAdmin()
        ' For example, Mid 60016 and draw 12345 give "M6-60016-12345", which OpenCourse uses to
        ' find the course's grid row.
        Dim number As String = "M6-" & Mid & "-" & Seq.Next(10000, 99999).ToString()
        Dim c As New CoursesInfo With {._ModuleID = Mid, ._EvaluationID = -1, ._CourseAdminID = admin,
            ._CourseTypeID = seeded("SELECT CourseTypeID FROM EvroLorMLMS_CourseTypes WHERE CourseType = 'Classroom'"),
            ._LocationID = seeded("SELECT LocationID FROM EvroLorMLMS_Locations WHERE LocationName = 'Online'"),
            ._PassCriteriaTypeID = seeded("SELECT PassCriteriaTypeID FROM EvroLorMLMS_PassCriteriaTypes WHERE CriteriaName = 'Percentage Correct'"),
            .CEUs = 1, .CourseName = "Content course " & number, .CourseIDNumber = number, .CourseDesc = "",
            .MaxAttendees = 10, .MinNumberQuestions = 1, .MaxNumberQuestions = 5, .NumQuestionsToAsk = 1,
            .IsTestRequired = testRequired, .PassCriteriaValue = 50,
            .CourseStartDate = Date.Now.ToString(), .CourseEndDate = Date.Now.AddYears(1).ToString(),
            .RetirementDate = Date.Now.AddYears(2).ToString(), .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()}
        CoursesController.Courses_Insert(c)
        Return c
    End Function

    ''' <summary>A question with its answers in order; an answer starting with * is the correct one.</summary>
    Private Shared Function NewQuestion(courseId As Integer, number As Integer, text As String, ParamArray answers As String()) As Integer
        ' The answers below read q.TestQuestionID after this insert, so the question goes in
        ' first.
        Dim q As New TestQuestionsInfo With {._CourseID = courseId, .TestQuestionNumber = number, .TestQuestionText = text, .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()}
        TestQuestionsController.TestQuestions_Insert(q)
        ' Answers are numbered from 1 in argument order, and a leading * is stripped and marks the
        ' correct one. ("Oxygen", "*Carbon dioxide") gives answer 1 Oxygen, not correct, and
        ' answer 2 Carbon dioxide, correct. With no answers, the question has none.
        For i = 0 To answers.Length - 1
            TestAnswersController.TestAnswers_Insert(New TestAnswersInfo With {._TestQuestionID = q.TestQuestionID, .TestAnswerNumber = i + 1,
                .TestAnswerText = answers(i).TrimStart("*"c), .IsCorrectAnswer = answers(i).StartsWith("*"), .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})
        Next
        Return q.TestQuestionID
    End Function

    ''' <summary>The course's Edit Course screen, opened from the course grid as the portal administrator.</summary>
    Private Shared Function OpenCourse(c As CoursesInfo, ByRef b As Browser) As WebPage
        ' ByRef hands a newly made administrator Browser back to the caller, so the rest of the
        ' test reuses that session.
        If b Is Nothing Then b = New Browser("admin")
        ' Opens the module page, finds the row holding the course number and clicks that row's
        ' edit link.
        Return b.ClickInRow(b.Open(Mid), c.CourseIDNumber, "lnkbtnEditCourse")
    End Function

    ''' <summary>Edit Course, then "Questions and Files": the course's questions, answers, files and links.</summary>
    Private Shared Function OpenDetails(c As CoursesInfo, ByRef b As Browser) As WebPage
        Dim page = OpenCourse(c, b)
        Return b.Click(page, "btnViewQuestionsFiles")
    End Function

    ''' <summary>Clicks the n-th image button whose id ends in the given id, as a browser posts it (name.x, name.y).</summary>
    Private Shared Function ClickImage(b As Browser, page As WebPage, id As String, Optional nth As Integer = 0) As WebPage
        ' nth picks among the matching buttons in page order, for example the delete button of the
        ' third row.
        Dim names = ImageNames(page, id)
        ' Posts a copy of the page, so the caller's page keeps its fields. An image input is
        ' submitted as name.x and name.y coordinates rather than a value.
        Dim form As New WebPage(page.Url, page.Html)
        form.Fields(names(nth) & ".x") = "4" : form.Fields(names(nth) & ".y") = "4"
        Return b.Post(form, Nothing)
    End Function

    Private Shared Function ImageNames(page As WebPage, id As String) As List(Of String)
        Dim names As New List(Of String)
        ' Returns names ending in "$" plus the id, as ASP.NET naming containers join with $. The
        ' list is empty when no such button is rendered, which the locked-course test relies on.
        For Each m As Match In Regex.Matches(page.Html, "<input[^>]*type=""image""[^>]*>")
            Dim n = Regex.Match(m.Value, "name=""([^""]+)""").Groups(1).Value
            If n.EndsWith("$" & id) Then names.Add(n)
        Next
        Return names
    End Function

    ''' <summary>Clicks a LinkButton on a page with a file field, posting the form as multipart with the file.</summary>
    Private Shared Function Upload(b As Browser, page As WebPage, button As String, values As IDictionary(Of String, String),
                                   fileName As String, content As Byte()) As WebPage
        ' Copies the values so the caller's dictionary stays unchanged. __EVENTTARGET names the
        ' LinkButton, because a LinkButton posts back through the event target rather than as a
        ' submit field.
        Dim fields As New Dictionary(Of String, String)(values)
        fields("__EVENTTARGET") = page.PostBackTarget(button)
        Return b.Upload(page, "FileUpload1", fileName, content, Nothing, fields)
    End Function

    Private Shared Function Bytes(text As String) As Byte()
        ' The files' contents are plain text, so the served file can be checked by searching its
        ' body.
        Return System.Text.Encoding.ASCII.GetBytes(text)
    End Function

    ''' <summary>The texts of a grid's links with the given id, in row order, joined by |.</summary>
    Private Shared Function Links(page As WebPage, id As String) As String
        ' Grid anchors carry ids of the form id_rowsuffix, which the pattern requires. Three rows
        ' give, for example, "Lesson one|Lesson two|Reference", and no rows give an empty string.
        Return String.Join("|", Regex.Matches(page.Html, "<a id=""[^""]*_" & id & "_[^""]*""[^>]*>([^<]*)</a>").Cast(Of Match)().Select(Function(m) Net.WebUtility.HtmlDecode(m.Groups(1).Value)))
    End Function

    Private Shared Function Href(page As WebPage, id As String, nth As Integer) As String
        ' The nth matching anchor is counted from 0, and its href must follow the id within the
        ' tag. The href is HTML-decoded.
        Return Net.WebUtility.HtmlDecode(Regex.Matches(page.Html, "<a id=""[^""]*_" & id & "_[^""]*""[^>]*href=""([^""]*)""")(nth).Groups(1).Value)
    End Function

    Private Shared Function Str(sql As String, ParamArray args As Object()) As String
        Return CStr(Db.Scalar(sql, args))
    End Function

    ''' <summary>
    ''' If(..., "") stops a missing environment variable from making Path.Combine throw when the
    ''' class is first used.
    ''' </summary>
    Private Shared ReadOnly UploadFolder As String = Path.Combine(If(Environment.GetEnvironmentVariable("MLMS_SITE_DIR"), ""), "Portals", "0", "eLearningCourseFiles")

#End Region

    <Fact>
    Public Sub QuestionTreeShowsQuestionsWithTheirAnswersAndExpandsAndCollapses()
        Dim c = NewCourse()
        ' The first question has a correct answer and the second only a wrong one, so the tree
        ' must show both question icons.
        NewQuestion(c.CourseID, 1, "Which gas do plants take in?", "Oxygen", "*Carbon dioxide")
        NewQuestion(c.CourseID, 2, "Which gas do we breathe out?", "Helium")

        Dim b As Browser = Nothing
        Dim page = OpenDetails(c, b)
        Assert.Contains(c.CourseIDNumber, page.Text)
        ' Cuts the HTML from the tvQuestions element to its skip link. Singleline lets . cross
        ' lines, and the lazy match stops at the first skip link.
        Dim tree = Function(p As WebPage) Regex.Match(p.Html, "id=""[^""]*tvQuestions"".*?tvQuestions_SkipLink", RegexOptions.Singleline).Value
        Dim t = tree(page)
        Assert.Contains("#1 Which gas do plants take in?", t)
        Assert.Contains("#2 Carbon dioxide", t)
        ' Icons: a question with a correct answer, one without, a correct answer.
        Assert.Contains("images/actions/testquestion.gif", t)
        Assert.Contains("images/actions/testQuestiNoAns.gif", t)
        Assert.Contains("images/actions/testanswercorrect.gif", t)
        ' The tree starts collapsed: the answers are there but hidden.
        Assert.DoesNotContain("display:block", t)

        page = b.Click(page, "lnkbtnExpandAll")
        ' Each of the two questions has answers, so expanding shows two child blocks.
        Assert.Equal(2, Regex.Matches(tree(page), "display:block").Count)
        page = b.Click(page, "lnkbtnCollapseAll")
        Assert.DoesNotContain("display:block", tree(page))

        page = b.Click(page, "lnkbtnShowLegend")
        Assert.Contains("Question with NO correct Answer yet", page.Text)
    End Sub

    <Fact>
    Public Sub AddEditReorderAndDeleteTestQuestions()
        Dim c = NewCourse()
        Dim b As Browser = Nothing
        Dim page = OpenDetails(c, b)
        ' Reads the stored order straight from the table, so the reorder checks test the saved
        ' numbers and not only the page.
        Dim questions = Function() Str("SELECT GROUP_CONCAT(TestQuestionText ORDER BY TestQuestionNumber SEPARATOR '|') FROM EvroLorMLMS_TestQuestions WHERE _CourseID = @p0", c.CourseID)
        Dim list = Function(p As WebPage) Regex.Match(p.Html, "gvQuestionList.*?</table>", RegexOptions.Singleline).Value

        page = b.Click(page, "lnkbtnAddNewQuestion")
        Assert.Contains("Add a New Question", page.Text)
        ' The description editor's name is generated, so it is found as the first textarea whose
        ' name doesn't contain txtQuestionText.
        Dim desc = Regex.Match(page.Html, "<textarea name=""((?![^""]*txtQuestionText)[^""]*)""").Groups(1).Value     ' the description editor
        ' The ticked stay box keeps the add form open for the second question, and the message
        ' shows numbering starting at 1.
        page = b.Click(page, "btnAddUpdateQuestion", Values("txtQuestionText", "What is 2 + 2?", desc, "Add two" & vbCrLf & "and two", "chkStayAfterAdd", "on"))
        Assert.Contains("Question#1 added.", page.Text)
        ' A browser sends no field for an unticked box, so removing it stands for unticking. The
        ' next add then returns to the question list.
        page.Fields.Remove(page.Name("chkStayAfterAdd"))
        page = b.Click(page, "btnAddUpdateQuestion", Values("txtQuestionText", "What is 3 + 3?"))
        Assert.Contains("What is 3 + 3?", list(page))
        Assert.Equal("What is 2 + 2?|What is 3 + 3?", questions())

        ' Edit from the tree: the first question node opens the editor with its text.
        page = b.PostBack(page, page.PostBackTarget("tvQuestions"), "sel|0")
        Assert.Contains("Update this Question", page.Text)
        page = b.Click(page, "btnAddUpdateQuestion", Values("txtQuestionText", "What is two plus two?"))
        Assert.Equal("What is two plus two?|What is 3 + 3?", questions())
        ' The line break typed into the description must survive the round trip unchanged.
        Assert.Equal("Add two" & vbCrLf & "and two", Str("SELECT TestQuestionDesc FROM EvroLorMLMS_TestQuestions WHERE _CourseID = @p0 AND TestQuestionNumber = 1", c.CourseID))

        ' Move the second question up in the list, then delete the list's first one.
        page = b.Click(page, "lnkbtnQuestionUp", nth:=1)
        Assert.Equal("What is 3 + 3?|What is two plus two?", questions())
        ' Deletes the first row in the list, which after the swap is "What is 3 + 3?".
        page = ClickImage(b, page, "imgbtnQuestionDelete", 0)
        Assert.Equal("What is two plus two?", questions())
        Assert.DoesNotContain("What is 3 + 3?", list(page))
    End Sub

    <Fact>
    Public Sub AddEditReorderAndDeleteAnswersWithOneCorrectAnswer()
        Dim c = NewCourse()
        ' No answers are given, so the question has no correct answer and the editor warns about
        ' it.
        Dim q = NewQuestion(c.CourseID, 1, "Which is a primary colour?")
        Dim b As Browser = Nothing
        Dim page = OpenDetails(c, b)
        ' Marks the correct answer with *, the same convention NewQuestion uses, and orders by
        ' answer number.
        Dim answers = Function() Str("SELECT GROUP_CONCAT(CONCAT(IF(IsCorrectAnswer, '*', ''), TestAnswerText) ORDER BY TestAnswerNumber SEPARATOR '|') FROM EvroLorMLMS_TestAnswers WHERE _TestQuestionID = @p0", q)

        page = b.PostBack(page, page.PostBackTarget("tvQuestions"), "sel|0")
        Assert.Contains("no Correct Answer has yet been specified", page.Text)
        ' Clicked once without values, the button opens the empty add-answer form.
        page = b.Click(page, "btnAddUpdateAnswer")
        Assert.Contains("Add a New Answer", page.Text)
        page = b.Click(page, "btnAddUpdateAnswer", Values("txtAnswer", "Red", "chkIsCorrectAnswer", "on", "chkStayAfterAdd", "on"))
        Assert.Contains("Answer#1 added.", page.Text)
        ' The stay box is still posted, so the form stays open for Blue.
        page = b.Click(page, "btnAddUpdateAnswer", Values("txtAnswer", "Green"))
        page.Fields.Remove(page.Name("chkStayAfterAdd"))
        page = b.Click(page, "btnAddUpdateAnswer", Values("txtAnswer", "Blue", "chkIsCorrectAnswer", "on"))
        ' Back on the question editor; marking Blue correct cleared Red.
        Assert.Contains("Update this Question", page.Text)
        Assert.Equal("Red|Green|*Blue", answers())

        ' Edit Red from the answer list and mark it correct again: Blue is cleared.
        page = ClickImage(b, page, "imgbtnAnswerEdit", 0)
        Assert.Contains("Update this Answer", page.Text)
        page = b.Click(page, "btnAddUpdateAnswer", Values("txtAnswer", "Red!", "chkIsCorrectAnswer", "on"))
        Assert.Equal("*Red!|Green|Blue", answers())

        ' Move Green down, then delete Blue (now second).
        page = b.Click(page, "lnkbtnAnswerDown", nth:=1)
        Assert.Equal("*Red!|Blue|Green", answers())
        page = ClickImage(b, page, "imgbtnAnswerDelete", 1)
        Assert.Equal("*Red!|Green", answers())
        Assert.DoesNotContain("Blue", page.Text)
    End Sub

    <Fact>
    Public Sub UploadCourseAndSupplementalFilesOpenReorderAndDeleteThem()
        Dim c = NewCourse()
        Dim b As Browser = Nothing
        Dim page = OpenDetails(c, b)

        page = b.Click(page, "lnkbtnUploadCourseFile")
        ' The setting "pdf,.TXT,swf" is shown with dots added and the original cases kept.
        Assert.Contains(".pdf, .TXT, .swf", page.Text)
        page = Upload(b, page, "btnUpload", Values("txtFileTitle", "Lesson one", "txtFileDesc", "Read first"), "lesson1.pdf", Bytes("%PDF-1.4 lesson one"))
        ' A successful upload goes back to the course details screen.
        Assert.Contains("SysAdminManageCourseDetails", page.Url)
        page = b.Click(page, "lnkbtnUploadCourseFile")
        page = Upload(b, page, "btnUpload", Values("txtFileTitle", "Lesson two"), "Lesson2.TXT", Bytes("lesson two"))
        ' An external address as a course file.
        page = b.Click(page, "lnkbtnUploadCourseFile")
        ' Posting the radio list's second item with value 2 switches the form to an external
        ' address.
        page = b.PostBack(page, page.Name("rbFileType") & "$1", "", Values("rbFileType", "2"))
        page = b.Click(page, "btnSaveURL", Values("txtFileTitle", "Reference", "txtExternalURL", "https://example.org/reference"))
        Assert.Equal("Lesson one|Lesson two|Reference", Links(page, "lnkCourseFile"))
        ' Row index 2 links to the external address itself rather than to a stored file.
        Assert.Equal("https://example.org/reference", Href(page, "lnkCourseFile", 2))

        ' The file landed in the portal's upload folder under a new name, and its link opens it.
        Dim stored = Str("SELECT WebFileSystemFileName FROM EvroLorMLMS_CourseFiles WHERE _CourseID = @p0 AND FileName = 'lesson1.pdf'", c.CourseID)
        Assert.True(File.Exists(Path.Combine(UploadFolder, stored)), stored)
        Dim link = Href(page, "lnkCourseFile", 0)
        Assert.EndsWith("Portals/0/eLearningCourseFiles/" & stored, link)
        ' Trimming and adding one "/" makes the link work whether or not it already starts with a
        ' slash.
        Assert.Contains("%PDF-1.4 lesson one", b.Get("/" & link.TrimStart("/"c)).Html)

        ' Reorder and delete: Lesson two moves up, then the external one and Lesson one go.
        page = b.Click(page, "lnkbtnCourseFileUp", nth:=1)
        Assert.Equal("Lesson two|Lesson one|Reference", Links(page, "lnkCourseFile"))
        ' Rows are deleted from the end, index 2 and then index 1, so the earlier index still
        ' points at the intended row.
        page = ClickImage(b, page, "imgbtnCourseFileDelete", 2)
        page = ClickImage(b, page, "imgbtnCourseFileDelete", 1)
        Assert.Equal("Lesson two", Links(page, "lnkCourseFile"))
        ' Deleting the row removes the stored file from disk too.
        Assert.False(File.Exists(Path.Combine(UploadFolder, stored)))
        Assert.Equal(1, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_CourseFiles WHERE _CourseID = @p0", c.CourseID))

        ' Supplemental files: no choice of an address, same upload, reorder and delete.
        page = b.Click(page, "lnkbtnUploadSupplementalCourseFile")
        Assert.DoesNotContain("Link an External URL", page.Text)
        page = Upload(b, page, "btnUpload", Values("txtFileTitle", "Glossary"), "glossary.txt", Bytes("glossary"))
        page = b.Click(page, "lnkbtnUploadSupplementalCourseFile")
        page = Upload(b, page, "btnUpload", Values("txtFileTitle", "Answers sheet"), "sheet.pdf", Bytes("%PDF sheet"))
        Assert.Equal("Glossary|Answers sheet", Links(page, "lnkCourseSuppFile"))
        Assert.Equal("glossary", b.Get("/" & Href(page, "lnkCourseSuppFile", 0).TrimStart("/"c)).Html)
        ' Glossary is in row 0, so its Down link moves it below the answers sheet.
        page = b.Click(page, "lnkbtnSuppDown", nth:=0)
        Assert.Equal("Answers sheet|Glossary", Links(page, "lnkCourseSuppFile"))
        ' Read before the delete, while the row still exists.
        Dim glossary = Str("SELECT WebFileSystemFileName FROM EvroLorMLMS_CourseSuppFiles WHERE _CourseID = @p0 AND FileTitle = 'Glossary'", c.CourseID)
        page = ClickImage(b, page, "imgbtnSuppDelete", 1)
        Assert.Equal("Answers sheet", Links(page, "lnkCourseSuppFile"))
        Assert.False(File.Exists(Path.Combine(UploadFolder, glossary)))
    End Sub

    <Fact>
    Public Sub UploadRefusesAnExtensionNotAllowedAFlashFileWithoutItsSizeAndAnIncompleteURL()
        Dim c = NewCourse()
        Dim b As Browser = Nothing
        Dim page = OpenDetails(c, b)
        page = b.Click(page, "lnkbtnUploadCourseFile")

        ' A refused upload stays on the FileUploader page, and the following attempts post from
        ' that page directly.
        Dim refused = Upload(b, page, "btnUpload", Values("txtFileTitle", "Tool"), "tool.exe", Bytes("MZ"))
        Assert.Contains("FileUploader", refused.Url)
        Assert.Contains("has a file extension that is not permitted", refused.Text)
        ' A name that only contains an allowed extension is no allowed extension.
        refused = Upload(b, refused, "btnUpload", Values("txtFileTitle", "Tool"), "tool.pdf.exe", Bytes("MZ"))
        Assert.Contains("not permitted", refused.Text)

        refused = Upload(b, refused, "btnUpload", Values("txtFileTitle", "Film", "txtPlayerWidth", "640"), "film.swf", Bytes("FWS"))
        ' Only the width is given, so the .swf is refused and no row is stored.
        Assert.Contains("you must provide a width and height", refused.Text)
        Assert.Equal(0, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_CourseFiles WHERE _CourseID = @p0", c.CourseID))

        page = Upload(b, refused, "btnUpload", Values("txtFileTitle", "Film", "txtPlayerWidth", "640", "txtPlayerHeight", "480"), "film.swf", Bytes("FWS"))
        Assert.Contains("SysAdminManageCourseDetails", page.Url)
        ' With both sizes the .swf is saved, and its player size is stored as given.
        Assert.Equal("640x480", Str("SELECT CONCAT(PlayerWidth, 'x', PlayerHeight) FROM EvroLorMLMS_CourseFiles WHERE _CourseID = @p0", c.CourseID))

        ' An address without its scheme is refused on the server too, as a browser without script sends it.
        page = b.Click(page, "lnkbtnUploadCourseFile")
        ' Switches to the external address form, as in the upload test.
        page = b.PostBack(page, page.Name("rbFileType") & "$1", "", Values("rbFileType", "2"))
        refused = b.Click(page, "btnSaveURL", Values("txtFileTitle", "Reference", "txtExternalURL", "example.org/reference"))
        Assert.Contains("FileUploader", refused.Url)
        Assert.Contains("Please enter a full URL, starting with http:// or https://.", refused.Text)
        ' The count stays 1, the .swf saved above, so the address without a scheme added nothing.
        Assert.Equal(1, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_CourseFiles WHERE _CourseID = @p0", c.CourseID))
    End Sub

    <Fact>
    Public Sub AddReorderAndDeleteCourseLinks()
        Dim c = NewCourse()
        Dim b As Browser = Nothing
        Dim page = OpenDetails(c, b)

        page = b.Click(page, "lnkbtnAddLink")
        Assert.Contains("Add a New Course Link", page.Text)
        ' The ticked stay box keeps the form open, and the message names the link by title.
        page = b.Click(page, "btnAddUpdate", Values("txtLinkTitle", "Atlas", "txtLinkURL", "https://example.org/atlas", "chkStayAfterAdd", "on"))
        Assert.Contains("Course Link [Atlas] added.", page.Text)
        page.Fields.Remove(page.Name("chkStayAfterAdd"))
        page = b.Click(page, "btnAddUpdate", Values("txtLinkTitle", "Globe", "txtLinkURL", "https://example.org/globe", "txtLinkDesc", "A round map"))
        Assert.Contains("SysAdminManageCourseDetails", page.Url)
        Assert.Equal("Atlas|Globe", Links(page, "lnkCourseLink"))
        Assert.Equal("https://example.org/globe", Href(page, "lnkCourseLink", 1))
        Assert.Contains("A round map", page.Text)

        page = b.Click(page, "lnkbtnLinkUp", nth:=1)
        Assert.Equal("Globe|Atlas", Links(page, "lnkCourseLink"))
        ' Checks the stored LinkNumber order, not just the grid. GROUP_CONCAT without SEPARATOR
        ' joins with commas.
        Assert.Equal("Globe,Atlas", Str("SELECT GROUP_CONCAT(LinkTitle ORDER BY LinkNumber) FROM EvroLorMLMS_CourseLinks WHERE _CourseID = @p0", c.CourseID))
        ' After the move, row 0 is Globe, so Globe is deleted.
        page = ClickImage(b, page, "imgbtnLinkDelete", 0)
        Assert.Equal("Atlas", Links(page, "lnkCourseLink"))
        Assert.Equal("Atlas", Str("SELECT GROUP_CONCAT(LinkTitle) FROM EvroLorMLMS_CourseLinks WHERE _CourseID = @p0", c.CourseID))
    End Sub

    <Fact>
    Public Sub ACourseWithRegisteredStudentsRefusesChangesToItsQuestionsAnswersAndFiles()
        Dim c = NewCourse()
        NewQuestion(c.CourseID, 1, "Is the course locked?", "*Yes")
        Dim f As New CourseFilesInfo With {._CourseID = c.CourseID, .FileNumber = 1, .FileTitle = "Locked file", .IsExternalURL = True,
            .ExternalURL = "https://example.org/locked", .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()}
        CourseFilesController.CourseFiles_Insert(f)
        ' One registered course-student is what locks the course's questions, answers and files.
        CourseStudentsController.CourseStudents_Insert(New CourseStudentsInfo With {._CourseID = c.CourseID, ._StudentID = 60601,
            .DateStarted = Date.Now.ToString(), .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})
        Dim b As Browser = Nothing
        Dim page = OpenDetails(c, b)

        Assert.Contains("Students have already registered for this Course. 1 students have registered thus far.", page.Text)
        ' ASP.NET adds the aspNetDisabled class to a disabled control, so this shows the add link
        ' is disabled.
        Assert.Matches("id=""[^""]*_lnkbtnAddNewQuestion"" class=""aspNetDisabled""", page.Html)
        Assert.Empty(ImageNames(page, "imgbtnCourseFileDelete"))
        Assert.Empty(ImageNames(page, "imgbtnQuestionDelete"))

        ' Both this postback and the next one are sent from the same details page, not chained.
        Dim question = b.PostBack(page, page.PostBackTarget("tvQuestions"), "sel|0")
        Assert.Contains("View Question", question.Text)
        Assert.Matches("id=""[^""]*_btnAddUpdateQuestion"" class=""aspNetDisabled""", question.Html)
        Assert.Matches("id=""[^""]*_btnAddUpdateAnswer"" class=""aspNetDisabled""", question.Html)
        Assert.Empty(ImageNames(question, "imgbtnAnswerDelete"))

        ' "sel|0_0" selects the first answer of the first question.
        Dim answer = b.PostBack(page, page.PostBackTarget("tvQuestions"), "sel|0_0")
        Assert.Contains("View this Answer", answer.Text)
        Assert.Matches("readonly=""ReadOnly""[^>]*_txtAnswer", answer.Html)
        ' Nothing on the locked screens removed the course file.
        Assert.Equal(1, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_CourseFiles WHERE _CourseID = @p0", c.CourseID))
    End Sub

    <Fact>
    Public Sub CourseCanBeMadeActiveOnceItHasAFileAndWhenATestIsRequiredAnsweredQuestions()
        Dim c = NewCourse(testRequired:=True)
        Dim b As Browser = Nothing
        Dim activeBox = Function(p As WebPage) Regex.Match(p.Html, "<input[^>]*_chkIsActive""[^>]*>").Value

        Dim page = OpenCourse(c, b)
        ' With a test required and neither files nor questions, the active box is disabled.
        Assert.Contains("disabled", activeBox(page))
        Assert.Contains("You must provide at least ONE Course File as well as the Course Questions and Answers", page.Text)

        ' A file alone is not enough while the test is required.
        page = b.Click(b.Click(page, "btnViewQuestionsFiles"), "lnkbtnUploadCourseFile")
        page = Upload(b, page, "btnUpload", Values("txtFileTitle", "Only file"), "only.pdf", Bytes("%PDF only"))
        page = b.Click(page, "btnReturn")
        ' Adding "&" makes the check hold whether ctl=SysAdminManageCourse ends the URL or is
        ' followed by more parameters. It also rejects ctl=SysAdminManageCourseDetails.
        Assert.Contains("ctl=SysAdminManageCourse&", page.Url & "&")
        Assert.Contains("disabled", activeBox(page))

        ' A question with an answer: the box opens, and saving it makes the course active.
        NewQuestion(c.CourseID, 1, "Ready?", "*Yes")
        page = b.Click(b.Click(page, "btnViewQuestionsFiles"), "btnReturn")
        Assert.DoesNotContain("disabled", activeBox(page))
        ' Saving with the box ticked must store IsActive, which the next line reads back.
        page = b.Click(page, "btnSave", Values("chkIsActive", "on"))
        Assert.Contains("Course Updated", page.Text)
        Assert.True(CBool(Db.Scalar("SELECT IsActive FROM EvroLorMLMS_Courses WHERE CourseID = @p0", c.CourseID)))

        ' Without a test, one file is enough.
        Dim noTest = NewCourse(testRequired:=False)
        ' A course without a required test gets a single external file and no questions, and its
        ' active box must be enabled.
        CourseFilesController.CourseFiles_Insert(New CourseFilesInfo With {._CourseID = noTest.CourseID, .FileNumber = 1, .FileTitle = "Link",
            .IsExternalURL = True, .ExternalURL = "https://example.org/", .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})
        Assert.DoesNotContain("disabled", activeBox(OpenCourse(noTest, b)))
    End Sub

End Class
