<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="FacilityEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.FacilityEditor" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<h2><asp:Label ID="lblUpdateMode" runat="server" /></h2>
<table>
    <tr>
        <td><asp:Label ID="lblProfNameCaption" runat="server" Text="Facility Name" AssociatedControlID="txtFacilityName" /></td>
        <td>
            <asp:TextBox ID="txtFacilityName" runat="server" MaxLength="255" Columns="50" />
            <asp:RequiredFieldValidator ID="reqfldFacilityName" runat="server" ControlToValidate="txtFacilityName" ErrorMessage="The facility name is required." Display="Dynamic" />
        </td>
    </tr>
    <tr>
        <td><asp:Label ID="lblFacilityTypeCaption" runat="server" Text="Facility Type" AssociatedControlID="ddlFacilityType" /></td>
        <td><asp:DropDownList ID="ddlFacilityType" runat="server" /></td>
    </tr>
    <tr>
        <td></td>
        <td><asp:CheckBox ID="chkStayAfterAdd" runat="server" Text="Stay on this screen to add another facility" /></td>
    </tr>
</table>
<p>
    <asp:LinkButton ID="btnAddUpdate" runat="server" Text="Add" />
    &nbsp;|&nbsp;
    <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="False" />
</p>
