' Shows one course's details to a student and lets them register for it, email the course
' administrator, or go back. Page_Load reads the navigator data for this control on every request,
' because each button handler needs its CourseId or return key, but fills the course labels only
' on the first request. Registering checks the student's existing courses and the active-course
' limit, inserts a CourseStudents row and keeps its new ID in ViewState. The View Course button
' then passes that ID on to the course viewer.
Imports System.Net.Mail
Imports DotNetNuke.Services
Imports DotNetNuke.Entities
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.UI
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Exceptions 'Provides the Exception Logging Services
Imports DotNetNuke.Services.Mail
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Public Class StudentCourseDetail
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Navigator data for this control, reloaded in Page_Load on each request; holds the CourseId
    ''' shown here and the key of the control to return to.
    ''' </summary>
    Private _myInfo As navigator.StudentCourseDetailData
#Region "Module Events"

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        HideModuleMessage()

        ' Done outside the IsPostBack check because the click handlers read _myInfo on postbacks
        ' too.
        _myInfo = navigator.GetUserControlData(Page, navigator.UserControlKeyType.StudentCourseDetail)

        If Not Page.IsPostBack Then

            loadCourseInfo()

            'Handle external support
            If settingsHelper.UseExternalSupport(TabModuleId) Then
                btnEmailCourseAdmin.Visible = False
                btnGetSupport.Visible = True
                ' Returning false from the onclick script cancels the button's postback, so the
                ' support URL opens in a separate window and this page stays as it is.
                btnGetSupport.Attributes.Add("onclick", "window.open('" & settingsHelper.ExternalSupportURL(TabModuleId) & "','Support','toolbar=0,scrollbars=1,location=0,statusbar=0,menubar=0,resizable=0,left=0,top=0,titlebar=yes'); return false;")
            Else
                btnEmailCourseAdmin.Visible = True
                btnGetSupport.Visible = False
            End If

        End If

    End Sub


#End Region

#Region "Subs"

    Private Sub loadCourseInfo()

        ' Only runs on the first request; the labels keep their text across postbacks through view
        ' state.
        Dim myCourse As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)

        lblNumber.Text = myCourse.CourseIDNumber
        lblName.Text = myCourse.CourseName
        lblMaxAttendees.Text = CStr(myCourse.MaxAttendees)
        lblDescription.Text = myCourse.CourseDesc

        'Get Course Type from CourseTypesID
        Dim myCourseType As CourseTypesInfo = CourseTypesController.CourseTypes_SelectByID(myCourse._CourseTypeID)
        lblType.Text = myCourseType.CourseType
        lblCEUs.Text = CStr(myCourse.CEUs)
        ' A course with zero CEUs is still shown, but with a warning; any nonzero value, even a
        ' fraction such as 0.5, gives no warning.
        If myCourse.CEUs = 0.0F Then
            'Show warning if no CEUs
            Dim strMessage As String = "This course is not eligible for CEU credit."
            Me.ShowModuleMessage(strMessage, utility.MessageType.IsWarning)
        End If

        lblStartDate.Text = myCourse.CourseStartDate
        lblEndDate.Text = myCourse.CourseEndDate

        myCourse = Nothing

    End Sub

#End Region

