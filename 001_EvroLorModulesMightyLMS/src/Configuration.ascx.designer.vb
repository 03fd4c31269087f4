Partial Public Class Configuration

    '''<summary>
    '''pnlConfiguration control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlConfiguration As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''lblVersion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVersion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblMainMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMainMessage As Global.EvroLor.Modules.MightyLMS.EvroLorLabel

    '''<summary>
    '''lblNotifyCourseAdminsOfStudentTestResults control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNotifyCourseAdminsOfStudentTestResults As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkNotifyCourseAdminsOfStudentTestResults control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNotifyCourseAdminsOfStudentTestResults As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblRequireViewCourseForTest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRequireViewCourseForTest As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkRequireViewCourseForTest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkRequireViewCourseForTest As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblRetirementDateInterval control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRetirementDateInterval As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtRetirementDateInterval control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRetirementDateInterval As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldRetirementDateInterval control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldRetirementDateInterval As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''lblDefMaxCourseAttendees control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDefMaxCourseAttendees As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtDefMaxCourseAttendees control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDefMaxCourseAttendees As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldDefMaxCourseAttendees control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldDefMaxCourseAttendees As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''lblDefMinNumQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDefMinNumQuestions As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtDefMinNumQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDefMinNumQuestions As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldDefMinNumQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldDefMinNumQuestions As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''lblDefMaxNumQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDefMaxNumQuestions As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtDefMaxNumQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDefMaxNumQuestions As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldDefMaxNumQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldDefMaxNumQuestions As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''lblDefNumQuestionsToAsk control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDefNumQuestionsToAsk As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtDefNumQuestionsToAsk control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDefNumQuestionsToAsk As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldDefNumQuestionsToAsk control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldDefNumQuestionsToAsk As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''custvalDefNumQuestionsToAsk control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents custvalDefNumQuestionsToAsk As Global.System.Web.UI.WebControls.CustomValidator

    '''<summary>
    '''lblUploadExt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUploadExt As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtUploadExt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtUploadExt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblSupport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSupport As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkUseExternalSupport control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkUseExternalSupport As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblExtSupportURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblExtSupportURL As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtExtSupportURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtExtSupportURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblReqFldSupportURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReqFldSupportURL As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''reqfldExtSupportURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents reqfldExtSupportURL As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lblDisplayCorrectAnswersDuringTest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDisplayCorrectAnswersDuringTest As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkDisplayCorrectAnswersDuringTest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkDisplayCorrectAnswersDuringTest As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblAllowMultiRegSameCourse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAllowMultiRegSameCourse As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkAllowMultiRegSameCourse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkAllowMultiRegSameCourse As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblMaxNumberActiveCourses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMaxNumberActiveCourses As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMaxNumberActiveCourses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMaxNumberActiveCourses As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldMaxNumberActiveCourses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldMaxNumberActiveCourses As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''cmpvalMaxNumberActiveCourses control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmpvalMaxNumberActiveCourses As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''reqvalMaxNumberActiveCourse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents reqvalMaxNumberActiveCourse As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lblMaxNumCEUsFacilityTypeIsPrimary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMaxNumCEUsFacilityTypeIsPrimary As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMaxNumCEUsFacilityTypeIsPrimary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMaxNumCEUsFacilityTypeIsPrimary As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldMaxNumCEUsFacilityTypeIsPrimary control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldMaxNumCEUsFacilityTypeIsPrimary As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''CompareValidator1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CompareValidator1 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''RequiredFieldValidator1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lblMaxNumCEUsFacilityTypeIsAffiliate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMaxNumCEUsFacilityTypeIsAffiliate As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMaxNumCEUsFacilityTypeIsAffiliate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMaxNumCEUsFacilityTypeIsAffiliate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldMaxNumCEUsFacilityTypeIsAffiliate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldMaxNumCEUsFacilityTypeIsAffiliate As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''CompareValidator2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CompareValidator2 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''RequiredFieldValidator2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RequiredFieldValidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lblMaxNumCEUsFacilityTypeIsOther control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMaxNumCEUsFacilityTypeIsOther As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMaxNumCEUsFacilityTypeIsOther control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMaxNumCEUsFacilityTypeIsOther As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''regfldMaxNumCEUsFacilityTypeIsOther control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents regfldMaxNumCEUsFacilityTypeIsOther As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''CompareValidator3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CompareValidator3 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''RequiredFieldValidator3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RequiredFieldValidator3 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lblMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc1 As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMisc1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc1 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc2 As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMisc2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc2 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc3 As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMisc3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc3 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc4 As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMisc4 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc4 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowRemainingCEUs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowRemainingCEUs As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowRemainingCEUs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowRemainingCEUs As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblAllowCertificates control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAllowCertificates As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkAllowCertificates control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkAllowCertificates As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblCertTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCertTitle As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtCertTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCertTitle As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblCertBkgdImageCurrent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCertBkgdImageCurrent As Global.System.Web.UI.UserControl

    '''<summary>
    '''lblCertBkgdImageNoCurrent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCertBkgdImageNoCurrent As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''hypCertBkgdImageCurrentLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hypCertBkgdImageCurrentLink As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''lblCertBkgdImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCertBkgdImage As Global.System.Web.UI.UserControl

    '''<summary>
    '''fileUploadCertBkgdImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fileUploadCertBkgdImage As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnUpload As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''fileUploadCertBkgdImageStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fileUploadCertBkgdImageStatus As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblShowProfessionFacilitySection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowProfessionFacilitySection As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowProfessionFacilitySection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowProfessionFacilitySection As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowProfession control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowProfession As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowProfession control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowProfession As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowFacility control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowFacility As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowFacility control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowFacility As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowAddressSection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowAddressSection As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowAddressSection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowAddressSection As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowAddress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowAddress1 As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowAddress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowAddress1 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowAddress2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowAddress2 As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowAddress2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowAddress2 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowCity As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowCity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowCity As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowStateRegion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowStateRegion As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowStateRegion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowStateRegion As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowCountry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowCountry As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowCountry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowCountry As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowPostalCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowPostalCode As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowPostalCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowPostalCode As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowPhone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowPhone As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowPhone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowPhone As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowMiscSection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowMiscSection As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowMiscSection control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowMiscSection As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowMisc1 As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowMisc1 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowMisc2 As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowMisc2 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowMisc3 As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowMisc3 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowMisc4 As Global.System.Web.UI.UserControl

    '''<summary>
    '''chkShowMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowMisc4 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblCourseCompletionIntro control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCourseCompletionIntro As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtCourseCompletionIntro control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCourseCompletionIntro As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblEducatorCredentials control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEducatorCredentials As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtEducatorCredentials control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEducatorCredentials As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblCEUDescriptor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCEUDescriptor As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtCEUDescriptor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCEUDescriptor As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblSignatorProfessionalName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSignatorProfessionalName As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtSignatorProfessionalName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSignatorProfessionalName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblSignatorTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSignatorTitle As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtSignatorTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSignatorTitle As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblBottomSpacing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBottomSpacing As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtBottomSpacing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtBottomSpacing As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RegularExpressionValidator1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RegularExpressionValidator1 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''CompareValidator4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CompareValidator4 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''RequiredFieldValidator4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RequiredFieldValidator4 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lblEducatorInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEducatorInfo As Global.System.Web.UI.UserControl

    '''<summary>
    '''txtEducatorInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEducatorInfo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblLicenseKey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLicenseKey As Global.System.Web.UI.UserControl

    'Dotcom Licensing
    '''<summary>
    '''txtLicenseKey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtLicenseKey As Global.System.Web.UI.WebControls.TextBox

    'Dotcom Licensing
    '''<summary>
    '''valLicenseKeyRequired control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents valLicenseKeyRequired As Global.System.Web.UI.WebControls.RequiredFieldValidator

    'Dotcom Licensing
    '''<summary>
    '''valLicenseKeyFull control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents valLicenseKeyFull As Global.System.Web.UI.WebControls.CustomValidator

    '''<summary>
    '''btnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''btnReturn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnReturn As Global.System.Web.UI.WebControls.LinkButton
End Class
