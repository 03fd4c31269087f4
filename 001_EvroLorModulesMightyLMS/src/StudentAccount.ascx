<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentAccount.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentAccount" %>
<asp:Panel ID="pnlMyAccount" runat="server">
    <h3>My Account</h3>
    <table>
        <tr><td>Name:</td><td><asp:Label ID="lblName" runat="server" /></td></tr>
        <tr><td>Email:</td><td><asp:Label ID="lblEmail" runat="server" /></td></tr>
        <tr><td>Profession:</td><td><asp:Label ID="lblProfession" runat="server" /></td></tr>
        <tr><td>Facility:</td><td><asp:Label ID="lblFacility" runat="server" /></td></tr>
        <tr>
            <td><asp:Label ID="lblOtherFacility" runat="server" Text="Other Facility:" Visible="false" /></td>
            <td><asp:Label ID="lblOtherFacilityValue" runat="server" Visible="false" /></td>
        </tr>
        <tr><td>Address 1:</td><td><asp:Label ID="lblAddress1" runat="server" /></td></tr>
        <tr><td>Address 2:</td><td><asp:Label ID="lblAddress2" runat="server" /></td></tr>
        <tr><td>City:</td><td><asp:Label ID="lblCity" runat="server" /></td></tr>
        <tr><td>State / Region:</td><td><asp:Label ID="lblState" runat="server" /></td></tr>
        <tr><td>Country:</td><td><asp:Label ID="lblCountry" runat="server" /></td></tr>
        <tr><td>Postal Code:</td><td><asp:Label ID="lblZip" runat="server" /></td></tr>
        <tr><td>Phone:</td><td><asp:Label ID="lblPhone" runat="server" /></td></tr>
    </table>
    <asp:Panel ID="pnlMisc1" runat="server"><asp:Label ID="lblMisc1" runat="server" />: <asp:Label ID="lblMisc1Value" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlMisc2" runat="server"><asp:Label ID="lblMisc2" runat="server" />: <asp:Label ID="lblMisc2Value" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlMisc3" runat="server"><asp:Label ID="lblMisc3" runat="server" />: <asp:Label ID="lblMisc3Value" runat="server" /></asp:Panel>
    <asp:Panel ID="pnlMisc4" runat="server"><asp:Label ID="lblMisc4" runat="server" />: <asp:Label ID="lblMisc4Value" runat="server" /></asp:Panel>
    <p>
        <asp:LinkButton ID="lnkEditMyAccount" runat="server" Text="Edit My Account" CausesValidation="false" />
        &nbsp;
        <asp:LinkButton ID="lnkManageMyPassword" runat="server" Text="Change My Password" CausesValidation="false" />
    </p>
    <asp:Label ID="lblMessage" runat="server" />
</asp:Panel>
