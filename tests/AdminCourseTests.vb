' Jobs of the system and course administrators (issue 4 item 4 and issue 5): first-run setup, module
' settings, and courses, driven over HTTP as the signed-in user. Each group of tests opens its own module
' instance (mid), unique to the run, so that the data and the settings it sees are its own.
Imports System.Net
Imports System.Text.RegularExpressions
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>
''' End-to-end tests that drive the MightyLMS module over HTTP as administrators, course
''' administrators and plain users, then check the pages and the database rows behind them. Each run
''' draws a random Base, and each group of tests works in its own module id derived from it, so
''' repeated runs and separate groups do not see each other's data or settings. CourseModule sets up
''' the shared course module Mid once, under a lock, and every course test calls it before it
''' touches Mid. SaveNewCourse fills the Manage Course form through a browser, while AddCourseDirect
''' writes a course straight through CoursesController. Both use the seeded rows and the course
''' administrator that CourseModule provides.
''' </summary>
Public Class AdminCourseTests

    ''' <summary>
    ''' Base is a multiple of 10 from 40000 to 89990, and the module ids use Base+1 to Base+6, so
    ''' runs that draw different numbers never share a module id. For example, Next returns 123,
    ''' Base is 41230, the module ids are 41231 to 41236 and Tag is "M5-41230".
    ''' </summary>
    Private Shared ReadOnly Base As Integer = 40000 + New Random().Next(0, 5000) * 10
    Private Shared ReadOnly SetupMid As Integer = Base + 1      ' opened first by the first-run test only
    Private Shared ReadOnly PrereqMid As Integer = Base + 2     ' no professions, facilities or evaluations until that test adds them
    Private Shared ReadOnly Mid As Integer = Base + 3           ' courses
    Private Shared ReadOnly ConfigMid As Integer = Base + 4     ' module settings
    Private Shared ReadOnly LicenceMid As Integer = Base + 5    ' licence key
    Private Shared ReadOnly RefuseMid As Integer = Base + 6     ' refused settings
    ''' <summary>
    ''' Course numbers, location names and upload file names start with this, so rows from this run
    ''' can be told apart in tables shared across modules.
    ''' </summary>
    Private Shared ReadOnly Tag As String = "M5-" & Base.ToString()

    ''' <summary>
    ''' The portal-wide role whose members are offered as course administrators. The dashboard warns
    ''' when no user holds it.
    ''' </summary>
    Private Const CourseAdminRole As String = "MightyLMS Course Administrators"
    Private Const CourseAdminUser As String = "m5cadmin"

