Imports System.Web.UI.WebControls
Imports EvroLor.Modules.MightyLMS.navigator
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Partial Public Class StudentDashboard
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Runs on every request: first-load work happens only when IsPostBack is False, while the
    ''' child account and CEU controls below are configured on every load that is not redirected
    ''' away.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Clears any message left from an earlier request before this load's handlers can set
        ' lblMainMessage again.
        Me.HideModuleMessage()

        ' The grids are bound only on first load; after that, paging and row-command handlers
        ' rebind them, and utility.StudentID keeps the value set here.
        If Not IsPostBack Then

            'determine current student
            utility.StudentID = getStudentID()

            ' getStudentID returns -1 when the current user has no student record for this module,
            ' so only users with a record see the dashboard.
            If utility.StudentID <> -1 Then

                'load dashboard information from top to bottom on page
                loadMyActiveCourse()
                loadMyCompletedCourses()
                loadAvailableCourses()

                'everything ready, so set main panel to visible so that user can view and update information
                Me.pnlMain.Visible = True

            Else
                'redirect to student profile page to create so we can start using this module
                Dim data As New navigator.StudentProfileData(navigator.UserControlKeyType.StudentProfile, navigator.UserControlKeyType.SysAdminDashboard, False)
                ' The navigation data is stored against the page before the redirect, so the
                ' profile control can read its own key and the key to return to.
                navigator.SetUserControlData(Me.Page, data)
                Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentProfile)
                ' Leaves before the child controls are configured, because the user is sent to the
                ' profile page instead.
                Exit Sub
            End If
        End If

        'me account
        StudentAccount1.Navigator = Navigator
        ' These assignments run on postbacks too, so the account control gets the navigator,
        ' module, tab and user identity on every request.
        StudentAccount1.ModuleId = Me.ModuleId
        StudentAccount1.TabModuleId = Me.TabModuleId
        StudentAccount1.TabId = Me.TabId
        StudentAccount1.UserId = Me.UserId
        StudentAccount1.DisplayName = Me.UserInfo.DisplayName
        StudentAccount1.Email = Me.UserInfo.Email

        'ceu nav
        StudentCEUs1.TabModuleId = Me.TabModuleId
        ' The CEU control needs only the module and tab-module ids.
        StudentCEUs1.ModuleId = Me.ModuleId

    End Sub

    ''' <summary>
    ''' Returns the first matching student's ID when the user has several records for this module.
    ''' </summary>
    Private Function getStudentID() As Integer
        'get student record
        Dim students As List(Of StudentsInfo) = StudentsController.Students_SelectBy_UserID(Me.UserId, Me.ModuleId)
        ' An empty list maps to the -1 value that Page_Load checks.
        If students.Count > 0 Then
            Return students(0).StudentID
        Else
            ' The -1 value is the only "no student" signal the rest of this class relies on.
            Return -1
        End If
    End Function

    ''' <summary>
    ''' The final False argument selects the active list; loadMyCompletedCourses passes True for the
    ''' completed list.
    ''' </summary>
    Private Sub loadMyActiveCourse()

        'get list of courses and student course information - only get active course list
        'bind list to course gridview
        gvMyActiveCourse.DataSource = CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(Me.ModuleId, utility.StudentID, False)
        ' Each bound row raises gvMyActiveCourse_RowDataBound, which sets the status text and the
        ' buttons for that row.
        gvMyActiveCourse.DataBind()

        ' Rows holds only the data rows of the current page, so this is zero when the query
        ' returned nothing for that page.
        If gvMyActiveCourse.Rows.Count = 0 Then
            lblMyActiveCourseMessage.Text = "You do not currently have any active courses."
            lblMyActiveCourseMessage.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Handles the resume, evaluate, unregister and retake buttons whose CommandName was set per
    ''' row in gvMyActiveCourse_RowDataBound.
    ''' </summary>
    Protected Sub gvMyActiveCourse_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvMyActiveCourse.RowCommand

        ' Reset on every command, so only the "retakecourse" branch leaves the helper flag set to
        ' True.
        courseStudentHelper.IsStudentRetakingCourse = False

        'do not handle if commandname = "sort" or "page"
        Select Case e.CommandName.ToLower
            ' Sort and page commands carry a sort expression or page argument rather than a
            ' course-student ID, so they must leave before Int32.Parse.
            Case "sort", "page"
                Exit Sub
        End Select

        ' CommandArgument must be an integer string, because Int32.Parse throws otherwise.
        Dim courseStudentID As Integer = Int32.Parse(e.CommandArgument)

        ' The record is fetched again from the database, so the branches below act on stored
        ' completion flags, not on what the grid showed.
        Dim courseStudent As CourseStudentsInfo = CourseStudentsController.CourseStudents_SelectByID(courseStudentID)

        Select Case e.CommandName.ToLower
            ' Resume sends the student to the first stage not yet finished, in the order view
            ' course, test, evaluation; if all three are complete, nothing happens.
            Case "resumecourse"

                ' Example: if IsSignedCompleted is True and IsTestCompleted is False, this check
                ' fails, the next one succeeds, and the student goes to the test page.
                If Not courseStudent.IsSignedCompleted Then
                    Dim data As New navigator.StudentViewCourseData(navigator.UserControlKeyType.StudentViewCourse, navigator.UserControlKeyType.StudentDashboard, courseStudentID)
                    navigator.SetUserControlData(Me.Page, data)
                    Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentViewCourse)
                ElseIf Not courseStudent.IsTestCompleted Then
                    ' The test data's return key is StudentViewCourse, while the view and
                    ' evaluation data return to StudentDashboard.
                    Dim data As New navigator.StudentTestData(navigator.UserControlKeyType.StudentTest, navigator.UserControlKeyType.StudentViewCourse, courseStudentID)
                    navigator.SetUserControlData(Me.Page, data)
                    Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentTest)
                ElseIf Not courseStudent.IsEvalCompleted Then
                    ' Evaluation data also carries the course ID taken from the course-student
                    ' record.
                    Dim data As New navigator.StudentCourseEvalData(navigator.UserControlKeyType.StudentCourseEval, navigator.UserControlKeyType.StudentDashboard, courseStudentID, courseStudent._CourseID)
                    navigator.SetUserControlData(Me.Page, data)
                    Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentCourseEval)
                End If

            Case "evalcourse"

                ' Goes to the evaluation page directly, whatever the completion flags hold.
                Dim data As New navigator.StudentCourseEvalData(navigator.UserControlKeyType.StudentCourseEval, navigator.UserControlKeyType.StudentDashboard, courseStudentID, courseStudent._CourseID)
                navigator.SetUserControlData(Me.Page, data)
                Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentCourseEval)

            Case "unregcourse"

                ' A failed delete leaves the grid as it is and shows the exception text in the
                ' main message label.
                Try
                    'unregister from course
                    CourseStudentsController.CourseStudents_Delete(courseStudent)
                    ' Rebinds so that the removed row disappears, and the empty-list message shows
                    ' if it was the last active course.
                    loadMyActiveCourse()
                Catch ex As Exception
                    lblMainMessage.Text = "Unable to unregister from this course: " & ex.Message
                    lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
                    lblMainMessage.Visible = True
                End Try

            ' Retake clears all four progress flags, so the next resume starts again from viewing
            ' the course.
            Case "retakecourse"
                'if student failed test and wants to retake course, show all to false (clicking resume on view course module)
                courseStudent.IsSignedCompleted = False
                courseStudent.IsTestCompleted = False
                courseStudent.IsEvalCompleted = False
                courseStudent.HasPassed = False

                ' Set after the flags are cleared and before the redirect, so the control reached
                ' next can see that this is a retake.
                courseStudentHelper.IsStudentRetakingCourse = True

                'process
                CourseStudentsController.CourseStudents_Update(courseStudent)
                ' The cleared flags are saved before the redirect, so the view-course control
                ' reads the reset state.
                Dim data As New navigator.StudentViewCourseData(navigator.UserControlKeyType.StudentViewCourse, navigator.UserControlKeyType.StudentDashboard, courseStudentID)
                navigator.SetUserControlData(Me.Page, data)
                Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentViewCourse)
        End Select

    End Sub

    ''' <summary>
    ''' Works out each active row's status and which of the resume, evaluate and unregister buttons
    ''' appear; later checks overwrite earlier ones.
    ''' </summary>
    Protected Sub gvMyActiveCourse_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvMyActiveCourse.RowDataBound

        If e.Row.RowType = DataControlRowType.DataRow Then

            ' Each data item must be a CourseStudentsCoursesDataInfo, because DirectCast throws
            ' for any other type.
            Dim courseStudent As CourseStudentsCoursesDataInfo = DirectCast(e.Row.DataItem, CourseStudentsCoursesDataInfo)
            Dim lblStatus As Label = CType(e.Row.FindControl("lblStatus"), Label)

            Dim imgbtnResume As ImageButton = CType(e.Row.FindControl("imgbtnResume"), ImageButton)
            Dim imgbtnEval As ImageButton = CType(e.Row.FindControl("imgbtnEval"), ImageButton)
            Dim imgbtnUnreg As ImageButton = CType(e.Row.FindControl("imgbtnUnreg"), ImageButton)

            Dim status As String

            ' Example: with HasPassed, IsTestCompleted and IsEvalCompleted all False and
            ' IsSignedCompleted True, "Failed"/"retakecourse" is replaced by "Test
            ' Incomplete"/"resumecourse", and evaluation and unregister stay hidden.
            With courseStudent

                'if course eval complete = false
                If Not .IsEvalCompleted Then

                    'if student failed test, then display failed and offer to retake
                    If Not .HasPassed Then
                        ' A False HasPassed with the evaluation still open turns the resume button
                        ' into a retake button.
                        status = "Failed"
                        imgbtnResume.CommandName = "retakecourse"
                        imgbtnResume.ToolTip = "Retake this Course"
                        imgbtnEval.Enabled = False
                        imgbtnEval.Visible = False
                        imgbtnEval.ToolTip = "Test must be passed before evaluation"
                    Else

                        'if student passed test, then show eval incomplete
                        status = "Eval Incomplete"
                        ' A passed test with no evaluation shows only the evaluation button.
                        imgbtnResume.Enabled = False
                        imgbtnResume.Visible = False
                        imgbtnEval.Enabled = True
                        imgbtnEval.Visible = True
                        imgbtnEval.ToolTip = "Evaluate this Course"
                    End If

                    'disable unreg button
                    imgbtnUnreg.Enabled = False
                    imgbtnUnreg.Visible = False
                    imgbtnUnreg.ToolTip = "Unregister not allowed once testing for course has begun"

                    'if test isn't complete, then 
                    If Not .IsTestCompleted Then
                        ' An unfinished test overrides the pass/fail outcome chosen above, because
                        ' HasPassed cannot yet mean anything.
                        status = "Test Incomplete"
                        'enable resume button
                        imgbtnResume.CommandName = "resumecourse"
                        imgbtnResume.ToolTip = "Resume this Course"

                        'disable eval button
                        imgbtnEval.Enabled = False
                        imgbtnEval.Visible = False
                        imgbtnEval.ToolTip = "Test must be completed before evaluation"

                        'disable unreg button
                        imgbtnUnreg.Enabled = False
                        imgbtnUnreg.Visible = False
                        imgbtnUnreg.ToolTip = "Unregister not allowed once testing for course has begun"

                        ' The course has not even been viewed, so this is the only progress state
                        ' in which the student may unregister normally.
                        If Not .IsSignedCompleted Then
                            status = "Course Incomplete"
                            imgbtnEval.Enabled = False
                            imgbtnEval.Visible = False
                            imgbtnEval.ToolTip = "Course must be viewed and test completed before evaluation"

                            imgbtnUnreg.Enabled = True
                            imgbtnUnreg.Visible = True
                            imgbtnUnreg.ToolTip = "Unregister from this Course"
                            ' The client-side confirm returns false on cancel, which stops the
                            ' postback and so no "unregcourse" command is raised.
                            imgbtnUnreg.Attributes.Add("onclick", "if (!confirm('Are you sure you want to unregister from this course?')){return false;}")
                        End If

                    End If

                    ' Retirement is checked last, so it overrides the buttons chosen above but
                    ' keeps their status text, and it allows unregistering in every incomplete
                    ' state.
                    If .IsRetired Then
                        'disable resume
                        imgbtnResume.Enabled = False
                        imgbtnResume.Visible = False
                        imgbtnResume.ToolTip = "Resume not allowed because course retired"

                        'disable eval
                        imgbtnEval.Enabled = False
                        imgbtnEval.Visible = False
                        imgbtnEval.ToolTip = "Evaluation not allowed because course retired"

                        imgbtnUnreg.Enabled = True
                        imgbtnUnreg.Visible = True
                        imgbtnUnreg.ToolTip = "Unregister from this Course (RETIRED)"
                    End If

                Else
                    ' A completed evaluation leaves the buttons as the markup defines them and
                    ' only sets the status.
                    status = "Eval Complete"
                End If

            End With

            lblStatus.Text = status
        End If

    End Sub

    Protected Sub gvMyActiveCourse_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        ' The grid does not keep its data across postbacks, so the new page index is applied and
        ' then the list is fetched and bound again.
        gvMyActiveCourse.PageIndex = e.NewPageIndex
        loadMyActiveCourse()
    End Sub

    Private Sub loadMyCompletedCourses()

        'get list of courses and student course information - only get inactive course list
        gvMyCompletedCourses.DataSource = CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(Me.ModuleId, utility.StudentID, True)
        'bind list to course gridview
        gvMyCompletedCourses.DataBind()

        ' As with the active grid, this counts only the rows on the current page.
        If gvMyCompletedCourses.Rows.Count = 0 Then
            lblMyCompletedCoursesMessage.Text = "You do not currently have any completed courses."
            lblMyCompletedCoursesMessage.Visible = True
        End If

    End Sub

    Protected Sub gvMyCompletedCourses_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvMyCompletedCourses.RowCommand

        ' CommandArgument must be an integer string, because Int32.Parse throws on anything else.
        Dim selectedID As Integer = Int32.Parse(e.CommandArgument)

        Select Case e.CommandName.ToLower
            Case "coursecert"

        End Select

    End Sub

    ''' <summary>
    ''' Sets Passed/Failed for each completed course and the certificate link, which the module's
    ''' AllowCertificates setting can hide.
    ''' </summary>
    Protected Sub gvMyCompletedCourses_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvMyCompletedCourses.RowDataBound

        If e.Row.RowType = DataControlRowType.DataRow Then

            Dim courseStudent As CourseStudentsCoursesDataInfo = DirectCast(e.Row.DataItem, CourseStudentsCoursesDataInfo)
            Dim lblStatus As Label = CType(e.Row.FindControl("lblStatus"), Label)
            ' The certificate hyperlink and image are looked up separately, because both are shown
            ' or hidden together below.
            Dim lnkShowStudentCert As HyperLink = CType(e.Row.FindControl("lnkShowStudentCert"), HyperLink)
            Dim imgShowStudentCert As Image = CType(e.Row.FindControl("imgShowStudentCert"), Image)
            Dim status As String

            With courseStudent

                'if student failed test then display failed
                If Not .HasPassed Then
                    ' A failed row gets only a tooltip, and its link keeps whatever NavigateUrl
                    ' the markup gives it.
                    status = "Failed"
                    imgShowStudentCert.ToolTip = "View and Print Certificate not available yet for this Course"
                    If Not settingsHelper.AllowCertificates(Me.TabModuleId) Then
                        lnkShowStudentCert.Visible = False
                        imgShowStudentCert.Visible = False
                    End If
                Else
                    'if student passes test, then display pass
                    status = "Passed"
                    ' Example: with portal 0, course-student 42 and tab-module 7, the URL ends
                    ' "?PID=0&CourseStudentID=42&TabModuleId=7".
                    lnkShowStudentCert.NavigateUrl = "~/DesktopModules/EvroLor/MightyLMS/Certificate/certificatePage.aspx?PID=" & Me.PortalId.ToString & "&CourseStudentID=" & .CourseStudentID.ToString & "&TabModuleId=" & Me.TabModuleId
                    ' The setting is read per row, so its value applies to every row of this bind.
                    If Not settingsHelper.AllowCertificates(Me.TabModuleId) Then
                        lnkShowStudentCert.Visible = False
                        imgShowStudentCert.Visible = False
                    End If
                End If
            End With

            ' Exactly one of the two branches above has run, so status is always set at this
            ' point.
            lblStatus.Text = status

        End If

    End Sub

    Protected Sub gvMyCompletedCourses_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        ' Rebinding here runs loadMyCompletedCourses again, including its empty-page message
        ' check.
        gvMyCompletedCourses.PageIndex = e.NewPageIndex
        loadMyCompletedCourses()
    End Sub

    Private Sub loadAvailableCourses()

        'only load courses that are flagged in the database as available
        'get list of available courses and set gridview datasource
        gvAvailableCourses.DataSource = CoursesController.Courses_SelectBy_IsRetired(False, Me.ModuleId)

        'bind list to course gridview
        gvAvailableCourses.DataBind()

        ' Inactive courses are bound but their rows are hidden, so only active courses count.
        If Not CType(gvAvailableCourses.DataSource, List(Of CoursesInfo)).Exists(Function(c) c.IsActive) Then
            ' Reached both for an empty list and for a list whose courses are all inactive; for
            ' example, three inactive courses are bound but all hidden, and this message shows.
            lblAvailableCoursesMessage.Text = "There are currently no available courses."
            lblAvailableCoursesMessage.Visible = True
        End If

    End Sub

    'handle row commands (button or image buttons clicked)
    Protected Sub gvAvailableCourses_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvAvailableCourses.RowCommand

        'if student clicks on button or imagebutton of available courses gv, then pass data to detail control
        'which will show course detail screen where user can register for course

        Select Case e.CommandName.ToLower
            Case "viewcourse"

                ' The course ID comes from CommandArgument, and the detail control reads it from
                ' the stored navigation data.
                Dim data As New navigator.StudentCourseDetailData(navigator.UserControlKeyType.StudentCourseDetail, navigator.UserControlKeyType.StudentDashboard, Int32.Parse(e.CommandArgument))
                navigator.SetUserControlData(Me.Page, data)

                ' RedirectToUserControlByKey is called after SetUserControlData, so the stored
                ' data is in place before the redirect.
                Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentCourseDetail)
            Case Else
        End Select

    End Sub

    'handle data record databound to grid
    Protected Sub gvAvailableCourses_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvAvailableCourses.RowDataBound

        ' Header, footer and pager rows have no CoursesInfo item, so only data rows are inspected.
        If e.Row.RowType = DataControlRowType.DataRow Then

            Dim course As CoursesInfo = DirectCast(e.Row.DataItem, CoursesInfo)
            With course
                'if course is not active, then do not show
                If Not .IsActive Then
                    ' Hidden rows still take a place in the page, so a page can show fewer visible
                    ' rows than its page size.
                    e.Row.Visible = False
                End If

            End With

        End If

    End Sub

    Protected Sub gvAvailableCourses_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        ' The list is fetched again, so paging reflects the current retired and active flags in
        ' the database.
        gvAvailableCourses.PageIndex = e.NewPageIndex
        'rebind list
        loadAvailableCourses()
    End Sub

End Class
