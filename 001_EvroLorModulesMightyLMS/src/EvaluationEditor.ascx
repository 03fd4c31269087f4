<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="EvaluationEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.EvaluationEditor" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<%@ Register TagPrefix="mlms" TagName="EvalQuestionList" Src="EvalQuestionList.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlOuter" runat="server">
    <h2>Evaluation</h2>
    <asp:Panel ID="pnlInner" runat="server">
        <table>
            <tr>
                <td>Name</td>
                <td><asp:TextBox ID="txtName" runat="server" MaxLength="255" Columns="50" /></td>
            </tr>
            <tr>
                <td>Description</td>
                <td><asp:TextBox ID="txtDesc" runat="server" TextMode="MultiLine" Rows="4" Columns="50" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:CheckBox ID="chkIsDefault" runat="server" Text="Default evaluation for new courses" AutoPostBack="True" /></td>
            </tr>
        </table>
        <p>
            <asp:LinkButton ID="btnUpdate" runat="server" Text="Update" />
            &nbsp;|&nbsp;
            <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="False" />
        </p>
    </asp:Panel>
    <mlms:EvalQuestionList ID="EvalQuestionList1" runat="server" />
</asp:Panel>
