<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="Configuration.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.Configuration" %>
<%@ Register TagPrefix="dnn" TagName="label" Src="~/controls/LabelControl.ascx" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<asp:UpdatePanel ID="pnlConfiguration" runat="server">
<ContentTemplate>
<h2>MightyLMS Configuration <asp:Label ID="lblVersion" runat="server" /></h2>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<table>
<tr><td><dnn:label ID="lblNotifyCourseAdminsOfStudentTestResults" runat="server" ControlName="chkNotifyCourseAdminsOfStudentTestResults" /></td>
<td><asp:CheckBox ID="chkNotifyCourseAdminsOfStudentTestResults" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblRequireViewCourseForTest" runat="server" ControlName="chkRequireViewCourseForTest" /></td>
<td><asp:CheckBox ID="chkRequireViewCourseForTest" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblRetirementDateInterval" runat="server" ControlName="txtRetirementDateInterval" /></td>
<td><asp:TextBox ID="txtRetirementDateInterval" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldRetirementDateInterval" runat="server" ControlToValidate="txtRetirementDateInterval" ValidationExpression="^\d+$" ErrorMessage="Enter a whole number of months" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblDefMaxCourseAttendees" runat="server" ControlName="txtDefMaxCourseAttendees" /></td>
<td><asp:TextBox ID="txtDefMaxCourseAttendees" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldDefMaxCourseAttendees" runat="server" ControlToValidate="txtDefMaxCourseAttendees" ValidationExpression="^\d+$" ErrorMessage="Enter a whole number" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblDefMinNumQuestions" runat="server" ControlName="txtDefMinNumQuestions" /></td>
<td><asp:TextBox ID="txtDefMinNumQuestions" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldDefMinNumQuestions" runat="server" ControlToValidate="txtDefMinNumQuestions" ValidationExpression="^\d+$" ErrorMessage="Enter a whole number" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblDefMaxNumQuestions" runat="server" ControlName="txtDefMaxNumQuestions" /></td>
<td><asp:TextBox ID="txtDefMaxNumQuestions" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldDefMaxNumQuestions" runat="server" ControlToValidate="txtDefMaxNumQuestions" ValidationExpression="^\d+$" ErrorMessage="Enter a whole number" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblDefNumQuestionsToAsk" runat="server" ControlName="txtDefNumQuestionsToAsk" /></td>
<td><asp:TextBox ID="txtDefNumQuestionsToAsk" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldDefNumQuestionsToAsk" runat="server" ControlToValidate="txtDefNumQuestionsToAsk" ValidationExpression="^\d+$" ErrorMessage="Enter a whole number" Display="Dynamic" />
    <asp:CustomValidator ID="custvalDefNumQuestionsToAsk" runat="server" ControlToValidate="txtDefNumQuestionsToAsk" ErrorMessage="The number of questions to ask must be between the min. and max. number of questions" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblUploadExt" runat="server" ControlName="txtUploadExt" /></td>
<td><asp:TextBox ID="txtUploadExt" runat="server" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblSupport" runat="server" ControlName="chkUseExternalSupport" /></td>
<td><asp:CheckBox ID="chkUseExternalSupport" runat="server" AutoPostBack="true" /></td></tr>
<tr><td><dnn:label ID="lblExtSupportURL" runat="server" ControlName="txtExtSupportURL" /></td>
<td><asp:TextBox ID="txtExtSupportURL" runat="server" Columns="40" />
    <asp:Label ID="lblReqFldSupportURL" runat="server" Text="*" />
    <asp:RequiredFieldValidator ID="reqfldExtSupportURL" runat="server" ControlToValidate="txtExtSupportURL" ErrorMessage="Enter the external support URL" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblDisplayCorrectAnswersDuringTest" runat="server" ControlName="chkDisplayCorrectAnswersDuringTest" /></td>
<td><asp:CheckBox ID="chkDisplayCorrectAnswersDuringTest" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblAllowMultiRegSameCourse" runat="server" ControlName="chkAllowMultiRegSameCourse" /></td>
<td><asp:CheckBox ID="chkAllowMultiRegSameCourse" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblMaxNumberActiveCourses" runat="server" ControlName="txtMaxNumberActiveCourses" /></td>
<td><asp:TextBox ID="txtMaxNumberActiveCourses" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldMaxNumberActiveCourses" runat="server" ControlToValidate="txtMaxNumberActiveCourses" ValidationExpression="^\d+$" ErrorMessage="Enter a whole number" Display="Dynamic" />
    <asp:CompareValidator ID="cmpvalMaxNumberActiveCourses" runat="server" ControlToValidate="txtMaxNumberActiveCourses" Operator="GreaterThanEqual" ValueToCompare="1" Type="Integer" ErrorMessage="Enter at least 1" Display="Dynamic" />
    <asp:RequiredFieldValidator ID="reqvalMaxNumberActiveCourse" runat="server" ControlToValidate="txtMaxNumberActiveCourses" ErrorMessage="Required" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblMaxNumCEUsFacilityTypeIsPrimary" runat="server" ControlName="txtMaxNumCEUsFacilityTypeIsPrimary" /></td>
