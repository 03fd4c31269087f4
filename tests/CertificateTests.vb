Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>
''' Issue 10: a student who passed a course opens its completion certificate (a PDF) from the dashboard.
''' Each test makes its own user, student, course and course-student; settings go to tab modules of its own
''' except on the dashboard, which shows tab module 1.
''' </summary>
Public Class CertificateTests

    ''' <summary>
    ''' Path of the certificate page. CertificateAddress and the refusal test add the query string
    ''' to it themselves, instead of following the dashboard's link.
    ''' </summary>
    Private Const CertPage As String = "/DesktopModules/EvroLor/MightyLMS/Certificate/certificatePage.aspx"
    ''' <summary>A 40 x 30 PNG: a navy frame on cream.</summary>
    Private Const BackgroundPng As String = "iVBORw0KGgoAAAANSUhEUgAAACgAAAAeCAIAAADRv8uKAAAANElEQVR42mNgYGgYIDRyLf719Q4d0KjFoxaPWjxq8ajFoxaPWjxq8ajFoxYPb4tHuzA0RgAi+6eYlaJfbAAAAABJRU5ErkJggg=="

    ''' <summary>
    ''' Holds what NewEnrolment creates. The user name is used for signing in, the display name and
    ''' course fields for matching the PDF text, and the course-student for addresses and view
    ''' counts.
    ''' </summary>
    Private Class Enrolment
        Public UserName As String
        Public UserId As Integer
        Public DisplayName As String
        Public Course As CoursesInfo
        Public CourseStudent As CourseStudentsInfo
    End Class

    ''' <summary>A new DNN user with a student record in the module, enrolled in a new course that they finished.</summary>
    Private Shared Function NewEnrolment(moduleId As Integer, passed As Boolean) As Enrolment
        ' The tag is a prefix plus the first 8 hex digits of a GUID in "N" format. Each call
        ' therefore gets a fresh user name, course name and course number, so tests and repeated
        ' runs don't find each other's rows.
        Dim tag = "m10" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim e As New Enrolment With {.UserName = tag, .DisplayName = "Mae Tenney " & tag}
        ' The returned id becomes the student's user and the CreatedByUser of the course-student.
        ' ViewCount later filters history rows by that same id.
        e.UserId = Db.EnsureUser(tag, e.DisplayName, "Mae", "Tenney")
        Dim student As New StudentsInfo With {._ModuleID = moduleId, ._UserID = e.UserId, ._FacilityID = -1, ._ProfessionID = -1,
            .IsActive = True, .CreatedByUser = e.UserId, .CreatedDate = Date.Now.ToString()}
        StudentsController.Students_Insert(student)
        ' Retired, so that it stays out of other students' lists of available courses.
        e.Course = New CoursesInfo With {._ModuleID = moduleId, ._CourseTypeID = -1, ._EvaluationID = -1, ._CourseAdminID = -1,
            ._LocationID = -1, .CEUs = 2.5F, .CourseName = "Infection Control " & tag, .CourseIDNumber = tag.ToUpperInvariant(),
            .CourseDesc = "", .MaxAttendees = 10, .IsTestRequired = True, ._PassCriteriaTypeID = -1, .PassCriteriaValue = 70,
            .IsActive = False, .IsRetired = True, .CreatedByUser = 1, .CreatedDate = Date.Now.ToString()}
        ' The course-student below reads e.Course.CourseID after this insert, so the course has to
        ' be stored first.
        CoursesController.Courses_Insert(e.Course)
        ' Test, evaluation and signing are all marked complete with a fixed completion date, so
        ' the passed argument is what sets passed and failed enrolments apart. The certificate's
        ' completion line is then predictable.
        e.CourseStudent = New CourseStudentsInfo With {._CourseID = e.Course.CourseID, ._StudentID = student.StudentID,
            .DateStarted = "06/01/2026 09:00:00", .DateCompleted = "06/30/2026 14:05:00", .IsTestCompleted = True,
            .IsEvalCompleted = True, .IsSignedCompleted = True, .HasPassed = passed, .CreatedByUser = e.UserId,
            .CreatedDate = Date.Now.ToString()}
        ' Inserted last; its CourseStudentID goes into CertificateAddress and ViewCount.
        CourseStudentsController.CourseStudents_Insert(e.CourseStudent)
        Return e
    End Function

    ''' <summary>
    ''' The tab module id picks which settings the page reads. For example, course-student 57 and
    ''' tab module 91001 give CertPage followed by
    ''' ?PID=0&amp;CourseStudentID=57&amp;TabModuleId=91001.
    ''' </summary>
    Private Shared Function CertificateAddress(e As Enrolment, tabModuleId As Integer) As String
        Return CertPage & "?PID=0&CourseStudentID=" & e.CourseStudent.CourseStudentID & "&TabModuleId=" & tabModuleId
    End Function

    ''' <summary>
    ''' Counts only the history rows for this course-student that carry the enrolment's own user as
    ''' creator, i.e. views that user made.
    ''' </summary>
    Private Shared Function ViewCount(e As Enrolment) As Integer
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_CertViewHistory WHERE _CourseStudentID = @p0 AND CreatedByUser = @p1",
                              e.CourseStudent.CourseStudentID, e.UserId))
    End Function

    ''' <summary>What the browser of a signed-in user (or of nobody) gets at a path: its type and bytes.</summary>
    Private Class Download
        Public ContentType As String
        Public Bytes As Byte()
        Public ReadOnly Property IsPdf As Boolean
            Get
                ' Both the PDF media type and the "%PDF" signature at the start are required. An
                ' HTML message page served with status 200 fails this check, and the tests then
                ' put its Text into the failure message.
                Return ContentType = "application/pdf" AndAlso Bytes.Length > 4 AndAlso Text.StartsWith("%PDF")
            End Get
        End Property
        Public ReadOnly Property Text As String
            Get
                ' Decodes the whole body as UTF-8. The refusal tests search this for their
                ' messages, and IsPdf checks its first characters.
                Return System.Text.Encoding.UTF8.GetString(Bytes)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A new Browser per call keeps sessions apart, so each fetch is made as exactly one user. With
    ''' Nothing as the user name, sign-in is skipped and the request is anonymous.
    ''' </summary>
    Private Shared Function Fetch(userName As String, path As String) As Download
        Dim b As New Browser()
        ' Sign-in must answer with a redirect; GetWithoutRedirect keeps that status visible
        ' instead of following it.
        If userName IsNot Nothing Then Assert.Equal(HttpStatusCode.Redirect, b.GetWithoutRedirect("/SignIn.aspx?user=" & userName).StatusCode)
        Dim resp = b.GetWithoutRedirect(path)
        ' Refusals are expected as 200 pages carrying a message, not as redirects. A redirect
        ' fails here.
        Assert.Equal(HttpStatusCode.OK, resp.StatusCode)
        ' The media type is Nothing when the response has no Content-Type header, and IsPdf then
        ' returns False.
        Return New Download With {.ContentType = resp.Content.Headers.ContentType?.MediaType,
                                  .Bytes = resp.Content.ReadAsByteArrayAsync().Result}
    End Function

    ''' <summary>Runs a poppler tool on the PDF and returns what it prints.</summary>
    Private Shared Function Poppler(tool As String, pdf As Download, args As String) As String
        ' A GUID file name keeps concurrent calls from overwriting each other's PDF. The Finally
        ' block removes it even when an assertion fails.
        Dim file = Path.Combine(Path.GetTempPath(), "m10-" & Guid.NewGuid().ToString("N") & ".pdf")
        IO.File.WriteAllBytes(file, pdf.Bytes)
        Try
            ' Every "{0}" in args becomes the quoted temp path, so paths with spaces stay one
            ' argument. For example "-list {0}" becomes -list "<path>".
            Dim psi As New ProcessStartInfo(tool, args.Replace("{0}", """" & file & """")) With {
                .UseShellExecute = False, .RedirectStandardOutput = True}
            Using p = Process.Start(psi)
                ' Standard output is read to the end before waiting. Waiting first could block on
                ' a full pipe while the tool can't finish writing. A non-zero exit code fails the
                ' test.
                Dim output = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
                Return output
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    Private Shared Function PdfText(pdf As Download) As String
        ' The "-" argument sends the text to standard output. Runs of whitespace collapse to one
        ' space, so a phrase broken across lines in the layout still matches: "2.5" followed by a
        ' newline and "Nursing Contact Hours" becomes "2.5 Nursing Contact Hours".
        Return Regex.Replace(Poppler("pdftotext", pdf, "{0} -"), "\s+", " ")
    End Function

    <Fact>
    Public Sub PassedStudentOpensTheCertificateFromTheDashboardAndEachViewIsRecorded()
        Dim e = NewEnrolment(1, passed:=True)
        ' Signing in with a returnurl lands on the student dashboard, whose HTML and final Url are
        ' used to find and resolve the certificate link.
        Dim dashboard = New Browser().Get("/SignIn.aspx?user=" & e.UserName & "&returnurl=" & Uri.EscapeDataString("/Default.aspx?tabid=1&mid=1&ctl=StudentDashboard"))
        ' Captures the href of an anchor to certificatePage.aspx whose query contains this
        ' enrolment's CourseStudentID.
        Dim link = Regex.Match(dashboard.Html, "href=""([^""]*certificatePage\.aspx\?[^""]*CourseStudentID=" & e.CourseStudent.CourseStudentID & "[^""]*)""")
        Assert.True(link.Success, "no certificate link for the passed course on the dashboard")
        ' HtmlDecode turns &amp; back into &, and resolving against the dashboard's Url makes a
        ' relative href absolute.
        Dim address = New Uri(New Uri(dashboard.Url), WebUtility.HtmlDecode(link.Groups(1).Value)).ToString()

        Dim pdf = Fetch(e.UserName, address)
        Assert.True(pdf.IsPdf, "not a PDF: " & pdf.Text)
        Dim text = PdfText(pdf)
        Assert.Contains(e.DisplayName, text)
        Assert.Contains(e.Course.CourseName, text)
        ' CourseIDNumber is the upper-cased tag, and the date text comes from the DateCompleted
        ' stored by NewEnrolment.
        Assert.Contains("Course " & e.Course.CourseIDNumber & ", completed June 30, 2026", text)
        ' The trailing space checks that the 2.5F CEUs print as "2.5" followed by other text, so
        ' "2.50" would not match.
        Assert.Contains("2.5 ", text)
        ' A second successful fetch makes the count 2, so every view adds a row rather than only
        ' the first.
        Assert.Equal(1, ViewCount(e))

        Assert.True(Fetch(e.UserName, address).IsPdf)
        Assert.Equal(2, ViewCount(e))
    End Sub

    <Fact>
    Public Sub CertificateShowsTheSettingsTextsOverTheUploadedBackgroundImage()
        ' A tab module of this test's own keeps its settings away from the other tests.
        Const tabModuleId As Integer = 91001
        Dim e = NewEnrolment(910, passed:=True)
        ' Where the Configuration screen's upload puts the image, and the setting it writes.
        Dim imageName = "m10-" & e.UserName & ".png"
        ' The MLMS_SITE_DIR environment variable gives the site root. CreateDirectory does nothing
        ' when the folder already exists.
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("MLMS_SITE_DIR"), "DesktopModules", "EvroLor", "MightyLMS", "images", "studentCertificate")
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(Path.Combine(folder, imageName), Convert.FromBase64String(BackgroundPng))
        ' The "~/" path in the setting points at the same folder the file was just written to.
        Db.SetSetting(tabModuleId, "MightyLmsCertBackgroundImage", "~/DesktopModules/EvroLor/MightyLMS/images/studentCertificate/" & imageName)
        Dim texts As New Dictionary(Of String, String) From {
            {"MightyLmsCertTitle", "Certificate of Completion M10"},
            {"MightyLmsCourseCompletionIntro", "This certifies that the person below has completed"},
            {"MightyLmsCEUDescriptor", "Nursing Contact Hours"},
            {"MightyLmsEducatorCredentials", "Approved provider of continuing education, number 4711"},
            {"MightyLmsSignatorProfessionalName", "Dr. Pat Signer, RN"},
            {"MightyLmsSignatorTitle", "Director of Education"},
            {"MightyLmsEducatorInfo", "Evergreen Clinic Education Department"}}
        For Each kv In texts
            Db.SetSetting(tabModuleId, kv.Key, kv.Value)
        Next
        Db.SetSetting(tabModuleId, "MightyLmsBottomSpacing", "40")

        Dim pdf = Fetch(e.UserName, CertificateAddress(e, tabModuleId))
        Assert.True(pdf.IsPdf, "not a PDF: " & pdf.Text)
        Dim text = PdfText(pdf)
        ' Each setting's text must appear verbatim. Collapsed whitespace lets a value that wraps
        ' onto two lines still match.
        For Each kv In texts
            Assert.Contains(kv.Value, text)
        Next
        ' The CEUs must be followed directly by the CEU descriptor setting.
        Assert.Contains("2.5 Nursing Contact Hours", text)
        Assert.Contains(e.DisplayName, text)

        ' pdfimages -list: page num type width height ...; the background is the one 40 x 30 image.
        Dim images = Poppler("pdfimages", pdf, "-list {0}").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(2).
            Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).ToList()
        ' Exactly one image means the background is the only picture embedded in the PDF.
        Assert.Single(images)
        Assert.Equal({"40", "30"}, {images(0)(3), images(0)(4)})
    End Sub

    <Fact>
    Public Sub RefusesAnAddressWithoutItsCourseStudent()
        Dim e = NewEnrolment(910, passed:=True)
        ' The query has no CourseStudentID. The page answers with a message, and no view is
        ' recorded.
        Dim page = Fetch(e.UserName, CertPage & "?PID=0&TabModuleId=1")
        Assert.False(page.IsPdf)
        Assert.Contains("This certificate address is incomplete", page.Text)
        Assert.Equal(0, ViewCount(e))
    End Sub

    <Fact>
    Public Sub OnlyTheStudentGetsTheCertificateOfAPassedCourseWhereCertificatesAreAllowed()
        Const allowedTab As Integer = 91002
        Const disallowedTab As Integer = 91003
        ' One tab module allows certificates and the other doesn't; both hold the same passed
        ' enrolment's address below.
        Db.SetSetting(allowedTab, "MightyLmsAllowCertificates", "True")
        Db.SetSetting(disallowedTab, "MightyLmsAllowCertificates", "False")
        Dim passed = NewEnrolment(910, passed:=True)
        Dim failed = NewEnrolment(910, passed:=False)

        ' Another signed-in user, and nobody signed in.
        For Each other In {failed.UserName, Nothing}
            Dim page = Fetch(other, CertificateAddress(passed, allowedTab))
            Assert.False(page.IsPdf)
            Assert.Contains("this certificate is not available to you", page.Text)
        Next
        ' The failed student opens their own certificate, so ownership passes and only the passed
        ' check refuses.
        Dim notPassed = Fetch(failed.UserName, CertificateAddress(failed, allowedTab))
        Assert.False(notPassed.IsPdf)
        Assert.Contains("Certificate not available yet for this Course", notPassed.Text)
        Dim notAllowed = Fetch(passed.UserName, CertificateAddress(passed, disallowedTab))
        Assert.False(notAllowed.IsPdf)
        Assert.Contains("Certificates are not available", notAllowed.Text)
        ' No history row exists for either course-student, whoever the creator, so none of the
        ' refused requests recorded a view.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_CertViewHistory WHERE _CourseStudentID IN (@p0, @p1)",
                                       passed.CourseStudent.CourseStudentID, failed.CourseStudent.CourseStudentID)))

        ' The allowed tab does serve the passed student a PDF, so the refusals above come from the
        ' checks, not from a broken enrolment.
        Assert.True(Fetch(passed.UserName, CertificateAddress(passed, allowedTab)).IsPdf)
    End Sub

End Class
