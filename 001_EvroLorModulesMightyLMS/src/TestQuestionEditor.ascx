<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="TestQuestionEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.TestQuestionEditor" %>
<%@ Register TagPrefix="dnn" Namespace="DotNetNuke.UI.WebControls" Assembly="DotNetNuke" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<%@ Register TagPrefix="mlms" TagName="TestAnswerList" Src="TestAnswerList.ascx" %>
<mlms:EvroLorLabel ID="EvroLorLabel1" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h2><asp:Label ID="lblQuestionUpdateMode" runat="server" /></h2>
    <p><asp:Label ID="lblCourseInfo" runat="server" /></p>
    <table>
        <tr>
            <td><asp:Label ID="lblQuestionNumberCaption" runat="server" Text="Question#:" /></td>
            <td><asp:Label ID="lblQuestionNumber" runat="server" /></td>
        </tr>
        <tr>
            <td><asp:Label ID="lblQuestionTextCaption" runat="server" Text="Question Text:" AssociatedControlID="txtQuestionText" /></td>
            <td>
                <asp:TextBox ID="txtQuestionText" runat="server" TextMode="MultiLine" Rows="3" Columns="70" />
                <asp:RequiredFieldValidator ID="reqfld" runat="server" ControlToValidate="txtQuestionText" ValidationGroup="TestQuestion" Display="Dynamic" ErrorMessage="Please enter the Question Text." />
            </td>
        </tr>
        <tr>
            <td><asp:Label ID="lblQuestionDescCaption" runat="server" Text="Question Description:" /></td>
            <td><asp:PlaceHolder ID="phQuestionDescContent" runat="server" /></td>
        </tr>
    </table>
    <asp:CheckBox ID="chkStayAfterAdd" runat="server" Text="Stay on this page to add another Question" />
    <p>
        <asp:LinkButton ID="btnAddUpdateQuestion" runat="server" Text="Add" ValidationGroup="TestQuestion" />
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
    </p>
</asp:Panel>
<asp:Panel ID="pnlAnswerList" runat="server">
    <mlms:TestAnswerList ID="TestAnswerList1" runat="server" />
</asp:Panel>