#Region " Helpers "

    ''' <summary>
    ''' Returns the value attribute of the option whose inner text equals the HTML-encoded text. The
    ''' match needs a double-quoted value and exact text, and it gives "" when nothing matches.
    ''' </summary>
    Private Shared Function OptionValue(page As WebPage, text As String) As String
        Return Regex.Match(page.Html, "<option\b[^>]*value=""([^""]*)""[^>]*>" & Regex.Escape(WebUtility.HtmlEncode(text)) & "</option>").Groups(1).Value
    End Function

    ''' <summary>
    ''' TryCast turns any result that is not a String into Nothing, which the tests check with
    ''' Assert.Null to prove that a setting was never written.
    ''' </summary>
    Private Shared Function Setting(mid As Integer, name As String) As String
        Return TryCast(Db.Scalar("SELECT SettingValue FROM TabModuleSettings WHERE TabModuleID = @p0 AND SettingName = @p1", mid, name), String)
    End Function

    ''' <summary>
    ''' The lookup is limited to module Mid, so the same course number in another module cannot
    ''' match. Callers build the numbers from Tag.
    ''' </summary>
    Private Shared Function CourseId(number As String) As Integer
        Return CInt(Db.Scalar("SELECT CourseID FROM EvroLorMLMS_Courses WHERE CourseIDNumber = @p0 AND _ModuleID = @p1", number, Mid))
    End Function

    ''' <summary>A registered user of the stand-in that no other test uses.</summary>
    Private Shared Function EnsureUser(userName As String, displayName As String) As Integer
        ' The user joins Registered Users, and the first-run test relies on that for a signed-in
        ' user who holds no MightyLMS role.
        Dim id = Db.EnsureUser(userName, displayName, "M5", displayName)
        Browser.AddToRole(userName, "Registered Users")
        Return id
    End Function

    Private Shared Sub AddProfession(mid As Integer)
        ' Each of these three inserts meets one prerequisite the dashboard checks before it allows
        ' a new course. The dashboard test adds them one at a time to PrereqMid.
        ProfessionsController.Professions_Insert(New ProfessionsInfo With {._ModuleID = mid, .ProfessionName = "M5 Nurse", .ProfessionDesc = "", .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})
    End Sub

    Private Shared Sub AddFacility(mid As Integer)
        FacilitiesController.Facilities_Insert(New FacilitiesInfo With {._ModuleID = mid, ._FacilityTypeID = -1, .FacilityName = "M5 Clinic", .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})
    End Sub

    Private Shared Sub AddEvaluation(mid As Integer)
        ' IsDefault is True, so the module has a default evaluation and the "No Evaluations" note
        ' goes away.
        EvaluationsController.Evaluations_Insert(New EvaluationsInfo With {._ModuleID = mid, .EvalName = "M5 Evaluation", .EvalDesc = "", .IsDefault = True, .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})
    End Sub

    ''' <summary>
    ''' SetupLock guards _ready and _courseAdminId, and _courseAdminId is only meaningful once
    ''' _ready is True.
    ''' </summary>
    Private Shared ReadOnly SetupLock As New Object
    Private Shared _ready As Boolean
    Private Shared _courseAdminId As Integer

    ''' <summary>Module Mid set up as an administrator leaves it: first run done, a course administrator,
    ''' a profession, a facility and a default evaluation.</summary>
    Private Shared Function CourseModule() As Integer
        ' The first call opens Mid as admin, and that first visit runs the first-run setup, which
        ' seeds the course types, locations and pass criteria that AddCourseDirect looks up. Only
        ' after that does it add the course administrator and the three prerequisites. Later calls
        ' just return the stored id.
        SyncLock SetupLock
            If Not _ready Then
                Call New Browser("admin").Open(Mid)
                _courseAdminId = EnsureUser(CourseAdminUser, "M5 Course Admin")
                Browser.AddToRole(CourseAdminUser, CourseAdminRole)
                AddProfession(Mid) : AddFacility(Mid) : AddEvaluation(Mid)
                _ready = True
            End If
            Return _courseAdminId
        End SyncLock
    End Function

    ''' <summary>Fills the Manage Course form in add mode and saves it as a user would: the course type
    ''' posts back when picked, then the rest is typed in.</summary>
    Private Shared Function SaveNewCourse(b As Browser, page As WebPage, number As String, name As String, Optional location As String = Nothing) As WebPage
        ' Precondition: page is the Manage Course form in add mode.
        Assert.Contains("New Course", page.Text)
        ' The groups capture the radio button's id, name and value for the input labelled
        ' Classroom. Turning "_" into "$" in the id gives the postback target, for example
        ' "dnn_ctr_optlstType_0" becomes "dnn$ctr$optlstType$0".
        Dim classroom = Regex.Match(page.Html, "<input id=""([^""]*optlstType_\d+)""[^>]*name=""([^""]*)""[^>]*value=""(\d+)""[^>]*/><label[^>]*>Classroom</label>")
        Assert.True(classroom.Success, "no Classroom course type")
        page = b.PostBack(page, classroom.Groups(1).Value.Replace("_", "$"), "", Values("optlstType", classroom.Groups(3).Value))
        ' After the course-type postback the Max. Attendees field shows 0, and the values typed
        ' below replace it.
        Assert.Equal("0", page.Fields(page.Name("txtMaxAttendees")))
        ' The course administrator is the one from CourseModule. The times 9:30 am and 4:15 pm are
        ' the ones the edit test expects in the stored dates.
        Dim v = Values("txtNumber", number, "txtName", name, "txtDescription", "Course " & name, "txtMaxAttendees", "20",
                       "txtCEUs", "1.5", "txtPassCriteriaValue", "70", "ddlCourseAdmin", CourseModule().ToString(),
                       "chooseCourseStart$ddlHour", "9", "chooseCourseStart$ddlMinute", "30", "chooseCourseStart$optAmPm", "am",
                       "chooseCourseEnd$ddlHour", "4", "chooseCourseEnd$ddlMinute", "15", "chooseCourseEnd$optAmPm", "pm")
        ' The location is chosen by its visible text and posted by its option value, so the form's
        ' default location is kept when none is given.
        If location IsNot Nothing Then v("ddlLocations") = OptionValue(page, location)
        Return b.Click(page, "btnSave", v)
    End Function

    ''' <summary>A course put straight into module Mid, on its seeded location, course type and pass criteria.</summary>
    Private Shared Function AddCourseDirect(number As String) As Integer
        ' The lambda appends " AND _ModuleID", so each query passed to it must already end in a
        ' WHERE clause.
        Dim seeded = Function(sql As String) CInt(Db.Scalar(sql & " AND _ModuleID = @p0", Mid))
        ' MaxAttendees 10 with one student gives the "Seats Available: 9" checked in the
        ' retire-and-clone test. The course's single test question in that test falls within the 1
        ' to 5 question range.
        Dim c As New CoursesInfo With {._ModuleID = Mid, ._EvaluationID = -1, ._CourseAdminID = CourseModule(),
            ._CourseTypeID = seeded("SELECT CourseTypeID FROM EvroLorMLMS_CourseTypes WHERE CourseType = 'Classroom'"),
            ._LocationID = seeded("SELECT LocationID FROM EvroLorMLMS_Locations WHERE LocationName = 'Online'"),
            ._PassCriteriaTypeID = seeded("SELECT PassCriteriaTypeID FROM EvroLorMLMS_PassCriteriaTypes WHERE CriteriaName = 'Percentage Correct'"),
            .CEUs = 1, .CourseName = "Course " & number, .CourseIDNumber = number, .CourseDesc = "Set up by the test",
            .MaxAttendees = 10, .MinNumberQuestions = 1, .MaxNumberQuestions = 5, .NumQuestionsToAsk = 2, .IsTestRequired = True,
            .PassCriteriaValue = 70, .RetirementDate = Date.Now.AddYears(1).ToString(),
            .CourseStartDate = Date.Now.ToString(), .CourseEndDate = Date.Now.AddDays(7).ToString(), .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()}
        CoursesController.Courses_Insert(c)
        ' Returns the CourseID as it stands on the object after the insert.
        Return c.CourseID
    End Function

