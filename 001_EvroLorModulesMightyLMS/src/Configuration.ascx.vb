' Admin settings screen that loads per-tab-module settings into form controls, saves them back,
' stores a certificate background image and checks a license key. On the first request the
' controls are filled through settingsHelper. On Save, once every validator passes, each control
' is written back as a tab-module setting and the page redirects to the chosen return control.
' Upload is independent of Save: it writes the image to a fixed module folder and stores its
' app-relative path as a setting at once. A custom validator gets the installation status from the
' licensing client and turns it into a localized warning.
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Framework
Imports DotNetNuke.Services.Localization

Partial Class Configuration
    Inherits MightyLMSModuleBase
    Implements Entities.Modules.IActionable

    ''' <summary>
    ''' Destination for both Return and a successful Save. It is reset to the dashboard on each
    ''' request, so the query-string override in Page_Load has to be read again on every postback.
    ''' </summary>
    Private _returnToUserControl As navigator.UserControlKeyType = navigator.UserControlKeyType.SysAdminDashboard

#Region " Public Methods "

    ''' <summary>
    ''' Builds a new, empty collection on each call, so this control adds no entries to the module's
    ''' action menu.
    ''' </summary>
    Public ReadOnly Property ModuleActions() As Entities.Modules.Actions.ModuleActionCollection Implements Entities.Modules.IActionable.ModuleActions
        Get
            Return New Entities.Modules.Actions.ModuleActionCollection
        End Get
    End Property

#End Region

