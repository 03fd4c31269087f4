Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports System.Web.UI.WebControls
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Partial Class StudentViewCourse
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Shows a student one course's number, name, course files, supplemental files and links, and
    ''' gates the move to the course test behind a hidden field that records whether a course file
    ''' link was clicked. Page_Load reads the navigation data stored for this control into _myInfo,
    ''' and later handlers reuse it for the course-student record ID and the return target.
    ''' setCourseId puts the course ID in ViewState and each load method parses it back, so
    ''' setCourseId must run before them. Confirming completion or taking the test marks the record
    ''' signed-completed, and each onward move hands data to the next control through navigator
    ''' before redirecting.
    ''' </summary>
    Private _myInfo As navigator.StudentViewCourseData

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This runs on every request, postbacks included, because the click handlers read
        ' _myInfo.CourseStudentID and ReturnToUserControlKey.
        _myInfo = CType(navigator.GetUserControlData(Page, navigator.UserControlKeyType.StudentViewCourse), navigator.StudentViewCourseData)

        If Not IsPostBack Then
            ' When the module setting requires viewing the course, the hidden field starts as
            ' "false" and only a click on a course file link flips it to "true" on the client.
            ' Otherwise it starts as "true", so the gate never blocks.
            If settingsHelper.RequireViewCourseForTest(TabModuleId) Then
                pnlChkCourseCompleted.Visible = True
                phScript.Visible = True
                hfHasClickedCourse.Value = "false"
            Else
                pnlChkCourseCompleted.Visible = False
                phScript.Visible = False
                hfHasClickedCourse.Value = "true"
            End If

            ' This must come first because it stores the course ID in ViewState, and
            ' loadCourseInfo and the three list loaders parse it back.
            setCourseId()
            loadCourseInfo()
            loadCourseFiles()
            loadCourseSuppFiles()
            loadCourseLinks()

            If settingsHelper.UseExternalSupport(TabModuleId) Then
                btnEmailCourseAdmin.Visible = False
                btnGetSupport.Visible = True
                ' The support URL is concatenated into the JavaScript string unchanged, and return
                ' false stops the button from posting back.
                btnGetSupport.Attributes.Add("onclick", "window.open('" + settingsHelper.ExternalSupportURL(TabModuleId) + "','Support','toolbar=0,scrollbars=1,location=0,statusbar=0,menubar=0,resizable=0,left=0,top=0,titlebar=yes'); return false;")
            Else
                btnEmailCourseAdmin.Visible = True
                btnGetSupport.Visible = False
            End If


        End If 'If Not IsPostBack Then

    End Sub

    Private Sub setCourseId()
        Dim cs As CourseStudentsInfo = CourseStudentsController.CourseStudents_SelectByID(_myInfo.CourseStudentID)
        ' The course ID is stored as a string in ViewState so it survives postbacks, where
        ' btnEmailCourseAdmin_Click reads it.
        ViewState("courseId") = CStr(cs._CourseID)
        btnTakeTest.Enabled = True

        ' A student who signed completion on an earlier visit passes the gate even when viewing is
        ' required, because this runs after Page_Load has set the default "false".
        If cs.IsSignedCompleted = True Then
            hfHasClickedCourse.Value = "true"
        End If
    End Sub

    Private Sub loadCourseInfo()
        Dim c As CoursesInfo = CoursesController.Courses_SelectByID(Integer.Parse(CStr(ViewState("courseId"))))
        lblNumber.Text = c.CourseIDNumber
        lblName.Text = c.CourseName
        c = Nothing
    End Sub

    Private Sub loadCourseFiles()
        Dim cfl As List(Of CourseFilesInfo) = CourseFilesController.CourseFiles_SelectBy_CourseID(Integer.Parse(CStr(ViewState("courseId"))))
        Me.gvCourseFileList.DataSource = cfl
        Me.gvCourseFileList.DataBind()
    End Sub

    Protected Sub gvCourseFileList_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvCourseFileList.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim courseFile As CourseFilesInfo = CType(e.Row.DataItem, CourseFilesInfo)

            Dim l As HyperLink = CType(e.Row.FindControl("lnkCourseFile"), HyperLink)
            ' Uploaded files are linked under the portal's upload path plus their stored file
            ' name, while external entries link straight to their URL.
            If Not courseFile.IsExternalURL Then
                l.NavigateUrl = fileUploadHelper.GetUploadFileLinkPath(PortalId) + courseFile.WebFileSystemFileName
            Else
                l.NavigateUrl = courseFile.ExternalURL
            End If
            ' This sets the hidden field on the client so the next postback carries "true". Only
            ' main course files do this, not supplemental files or links.
            l.Attributes.Add("onclick", "javascript:document.getElementById('" + hfHasClickedCourse.ClientID + "').value='true';")
        End If
    End Sub

    Private Sub loadCourseSuppFiles()
        Dim cfl As List(Of CourseSuppFilesInfo) = CourseSuppFilesController.CourseSuppFiles_SelectBy_CourseID(Integer.Parse(CStr(ViewState("courseId"))))
        Me.gvCourseSuppFileList.DataSource = cfl
        Me.gvCourseSuppFileList.DataBind()
    End Sub

    Protected Sub gvSupplementalFileList_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvCourseSuppFileList.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim sfl As CourseSuppFilesInfo = CType(e.Row.DataItem, CourseSuppFilesInfo)
            CType(e.Row.FindControl("lnkCourseSuppFile"), HyperLink).NavigateUrl = fileUploadHelper.GetUploadFileLinkPath(PortalId) + sfl.WebFileSystemFileName
        End If
    End Sub

    Private Sub loadCourseLinks()
        Dim cll As List(Of CourseLinksInfo) = CourseLinksController.CourseLinks_SelectBy_CourseID(Integer.Parse(CStr(ViewState("courseId"))))
        Me.gvCourseLinkList.DataSource = cll
        Me.gvCourseLinkList.DataBind()
    End Sub

    Protected Sub chkCourseCompleted_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkCourseCompleted.CheckedChanged
        ' The value arrives from the client on postback, set either by the server on load or by a
        ' course file link's onclick script.
        If hfHasClickedCourse.Value = "true" Then
            setIsCompleted()

            lblMainMessage.Text = "You have successfully completed viewing of the course files. You may now proceed with taking the test."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormSuccess"
            lblMainMessage.Visible = True

            btnTakeTest.Enabled = True
            chkCourseCompleted.Enabled = False
        Else
            ' The box is unticked so the student can tick it again after viewing a file.
            chkCourseCompleted.Checked = False
            lblMainMessage.Text = "You must view the course files before proceeding."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            lblMainMessage.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The record is reloaded by ID and saved with IsSignedCompleted set, so its other fields keep
    ''' their stored values.
    ''' </summary>
    Private Sub setIsCompleted()
        Dim cs As CourseStudentsInfo = CourseStudentsController.CourseStudents_SelectByID(_myInfo.CourseStudentID)
        cs.IsSignedCompleted = True
        CourseStudentsController.CourseStudents_Update(cs)
    End Sub

    Protected Sub btnTakeTest_Click(sender As Object, e As System.EventArgs) Handles btnTakeTest.Click
        If hfHasClickedCourse.Value = "true" Then
            ' Completion is marked here too, so a student who skips the checkbox is still recorded
            ' as completed on the way to the test.
            setIsCompleted()

            ' The test control receives the course-student ID and StudentViewCourse as the control
            ' to return to.
            Dim setData As New navigator.StudentTestData(navigator.UserControlKeyType.StudentTest, navigator.UserControlKeyType.StudentViewCourse, _myInfo.CourseStudentID)
            navigator.SetUserControlData(Page, setData)
            Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentTest)
        Else
            lblMainMessage.Text = "You must view the course files before proceeding."
            lblMainMessage.CssClass = "dnnFormMessage dnnFormWarning"
            lblMainMessage.Visible = True
        End If
    End Sub

    Protected Sub btnSaveForLater_Click(sender As Object, e As System.EventArgs) Handles btnSaveForLater.Click
        ' Nothing is saved here; the student just goes back to whichever control opened this one.
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
    End Sub

    Protected Sub btnEmailCourseAdmin_Click(sender As Object, e As System.EventArgs) Handles btnEmailCourseAdmin.Click
        ' This passes the course ID from ViewState, not the course-student ID.
        Dim setData As New navigator.StudentEmailCourseAdminData(navigator.UserControlKeyType.StudentEmailCourseAdmin, navigator.UserControlKeyType.StudentViewCourse, Integer.Parse(CStr(ViewState("courseId"))))
        navigator.SetUserControlData(Page, setData)
        Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentEmailCourseAdmin)
    End Sub

End Class