<td><asp:TextBox ID="txtMaxNumCEUsFacilityTypeIsPrimary" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldMaxNumCEUsFacilityTypeIsPrimary" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsPrimary" ValidationExpression="^\d+(\.\d+)?$" ErrorMessage="Enter a number" Display="Dynamic" />
    <asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsPrimary" Operator="GreaterThanEqual" ValueToCompare="0" Type="Double" ErrorMessage="Enter 0 or more" Display="Dynamic" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsPrimary" ErrorMessage="Required" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblMaxNumCEUsFacilityTypeIsAffiliate" runat="server" ControlName="txtMaxNumCEUsFacilityTypeIsAffiliate" /></td>
<td><asp:TextBox ID="txtMaxNumCEUsFacilityTypeIsAffiliate" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldMaxNumCEUsFacilityTypeIsAffiliate" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsAffiliate" ValidationExpression="^\d+(\.\d+)?$" ErrorMessage="Enter a number" Display="Dynamic" />
    <asp:CompareValidator ID="CompareValidator2" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsAffiliate" Operator="GreaterThanEqual" ValueToCompare="0" Type="Double" ErrorMessage="Enter 0 or more" Display="Dynamic" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsAffiliate" ErrorMessage="Required" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblMaxNumCEUsFacilityTypeIsOther" runat="server" ControlName="txtMaxNumCEUsFacilityTypeIsOther" /></td>
<td><asp:TextBox ID="txtMaxNumCEUsFacilityTypeIsOther" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="regfldMaxNumCEUsFacilityTypeIsOther" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsOther" ValidationExpression="^\d+(\.\d+)?$" ErrorMessage="Enter a number" Display="Dynamic" />
    <asp:CompareValidator ID="CompareValidator3" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsOther" Operator="GreaterThanEqual" ValueToCompare="0" Type="Double" ErrorMessage="Enter 0 or more" Display="Dynamic" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtMaxNumCEUsFacilityTypeIsOther" ErrorMessage="Required" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblMisc1" runat="server" ControlName="txtMisc1" /></td>
<td><asp:TextBox ID="txtMisc1" runat="server" Columns="30" />
    <asp:CheckBox ID="chkMisc1" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblMisc2" runat="server" ControlName="txtMisc2" /></td>
<td><asp:TextBox ID="txtMisc2" runat="server" Columns="30" />
    <asp:CheckBox ID="chkMisc2" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblMisc3" runat="server" ControlName="txtMisc3" /></td>
<td><asp:TextBox ID="txtMisc3" runat="server" Columns="30" />
    <asp:CheckBox ID="chkMisc3" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblMisc4" runat="server" ControlName="txtMisc4" /></td>
<td><asp:TextBox ID="txtMisc4" runat="server" Columns="30" />
    <asp:CheckBox ID="chkMisc4" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowRemainingCEUs" runat="server" ControlName="chkShowRemainingCEUs" /></td>
<td><asp:CheckBox ID="chkShowRemainingCEUs" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblAllowCertificates" runat="server" ControlName="chkAllowCertificates" /></td>
<td><asp:CheckBox ID="chkAllowCertificates" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblCertTitle" runat="server" ControlName="txtCertTitle" /></td>
<td><asp:TextBox ID="txtCertTitle" runat="server" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblCertBkgdImageCurrent" runat="server" ControlName="hypCertBkgdImageCurrentLink" /></td>
<td><asp:Label ID="lblCertBkgdImageNoCurrent" runat="server" Text="(none)" />
    <asp:HyperLink ID="hypCertBkgdImageCurrentLink" runat="server" Text="View the current background image" Target="_blank" /></td></tr>
<tr><td><dnn:label ID="lblCertBkgdImage" runat="server" ControlName="fileUploadCertBkgdImage" /></td>
<td><asp:FileUpload ID="fileUploadCertBkgdImage" runat="server" />
    <asp:Button ID="btnUpload" runat="server" Text="Upload" CausesValidation="false" />
    <asp:Label ID="fileUploadCertBkgdImageStatus" runat="server" Visible="false" /></td></tr>
