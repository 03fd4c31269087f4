<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="LocationEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.LocationEditor" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h2>Location <asp:Label ID="lblLocationUpdateMode" runat="server" /></h2>
    <table>
        <tr><td>Location Name:</td><td><asp:TextBox ID="txtLocationName" runat="server" MaxLength="100" />
            <asp:RequiredFieldValidator ID="reqfldLocationName" runat="server" ControlToValidate="txtLocationName" ErrorMessage="Location Name is required" Display="Dynamic" /></td></tr>
        <tr><td>Description:</td><td><asp:TextBox ID="txtDesc" runat="server" TextMode="MultiLine" Rows="3" /></td></tr>
        <tr><td>Contact Person:</td><td><asp:TextBox ID="txtContactPerson" runat="server" /></td></tr>
        <tr><td>Address 1:</td><td><asp:TextBox ID="txtAddress1" runat="server" /></td></tr>
        <tr><td>Address 2:</td><td><asp:TextBox ID="txtAddress2" runat="server" /></td></tr>
        <tr><td>City:</td><td><asp:TextBox ID="txtCity" runat="server" /></td></tr>
        <tr><td>State / Region:</td><td><asp:TextBox ID="txtState" runat="server" /></td></tr>
        <tr><td>Postal Code:</td><td><asp:TextBox ID="txtPostalCode" runat="server" /></td></tr>
        <tr><td>Country:</td><td><asp:TextBox ID="txtCountry" runat="server" /></td></tr>
        <tr><td>Phone 1:</td><td><asp:TextBox ID="txtPhone1" runat="server" /></td></tr>
        <tr><td>Phone 2:</td><td><asp:TextBox ID="txtPhone2" runat="server" /></td></tr>
        <tr><td>Web Site:</td><td><asp:TextBox ID="txtUrl" runat="server" /></td></tr>
    </table>
    <p>
        <asp:LinkButton ID="btnAddUpdateLocation" runat="server" Text="Add Location" />
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
        <asp:CheckBox ID="chkStayAfterAdd" runat="server" Text="Stay on this screen after adding" />
    </p>
</asp:Panel>
