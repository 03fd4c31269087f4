<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ProfessionEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.ProfessionEditor" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<h2><asp:Label ID="lblUpdateMode" runat="server" /></h2>
<table>
    <tr>
        <td><asp:Label ID="lblProfNameCaption" runat="server" Text="Profession Name" AssociatedControlID="txtProfessionName" /></td>
        <td>
            <asp:TextBox ID="txtProfessionName" runat="server" MaxLength="255" Columns="50" />
            <asp:RequiredFieldValidator ID="reqfldProfessionName" runat="server" ControlToValidate="txtProfessionName" ErrorMessage="The profession name is required." Display="Dynamic" />
        </td>
    </tr>
    <tr>
        <td><asp:Label ID="lblProfDescCaption" runat="server" Text="Description" AssociatedControlID="txtProfessionDesc" /></td>
        <td><asp:TextBox ID="txtProfessionDesc" runat="server" TextMode="MultiLine" Rows="3" Columns="50" /></td>
    </tr>
    <tr>
        <td><asp:Label ID="lblProfessionEligibility" runat="server" Text="Eligibility" /></td>
        <td><asp:CheckBox ID="chkElibibleForCEUs" runat="server" /> <asp:Label ID="lblEligibleForCEUs" runat="server" Text="Eligible for CEUs" AssociatedControlID="chkElibibleForCEUs" /></td>
    </tr>
    <tr>
        <td><asp:Label ID="lblReqFieldsForProfession" runat="server" Text="Student profile fields required for this profession" /></td>
        <td>
            <asp:Panel ID="pnlMisc1" runat="server"><asp:CheckBox ID="chkMisc1" runat="server" /> <asp:Label ID="lblMisc1" runat="server" AssociatedControlID="chkMisc1" /></asp:Panel>
            <asp:Panel ID="pnlMisc2" runat="server"><asp:CheckBox ID="chkMisc2" runat="server" /> <asp:Label ID="lblMisc2" runat="server" AssociatedControlID="chkMisc2" /></asp:Panel>
            <asp:Panel ID="pnlMisc3" runat="server"><asp:CheckBox ID="chkMisc3" runat="server" /> <asp:Label ID="lblMisc3" runat="server" AssociatedControlID="chkMisc3" /></asp:Panel>
            <asp:Panel ID="pnlMisc4" runat="server"><asp:CheckBox ID="chkMisc4" runat="server" /> <asp:Label ID="lblMisc4" runat="server" AssociatedControlID="chkMisc4" /></asp:Panel>
        </td>
    </tr>
    <tr>
        <td></td>
        <td><asp:CheckBox ID="chkStayAfterAdd" runat="server" Text="Stay on this screen to add another profession" /></td>
    </tr>
</table>
<p>
    <asp:LinkButton ID="btnAddUpdate" runat="server" Text="Add" />
    &nbsp;|&nbsp;
    <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="False" />
</p>
