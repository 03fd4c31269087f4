' A screen that lets a user upload a file to a course or attach an external URL, then sends them
' back to the control that opened it. Page_Load loads the shared navigator data kept under the
' FileUploader key into _myInfo, which holds the course id, the upload type and the return key,
' and every handler reads it. Choosing a file type switches between the upload panel and the URL
' panel. An upload checks the extension against the module's allowed list, saves the file under a
' new name and leaves a FileUploadInfo on _myInfo for the caller. A URL is written straight to the
' course files table, with the upload result cleared before returning.
Imports System
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Caching
Imports System.Text.RegularExpressions
Imports System.Linq
Imports DotNetNuke.UI.WebControls
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Localization
Imports System.IO
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Public Class uploadFile
    Inherits MightyLMSModuleBase

#Region "Controls"

    Protected WithEvents lblMainMessage As EvroLorLabel
    Protected WithEvents pnlMain As System.Web.UI.WebControls.Panel
    Protected WithEvents pnlCourseFileType As System.Web.UI.WebControls.Panel
    Protected WithEvents rbFileType As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtFileTitle As System.Web.UI.WebControls.TextBox
    Protected WithEvents reqFileTitle As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtFileDesc As System.Web.UI.WebControls.TextBox
    Protected WithEvents pnlFileUpload As System.Web.UI.WebControls.Panel
    Protected WithEvents lblUploadType As System.Web.UI.WebControls.Label
    Protected WithEvents lblAllowedFileExtensions As System.Web.UI.WebControls.Label
    Protected WithEvents FileUpload1 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents txtPlayerWidth As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtPlayerHeight As System.Web.UI.WebControls.TextBox
    Protected WithEvents pnlExternalURL As System.Web.UI.WebControls.Panel
    Protected WithEvents txtExternalURL As System.Web.UI.WebControls.TextBox
    Protected WithEvents reqExternalURL As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents regExternalURL As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents btnUpload As System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnSaveURL As System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnCancel As System.Web.UI.WebControls.LinkButton

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Filled in Page_Load on every request, including postbacks, because the click handlers run
    ''' after Load and all of them, along with GoBack, read it.
    ''' </summary>
    Private _myInfo As navigator.UploadFileData = Nothing

#End Region

#Region "Upload Setup"

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            HideModuleMessage()
            _myInfo = navigator.GetUserControlData(Page, navigator.UserControlKeyType.FileUploader)

            If Not IsPostBack Then
                lblAllowedFileExtensions.Text = settingsHelper.AllowedCourseFileUploadExtListFormatted(TabModuleId)
                Dim _thisCourse As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)
                ' Only these two upload types set a prompt; any other type leaves the label as it
                ' is. For supplemental files the file type choice is hidden.
                Select Case _myInfo.FileUploadType
                    Case fileUploadHelper.FileUploadType.CourseFile
                        lblUploadType.Text = "Click the Browse button to locate to the Course File that you wish to Upload to the Course named '<strong>" & _thisCourse.CourseName & "</strong>'."
                    Case fileUploadHelper.FileUploadType.SupplementalFile
                        lblUploadType.Text = "Click the Browse button to locate to the Supplemental Course File that you wish to Upload to the Course named '" & _thisCourse.CourseName & "'."
                        pnlCourseFileType.Visible = False
                End Select
            End If

        Catch exc As Exception          'Module failed to load
            ShowModuleMsgAndLogEx(exc, "preparing the File Upload screen")
        End Try
    End Sub

    Protected Sub rbFileType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFileType.SelectedIndexChanged
        Try
            ' A value of 1 shows the file upload controls; any other value switches to external
            ' URL entry. The matching button is shown with each panel.
            If rbFileType.SelectedValue = 1 Then
                pnlFileUpload.Visible = True
                btnUpload.Visible = True
                pnlExternalURL.Visible = False
                btnSaveURL.Visible = False
            Else
                pnlFileUpload.Visible = False
                btnUpload.Visible = False
                pnlExternalURL.Visible = True
                btnSaveURL.Visible = True
            End If
        Catch exc As Exception
            ShowModuleMsgAndLogEx(exc, "handling a FIle Type selection change")
        End Try
    End Sub