#Region " Event Handlers "

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        _myInfo = navigator.GetUserControlData(Page, navigator.UserControlKeyType.CourseLinkEditor)
        If Request.QueryString("ReturnToUserControl") IsNot Nothing Then
            ' The query value is cast as an integer to the enum, so "?ReturnToUserControl=3"
            ' selects the member whose value is 3.
            _returnToUserControl = CType(CInt(Request.QueryString("ReturnToUserControl")), navigator.UserControlKeyType)
        End If
        ' Runs on every request, including postbacks, before the click handlers run, so only a
        ' message set during this request is shown.
        HideModuleMessage()
        ' Controls are filled only on the first request; on postbacks the posted values must
        ' survive so that Save writes what the user typed.
        If Not IsPostBack Then
            lblVersion.Text = "version " & getVersion()
            LoadSettings()
        End If
    End Sub

    Protected Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        ' A file input needs a full postback. Registering the button makes it do one when AJAX is
        ' present, so the posted file reaches btnUpload_Click instead of being lost in a partial
        ' update.
        If AJAX.IsInstalled() Then
            AJAX.RegisterPostBackControl(btnUpload)
        End If
    End Sub

    Protected Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        Dim modCtl As New DotNetNuke.Entities.Modules.ModuleController
        ' The physical path and virtualPath name the same folder in two forms; if one is changed,
        ' the other must be changed with it.
        Dim uploadPath As String = Page.Server.MapPath("~/DesktopModules/EvroLor/MightyLMS/images/studentCertificate/")
        Dim virtualPath As String = "~/DesktopModules/EvroLor/MightyLMS/images/studentCertificate/"
        ' Creating the folder first keeps SaveAs from failing on a site where no image has been
        ' uploaded yet.
        If Not Directory.Exists(uploadPath) Then
            Directory.CreateDirectory(uploadPath)
        End If
        Dim message As String = String.Empty
        With fileUploadCertBkgdImage
            ' With no file chosen nothing happens and no message is shown.
            If .HasFile Then
                ' The browser-sent content type and the extension must both pass. "seal.PNG" sent
                ' as image/png is accepted, while "seal.bmp", or a .png posted as
                ' application/octet-stream, gets the warning below.
                If (.PostedFile.ContentType = "image/jpeg" Or .PostedFile.ContentType = "image/gif" Or .PostedFile.ContentType = "image/png") AndAlso HasImageFileExtension(.PostedFile.FileName) Then
                    ' The limit is strict: 3,999,999 bytes is accepted, and 4,000,000 bytes gets
                    ' the "too large" warning.
                    If .PostedFile.ContentLength < 4000000 Then
                        ' GetFileName drops any client-side folder, so "C:\pics\seal.png" is saved
                        ' as "seal.png". A file with the same name in this folder is replaced.
                        .SaveAs(uploadPath & Path.GetFileName(.PostedFile.FileName))
                        ' The stored value is app-relative, e.g.
                        ' "~/DesktopModules/EvroLor/MightyLMS/images/studentCertificate/seal.png".
                        virtualPath &= Path.GetFileName(.PostedFile.FileName)
                        ' The link is updated here directly because LoadSettings does not run on a
                        ' postback.
                        hypCertBkgdImageCurrentLink.NavigateUrl = virtualPath
                        hypCertBkgdImageCurrentLink.Visible = True
                        lblCertBkgdImageNoCurrent.Visible = False
                        message = "Background image successfully uploaded (now viewable above)."
                        utility.SetMessageLabel(fileUploadCertBkgdImageStatus, message, utility.MessageType.IsInfo)
                        fileUploadCertBkgdImageStatus.Visible = True
                        'update modulesetting with virtual filename
                        modCtl.UpdateTabModuleSetting(TabModuleId, "MightyLmsCertBackgroundImage", virtualPath)
                    Else
                        message = "Background Image file size is too large"
                        utility.SetMessageLabel(fileUploadCertBkgdImageStatus, message, utility.MessageType.IsWarning)
                        fileUploadCertBkgdImageStatus.Visible = True
                    End If
                Else
                    message = "Must be valid JPG, GIF or PNG file"
                    utility.SetMessageLabel(fileUploadCertBkgdImageStatus, message, utility.MessageType.IsWarning)
                    fileUploadCertBkgdImageStatus.Visible = True
                End If
            End If
        End With
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        UpdateSettings()
    End Sub

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        Navigator.RedirectToUserControlByKey(_returnToUserControl)
    End Sub

    Protected Sub chkUseExternalSupport_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseExternalSupport.CheckedChanged
        ' Keeps the URL field and its validators in step with the checkbox whenever its change is
        ' processed on a postback.
        showExtSupportURLField(chkUseExternalSupport.Checked)
    End Sub

    Private Sub showExtSupportURLField(visible As Boolean)
        lblExtSupportURL.Visible = visible
        txtExtSupportURL.Visible = visible
        txtExtSupportURL.CausesValidation = visible
        lblReqFldSupportURL.Visible = visible
        ' Disabling the required validator, and not only hiding the field, matters: a hidden but
        ' enabled validator would still make Page.IsValid false in UpdateSettings and block Save.
        reqfldExtSupportURL.Enabled = visible
    End Sub

    Protected Sub custvalDefNumQuestionsToAsk_ServerValidate(ByVal source As System.Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles custvalDefNumQuestionsToAsk.ServerValidate
        ' The three values are read from the current text boxes, not from saved settings, so the
        ' check applies to what is being saved.
        Dim min As Integer = Integer.Parse(txtDefMinNumQuestions.Text.Trim)
        Dim max As Integer = Integer.Parse(txtDefMaxNumQuestions.Text.Trim)
        Dim toAsk As Integer = Integer.Parse(txtDefNumQuestionsToAsk.Text.Trim)
        ' The range check is inclusive at both ends. With min 5 and max 20, both 5 and 20 pass,
        ' while 4 and 21 fail.
        If min <= toAsk And toAsk <= max Then
            args.IsValid = True
        Else
            args.IsValid = False
        End If
    End Sub

    Protected Sub txtLicenceKey_TextChanged(sender As Object, e As EventArgs) Handles txtLicenseKey.TextChanged
        ' Validate() runs valLicenseKey_ServerValidateFull at once, setting this validator's
        ' ErrorMessage and IsValid.
        valLicenseKeyFull.Validate() ' We manually validate the TextBox in the TextChanged event handler so that we do not ask the user again for the validation
    End Sub

    ''' <summary>
    ''' Validate licence and display warning if it is invalid.
    ''' </summary>
    Protected Sub valLicenseKey_ServerValidateFull(ByVal source As System.Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles valLicenseKeyFull.ServerValidate
        Try
            Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' The status is asked for this assembly, the key as typed (args.Value) and the host
            ' name of the current request.
            Dim licensingUtility = New Dotcom.Modules.LicenceMaster.Client.LicensingUtility(assembly, args.Value, Request.Url.Host)

            Dim status As Dotcom.Modules.LicenceMaster.Client.InstallationService.InstallationStatus = licensingUtility.GetInstallationStatus()
            ' The message is set before IsValid so a failed check shows text specific to the
            ' status. For a Valid status the message is Nothing.
            valLicenseKeyFull.ErrorMessage = GetLicenseWarning(status, licensingUtility)

            ' Only the Valid status passes; both pending states count as invalid and block Save.
            args.IsValid = (Dotcom.Modules.LicenceMaster.Client.InstallationService.InstallationStatus.Valid = status)

        Catch ex As Exception
            ' If an exception occurs, args.IsValid is not assigned here and keeps the value it
            ' arrived with.
            DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, ex)
        End Try
    End Sub

#End Region

#Region " Private Methods "

    Private Function HasImageFileExtension(ByVal fileName As String) As Boolean
        ' Lower-casing lets ".JPG" match. GetExtension returns only the last extension, so
        ' "a.png.txt" gives ".txt" and is rejected.
        Dim ext As String = Path.GetExtension(fileName).ToLowerInvariant()
        Return ext = ".jpg" OrElse ext = ".jpeg" OrElse ext = ".gif" OrElse ext = ".png"
    End Function

    Private Function getVersion() As String
        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Return fvi.FileMajorPart & "." & fvi.FileMinorPart & "." & fvi.FileBuildPart
    End Function

    Private Sub LoadSettings()
        Try
            If Page.IsPostBack = False Then

                chkNotifyCourseAdminsOfStudentTestResults.Checked = settingsHelper.NotifyCourseAdminsOfStudentTestResults(TabModuleId)
                chkRequireViewCourseForTest.Checked = settingsHelper.RequireViewCourseForTest(TabModuleId)
                txtRetirementDateInterval.Text = settingsHelper.RetirementDateInterval(TabModuleId).ToString()
                txtDefMaxCourseAttendees.Text = settingsHelper.DefaultMaxCourseAttendees(TabModuleId).ToString()
                txtDefMinNumQuestions.Text = settingsHelper.DefaultMinNumberQuestions(TabModuleId).ToString()
                txtDefMaxNumQuestions.Text = settingsHelper.DefaultMaxNumberQuestions(TabModuleId).ToString()
                txtDefNumQuestionsToAsk.Text = settingsHelper.DefaultNumQuestionsToAsk(TabModuleId).ToString()
                txtUploadExt.Text = settingsHelper.AllowedCourseFileUploadExtList(TabModuleId)
                chkUseExternalSupport.Checked = settingsHelper.UseExternalSupport(TabModuleId)
                ' This runs after Checked is set, so the URL field's visibility and validation
                ' match the loaded setting.
                showExtSupportURLField(chkUseExternalSupport.Checked)
                txtExtSupportURL.Text = settingsHelper.ExternalSupportURL(TabModuleId)
                chkDisplayCorrectAnswersDuringTest.Checked = settingsHelper.DisplayCorrectAnswersDuringTest(TabModuleId)
                chkAllowMultiRegSameCourse.Checked = settingsHelper.AllowMultiRegSameCourse(TabModuleId)
                txtMaxNumberActiveCourses.Text = settingsHelper.MaxNumberActiveCourses(TabModuleId).ToString()
                txtMaxNumCEUsFacilityTypeIsPrimary.Text = settingsHelper.MaxNumCEUsFacilityTypeIsPrimary(TabModuleId).ToString()
                txtMaxNumCEUsFacilityTypeIsAffiliate.Text = settingsHelper.MaxNumCEUsFacilityTypeIsAffiliate(TabModuleId).ToString()
                txtMaxNumCEUsFacilityTypeIsOther.Text = settingsHelper.MaxNumCEUsFacilityTypeIsOther(TabModuleId).ToString()
                txtMisc1.Text = settingsHelper.StudentProfileMisc1(TabModuleId)
                txtMisc2.Text = settingsHelper.StudentProfileMisc2(TabModuleId)
                txtMisc3.Text = settingsHelper.StudentProfileMisc3(TabModuleId)
                txtMisc4.Text = settingsHelper.StudentProfileMisc4(TabModuleId)
                chkShowRemainingCEUs.Checked = settingsHelper.ShowRemainingCEUs(TabModuleId)
                chkAllowCertificates.Checked = settingsHelper.AllowCertificates(TabModuleId)
                txtCertTitle.Text = settingsHelper.CertTitle(TabModuleId)
                'background image logic
                Dim bkgdImage As String = settingsHelper.CertBackgroundImage(TabModuleId)
                ' The link is shown only when the setting is non-empty and the file still exists
                ' on disk. MapPath resolves the app-relative "~/..." value that btnUpload_Click
                ' stores.
                If bkgdImage <> String.Empty Then
                    If File.Exists(Page.Server.MapPath(bkgdImage)) Then
                        hypCertBkgdImageCurrentLink.NavigateUrl = bkgdImage
                        hypCertBkgdImageCurrentLink.Visible = True
                        lblCertBkgdImageNoCurrent.Visible = False
                    Else 'no current image set
                        hypCertBkgdImageCurrentLink.Visible = False
                        lblCertBkgdImageNoCurrent.Visible = True
                    End If
                Else 'no current image set
                    hypCertBkgdImageCurrentLink.Visible = False
                    lblCertBkgdImageNoCurrent.Visible = True
                End If
                chkShowProfessionFacilitySection.Checked = settingsHelper.ShowProfessionFacilitySection(TabModuleId)
                chkShowProfession.Checked = settingsHelper.ShowProfession(TabModuleId)
                chkShowFacility.Checked = settingsHelper.ShowFacility(TabModuleId)
                chkShowAddressSection.Checked = settingsHelper.ShowAddressSection(TabModuleId)
                chkShowAddress1.Checked = settingsHelper.ShowAddress1(TabModuleId)
                chkShowAddress2.Checked = settingsHelper.ShowAddress2(TabModuleId)
                chkShowCity.Checked = settingsHelper.ShowCity(TabModuleId)
                chkShowStateRegion.Checked = settingsHelper.ShowStateRegion(TabModuleId)
                chkShowCountry.Checked = settingsHelper.ShowCountry(TabModuleId)
                chkShowPostalCode.Checked = settingsHelper.ShowPostalCode(TabModuleId)
                chkShowPhone.Checked = settingsHelper.ShowPhone(TabModuleId)
                chkShowMiscSection.Checked = settingsHelper.ShowMiscSection(TabModuleId)
                chkShowMisc1.Checked = settingsHelper.ShowMisc1(TabModuleId)
                chkShowMisc2.Checked = settingsHelper.ShowMisc2(TabModuleId)
                chkShowMisc3.Checked = settingsHelper.ShowMisc3(TabModuleId)
                chkShowMisc4.Checked = settingsHelper.ShowMisc4(TabModuleId)
                txtCourseCompletionIntro.Text = settingsHelper.CourseCompletionIntro(TabModuleId)
                txtEducatorCredentials.Text = settingsHelper.EducatorCredentials(TabModuleId)
                txtCEUDescriptor.Text = settingsHelper.CEUDescriptor(TabModuleId)
                txtSignatorProfessionalName.Text = settingsHelper.SignatorProfessionalName(TabModuleId)
                txtSignatorTitle.Text = settingsHelper.SignatorTitle(TabModuleId)
                txtBottomSpacing.Text = settingsHelper.BottomSpacing(TabModuleId).ToString()
                txtEducatorInfo.Text = settingsHelper.EducatorInfo(TabModuleId)
                txtLicenseKey.Text = settingsHelper.LicenseKey(TabModuleId)
                ' The stored key is revalidated only when one is present and the cached
                ' installation is not valid, so the warning appears when the page opens.
                If txtLicenseKey.Text.Trim <> String.Empty Then
                    ' LicenseKeyInstalled and LicenseCache both read the saved key through the
                    ' LicenseKey property, not the text box.
                    If LicenseKeyInstalled() And Not LicenseCache.InstallationIsValid() Then
                        valLicenseKeyFull.Validate()
                    End If
                End If
            End If

        Catch exc As Exception 'Module failed to load
            DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, exc)
        End Try
    End Sub

    Private Sub UpdateSettings()
        Dim message As String = String.Empty
        Try
            ' IsValid covers every validator on the page: the support URL when it is enabled, the
            ' question range and the license check. If any of them fails, no setting is written
            ' and no message appears.
            If Page.IsValid Then
                Dim objModules As New Entities.Modules.ModuleController
                ' Check boxes are stored as "True" or "False" through Boolean.ToString. Some text
                ' fields are trimmed before storing, while the rest are saved exactly as typed.
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsNotifyCourseAdminsOfStudentTestResults", chkNotifyCourseAdminsOfStudentTestResults.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsRequireViewCourseForTest", chkRequireViewCourseForTest.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsRetirementDateInterval", txtRetirementDateInterval.Text.Trim)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsDefaultMaxAttendees", txtDefMaxCourseAttendees.Text.Trim)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsDefaultMinNumberQuestions", txtDefMinNumQuestions.Text.Trim)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsDefaultMaxNumberQuestions", txtDefMaxNumQuestions.Text.Trim)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsDefaultNumberQuestionsToAsk", txtDefNumQuestionsToAsk.Text.Trim)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsCourseFileUploadExt", txtUploadExt.Text.Trim)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsUseExternalSupport", chkUseExternalSupport.Checked.ToString)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsExternalSupportURL", txtExtSupportURL.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsDisplayCorrectAnswersDuringTest", chkDisplayCorrectAnswersDuringTest.Checked.ToString)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsAllowMultiRegSameCourse", chkAllowMultiRegSameCourse.Checked.ToString)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsMaxNumberActiveCourses", txtMaxNumberActiveCourses.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsMaxNumCEUsFacilityTypeIsPrimary", txtMaxNumCEUsFacilityTypeIsPrimary.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsMaxNumCEUsFacilityTypeIsAffiliate", txtMaxNumCEUsFacilityTypeIsAffiliate.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsMaxNumCEUsFacilityTypeIsOther", txtMaxNumCEUsFacilityTypeIsOther.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsStudentProfileMisc1", txtMisc1.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsStudentProfileMisc2", txtMisc2.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsStudentProfileMisc3", txtMisc3.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsStudentProfileMisc4", txtMisc4.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowRemainingCEUs", chkShowRemainingCEUs.Checked.ToString)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsAllowCertificates", chkAllowCertificates.Checked.ToString)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsCertTitle", txtCertTitle.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowProfessionFacilitySection", chkShowProfessionFacilitySection.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowProfession", chkShowProfession.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowFacility", chkShowFacility.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowAddressSection", chkShowAddressSection.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowAddress1", chkShowAddress1.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowAddress2", chkShowAddress2.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowCity", chkShowCity.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowStateRegion", chkShowStateRegion.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowCountry", chkShowCountry.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowPostalCode", chkShowPostalCode.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowPhone", chkShowPhone.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowMiscSection", chkShowMiscSection.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowMisc1", chkShowMisc1.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowMisc2", chkShowMisc2.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowMisc3", chkShowMisc3.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsShowMisc4", chkShowMisc4.Checked.ToString())
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsCourseCompletionIntro", txtCourseCompletionIntro.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsEducatorCredentials", txtEducatorCredentials.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsCEUDescriptor", txtCEUDescriptor.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsSignatorProfessionalName", txtSignatorProfessionalName.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsSignatorTitle", txtSignatorTitle.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsBottomSpacing", txtBottomSpacing.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsEducatorInfo", txtEducatorInfo.Text)
                objModules.UpdateTabModuleSetting(TabModuleId, "MightyLmsLicenseKey", txtLicenseKey.Text)

                message = "miGhty LMS settings successfully saved"
                ShowModuleMessage(message, utility.MessageType.IsInfo)
                ' The redirect happens only after all settings are written. An exception partway
                ' through goes to the catch block, keeps the user on this page and leaves the
                ' earlier settings already saved.
                Navigator.RedirectToUserControlByKey(_returnToUserControl)
            End If
        Catch ex As Exception
            message = "Sorry, unable to save settings."
            ShowModuleMessage(message, utility.MessageType.IsErrorValidation)
            ' The error message is shown first, then the exception is handed to the platform's
            ' module exception handling.
            DotNetNuke.Services.Exceptions.Exceptions.ProcessModuleLoadException(Me, ex)
        End Try
    End Sub

    Private Function LicenseKeyInstalled() As Boolean
        Return Not String.IsNullOrEmpty(LicenseKey)
    End Function

    ''' <summary>
    ''' Valid gives Nothing. RegistrationPending and VerificationPending give their localized text
    ''' with the registration URL filled into the format string. Any other status gives the
    ''' invalid-licence text.
    ''' </summary>
    Private Function GetLicenseWarning(ByVal status As Dotcom.Modules.LicenceMaster.Client.InstallationService.InstallationStatus, ByVal licensingUtility As Dotcom.Modules.LicenceMaster.Client.LicensingUtility) As String
        Dim warning As String
        If status = Dotcom.Modules.LicenceMaster.Client.InstallationService.InstallationStatus.Valid Then
            warning = Nothing
        ElseIf status = Dotcom.Modules.LicenceMaster.Client.InstallationService.InstallationStatus.RegistrationPending Then
            warning = String.Format(DotNetNuke.Services.Localization.Localization.GetString("RegistrationPending.Message", LocalResourceFile), licensingUtility.GetApplicationRegistrationUrl())
        ElseIf status = Dotcom.Modules.LicenceMaster.Client.InstallationService.InstallationStatus.VerificationPending Then
            warning = String.Format(DotNetNuke.Services.Localization.Localization.GetString("VerificationPending.Message", LocalResourceFile), licensingUtility.GetApplicationRegistrationUrl())
        Else
            warning = DotNetNuke.Services.Localization.Localization.GetString("InvalidLicence.Message", LocalResourceFile)
        End If
        Return warning
    End Function

#End Region

#Region " Attributes "

    Private _myInfo As navigator.CourseLinkEditorData

    'Dotcom Licensing
    Protected ReadOnly Property LicenseKey() As String
        Get
            ' This always reads the saved setting, so a key typed but not yet saved does not count
            ' as installed.
            Return settingsHelper.LicenseKey(TabModuleId)
        End Get
    End Property

    'Dotcom Licensing
    Private _licenceCache As licenseCache
    ''' <summary>
    ''' Created on first use within this request and reused afterwards. It stays Nothing while no
    ''' key is saved.
    ''' </summary>
    Protected ReadOnly Property LicenseCache() As licenseCache
        Get
            If LicenseKeyInstalled() And _licenceCache Is Nothing Then
                _licenceCache = New licenseCache(LicenseKey, Request.Url.Host)
            End If
            Return _licenceCache
        End Get
    End Property

#End Region

End Class
