<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="EvalQuestionEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.EvalQuestionEditor" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h2><asp:Label ID="lblEvalQuestionUpdateMode" runat="server" /></h2>
    <p><asp:Label ID="lblEvaluationInfo" runat="server" /></p>
    <table>
        <tr>
            <td><asp:Label ID="lblQuestionNumberCaption" runat="server" Text="Question #" /></td>
            <td><asp:Label ID="lblQuestionNumber" runat="server" /></td>
        </tr>
        <tr>
            <td><asp:Label ID="lblQuestionTextCaption" runat="server" Text="Question" AssociatedControlID="txtQuestionText" /></td>
            <td>
                <asp:TextBox ID="txtQuestionText" runat="server" TextMode="MultiLine" Rows="4" Columns="60" />
                <asp:RequiredFieldValidator ID="reqfld" runat="server" ControlToValidate="txtQuestionText" ErrorMessage="The question text is required." Display="Dynamic" />
            </td>
        </tr>
        <tr>
            <td></td>
            <td><asp:CheckBox ID="chkStayAfterAdd" runat="server" Text="Stay on this screen to add another question" /></td>
        </tr>
    </table>
    <p>
        <asp:LinkButton ID="btnAddUpdateQuestion" runat="server" Text="Add" />
        &nbsp;|&nbsp;
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="False" />
    </p>
</asp:Panel>
