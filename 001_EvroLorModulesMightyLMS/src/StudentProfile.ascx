<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentProfile.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentProfile" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlSignup" runat="server">
    <h2>My Student Profile</h2>
    <table>
        <tr><td>Name:</td><td><asp:Label ID="lblName" runat="server" /></td></tr>
        <tr><td>Email:</td><td><asp:Label ID="lblEmail" runat="server" /></td></tr>
        <tr><td>Profession:</td><td><asp:DropDownList ID="ddlProfession" runat="server" AutoPostBack="true" /></td></tr>
        <tr><td>Facility:</td><td><asp:DropDownList ID="ddlFacility" runat="server" AutoPostBack="true" /></td></tr>
        <tr>
            <td><asp:Label ID="lblOtherFacility" runat="server" Text="Other Facility Name:" Visible="false" /></td>
            <td><asp:TextBox ID="txtOtherFacility" runat="server" MaxLength="100" Visible="false" /></td>
        </tr>
        <tr>
            <td>Country:</td>
            <td>
                <asp:DropDownList ID="ddlCountry" runat="server" AutoPostBack="true" />
                <asp:TextBox ID="txtCountry" runat="server" Visible="false" />
                <asp:RequiredFieldValidator ID="reqCountry" runat="server" ControlToValidate="ddlCountry" InitialValue="-1" ErrorMessage="Country is required." Display="Dynamic" />
            </td>
        </tr>
        <tr>
            <td>Address 1:</td>
            <td>
                <asp:TextBox ID="txtAddress1" runat="server" MaxLength="100" />
                <asp:RequiredFieldValidator ID="reqAddress1" runat="server" ControlToValidate="txtAddress1" ErrorMessage="Address is required." Display="Dynamic" />
            </td>
        </tr>
        <tr><td>Address 2:</td><td><asp:TextBox ID="txtAddress2" runat="server" MaxLength="100" /></td></tr>
        <tr>
            <td>City:</td>
            <td>
                <asp:TextBox ID="txtCity" runat="server" MaxLength="100" />
                <asp:RequiredFieldValidator ID="reqCity" runat="server" ControlToValidate="txtCity" ErrorMessage="City is required." Display="Dynamic" />
            </td>
        </tr>
        <tr>
            <td>State / Region:</td>
            <td>
                <asp:DropDownList ID="ddlState" runat="server" />
                <asp:TextBox ID="txtState" runat="server" MaxLength="100" Visible="false" />
                <asp:RequiredFieldValidator ID="reqState" runat="server" ControlToValidate="txtState" ErrorMessage="State / Region is required." Display="Dynamic" Enabled="false" />
            </td>
        </tr>
        <tr>
            <td>Postal Code:</td>
            <td>
                <asp:TextBox ID="txtZip" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="reqZip" runat="server" ControlToValidate="txtZip" ErrorMessage="Postal Code is required." Display="Dynamic" />
            </td>
        </tr>
        <tr>
            <td>Phone:</td>
            <td>
                <asp:TextBox ID="txtPhone" runat="server" MaxLength="50" />
                <asp:RequiredFieldValidator ID="reqPhone" runat="server" ControlToValidate="txtPhone" ErrorMessage="Phone is required." Display="Dynamic" />
            </td>
        </tr>
    </table>
    <asp:Panel ID="pnlMisc1" runat="server">
        <asp:Label ID="lblMisc1" runat="server" />
        <asp:TextBox ID="txtMisc1" runat="server" MaxLength="255" />
        <asp:RequiredFieldValidator ID="reqMisc1" runat="server" ControlToValidate="txtMisc1" ErrorMessage="This field is required for your profession." Display="Dynamic" />
    </asp:Panel>
    <asp:Panel ID="pnlMisc2" runat="server">
        <asp:Label ID="lblMisc2" runat="server" />
        <asp:TextBox ID="txtMisc2" runat="server" MaxLength="255" />
        <asp:RequiredFieldValidator ID="reqMisc2" runat="server" ControlToValidate="txtMisc2" ErrorMessage="This field is required for your profession." Display="Dynamic" />
    </asp:Panel>
    <asp:Panel ID="pnlMisc3" runat="server">
        <asp:Label ID="lblMisc3" runat="server" />
        <asp:TextBox ID="txtMisc3" runat="server" MaxLength="255" />
        <asp:RequiredFieldValidator ID="reqMisc3" runat="server" ControlToValidate="txtMisc3" ErrorMessage="This field is required for your profession." Display="Dynamic" />
    </asp:Panel>
    <asp:Panel ID="pnlMisc4" runat="server">
        <asp:Label ID="lblMisc4" runat="server" />
        <asp:TextBox ID="txtMisc4" runat="server" MaxLength="255" />
        <asp:RequiredFieldValidator ID="reqMisc4" runat="server" ControlToValidate="txtMisc4" ErrorMessage="This field is required for your profession." Display="Dynamic" />
    </asp:Panel>
    <p>
        <asp:LinkButton ID="lbSubmit" runat="server" Text="Create Profile" CommandName="Insert" />
        &nbsp;
        <asp:LinkButton ID="lbCancel" runat="server" Text="Cancel" CausesValidation="false" />
    </p>
    <asp:Label ID="lblMessage" runat="server" Visible="false" />
</asp:Panel>
