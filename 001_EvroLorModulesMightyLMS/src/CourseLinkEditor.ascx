<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="CourseLinkEditor.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.CourseLinkEditor" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<h2><asp:Label ID="lblUpdateMode" runat="server" /></h2>
<table>
    <tr>
        <td><asp:Label ID="lblCourseLinkTitleCaption" runat="server" Text="Link Title:" AssociatedControlID="txtLinkTitle" /></td>
        <td>
            <asp:TextBox ID="txtLinkTitle" runat="server" Columns="60" />
            <asp:RequiredFieldValidator ID="reqfldLinkTitle" runat="server" ControlToValidate="txtLinkTitle" ValidationGroup="CourseLink" Display="Dynamic" ErrorMessage="Please enter the Link Title." />
        </td>
    </tr>
    <tr>
        <td><asp:Label ID="lblLinkURL" runat="server" Text="Link URL:" AssociatedControlID="txtLinkURL" /></td>
        <td>
            <asp:TextBox ID="txtLinkURL" runat="server" Columns="60" />
            <asp:RequiredFieldValidator ID="reqfldLinkURL" runat="server" ControlToValidate="txtLinkURL" ValidationGroup="CourseLink" Display="Dynamic" ErrorMessage="Please enter the Link URL." />
        </td>
    </tr>
    <tr>
        <td><asp:Label ID="lblLinkDesc" runat="server" Text="Description:" AssociatedControlID="txtLinkDesc" /></td>
        <td><asp:TextBox ID="txtLinkDesc" runat="server" TextMode="MultiLine" Rows="3" Columns="60" /></td>
    </tr>
</table>
<asp:CheckBox ID="chkStayAfterAdd" runat="server" Text="Stay on this page to add another Link" />
<p>
    <asp:LinkButton ID="btnAddUpdate" runat="server" Text="Add" ValidationGroup="CourseLink" />
    <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
</p>
