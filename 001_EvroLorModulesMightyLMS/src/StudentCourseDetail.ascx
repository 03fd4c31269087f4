<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentCourseDetail.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentCourseDetail" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlOuter" runat="server">
    <h2>Course Detail</h2>
    <asp:Panel ID="pnlInner" runat="server">
        <table>
            <tr><td>Course Number:</td><td><asp:Label ID="lblNumber" runat="server" /></td></tr>
            <tr><td>Course Name:</td><td><asp:Label ID="lblName" runat="server" /></td></tr>
            <tr><td>Maximum Attendees:</td><td><asp:Label ID="lblMaxAttendees" runat="server" /></td></tr>
            <tr><td>Description:</td><td><asp:Label ID="lblDescription" runat="server" /></td></tr>
            <tr><td>Course Type:</td><td><asp:Label ID="lblType" runat="server" /></td></tr>
            <tr><td>CEUs:</td><td><asp:Label ID="lblCEUs" runat="server" /></td></tr>
            <tr><td>Start Date:</td><td><asp:Label ID="lblStartDate" runat="server" /></td></tr>
            <tr><td>End Date:</td><td><asp:Label ID="lblEndDate" runat="server" /></td></tr>
        </table>
    </asp:Panel>
    <asp:Panel ID="pnlCommands" runat="server">
        <asp:LinkButton ID="btnRegister" runat="server" Text="Register" CausesValidation="false" />
        <asp:LinkButton ID="btnViewCourse" runat="server" Text="View Course" CausesValidation="false" Visible="false" />
        <asp:LinkButton ID="btnResume" runat="server" Text="Resume" CausesValidation="false" Visible="false" />
        <asp:LinkButton ID="btnEmailCourseAdmin" runat="server" Text="Email Course Administrator" CausesValidation="false" />
        <asp:LinkButton ID="btnGetSupport" runat="server" Text="Get Support" CausesValidation="false" Visible="false" />
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
    </asp:Panel>
    <asp:PlaceHolder ID="phScript" runat="server" />
</asp:Panel>