#End Region

#Region "Upload File"

    'Actually upload the file
    Protected Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Try
            Dim fromFileName As String = ""
            Dim toPath As String = ""
            Dim toFileName As String = ""

            ' The extension is trimmed of its dot and lowercased, so "Report.PDF" gives "pdf", the
            ' form that isPermittedFileType compares against. With no file, the check is skipped
            ' and fileUploaded shows the browse prompt instead.
            Dim _fileExt As String = ""
            If FileUpload1.HasFile Then
                Dim _fileInfo As New System.IO.FileInfo(FileUpload1.FileName)
                _fileExt = _fileInfo.Extension.TrimStart(".").ToLower
            End If

            'First, check that we should be allowing this file type to be uploaded
            If FileUpload1.HasFile AndAlso Not isPermittedFileType(_fileExt) Then
                'no, this file type is not allowed
                ShowModuleMessage("Sorry, the file that you are attempting to Upload has a file extension that is not permitted to be uploaded." & _
                                  "<br />Please contact your System Administrator if you feel that the file type that wish to upload should be permitted." & _
                                  "<br />At present, only the following file types (file extensions) are allowed to be uploaded: " & _
                                  settingsHelper.AllowedCourseFileUploadExtList(TabModuleId) & ".<br /> " & _
                                  "Note that if the System Administrator agrees to allow the file type with extension [" & _fileExt & "], " & _
                                  "then both the System-wide as well as the eLearning upload file type settings may need to be modified.", _
                                  utility.MessageType.IsWarning)
                ' Returning here means nothing is saved and _myInfo is left unchanged.
                Exit Sub
            End If

            'Now, actually upload the file, if we have one available, returning info about it
            'as we go
            If fileUploaded(fromFileName, toPath, toFileName) Then
                'a file was successfully uploaded, so capture it to be returned below
                ' The result is stored on _myInfo before GoBack so the control being returned
                ' to can read it.
                _myInfo.FileUploadData = New FileUploadInfo(_myInfo.FileUploadType, fromFileName, toPath, toFileName, txtFileTitle.Text.Trim,
                                txtFileDesc.Text.Trim, txtPlayerWidth.Text, txtPlayerHeight.Text)
                _myInfo.FileWasUploaded = True
                GoBack()

            Else
                'error attempting to upload file
                _myInfo.FileUploadData = Nothing
                ' The old result is cleared so the screen being returned to later does not see a
                ' stale file. GoBack is not called, so the user stays here with the warning
                ' fileUploaded showed.
                _myInfo.FileWasUploaded = False
            End If

        Catch exc As Exception          'Module failed to load
            ShowModuleMsgAndLogEx(exc, "processing your File Upload request")
        End Try
    End Sub

    ''' <summary>
    ''' An empty extension, such as a file with no dot, always returns False. Each entry in the
    ''' comma list is trimmed, stripped of a leading dot and lowercased, so the list "PDF, .doc"
    ''' matches both "pdf" and "doc". The match must be exact, and the first match ends the loop.
    ''' </summary>
    Private Function isPermittedFileType(ByVal thisFileExt As String) As Boolean
        Dim retVal As Boolean = False

        If thisFileExt.Length > 0 Then
            'Let's see if this file type is permitted to be used.
            Dim fileTypes() As String = settingsHelper.AllowedCourseFileUploadExtList(TabModuleId).Split(","c)
            For i As Integer = 0 To fileTypes.Length - 1
                If fileTypes(i).Trim.TrimStart(".").ToLower = thisFileExt Then
                    retVal = True
                    Exit For
                End If
            Next i
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Returns True only after the file has been saved; each False path shows a warning first. The
    ''' three ByRef values feed the FileUploadInfo built by btnUpload_Click. On the failure paths
    ''' toPath and toFileName keep the values the caller passed in.
    ''' </summary>
    Private Function fileUploaded(ByRef fromFileName As String, ByRef toPath As String, ByRef toFileName As String) As Boolean
        Dim retVal As Boolean

        If FileUpload1.HasFile Then
            fromFileName = FileUpload1.FileName

            Dim _fileInfo As New System.IO.FileInfo(fromFileName)
            'are we a Shockwave Flash (file *.swf) file?
            If _fileInfo.Extension.ToLower = ".swf" Then
                ' Both sizes must be numeric for a Flash file: width "400" with an empty height
                ' fails.
                If Not IsNumeric(txtPlayerWidth.Text) Or Not IsNumeric(txtPlayerHeight.Text) Then
                    fromFileName = ""
                    ShowModuleMessage("Since you have specified a Shockwave Flash file you must provide a width and height value as valid numbers.", _
                                      utility.MessageType.IsWarning)
                    retVal = False
                    Exit Function
                End If
            End If

            'Set the toFileName and toPath properties
            toFileName = fileUploadHelper.GetNewUploadFileName(_fileInfo.Extension)
            toPath = fileUploadHelper.GetUploadFilePath(Page, PortalId, True)

            'Save file to the upload path
            FileUpload1.PostedFile.SaveAs(toPath & toFileName)

            'Set the Return state
            retVal = True
        Else
            fromFileName = ""
            ShowModuleMessage("Please Browse to the File that you want to upload.", utility.MessageType.IsWarning)
            retVal = False
        End If

        Return retVal
    End Function

    Protected Sub btnSaveURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveURL.Click
        Try
            ' The URL is stored only when it passed its validators, also when the browser did not check it.
            If Not Page.IsValid Then Exit Sub
            'we should either be Upload a File or specifying an External URL
            'so here we specify the External URL
            Dim _thisItem As New CourseFilesInfo
            _thisItem._CourseID = _myInfo.CourseId          'Course ID
            ' The number is the course's current file count plus one.
            _thisItem.FileNumber = getNextCourseFileNumber()         'FileNumber
            _thisItem.FileTitle = txtFileTitle.Text         'File Title
            _thisItem.FileDesc = txtFileDesc.Text           'File Description
            _thisItem.IsExternalURL = True                  'File URL Type
            _thisItem.ExternalURL = txtExternalURL.Text     'File URL
            _thisItem.CreatedByUser = UserId        'Owner User ID (aka Created By UserID)
            ' The date is stored as text from the server's local clock.
            _thisItem.CreatedDate = Date.Now.ToString()     'Created Date

            CourseFilesController.CourseFiles_Insert(_thisItem)

            ' The URL row is already inserted here, so FileWasUploaded is False and FileUploadData
            ' is empty, telling the screen being returned to that no upload is waiting to be
            ' handled.
            _myInfo.FileUploadData = Nothing
            _myInfo.FileWasUploaded = False
            GoBack()

        Catch exc As Exception          'Module failed to load
            ShowModuleMsgAndLogEx(exc, "attempting to Save a URL")
        End Try
    End Sub

    ''' <summary>
    ''' Counts the course's existing file rows and adds one, so a course with 3 files gets 4 and an
    ''' empty course gets 1.
    ''' </summary>
    Private Function getNextCourseFileNumber() As Integer
        Return CourseFilesController.CourseFiles_SelectBy_CourseID(_myInfo.CourseId).Count + 1
    End Function

#End Region

#Region "Cancel / Go Back"

    ''' <summary>
    ''' Returns without touching the upload fields on _myInfo, so they keep whatever they held
    ''' before.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            GoBack()

        Catch exc As Exception          'Module failed to load
            ShowModuleMsgAndLogEx(exc, "attempting to return from the File UPload screen")
        End Try
    End Sub

    ''' <summary>
    ''' Redirects to the control key stored in _myInfo, so it depends on Page_Load having loaded
    ''' that data in the same request.
    ''' </summary>
    Private Sub GoBack()
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
    End Sub

#End Region

End Class
