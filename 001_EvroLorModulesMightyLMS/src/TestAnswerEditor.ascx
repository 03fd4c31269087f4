<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="TestAnswerEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.TestAnswerEditor" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h2><asp:Label ID="lblAnswerUpdateMode" runat="server" /></h2>
    <p><asp:Label ID="lblCourseInfo" runat="server" /><br /><asp:Label ID="lblQuestionInfo" runat="server" /></p>
    <table>
        <tr>
            <td><asp:Label ID="lblAnswerText" runat="server" Text="Answer#:" /></td>
            <td><asp:Label ID="lblAnswerNumber" runat="server" /></td>
        </tr>
        <tr>
            <td><asp:Label ID="lblAnswerNumberCaption" runat="server" Text="Answer Text:" AssociatedControlID="txtAnswer" /></td>
            <td>
                <asp:TextBox ID="txtAnswer" runat="server" TextMode="MultiLine" Rows="3" Columns="70" />
                <asp:RequiredFieldValidator ID="reqfldAnswer" runat="server" ControlToValidate="txtAnswer" ValidationGroup="TestAnswer" Display="Dynamic" ErrorMessage="Please enter the Answer Text." />
            </td>
        </tr>
        <tr>
            <td></td>
            <td><asp:CheckBox ID="chkIsCorrectAnswer" runat="server" Text="This is the correct Answer" /></td>
        </tr>
    </table>
    <asp:CheckBox ID="chkStayAfterAdd" runat="server" Text="Stay on this page to add another Answer" />
    <p>
        <asp:LinkButton ID="btnAddUpdateAnswer" runat="server" Text="Add" ValidationGroup="TestAnswer" />
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
    </p>
</asp:Panel>