#Region "Button Handlers"

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click

        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)

    End Sub


    Protected Sub btnEmailCourseAdmin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEmailCourseAdmin.Click

        'Show dialog to email course administrator
        navigator.SetUserControlData(Page, New navigator.StudentEmailCourseAdminData(navigator.UserControlKeyType.StudentEmailCourseAdmin, _
                                                                                       navigator.UserControlKeyType.StudentCourseDetail, _
                                                                                       _myInfo.CourseId))
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentEmailCourseAdmin)

    End Sub


    ''' <summary>
    ''' A course the student already has, found in either list, blocks registration unless the
    ''' module allows repeat registrations; otherwise the student must have fewer active courses
    ''' than the configured maximum.
    ''' </summary>
    Protected Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.Click

        Dim strMessage As String
        Dim activeCourses As List(Of CourseStudentsCoursesDataInfo)
        Dim inactiveCourses As List(Of CourseStudentsCoursesDataInfo)

        'Make sure student hasn't reached the maximum number of allowable active courses
        activeCourses = CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(ModuleId, utility.StudentID, False)
        ' The two lookups differ only in the last flag; only the first list is counted against the
        ' limit.
        inactiveCourses = CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(ModuleId, utility.StudentID, True)

        Dim maxActiveCourses As Integer = settingsHelper.MaxNumberActiveCourses(TabModuleId)
        Dim allowDupes As Boolean = settingsHelper.AllowMultiRegSameCourse(TabModuleId)

        'Weed out courses this user already has
        Dim duplicateFound As Boolean = False
        For Each myCourse As CourseStudentsCoursesDataInfo In activeCourses
            If myCourse.CourseID = _myInfo.CourseId Then
                duplicateFound = True
                Exit For
            End If
        Next

        If Not duplicateFound Then
            For Each myCourse As CourseStudentsCoursesDataInfo In inactiveCourses
                If myCourse.CourseID = _myInfo.CourseId Then
                    duplicateFound = True
                    Exit For
                End If
            Next

        End If

        ' Example: with repeat registration off and the course found in the second list, okayToAdd
        ' becomes False and the limit is never checked; with it on, the duplicate is ignored.
        Dim okayToAdd As Boolean = True
        If Not allowDupes Then
            If duplicateFound Then
                okayToAdd = False
            End If
        End If

        If okayToAdd Then
            ' Strict less-than: with a maximum of 3 and 3 active courses, 3 < 3 fails and the
            ' warning is shown; a maximum of 0 blocks every registration.
            If activeCourses.Count < maxActiveCourses Then
                'Add the student to the course
                Dim newCourse As New CourseStudentsInfo
                newCourse._CourseID = _myInfo.CourseId
                newCourse._StudentID = utility.StudentID
                newCourse.DateStarted = CStr(DateTime.Now)
                newCourse.IsSignedCompleted = False
                newCourse.IsTestCompleted = False
                newCourse.IsEvalCompleted = False
                newCourse.HasPassed = False
                newCourse.CreatedByUser = UserId
                newCourse.CreatedDate = CStr(DateTime.Now)

                CourseStudentsController.CourseStudents_Insert(newCourse)


                ' The ID is read back from the object after the insert and kept in ViewState,
                ' since btnViewCourse_Click runs on a later postback and needs it.
                ViewState("CourseStudentID") = CStr(newCourse.CourseStudentID)

                strMessage = "You have successfully registered for this course. Please click 'View Course' to proceed."
                lblMainMessage.CssClass = "dnnFormMessage dnnFormSuccess"
                btnViewCourse.Visible = True
                ' Hiding Register after success keeps this page from inserting a second row for
                ' the same course.
                btnRegister.Visible = False

            Else
                'Tell them they can't register because they have already reached the maximum number of courses
                strMessage = "You have reached the maximum number of allowable active courses. You must complete an active course before registering for a new one."
                lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            End If

        Else
            'Tell them they can't register for this course again
            strMessage = "You have already taken this course and are not allowed to register for it again."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
        End If


        ' Every branch above sets strMessage and a CSS class, so the label always shows an
        ' outcome.
        lblMainMessage.Text = strMessage
        lblMainMessage.Visible = True

    End Sub

    Protected Sub btnViewCourse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewCourse.Click

        ' The viewer is told to return to the dashboard, not to this page. The button only becomes
        ' visible after a successful registration, which is when CourseStudentID is stored.
        Navigator.SetUserControlData(Page, _
                                        New navigator.StudentViewCourseData(navigator.UserControlKeyType.StudentViewCourse, _
                                                                              navigator.UserControlKeyType.StudentDashboard, _
                                                                              Integer.Parse(CStr(ViewState("CourseStudentID")))))

        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentViewCourse)

    End Sub

#End Region

End Class