<tr><td><dnn:label ID="lblShowProfessionFacilitySection" runat="server" ControlName="chkShowProfessionFacilitySection" /></td>
<td><asp:CheckBox ID="chkShowProfessionFacilitySection" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowProfession" runat="server" ControlName="chkShowProfession" /></td>
<td><asp:CheckBox ID="chkShowProfession" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowFacility" runat="server" ControlName="chkShowFacility" /></td>
<td><asp:CheckBox ID="chkShowFacility" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowAddressSection" runat="server" ControlName="chkShowAddressSection" /></td>
<td><asp:CheckBox ID="chkShowAddressSection" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowAddress1" runat="server" ControlName="chkShowAddress1" /></td>
<td><asp:CheckBox ID="chkShowAddress1" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowAddress2" runat="server" ControlName="chkShowAddress2" /></td>
<td><asp:CheckBox ID="chkShowAddress2" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowCity" runat="server" ControlName="chkShowCity" /></td>
<td><asp:CheckBox ID="chkShowCity" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowStateRegion" runat="server" ControlName="chkShowStateRegion" /></td>
<td><asp:CheckBox ID="chkShowStateRegion" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowCountry" runat="server" ControlName="chkShowCountry" /></td>
<td><asp:CheckBox ID="chkShowCountry" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowPostalCode" runat="server" ControlName="chkShowPostalCode" /></td>
<td><asp:CheckBox ID="chkShowPostalCode" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowPhone" runat="server" ControlName="chkShowPhone" /></td>
<td><asp:CheckBox ID="chkShowPhone" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowMiscSection" runat="server" ControlName="chkShowMiscSection" /></td>
<td><asp:CheckBox ID="chkShowMiscSection" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowMisc1" runat="server" ControlName="chkShowMisc1" /></td>
<td><asp:CheckBox ID="chkShowMisc1" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowMisc2" runat="server" ControlName="chkShowMisc2" /></td>
<td><asp:CheckBox ID="chkShowMisc2" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowMisc3" runat="server" ControlName="chkShowMisc3" /></td>
<td><asp:CheckBox ID="chkShowMisc3" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblShowMisc4" runat="server" ControlName="chkShowMisc4" /></td>
<td><asp:CheckBox ID="chkShowMisc4" runat="server" /></td></tr>
<tr><td><dnn:label ID="lblCourseCompletionIntro" runat="server" ControlName="txtCourseCompletionIntro" /></td>
<td><asp:TextBox ID="txtCourseCompletionIntro" runat="server" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblEducatorCredentials" runat="server" ControlName="txtEducatorCredentials" /></td>
<td><asp:TextBox ID="txtEducatorCredentials" runat="server" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblCEUDescriptor" runat="server" ControlName="txtCEUDescriptor" /></td>
<td><asp:TextBox ID="txtCEUDescriptor" runat="server" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblSignatorProfessionalName" runat="server" ControlName="txtSignatorProfessionalName" /></td>
<td><asp:TextBox ID="txtSignatorProfessionalName" runat="server" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblSignatorTitle" runat="server" ControlName="txtSignatorTitle" /></td>
<td><asp:TextBox ID="txtSignatorTitle" runat="server" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblBottomSpacing" runat="server" ControlName="txtBottomSpacing" /></td>
<td><asp:TextBox ID="txtBottomSpacing" runat="server" Columns="6" />
    <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtBottomSpacing" ValidationExpression="^\d+(\.\d+)?$" ErrorMessage="Enter a number" Display="Dynamic" />
    <asp:CompareValidator ID="CompareValidator4" runat="server" ControlToValidate="txtBottomSpacing" Operator="GreaterThanEqual" ValueToCompare="0" Type="Double" ErrorMessage="Enter 0 or more" Display="Dynamic" />
    <asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="txtBottomSpacing" ErrorMessage="Required" Display="Dynamic" /></td></tr>
<tr><td><dnn:label ID="lblEducatorInfo" runat="server" ControlName="txtEducatorInfo" /></td>
<td><asp:TextBox ID="txtEducatorInfo" runat="server" TextMode="MultiLine" Rows="3" Columns="40" /></td></tr>
<tr><td><dnn:label ID="lblLicenseKey" runat="server" ControlName="txtLicenseKey" /></td>
<td><asp:TextBox ID="txtLicenseKey" runat="server" Columns="40" AutoPostBack="true" />
    <asp:RequiredFieldValidator ID="valLicenseKeyRequired" runat="server" ControlToValidate="txtLicenseKey" ErrorMessage="Enter the licence key" Display="Dynamic" />
    <asp:CustomValidator ID="valLicenseKeyFull" runat="server" ControlToValidate="txtLicenseKey" ErrorMessage="The licence key is not valid" Display="Dynamic" /></td></tr>
</table>
<p>
<asp:LinkButton ID="btnSave" runat="server" Text="Save" />
<asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
</p>
</ContentTemplate>
</asp:UpdatePanel>
