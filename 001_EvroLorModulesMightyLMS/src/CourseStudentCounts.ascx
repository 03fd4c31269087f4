<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="CourseStudentCounts.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.courseStudentCounts" %>
<asp:LinkButton ID="lnkbtnShowStudentCounts" runat="server" Text="+ Show Student Counts" CausesValidation="false" />
<asp:Panel ID="pnlStudentCounts" runat="server" Visible="false">
    <table>
        <tr><td>Max. Attendees:</td><td><asp:Label ID="lblMaxAttendees" runat="server" /></td></tr>
        <tr><td>Seats Available:</td><td><asp:Label ID="lblSeatsAvailable" runat="server" /></td></tr>
        <tr><td>Registered:</td><td><asp:Label ID="lblRegistered" runat="server" /></td></tr>
        <tr><td>Completed Course:</td><td><asp:Label ID="lblCompletedCourse" runat="server" /></td></tr>
        <tr><td>Completed Test:</td><td><asp:Label ID="lblCompletedTest" runat="server" /></td></tr>
        <tr><td>Passed Test:</td><td><asp:Label ID="lblPassedTest" runat="server" /></td></tr>
        <tr><td>Failed Test:</td><td><asp:Label ID="lblFailedTest" runat="server" /></td></tr>
        <tr><td>Completed Evaluation:</td><td><asp:Label ID="lblCompletedEvaluation" runat="server" /></td></tr>
    </table>
</asp:Panel>
