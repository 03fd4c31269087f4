<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentEmailCourseAdmin.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentEmailCourseAdmin" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<h2>Email the Course Administrator</h2>
<table>
    <tr><td>Course Number:</td><td><asp:Label ID="lblNumber" runat="server" /></td></tr>
    <tr><td>Course Name:</td><td><asp:Label ID="lblName" runat="server" /></td></tr>
    <tr>
        <td>Message:</td>
        <td>
            <asp:TextBox ID="txtMessage" runat="server" TextMode="MultiLine" Rows="8" Columns="60" />
            <asp:RequiredFieldValidator ID="reqfldFacilityName" runat="server" ControlToValidate="txtMessage" ErrorMessage="Please enter a message." Display="Dynamic" />
        </td>
    </tr>
</table>
<p>
    <asp:LinkButton ID="btnEmailCourseAdmin" runat="server" Text="Send Email" />
    &nbsp;
    <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
</p>
