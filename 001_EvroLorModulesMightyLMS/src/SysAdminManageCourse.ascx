<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="SysAdminManageCourse.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.SysAdminManageCourse" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<%@ Register TagPrefix="mlms" TagName="DatetimeChooser" Src="DatetimeChooser.ascx" %>
<%@ Register TagPrefix="mlms" TagName="CourseStudentCounts" Src="CourseStudentCounts.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlOuter" runat="server">
    <asp:Panel ID="pnlCloneCourse" runat="server" Visible="false">
        <asp:Panel ID="pnlCloneCourseInner" runat="server">
            <h3><asp:Label ID="Label1" runat="server" Text="Clone this Course" /></h3>
            <asp:Panel ID="pnlCloneCourseMsg" runat="server">
                <asp:Label ID="lblCloneCourseMsg" runat="server" />
            </asp:Panel>
            <table>
                <tr><td><asp:Label ID="Label3" runat="server" Text="Clone from Course:" /></td>
                    <td><asp:Label ID="lblCloneCourseFrom" runat="server" /></td></tr>
                <tr><td colspan="2"><asp:Label ID="Label5" runat="server" Text="The new Course gets a copy of the questions, answers, files and links of this Course." /></td></tr>
                <tr><td><asp:Label ID="Label2" runat="server" Text="New Course Number:" AssociatedControlID="txtNewCourseNumber" /></td>
                    <td><asp:TextBox ID="txtNewCourseNumber" runat="server" MaxLength="50" />
                        <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNewCourseNumber" ValidationGroup="CloneCourse" ErrorMessage="New Course Number is required" Display="Dynamic" /></td></tr>
                <tr><td><asp:Label ID="Label4" runat="server" Text="New Course Name:" AssociatedControlID="txtNewCourseName" /></td>
                    <td><asp:TextBox ID="txtNewCourseName" runat="server" MaxLength="100" />
                        <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtNewCourseName" ValidationGroup="CloneCourse" ErrorMessage="New Course Name is required" Display="Dynamic" /></td></tr>
            </table>
            <p>
                <asp:LinkButton ID="btnExecCloneCourse" runat="server" Text="Clone Course" ValidationGroup="CloneCourse" />
                <asp:LinkButton ID="Cancel" runat="server" Text="Cancel" CausesValidation="false" />
            </p>
        </asp:Panel>
    </asp:Panel>
    <asp:Panel ID="pnlCourseDetails" runat="server">
        <h2><asp:Label ID="lblCourseMode" runat="server" /></h2>
        <table>
            <tr><td><asp:Label ID="lblNumber" runat="server" Text="Course Number:" AssociatedControlID="txtNumber" /></td>
                <td><asp:TextBox ID="txtNumber" runat="server" MaxLength="50" />
                    <asp:RequiredFieldValidator ID="reqfldNumber" runat="server" ControlToValidate="txtNumber" ErrorMessage="Course Number is required" Display="Dynamic" /></td></tr>
            <tr><td><asp:Label ID="lblLocationCaption" runat="server" Text="Location:" AssociatedControlID="ddlLocations" /></td>
                <td><asp:DropDownList ID="ddlLocations" runat="server" />
                    <asp:LinkButton ID="lnkbtnAddLocation" runat="server" Text="Add a Location" CausesValidation="false" /></td></tr>
            <tr><td><asp:Label ID="lblName" runat="server" Text="Course Name:" AssociatedControlID="txtName" /></td>
                <td><asp:TextBox ID="txtName" runat="server" MaxLength="100" />
                    <asp:RequiredFieldValidator ID="reqfldName" runat="server" ControlToValidate="txtName" ErrorMessage="Course Name is required" Display="Dynamic" /></td></tr>
            <tr><td>Active:</td>
                <td><asp:CheckBox ID="chkIsActive" runat="server" Text="Course is Active" />
                    <mlms:EvroLorLabel ID="lblIsActiveMessage" runat="server" Visible="false" /></td></tr>
            <tr><td>Retired:</td>
                <td><asp:CheckBox ID="chkIsRetired" runat="server" Text="Course is Retired" /></td></tr>
            <tr><td>Test:</td>
                <td><asp:CheckBox ID="chkIsTestRequired" runat="server" Text="Test is required" /></td></tr>
            <tr><td>Evaluation:</td>
                <td><asp:CheckBox ID="chkIsEvaluationRequired" runat="server" Text="Evaluation is required" AutoPostBack="true" />
                    <asp:Panel ID="pnlCourseEvaluation" runat="server">
                        <asp:Label ID="lblCourseEvaluation" runat="server" Text="Course Evaluation:" AssociatedControlID="ddlCourseEvaluation" />
                        <asp:DropDownList ID="ddlCourseEvaluation" runat="server" />
                    </asp:Panel></td></tr>
            <tr><td><asp:Label ID="lblDescription" runat="server" Text="Description:" AssociatedControlID="txtDescription" /></td>
                <td><asp:TextBox ID="txtDescription" runat="server" TextMode="MultiLine" Rows="4" Columns="60" />
                    <asp:RequiredFieldValidator ID="reqfldDesc" runat="server" ControlToValidate="txtDescription" ErrorMessage="Description is required" Display="Dynamic" /></td></tr>
            <tr><td><asp:Label ID="lblCourseAdmin" runat="server" Text="Course Administrator:" AssociatedControlID="ddlCourseAdmin" /></td>
                <td><asp:DropDownList ID="ddlCourseAdmin" runat="server" /></td></tr>
            <tr><td><asp:Label ID="lblType" runat="server" Text="Course Type:" /></td>
                <td><asp:RadioButtonList ID="optlstType" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow" AutoPostBack="true" /></td></tr>
            <tr><td><asp:Label ID="lblMaxAttendees" runat="server" Text="Max. Attendees:" AssociatedControlID="txtMaxAttendees" /></td>
                <td><asp:TextBox ID="txtMaxAttendees" runat="server" Columns="12" /></td></tr>
            <tr><td><asp:Label ID="lblCEUs" runat="server" Text="CEUs:" AssociatedControlID="txtCEUs" /></td>
                <td><asp:TextBox ID="txtCEUs" runat="server" Columns="6" />
                    <asp:RequiredFieldValidator ID="reqvalCEUs" runat="server" ControlToValidate="txtCEUs" ErrorMessage="CEUs are required" Display="Dynamic" />
                    <asp:RegularExpressionValidator ID="regvalCEUs" runat="server" ControlToValidate="txtCEUs" ValidationExpression="^\d+(\.\d+)?$" ErrorMessage="CEUs must be a number" Display="Dynamic" /></td></tr>
            <tr><td><asp:Label ID="lblStartDate" runat="server" Text="Course Start:" /></td>
                <td><mlms:DatetimeChooser ID="chooseCourseStart" runat="server" /></td></tr>
            <tr><td><asp:Label ID="lblEndDate" runat="server" Text="Course End:" /></td>
                <td><mlms:DatetimeChooser ID="chooseCourseEnd" runat="server" /></td></tr>
            <tr><td><asp:Label ID="lblRetirementDate" runat="server" Text="Retirement Date:" /></td>
                <td><mlms:DatetimeChooser ID="chooseCourseRetirement" runat="server" /></td></tr>
            <tr><td><asp:Label ID="lblMaxNumQuestions" runat="server" Text="Max. Number of Questions:" AssociatedControlID="txtMaxNumQuestions" /></td>
                <td><asp:TextBox ID="txtMaxNumQuestions" runat="server" Columns="6" />
                    <asp:RequiredFieldValidator ID="reqfldMaxQuestions" runat="server" ControlToValidate="txtMaxNumQuestions" ErrorMessage="Max. Number of Questions is required" Display="Dynamic" />
                    <asp:RegularExpressionValidator ID="regvalMaxQuestions" runat="server" ControlToValidate="txtMaxNumQuestions" ValidationExpression="^\d+$" ErrorMessage="Max. Number of Questions must be a whole number" Display="Dynamic" /></td></tr>
            <tr><td><asp:Label ID="lblMinNumQuestions" runat="server" Text="Min. Number of Questions:" AssociatedControlID="txtMinNumQuestions" /></td>
                <td><asp:TextBox ID="txtMinNumQuestions" runat="server" Columns="6" />
                    <asp:RequiredFieldValidator ID="reqvalMinNumQuestions" runat="server" ControlToValidate="txtMinNumQuestions" ErrorMessage="Min. Number of Questions is required" Display="Dynamic" />
                    <asp:RegularExpressionValidator ID="regvalMinNumQuestions" runat="server" ControlToValidate="txtMinNumQuestions" ValidationExpression="^\d+$" ErrorMessage="Min. Number of Questions must be a whole number" Display="Dynamic" /></td></tr>
            <tr><td><asp:Label ID="lblNumQuestionsToAsk" runat="server" Text="Number of Questions to Ask:" AssociatedControlID="txtNumQuestionsToAsk" /></td>
                <td><asp:TextBox ID="txtNumQuestionsToAsk" runat="server" Columns="6" />
                    <asp:RequiredFieldValidator ID="reqfldNumQuestionsToAsk" runat="server" ControlToValidate="txtNumQuestionsToAsk" ErrorMessage="Number of Questions to Ask is required" Display="Dynamic" />
                    <asp:RegularExpressionValidator ID="regvalNumQuestionsToAsk" runat="server" ControlToValidate="txtNumQuestionsToAsk" ValidationExpression="^\d+$" ErrorMessage="Number of Questions to Ask must be a whole number" Display="Dynamic" /></td></tr>
            <tr><td><asp:Label ID="lblPassCriteriaType" runat="server" Text="Pass Criteria:" AssociatedControlID="ddlPassCriteriaType" /></td>
                <td><asp:DropDownList ID="ddlPassCriteriaType" runat="server" /></td></tr>
            <tr><td><asp:Label ID="lblPassCriteriaValue" runat="server" Text="Pass Criteria Value:" AssociatedControlID="txtPassCriteriaValue" /></td>
                <td><asp:TextBox ID="txtPassCriteriaValue" runat="server" Columns="6" />
                    <asp:RequiredFieldValidator ID="reqfldPassCriteriaValue" runat="server" ControlToValidate="txtPassCriteriaValue" ErrorMessage="Pass Criteria Value is required" Display="Dynamic" />
                    <asp:RegularExpressionValidator ID="regvalPassCriteriaValue" runat="server" ControlToValidate="txtPassCriteriaValue" ValidationExpression="^\d+$" ErrorMessage="Pass Criteria Value must be a whole number" Display="Dynamic" /></td></tr>
        </table>
        <mlms:CourseStudentCounts ID="CourseStudentCounts1" runat="server" />
    </asp:Panel>
    <asp:Panel ID="pnlCourseCommands" runat="server">
        <p>
            <asp:LinkButton ID="btnSave" runat="server" Text="Save" />
            <asp:LinkButton ID="btnViewQuestionsFiles" runat="server" Text="Questions and Files" ToolTip="Save this Course and edit its Questions and Files" />
            <asp:LinkButton ID="btnRetire" runat="server" Text="Retire" CausesValidation="false" />
            <asp:LinkButton ID="btnClone" runat="server" Text="Clone" CausesValidation="false" />
            <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
        </p>
    </asp:Panel>
</asp:Panel>