#End Region

    <Fact>
    Public Sub FirstRunSetupRunsOnceAndSendsUsersWithoutRoleToProfile()
        Dim admin As New Browser("admin")
        ' This must be the first visit to SetupMid, because only the first visit shows the
        ' numbered setup steps.
        Dim page = admin.Open(SetupMid)
        Dim t = page.Text
        Assert.Contains("1) Creating Security Roles... Security Roles created", t)
        Assert.Contains("2) creating initial Facility Types initial Facility Types created", t)
        Assert.Contains("3) creating initial Locations initial Locations created", t)
        Assert.Contains("4) creating initial Course Types initial Course Types created", t)
        Assert.Contains("5) creating initial Pass Criteria Types initial Pass Criteria Types created", t)
        Assert.DoesNotContain("Add New Course", t)
        ' Each setup step records itself as a module setting, for example
        ' MightyLmsIsRolesInitialized = "True".
        For Each flag In {"Roles", "FacilityTypes", "Locations", "CourseTypes", "PassCriteriaTypes"}
            Assert.Equal("True", Setting(SetupMid, "MightyLmsIs" & flag & "Initialized"))
        Next
        ' The count is taken across the whole portal. It stays 3 even when other modules have run
        ' setup, so setup adds no duplicate roles.
        Dim roles = Db.ScalarInteger("SELECT COUNT(*) FROM Roles WHERE RoleName LIKE 'MightyLMS %'")
        Assert.Equal(3, roles)
        ' Returns the seeded row counts per table for SetupMid in a fixed order, so the later
        ' Assert.Equal compares the arrays element by element.
        Dim seeded = Function() {"FacilityTypes", "Locations", "CourseTypes", "PassCriteriaTypes"}.Select(Function(tbl) Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_" & tbl & " WHERE _ModuleID = @p0", SetupMid)).ToArray()
        Dim first = seeded()
        Assert.All(first, Sub(n) Assert.True(n > 0))

        ' Continue leads to Configuration; neither that postback nor a later visit runs the setup again.
        Dim config = admin.Click(page, "lnkInitializerContinue")
        Assert.Contains("ctl=Configuration", config.Url)
        Dim again = admin.Open(SetupMid)
        Assert.DoesNotContain("first-run setup", again.Text)
        Assert.Contains("Add New Course", again.Text)
        ' Rows are unchanged after the Continue postback and a later visit, so the setup did not
        ' run again.
        Assert.Equal(first, seeded())
        Assert.Equal(roles, Db.ScalarInteger("SELECT COUNT(*) FROM Roles WHERE RoleName LIKE 'MightyLMS %'"))

        ' A registered user in no MightyLMS role is sent to StudentProfile to make a profile.
        EnsureUser("m5plain", "M5 Plain User")
        ' The browser starts without a session. GetWithoutRedirect keeps the 302 visible, so its
        ' Location header can be checked.
        Dim plain As New Browser()
        plain.GetWithoutRedirect("/SignIn.aspx?user=m5plain")
        Dim resp = plain.GetWithoutRedirect("/Default.aspx?tabid=1&mid=" & SetupMid)
        Assert.Equal(HttpStatusCode.Found, resp.StatusCode)
        Assert.Contains("ctl=StudentProfile", resp.Headers.Location.ToString())
    End Sub

    <Fact>
    Public Sub DashboardWarnsOfEachMissingPrerequisiteInTurn()
        Dim admin As New Browser("admin")
        ' Course administrators are portal-wide and other tests may have made some, so that warning is
        ' checked only while there is none.
        Dim courseAdmins = Function() Db.ScalarInteger("SELECT COUNT(*) FROM UserRoles ur JOIN Roles r ON r.RoleID = ur.RoleID WHERE r.RoleName = @p0", CourseAdminRole)
        Dim before = courseAdmins()
        ' The first visit runs first-run setup on PrereqMid. The second visit shows the dashboard
        ' as it normally is.
        admin.Open(PrereqMid)
        Dim page = admin.Open(PrereqMid)
        ' The count is taken both before and after the visits, so the warning is only asserted
        ' when no course administrator existed throughout.
        If before = 0 AndAlso courseAdmins() = 0 Then
            Assert.Contains("until you assign the Security Role [MightyLMS Course Administrators]", page.Text)
        End If

        ' This adds a portal-wide course administrator, which clears that warning here too. Its
        ' professions and other prerequisites go into Mid, not PrereqMid.
        CourseModule()
        page = admin.Open(PrereqMid)
        Assert.Contains("Sorry, you can not add a new Course until you create at least one Profession.", page.Text)
        ' The alert sits inside an encoded attribute, so the HTML is decoded before the match.
        Assert.Contains("alert('Sorry, you can not add a new Course until you create at least one Profession.'); return false;", WebUtility.HtmlDecode(page.Html))

        AddProfession(PrereqMid)
        page = admin.Open(PrereqMid)
        Assert.Contains("until you create at least one Facility.", page.Text)
        ' Only the first missing prerequisite is reported, so the Profession message is gone once
        ' a profession exists.
        Assert.DoesNotContain("Profession.", page.Text)

        AddFacility(PrereqMid)
        page = admin.Open(PrereqMid)
        Assert.Contains("Note: No Evaluations have been created yet.", page.Text)
        ' A missing evaluation is only a note and no longer blocks the add button.
        Assert.DoesNotContain("return false;", WebUtility.HtmlDecode(page.Html))

        AddEvaluation(PrereqMid)
        page = admin.Open(PrereqMid)
        Assert.DoesNotContain("Sorry, you can not", page.Text)
        Assert.DoesNotContain("No Evaluations", page.Text)
    End Sub

    <Fact>
    Public Sub ConfigurationShowsStoredSettingsAndRefusesSaveWithoutAValidLicence()
        ' Settings as an installation with a valid licence would have saved them.
        Db.SetSetting(ConfigMid, "MightyLmsRetirementDateInterval", "7")
        Db.SetSetting(ConfigMid, "MightyLmsCertTitle", "M5 Certificate")
        Db.SetSetting(ConfigMid, "MightyLmsAllowMultiRegSameCourse", "True")
        Db.SetSetting(ConfigMid, "MightyLmsShowRemainingCEUs", "False")
        Dim admin As New Browser("admin")
        Dim page = admin.Open(ConfigMid, "Configuration")
        Assert.Contains("Retirement date interval (months):", page.Text)      ' dnn:label text from Configuration.ascx.resx
        Assert.Equal("7", page.Fields(page.Name("txtRetirementDateInterval")))
        Assert.Equal("M5 Certificate", page.Fields(page.Name("txtCertTitle")))
        Assert.True(page.Fields.ContainsKey(page.Name("chkAllowMultiRegSameCourse")))
        ' Fields holds only checked checkboxes, as a browser would post them, so a False setting
        ' shows as a missing key.
        Assert.False(page.Fields.ContainsKey(page.Name("chkShowRemainingCEUs")))
        ' This snapshots every setting of ConfigMid as one sorted string, which shows that a
        ' refused save wrote nothing.
        Dim stored = Function() CStr(Db.Scalar("SELECT GROUP_CONCAT(SettingName, '=', SettingValue ORDER BY SettingName) FROM TabModuleSettings WHERE TabModuleID = @p0", ConfigMid))
        Dim before = stored()

        ' Save asks for the key when none is typed, and the licence stand-in refuses a typed one; nothing is written.
        Dim form = Values("txtRetirementDateInterval", "9", "txtDefMinNumQuestions", "3", "txtDefMaxNumQuestions", "9",
                          "txtDefNumQuestionsToAsk", "5", "txtMisc1", "M5 Badge number", "txtCertTitle", "M5 Other")
        page = admin.Click(page, "btnSave", form)
        Assert.Contains("ctl=Configuration", page.Url)
        Assert.Contains("Enter the licence key", page.Text)
        form("txtLicenseKey") = "M5-KEY-0002"
        page = admin.Click(page, "btnSave", form)
        Assert.Contains("ctl=Configuration", page.Url)
        Assert.Contains("The licence key is not valid for this installation.", page.Text)
        Assert.Equal(before, stored())
    End Sub

    <Fact>
    Public Sub ConfigurationUploadsCertificateBackgroundImage()
        Dim admin As New Browser("admin")
        ' Each upload opens Configuration again, so every attempt starts from a fresh form.
        Dim upload = Function(fileName As String, bytes As Byte()) As String
                         Return admin.Upload(admin.Open(ConfigMid, "Configuration"), "fileUploadCertBkgdImage", fileName, bytes, "btnUpload").Text
                     End Function
        ' A 1x1 PNG.
        Dim png = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNk+M9QDwADhgGAWjR9awAAAABJRU5ErkJggg==")
        Dim name = Tag.ToLowerInvariant() & "-seal.png"

        ' A .txt file is refused whatever its bytes are, and no setting is stored.
        Assert.Contains("Must be valid JPG, GIF or PNG file", upload(Tag & ".txt", {65, 66}))
        Assert.Null(Setting(ConfigMid, "MightyLmsCertBackgroundImage"))

        Assert.Contains("Background image successfully uploaded", upload(name, png))
        Dim stored = "~/DesktopModules/EvroLor/MightyLMS/images/studentCertificate/" & name
        Assert.Equal(stored, Setting(ConfigMid, "MightyLmsCertBackgroundImage"))
        ' Substring(1) drops the "~" to give the site path, for example
        ' "/DesktopModules/EvroLor/MightyLMS/images/...". Item1 holds the downloaded bytes, which
        ' must equal the upload.
        Assert.Equal(png, admin.Download(stored.Substring(1)).Item1)
        Dim again = admin.Open(ConfigMid, "Configuration")
        Assert.Contains("studentCertificate/" & name, again.Html)                ' the current-image link
        Assert.DoesNotContain("(none)", again.Text)
    End Sub

    <Fact>
    Public Sub LicenceStandInRefusesAnEnteredKeyAndTheBannerStays()
        Dim admin As New Browser("admin")
        Dim page = admin.Open(LicenceMid, "Configuration")
        Assert.Contains("Your license is not valid.", page.Text)
        ' The postback comes from the key text box itself, so the key is checked as soon as it
        ' changes, without a save.
        page = admin.PostBack(page, page.Name("txtLicenseKey"), "", Values("txtLicenseKey", "M5-KEY-0001"))
        Assert.Contains("The licence key is not valid for this installation.", page.Text)

        ' A stored key is checked on the next visit and refused.
        Db.SetSetting(LicenceMid, "MightyLmsLicenseKey", "M5-KEY-0001")
        page = admin.Open(LicenceMid, "Configuration")
        Assert.Contains("The licence key is not valid for this installation.", page.Text)
        Assert.Contains("Your license is not valid.", page.Text)
    End Sub

    <Fact>
    Public Sub AddCourseWithNewLocationThenEditItAndMessagesClear()
        CourseModule()
        Dim admin As New Browser("admin")
        Dim number = Tag & "-ADD"
        ' Base keeps the location name unique across runs, and the later lookup filters by name.
        Dim location = "M5 Hall " & Base
        Dim page = admin.Click(admin.Open(Mid), "btnAddNewCourse")
        page = admin.Click(page, "lnkbtnAddLocation")
        Assert.Contains("ctl=LocationEditor", page.Url)
        ' Saving the location returns to the course form with the new location available.
        page = admin.Click(page, "btnAddUpdateLocation", Values("txtLocationName", location, "txtCity", "Springfield", "txtState", "IL"))
        Assert.Contains("ctl=SysAdminManageCourse", page.Url)
        Dim locationId = CInt(Db.Scalar("SELECT LocationID FROM EvroLorMLMS_Locations WHERE LocationName = @p0 AND _ModuleID = @p1", location, Mid))
        Assert.Equal("IL", CStr(Db.Scalar("SELECT State FROM EvroLorMLMS_Locations WHERE LocationID = @p0", locationId)))

        page = SaveNewCourse(admin, page, number, "First aid", location)
        Assert.Contains("Course Added", page.Text)
        Dim id = CourseId(number)
        Assert.Equal(locationId, CInt(Db.Scalar("SELECT _LocationID FROM EvroLorMLMS_Courses WHERE CourseID = @p0", id)))
        Assert.Equal(20, CInt(Db.Scalar("SELECT MaxAttendees FROM EvroLorMLMS_Courses WHERE CourseID = @p0", id)))

        Dim times = Function() CStr(Db.Scalar("SELECT CONCAT(CourseStartDate, ' - ', CourseEndDate) FROM EvroLorMLMS_Courses WHERE CourseID = @p0", id))
        Dim shownStart = Function(p As WebPage) p.Fields(p.Name("chooseCourseStart$ddlHour")) & ":" & p.Fields(p.Name("chooseCourseStart$ddlMinute")) & " " & p.Fields(p.Name("chooseCourseStart$optAmPm"))
        ' \S+ matches the date with no spaces, and the times follow, for example "… 9:30:00 AM - …
        ' 4:15:00 PM".
        Assert.Matches("^\S+ 9:30:00 AM - \S+ 4:15:00 PM$", times())

        ' Edit it from the course grid: the times show with their minutes, and the description and times are kept as they were.
        page = admin.ClickInRow(admin.Open(Mid), number, "lnkbtnEditCourse")
        Assert.Contains("Edit Course", page.Text)
        Assert.Equal("First aid", page.Fields(page.Name("txtName")))
        Assert.Equal("9:30 am", shownStart(page))
        Dim stored = times()
        ' Only the name is changed. The other fields post back as the form showed them, so the
        ' description and times must come back unchanged.
        page = admin.Click(page, "btnSave", Values("txtName", "First aid, revised"))
        Assert.Contains("Course Updated", page.Text)
        Assert.Equal("First aid, revised", CStr(Db.Scalar("SELECT CourseName FROM EvroLorMLMS_Courses WHERE CourseID = @p0", id)))
        Assert.Equal("Course First aid", CStr(Db.Scalar("SELECT CourseDesc FROM EvroLorMLMS_Courses WHERE CourseID = @p0", id)))
        Assert.Equal(stored, times())

        ' The next postback clears the old message (HideModuleMessage finds lblMainMessage).
        page = admin.Click(page, "lnkbtnShowStudentCounts")
        Assert.DoesNotContain("Course Updated", page.Text)

        ' A start in the hour after midnight is stored and shown again as 12 am.
        admin.Click(page, "btnSave", Values("chooseCourseStart$ddlHour", "12", "chooseCourseStart$ddlMinute", "05", "chooseCourseStart$optAmPm", "am"))
        Assert.Matches("^\S+ 12:05:00 AM - ", times())
        page = admin.ClickInRow(admin.Open(Mid), number, "lnkbtnEditCourse")
        Assert.Equal("12:05 am", shownStart(page))
    End Sub

    <Fact>
    Public Sub RetireCloneAndStudentCountsOfACourse()
        CourseModule()
        Dim admin As New Browser("admin")
        Dim number = Tag & "-SRC"
        Dim id = AddCourseDirect(number)
        ' One student who completed and passed the test locks the course and gives Registered 1,
        ' Passed Test 1.
        CourseStudentsController.CourseStudents_Insert(New CourseStudentsInfo With {._CourseID = id, ._StudentID = -1, .DateStarted = Date.Now.ToString(),
            .IsTestCompleted = True, .HasPassed = True, .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})
        TestQuestionsController.TestQuestions_Insert(New TestQuestionsInfo With {._CourseID = id, .TestQuestionNumber = 1, .TestQuestionText = "M5 question",
            .DisplayOrder = 1, .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()})

        ' Student counts; a course with students is shown locked.
        Dim page = admin.ClickInRow(admin.Open(Mid), number, "lnkbtnEditCourse")
        Assert.Contains("You may NOT edit this Course because Students have already registered for this Course. 1 students have registered thus far.", page.Text)
        Assert.Contains("readonly", Regex.Match(page.Html, "<input[^>]*\$txtName""[^>]*>").Value)
        page = admin.Click(page, "lnkbtnShowStudentCounts")
        Assert.Contains("- Hide Student Counts", page.Text)
        ' The available seats are MaxAttendees minus registered: 10 - 1 = 9.
        Assert.Contains("Max. Attendees: 10 Seats Available: 9 Registered: 1", page.Text)
        Assert.Contains("Passed Test: 1", page.Text)

        ' Clone it under a new course number: its questions come along, its students do not, and the clone is opened.
        page = admin.Click(page, "btnClone")
        Assert.Contains("Clone from Course: " & number & " - Course " & number, page.Text)
        ' The course count is taken before the clone, so a clone refused for a duplicate number
        ' can be shown to add no row.
        Dim courses = Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_Courses WHERE _ModuleID = @p0", Mid)
        page = admin.Click(page, "btnExecCloneCourse", Values("txtNewCourseNumber", number, "txtNewCourseName", "Cloned course"))
        Assert.Contains("The Course Number [" & number & "] already exists, please enter another Course Number.", page.Text)
        Assert.Equal(courses, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_Courses WHERE _ModuleID = @p0", Mid))
        page = admin.Click(page, "btnExecCloneCourse", Values("txtNewCourseNumber", Tag & "-CLONE", "txtNewCourseName", "Cloned course"))
        Assert.Contains("This Course was cloned from Course: " & number, page.Text)
        Dim cloneId = CourseId(Tag & "-CLONE")
        Assert.Equal("Set up by the test", CStr(Db.Scalar("SELECT CourseDesc FROM EvroLorMLMS_Courses WHERE CourseID = @p0", cloneId)))
        ' The clone has its own copy of the test question, found under the clone's CourseID.
        Assert.Equal(1, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_TestQuestions WHERE _CourseID = @p0 AND TestQuestionText = 'M5 question'", cloneId))
        Assert.Equal("Cloned course", page.Fields(page.Name("txtName")))
        Assert.DoesNotContain("have registered", page.Text)

        ' Retire the clone: stored, and the screen locks it (its warning takes the place of the "Retired" message).
        page = admin.Click(page, "btnRetire")
        Assert.Contains("You may NOT edit this Course because this Course is Retired.", page.Text)
        Assert.True(CBool(Db.Scalar("SELECT IsRetired FROM EvroLorMLMS_Courses WHERE CourseID = @p0", cloneId)))
        page = admin.ClickInRow(admin.Open(Mid), Tag & "-CLONE", "lnkbtnEditCourse")
        Assert.Contains("because this Course is Retired", page.Text)
        ' A retired course no longer offers the Retire link.
        Assert.DoesNotContain(">Retire</a>", page.Html)
    End Sub

    <Fact>
    Public Sub DeleteCourseFromTheCourseGrid()
        CourseModule()
        Dim admin As New Browser("admin")
        Dim number = Tag & "-DEL"
        Dim id = AddCourseDirect(number)
        Dim page = admin.Open(Mid)
        ' ">number<" matches the number as the whole text of a grid cell, not as part of a longer
        ' course number.
        Assert.Contains(">" & number & "<", page.Html)
        page = admin.ClickInRow(page, number, "lnkbtnDeleteCourse")
        Assert.DoesNotContain(">" & number & "<", page.Html)
        Assert.Equal(0, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_Courses WHERE CourseID = @p0", id))
    End Sub

    <Fact>
    Public Sub CourseAdministratorSeesOwnDashboardAddsEditsAndDeletesCourses()
        CourseModule()
        Dim cadmin As New Browser(CourseAdminUser)
        Dim kept = Tag & "-CA-KEPT"
        AddCourseDirect(kept)
        Dim page = cadmin.Open(Mid)
        ' A course administrator who opens the module is sent to its own dashboard.
        Assert.Contains("ctl=CourseAdminDashboard", page.Url)
        Assert.Contains(">" & kept & "<", page.Html)
        Dim visitor As New Browser()
        ' An anonymous visitor is sent to sign in, and after signing in lands back on the
        ' dashboard that was asked for.
        Dim signIn = visitor.Open(Mid, "CourseAdminDashboard")
        Assert.Contains("/SignIn.aspx", signIn.Url)
        signIn = visitor.Post(signIn, "btnSignIn", Values("ddlUser", CourseAdminUser))
        Assert.Contains("ctl=CourseAdminDashboard", signIn.Url)
        Assert.Contains(">" & kept & "<", signIn.Html)

        ' A second course administrator with the same display name: the course screen offers both.
        Dim twin = EnsureUser(CourseAdminUser & "2", "M5 Course Admin")
        Browser.AddToRole(CourseAdminUser & "2", CourseAdminRole)
        Dim number = Tag & "-CA"
        page = cadmin.Post(page, "btnAddNewCourse")
        ' Both users with the same display name appear as separate options.
        Assert.Equal(2, Regex.Matches(page.Html, "<option\b[^>]*>M5 Course Admin</option>").Count)
        ' The options are told apart by user id, since the text is the same.
        Assert.Contains("value=""" & twin & """>M5 Course Admin<", page.Html)
        ' The form selects the first course administrator's id, not the twin's.
        page = SaveNewCourse(cadmin, page, number, "Hand hygiene")
        Assert.Contains("Course Added", page.Text)
        page = cadmin.Click(page, "btnReturn")
        Assert.Contains("ctl=CourseAdminDashboard", page.Url)
        page = cadmin.ClickInRow(page, number, "lnkbtnEditCourse")
        Assert.Contains("Edit Course", page.Text)
        page = cadmin.Click(page, "btnSave", Values("txtDescription", "Washing hands, revised"))
        Assert.Contains("Course Updated", page.Text)
        Assert.Equal("Washing hands, revised", CStr(Db.Scalar("SELECT CourseDesc FROM EvroLorMLMS_Courses WHERE CourseID = @p0", CourseId(number))))

        page = cadmin.ClickInRow(cadmin.Open(Mid, "CourseAdminDashboard"), number, "lnkbtnDeleteCourse")
        Assert.DoesNotContain(">" & number & "<", page.Html)
        Assert.Contains(">" & kept & "<", page.Html)
        ' The count has no module filter, so it also shows the number was not left in any module.
        Assert.Equal(0, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_Courses WHERE CourseIDNumber = @p0", number))
    End Sub

    <Fact>
    Public Sub RefusesAUsedCourseNumberAWrongAttendeeCountOrDateAndQuestionsToAskOutsideMinAndMax()
        CourseModule()
        Dim admin As New Browser("admin")
        Dim number = Tag & "-TWICE"
        AddCourseDirect(number)
        Dim page = SaveNewCourse(admin, admin.Click(admin.Open(Mid), "btnAddNewCourse"), number, "Second try")
        Assert.Contains("The Course Number [" & number & "] already exists, please enter another Course Number", page.Text)
        Assert.Equal(1, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_Courses WHERE CourseIDNumber = @p0", number))

        ' Max. Attendees takes whole numbers only; View Questions and Files saves first, and stays here when that is refused.
        page = admin.Click(page, "btnSave", Values("txtNumber", Tag & "-NEW", "txtMaxAttendees", "2.5"))
        Assert.Contains("requires that you enter a number that is greater than 0 (zero) for the Max. Attendees field", page.Text)
        page = admin.Click(page, "btnViewQuestionsFiles", Values("txtNumber", Tag & "-NEW", "txtMaxAttendees", "20", "chooseCourseStart$txtDate", "soon"))
        ' Appending "&" makes the match require the whole ctl value, even when it is the last
        ' parameter of the URL.
        Assert.Contains("ctl=SysAdminManageCourse&", page.Url & "&")
        Assert.Contains("The Course Start Date is not valid", page.Text)
        Assert.Equal(0, Db.ScalarInteger("SELECT COUNT(*) FROM EvroLorMLMS_Courses WHERE CourseIDNumber = @p0", Tag & "-NEW"))

        page = admin.Open(RefuseMid, "Configuration")
        ' Asking 12 questions is more than the maximum of 9, so the save is refused.
        page = admin.Click(page, "btnSave", Values("txtDefMinNumQuestions", "3", "txtDefMaxNumQuestions", "9", "txtDefNumQuestionsToAsk", "12"))
        Assert.Contains("The number of questions to ask must be between the min. and max. number of questions", page.Text)
        ' The refused value was never stored as a setting.
        Assert.Null(Setting(RefuseMid, "MightyLmsDefaultNumberQuestionsToAsk"))
    End Sub

End Class
