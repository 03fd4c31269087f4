Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Issue 8: a registered user's student profile, the student dashboard (account, CEUs, course grids), course
''' registration and the email to a course's administrator, driven through the running site. Each test signs in a
''' new user of its own and works in a module of its own (ModuleId = TabModuleId), so its lists, students and
''' module settings are its own; what the admin screens would make is put straight into the tables.
''' </summary>
Public Class StudentTests

    ''' <summary>
    ''' Dates are written in this culture's month/day/year form, so the text stored in the tables
    ''' does not depend on the culture of the machine running the tests.
    ''' </summary>
    Friend Shared ReadOnly US As CultureInfo = CultureInfo.GetCultureInfo("en-US")

    ''' <summary>A new registered user signed in, a module of their own opened once (its first opening seeds roles and
    ''' lookup lists), a profession, a facility of the "Primary" and one of the "Other" type, a course administrator.</summary>
    Friend Class World
        Public ReadOnly UserName, AdminEmail As String
        ''' <summary>
        ''' ModuleId also serves as the TabModuleId, so the module's settings written through
        ''' SetSetting apply to this module only.
        ''' </summary>
        Public ReadOnly UserId, ModuleId, AdminId, ProfessionId, FacilityId, OtherFacilityId, CourseTypeId As Integer
        Public ReadOnly Browser As Browser
        ''' <summary>
        ''' Stays -1 until MakeStudent stores the new student's key; Enrol writes this value as
        ''' _StudentID, so enrolling before MakeStudent links rows to student -1.
        ''' </summary>
        Public StudentId As Integer = -1
        ''' <summary>
        ''' The page returned by the first opening of the module, the request that seeds its roles
        ''' and lookup lists.
        ''' </summary>
        Public FirstPage As WebPage

        Public Sub New()
            ' The "N" format gives 32 hex digits without dashes. The first 10 make every user
            ' name, admin address and lookup name of this World distinct from those of other
            ' tests.
            Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
            UserName = "m8s" & tag
            UserId = Db.EnsureUser(UserName, "Stu " & tag, "Stu", tag)
            ' Puts the user in portal 0's Registered Users role before the first request, so the
            ' site treats them as a signed-up member.
            Db.Insert("UserRoles", "UserID", UserId, "RoleID", Db.Scalar("SELECT RoleID FROM Roles WHERE PortalID = 0 AND RoleName = 'Registered Users'"))
            ' A unique address per World, so MailsTo finds only the mail this test's course
            ' produced.
            AdminEmail = "m8a" & tag & "@example.com"
            AdminId = Db.EnsureUser("m8a" & tag, "Admin " & tag)
            ' Derived from the new user's id, e.g. UserId 57 gives module 80000057, so every World
            ' gets a module no other test uses.
            ModuleId = 80000000 + UserId
            Browser = New Browser(UserName)
            ' Must run before the inserts below: the MIN(...) lookups read facility types and
            ' course types that this first opening seeds for the module.
            FirstPage = Open("")
            ProfessionId = Db.Insert("EvroLorMLMS_Professions", "_ModuleID", ModuleId, "ProfessionName", "Nurse " & tag, "IsMisc1Required", 1)
            ' The lowest facility type that is neither "other" nor affiliate is used as the
            ' "Primary" facility the student's CEU allowance is read for.
            FacilityId = Db.Insert("EvroLorMLMS_Facilities", "_ModuleID", ModuleId, "FacilityName", "General " & tag, "_FacilityTypeID",
                                Db.Scalar("SELECT MIN(FacilityTypeID) FROM EvroLorMLMS_FacilityTypes WHERE _ModuleID = @p0 AND IsOther = 0 AND IsAffiliate = 0", ModuleId))
            ' A facility of an "other" type makes the profile form show its Other Facility Name
            ' box, which CreateProfile checks before filling it.
            OtherFacilityId = Db.Insert("EvroLorMLMS_Facilities", "_ModuleID", ModuleId, "FacilityName", "Elsewhere " & tag, "_FacilityTypeID",
                                Db.Scalar("SELECT MIN(FacilityTypeID) FROM EvroLorMLMS_FacilityTypes WHERE _ModuleID = @p0 AND IsOther = 1", ModuleId))
            CourseTypeId = CInt(Db.Scalar("SELECT MIN(CourseTypeID) FROM EvroLorMLMS_CourseTypes WHERE _ModuleID = @p0", ModuleId))
        End Sub

        Public Function Open(key As String) As WebPage
            ' An empty key opens the module's default view, which for a user without a student
            ' record lands on the profile form; a key such as "StudentDashboard" opens that view.
            Return Browser.Open(ModuleId, key)
        End Function

        ''' <summary>The postback target (UniqueID) of a control of the module, e.g. "lbSubmit" or "StudentAccount1$lnkEditMyAccount".</summary>
        Public Function Id(control As String) As String
            ' For ModuleId 80000057 and "lbSubmit" this gives "ctr80000057$lbSubmit", the name a
            ' postback posts as its event target.
            Return "ctr" & ModuleId & "$" & control
        End Function

        ''' <summary>The HTML of one of the module's grids.</summary>
        Public Function Grid(page As WebPage, gridId As String) As String
            ' Matches lazily up to the first closing table tag after the grid's id, so a table
            ' nested inside the grid would end the match early. Returns an empty string when the
            ' grid is not on the page.
            Return Regex.Match(page.Html, "<table[^>]*id=""ctr\d+_" & gridId & """.*?</table>", RegexOptions.Singleline).Value
        End Function

        ''' <summary>The text of a grid, as the user reads it.</summary>
        Public Function GridText(page As WebPage, gridId As String) As String
            ' Wraps the grid's HTML in a page of its own so its text is read the same way as a
            ' whole page's.
            Return New WebPage(page.Url, Grid(page, gridId)).Text
        End Function

        ''' <summary>The target of a grid row's LinkButton or ImageButton, found by a text in that row.</summary>
        Public Function RowTarget(page As WebPage, gridId As String, rowText As String, button As String) As String
            ' The tempered part stops the match from crossing a row end before rowText is found,
            ' so the result is the first row that actually contains the text, up to its own
            ' closing tag.
            Dim row = Regex.Match(Grid(page, gridId), "<tr[^>]*>(?:(?!</tr>).)*?" & Regex.Escape(rowText) & ".*?</tr>", RegexOptions.Singleline).Value
            ' Picks the row's postback target, e.g.
            ' "ctr80000057$gvMyActiveCourse$ctl02$imgbtnUnreg". It is empty when the row has no
            ' such button, which the dashboard test relies on.
            Return Regex.Match(row, "(ctr\d+\$" & gridId & "\$ctl\d+\$" & button & ")").Groups(1).Value
        End Function

        Public Sub SetSetting(name As String, value As String)
            ' Written for this module only, so changing limits here leaves other tests' modules as
            ' they were.
            Db.SetSetting(ModuleId, name, value)
        End Sub

        ''' <summary>A student record and the Students role, as a created profile leaves them.</summary>
        Public Sub MakeStudent()
            ' The student sits at the Primary facility with the Nurse profession, as the dashboard
            ' test reads back. StudentId is set here for Enrol.
            StudentId = Db.Insert("EvroLorMLMS_Students", "_ModuleID", ModuleId, "_UserID", UserId, "_FacilityID", FacilityId, "_ProfessionID", ProfessionId,
                               "Address1", "1 Test Road", "City", "Testville", "State", "Texas", "Country", "United States", "Zip", "1", "Phone", "2", "IsActive", 1)
            ' The role row the profile form adds on creation, so the dashboard opens without going
            ' through the form.
            Db.Insert("UserRoles", "UserID", UserId, "RoleID", Db.Scalar("SELECT RoleID FROM Roles WHERE PortalID = 0 AND RoleName = 'MightyLMS Students'"))
        End Sub

        Public Function NewCourse(number As String, Optional active As Boolean = True, Optional retired As Boolean = False, Optional ceus As Single = 1.5F,
                                  Optional evaluationId As Integer = 0, Optional criteriaTypeId As Integer = 0, Optional criteriaValue As Integer = 1,
                                  Optional toAsk As Integer = 2) As Integer
            ' Without a given criteria type, the module's highest PassCriteriaTypeID is used.
            If criteriaTypeId = 0 Then criteriaTypeId = CInt(Db.Scalar("SELECT MAX(PassCriteriaTypeID) FROM EvroLorMLMS_PassCriteriaTypes WHERE _ModuleID = @p0", ModuleId))
            ' Returns the new CourseID. The start and end dates bracket any time the tests run.
            ' MaxAttendees is 0, and an evaluation is required only when an evaluationId above 0
            ' is given.
            Return Db.Insert("EvroLorMLMS_Courses", "_ModuleID", ModuleId, "_CourseTypeID", CourseTypeId, "_EvaluationID", evaluationId, "_CourseAdminID", AdminId,
                          "CEUs", ceus, "CourseName", "Course " & number, "CourseIDNumber", number, "CourseDesc", "About " & number, "MaxAttendees", 0,
                          "NumQuestionsToAsk", toAsk, "IsTestRequired", 1, "IsEvaluationRequired", If(evaluationId > 0, 1, 0),
                          "_PassCriteriaTypeID", criteriaTypeId, "PassCriteriaValue", criteriaValue, "IsRetired", If(retired, 1, 0), "IsActive", If(active, 1, 0),
                          "CourseStartDate", "1/1/2020", "CourseEndDate", "12/31/2099")
        End Function

        ''' <summary>
        ''' A Date left as Nothing is Date.MinValue, so the default means "not completed" and
        ''' DateCompleted is stored as null. testDone sets both the signed and test-completed flags.
        ''' </summary>
        Public Function Enrol(courseId As Integer, testDone As Boolean, passed As Boolean, evalDone As Boolean, Optional completed As Date = Nothing) As Integer
            Return Db.Insert("EvroLorMLMS_CourseStudents", "_CourseID", courseId, "_StudentID", StudentId, "DateStarted", Date.Now.ToString(US),
                          "DateCompleted", If(completed = Nothing, Nothing, completed.ToString(US)), "IsSignedCompleted", If(testDone, 1, 0),
                          "IsTestCompleted", If(testDone, 1, 0), "IsEvalCompleted", If(evalDone, 1, 0), "HasPassed", If(passed, 1, 0))
        End Function

        ''' <summary>The mails in the stand-in's pickup folder addressed to someone, as (headers, decoded body).</summary>
        Public Shared Function MailsTo(address As String) As List(Of String())
            Dim found As New List(Of String())
            ' Reads every .eml file in the folder named by MLMS_MAIL_DIR, so mail from earlier
            ' tests is there too; the unique address keeps the match to this test's mail.
            For Each f In Directory.GetFiles(Environment.GetEnvironmentVariable("MLMS_MAIL_DIR"), "*.eml")
                Dim text = File.ReadAllText(f).Replace(vbCrLf, vbLf)
                ' The headers end at the first blank line, once CRLF has been reduced to LF.
                Dim cut = text.IndexOf(vbLf & vbLf)
                ' Unfolds header lines continued with a space or tab, so a long Subject or To
                ' header reads as one line for the checks.
                Dim head = text.Substring(0, cut).Replace(vbLf & " ", " ").Replace(vbLf & vbTab, " "), body = text.Substring(cut + 2)
                ' Matches the address anywhere on a To line, so a mail with several recipients
                ' counts for each of them.
                If Not Regex.IsMatch(head, "^To: .*" & Regex.Escape(address), RegexOptions.Multiline) Then Continue For
                ' Any mention of base64 in the headers decodes the whole body, line breaks
                ' removed, as UTF-8.
                If head.Contains("base64") Then body = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(body.Replace(vbLf, "")))
                found.Add({head, body})
            Next
            Return found
        End Function
    End Class

    ''' <summary>Fills and sends the profile form as a new user does: United States / Texas, the "other" facility,
    ''' the extra field the module names "License number".</summary>
    Private Shared Function CreateProfile(w As World) As WebPage
        ' Naming the extra field makes the form show it under that label, read back later as
        ' "License number : LIC-42".
        w.SetSetting("MightyLmsStudentProfileMisc1", "License number")
        Dim p = w.Open("")
        Assert.Contains("ctl=StudentProfile", p.Url)
        ' The country postback comes first so the state list holds Texas before TX is posted with
        ' the submit.
        p = w.Browser.PostBack(p, "ddlCountry", "", Values("ddlCountry", "US"))
        ' Choosing the "other" facility refills the form with the Other Facility Name box,
        ' asserted on the next line.
        p = w.Browser.PostBack(p, "ddlFacility", "", Values("ddlFacility", CStr(w.OtherFacilityId)))
        Assert.Contains("Other Facility Name", p.Text)
        ' Posts every required box. txtMisc1 is needed because the Nurse profession has
        ' IsMisc1Required set.
        Return w.Browser.PostBack(p, w.Id("lbSubmit"), "", Values("ddlState", "TX", "txtOtherFacility", "Rural Clinic", "txtAddress1", "1 Main St",
                                  "txtAddress2", "Unit 2", "txtCity", "Austin", "txtZip", "78701", "txtPhone", "555-0100", "txtMisc1", "LIC-42"))
    End Function

    <Fact>
    Public Sub NewUserCreatesProfileAndJoinsTheStudentsRole()
        Dim w As New World()
        Dim p = CreateProfile(w)
        ' A saved profile leads to the dashboard.
        Assert.Contains("ctl=StudentDashboard", p.Url)
        Assert.Contains("Other Facility: Rural Clinic", p.Text)
        Assert.Contains("State / Region: Texas", p.Text)
        Assert.Contains("License number : LIC-42", p.Text)
        ' CONCAT_WS joins the columns in the order written, so the expected string follows City,
        ' State, Country, Misc1; the state is stored by name, not by its TX code.
        Assert.Equal("Austin|Texas|United States|LIC-42", Db.Scalar("SELECT CONCAT_WS('|', City, State, Country, Misc1) FROM EvroLorMLMS_Students WHERE _UserID = @p0 AND _ModuleID = @p1", w.UserId, w.ModuleId))
        Assert.Equal("Rural Clinic", Db.Scalar("SELECT o.OtherFacilityName FROM EvroLorMLMS_OtherFacilities o JOIN EvroLorMLMS_Students s ON s.StudentID = o._StudentID WHERE s._UserID = @p0", w.UserId))
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM UserRoles ur JOIN Roles r ON r.RoleID = ur.RoleID WHERE ur.UserID = @p0 AND r.RoleName = 'MightyLMS Students'", w.UserId))
        ' The region and street are copied into the site's own user profile as well as the
        ' module's student row.
        Assert.Equal("Texas", Db.Scalar("SELECT PropertyValue FROM UserProfile WHERE UserID = @p0 AND PropertyName = 'Region'", w.UserId))
        Assert.Equal("1 Main St", Db.Scalar("SELECT PropertyValue FROM UserProfile WHERE UserID = @p0 AND PropertyName = 'Street'", w.UserId))
    End Sub

    <Fact>
    Public Sub ProfileIsUpdatedFromMyAccountAndATypedRegionIsKept()
        Dim w As New World()
        Dim p = CreateProfile(w)
        ' The dashboard's account part links back to the profile form, which comes up filled from
        ' the saved record.
        p = w.Browser.PostBack(p, w.Id("StudentAccount1$lnkEditMyAccount"))
        Assert.Contains("ctl=StudentProfile", p.Url)
        Assert.Equal("Rural Clinic", p.Fields(p.Name("txtOtherFacility")))
        Assert.Equal("Austin", p.Fields(p.Name("txtCity")))
        ' Germany has no region list, so the region is typed.
        p = w.Browser.PostBack(p, "ddlCountry", "", Values("ddlCountry", "DE"))
        ' Only the changed boxes are posted. The facility and its other name keep their loaded
        ' values, as the asserts below show.
        p = w.Browser.PostBack(p, w.Id("lbSubmit"), "", Values("txtState", "Bavaria", "txtCity", "Munich"))
        Assert.Contains("ctl=StudentDashboard", p.Url)
        Assert.Contains("State / Region: Bavaria", p.Text)
        Assert.Contains("Other Facility: Rural Clinic", p.Text)
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_Students WHERE _UserID = @p0", w.UserId))
        ' The same "other" facility name updates its row rather than adding one.
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_OtherFacilities o JOIN EvroLorMLMS_Students s ON s.StudentID = o._StudentID WHERE s._UserID = @p0", w.UserId))
        Assert.Equal("Munich|Bavaria|Germany", Db.Scalar("SELECT CONCAT_WS('|', City, State, Country) FROM EvroLorMLMS_Students WHERE _UserID = @p0", w.UserId))
        ' The site profile's Region follows the typed region too.
        Assert.Equal("Bavaria", Db.Scalar("SELECT PropertyValue FROM UserProfile WHERE UserID = @p0 AND PropertyName = 'Region'", w.UserId))
    End Sub

    <Fact>
    Public Sub ProfileFormWillNotSendWithARequiredFieldEmpty()
        ' The required fields are checked by the form's validators in the browser (the code-behind sends whatever is
        ' posted), so this reads the form as a browser gets it: each required box is bound to a validator that the
        ' Create link runs before it posts, and the profession decides whether its extra field is required.
        Dim w As New World()
        w.SetSetting("MightyLmsStudentProfileMisc1", "License number")
        Dim notRequired = Db.Insert("EvroLorMLMS_Professions", "_ModuleID", w.ModuleId, "ProfessionName", "Porter", "IsMisc1Required", 0)
        ' A separate Browser for the same user, switched to desktop mode before the page is
        ' fetched, so w.Browser is left as it was.
        Dim b As New Browser(w.UserName)
        b.AsDesktopBrowser()
        Dim page = b.Open(w.ModuleId)
        Dim html = page.Html
        Assert.Contains("ctl=StudentProfile", page.Url)
        Dim c = "ctr" & w.ModuleId
        ' Each required validator is tied to its box by controltovalidate in the emitted script;
        ' address 1 stands for the rest.
        Assert.Contains(c & "_reqAddress1.controltovalidate = """ & c & "_txtAddress1""", html)
        Assert.Contains(c & "_reqAddress1.evaluationfunction = ""RequiredFieldValidatorEvaluateIsValid""", html)
        ' The validator must be listed in Page_Validators for the client check to run when the
        ' form posts.
        Assert.Matches("Page_Validators = +new Array\(.*'" & c & "_reqAddress1'", html)
        ' The Create link's href must post through the validating script call exactly as emitted,
        ' not as a plain postback.
        Assert.Matches("id=""" & c & "_lbSubmit"" href=""javascript:WebForm_DoPostback\(&quot;" & c & "\$lbSubmit&quot;,&quot;&quot;,null,false,true", html)
        ' With the profession first shown, which requires the extra field, its validator is not
        ' switched off.
        Assert.DoesNotContain(c & "_reqMisc1.enabled = ""False""", html)
        html = b.PostBack(page, "ddlProfession", "", Values("ddlProfession", CStr(notRequired))).Html
        ' After choosing a profession with IsMisc1Required 0, the page comes back with the extra
        ' field's validator disabled.
        Assert.Contains(c & "_reqMisc1.enabled = ""False""", html)
    End Sub

    <Fact>
    Public Sub DashboardShowsCoursesAccountAndCEUs()
        Dim w As New World()
        w.MakeStudent()
        ' Sets the yearly CEU cap for Primary facility types; the student's facility is of that
        ' type, so their allowance is 10.
        w.SetSetting("MightyLmsMaxNumCEUsFacilityTypeIsPrimary", "10")
        ' Not started: shown among active courses as Course Incomplete, and still listed as
        ' available.
        w.Enrol(w.NewCourse("ACT-1"), False, False, False)
        ' Test done but not passed: stays active, with status Failed.
        w.Enrol(w.NewCourse("FAIL-1"), True, False, False)
        w.Enrol(w.NewCourse("DONE-1", ceus:=2.5F), True, True, True, Date.Now)
        ' Completed a year ago: listed as completed, but its 4 CEUs fall outside this year's
        ' total.
        w.Enrol(w.NewCourse("OLD-1", ceus:=4), True, True, True, Date.Now.AddYears(-1))
        ' Retired and inactive courses must not be offered for registration.
        w.NewCourse("RET-1", retired:=True)
        w.NewCourse("OFF-1", active:=False)
        Dim p = w.Open("StudentDashboard")
        Dim active = w.GridText(p, "gvMyActiveCourse"), completed = w.GridText(p, "gvMyCompletedCourses"), available = w.GridText(p, "gvAvailableCourses")
        ' \S+ stands for the date column between the CEUs and the status.
        Assert.Matches("ACT-1 Course ACT-1 1.5 \S+ Course Incomplete", active)
        Assert.Matches("FAIL-1 Course FAIL-1 1.5 \S+ Failed", active)
        Assert.Matches("DONE-1 Course DONE-1 2.5 \S+ Passed", completed)
        Assert.Contains("OLD-1", completed)
        Assert.Contains("ACT-1", available)
        Assert.DoesNotContain("RET-1", available)
        Assert.DoesNotContain("OFF-1", available)
        Assert.Contains("Profession: Nurse", p.Text)
        Assert.Contains("Facility: General", p.Text)
        ' Only DONE-1 counts this year: 10 allowed minus 2.5 earned leaves 7.5, since OLD-1's 4
        ' belong to last year.
        Assert.Contains("CEUs allowed this year: 10 CEUs earned this year: 2.5 CEUs remaining this year: 7.5", p.Text)
        ' The course not started offers unregistering; the failed one offers a retake instead.
        Assert.NotEmpty(w.RowTarget(p, "gvMyActiveCourse", "ACT-1", "imgbtnUnreg"))
        Assert.Empty(w.RowTarget(p, "gvMyActiveCourse", "FAIL-1", "imgbtnUnreg"))
        ' The failed row offers a retake link, found by the title of its button in that row's
        ' HTML.
        Assert.Contains("title=""Retake this Course""", Regex.Match(w.Grid(p, "gvMyActiveCourse"), "FAIL-1.*?</tr>", RegexOptions.Singleline).Value)
    End Sub

    <Fact>
    Public Sub DashboardGridsPage()
        Dim w As New World()
        w.MakeStudent()
        ' Zero padding keeps text order equal to number order, so PG-10 ends the first page and
        ' PG-11 opens the second.
        For i = 1 To 11
            Dim id = w.NewCourse("PG-" & i.ToString("00"))
            ' Two enrolments per course, one open and one completed, put all 11 courses in both
            ' the active and the completed grid; unfiltered, they fill the available grid too.
            w.Enrol(id, False, False, False)
            w.Enrol(id, True, True, True, Date.Now)
        Next
        Dim p = w.Open("StudentDashboard")
        For Each grid In {"gvMyActiveCourse", "gvMyCompletedCourses", "gvAvailableCourses"}
            Assert.Contains("PG-10", w.GridText(p, grid))
            Assert.DoesNotContain("PG-11", w.GridText(p, grid))
            ' "Page$2" is the GridView paging argument; each grid pages from the same first
            ' dashboard, so one grid's paging does not affect another's.
            Dim second = w.GridText(w.Browser.PostBack(p, w.Id(grid), "Page$2"), grid)
            Assert.Contains("PG-11", second)
            Assert.DoesNotContain("PG-10", second)
        Next
    End Sub

    <Fact>
    Public Sub RegisterForACourseThenUnregisterFromTheDashboard()
        Dim w As New World()
        w.MakeStudent()
        Dim courseId = w.NewCourse("REG-1")
        Dim p = w.Open("StudentDashboard")
        ' The available grid's view link opens the course detail, where the Register button lives.
        p = w.Browser.PostBack(p, w.RowTarget(p, "gvAvailableCourses", "REG-1", "lnkViewCourse"))
        Assert.Contains("ctl=StudentCourseDetail", p.Url)
        Assert.Contains("Course Number: REG-1", p.Text)
        p = w.Browser.PostBack(p, w.Id("btnRegister"))
        Assert.Contains("You have successfully registered for this course.", p.Text)
        ' After registering, the detail page offers a View Course button.
        Assert.Contains(w.Id("btnViewCourse"), p.Html)
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_CourseStudents WHERE _CourseID = @p0 AND _StudentID = @p1", courseId, w.StudentId))
        p = w.Open("StudentDashboard")
        ' The student has no other enrolment, so removing this one empties the active grid.
        p = w.Browser.PostBack(p, w.RowTarget(p, "gvMyActiveCourse", "REG-1", "imgbtnUnreg"))
        Assert.Contains("You do not currently have any active courses.", p.Text)
        ' Counted over all students: unregistering deletes the enrolment row rather than marking
        ' it.
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_CourseStudents WHERE _CourseID = @p0", courseId))
    End Sub

    <Fact>
    Public Sub RegistrationAppliesTheActiveCourseLimitAndTheRepeatSetting()
        Dim w As New World()
        w.MakeStudent()
        Dim first = w.NewCourse("LIM-1"), second = w.NewCourse("LIM-2")
        w.Enrol(first, False, False, False)
        ' Each call opens a fresh dashboard, follows the course's view link and presses Register,
        ' returning the page that answers.
        Dim register = Function(number As String) As WebPage
                           Dim d = w.Open("StudentDashboard")
                           Return w.Browser.PostBack(w.Browser.PostBack(d, w.RowTarget(d, "gvAvailableCourses", number, "lnkViewCourse")), w.Id("btnRegister"))
                       End Function
        ' Defaults: one active course at a time, no second registration for a course.
        Assert.Contains("You have reached the maximum number of allowable active courses.", register("LIM-2").Text)
        ' The existing not-started enrolment of LIM-1 blocks a second one under the default repeat
        ' rule.
        Assert.Contains("You have already taken this course and are not allowed to register for it again.", register("LIM-1").Text)
        w.SetSetting("MightyLmsMaxNumberActiveCourses", "3")
        ' The limit is raised first, so this refusal comes from the repeat rule alone.
        Assert.Contains("You have already taken this course", register("LIM-1").Text)
        ' LIM-2 now registers: two active courses against a limit of 3.
        Assert.Contains("You have successfully registered", register("LIM-2").Text)
        w.SetSetting("MightyLmsAllowMultiRegSameCourse", "True")
        ' With repeats allowed, LIM-1 registers again, which makes three active courses, still
        ' within the limit.
        Assert.Contains("You have successfully registered", register("LIM-1").Text)
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_CourseStudents WHERE _CourseID = @p0", first))
        ' LIM-2 keeps the single row from its one successful registration.
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_CourseStudents WHERE _CourseID = @p0", second))
    End Sub

    <Fact>
    Public Sub EmailToTheCourseAdministratorIsDelivered()
        Dim w As New World()
        w.MakeStudent()
        w.NewCourse("MAIL-1")
        Dim p = w.Open("StudentDashboard")
        p = w.Browser.PostBack(p, w.RowTarget(p, "gvAvailableCourses", "MAIL-1", "lnkViewCourse"))
        ' The detail page's button opens the mail form; a button of the same id on that form sends
        ' the mail.
        p = w.Browser.PostBack(p, w.Id("btnEmailCourseAdmin"))
        Assert.Contains("ctl=StudentEmailCourseAdmin", p.Url)
        Assert.Contains("Course Name: Course MAIL-1", p.Text)
        p = w.Browser.PostBack(p, w.Id("btnEmailCourseAdmin"), "", Values("txtMessage", "When is the exam for MAIL-1?"))
        Assert.Contains("Email successfully sent to eLearning Course Administrator.", p.Text)
        ' Exactly one mail reached the administrator's unique address.
        Dim mail = Assert.Single(World.MailsTo(w.AdminEmail))
        ' The sender address is built from the student's user name.
        Assert.Contains("From: " & w.UserName & "@example.com", mail(0))
        Assert.Contains("Subject: Question from Stu ", mail(0))
        ' The course name is in the unfolded Subject header that MailsTo returns as the first
        ' part.
        Assert.Contains("regarding course 'Course MAIL-1'", mail(0))
        ' The typed message is in the body, which MailsTo has already decoded.
        Assert.Contains("When is the exam for MAIL-1?", mail(1))
        p = w.Browser.PostBack(p, w.Id("btnReturn"))
        Assert.Contains("ctl=StudentCourseDetail", p.Url)
    End Sub

    <Fact>
    Public Sub MyAccountLeadsToTheChangePasswordAddress()
        Dim w As New World()
        w.MakeStudent()
        Dim p = w.Open("StudentDashboard")
        ' DNN's "Profile" key: the host stand-in sends it to its sign-in page, which returns to the module.
        Dim landed = Uri.UnescapeDataString(w.Browser.PostBack(p, w.Id("StudentAccount1$lnkManageMyPassword")).Url)
        ' The return address is unescaped first, since it is sent URL-encoded and would not match
        ' as plain text.
        Assert.Contains("/SignIn.aspx?returnurl=/Default.aspx?tabid=1&mid=" & w.ModuleId, landed)
    End Sub

End Class
