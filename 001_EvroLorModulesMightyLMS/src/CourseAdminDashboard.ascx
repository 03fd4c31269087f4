<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="CourseAdminDashboard.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.CourseAdminDashboard" %>
<asp:Panel ID="pnlMessage" runat="server" Visible="false">
    <asp:Label ID="lblMessage" runat="server" />
</asp:Panel>
<asp:Panel ID="pnlCourseList" runat="server">
    <h2>Courses</h2>
    <asp:GridView ID="gvCourseList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseID" EmptyDataText="No Courses have been created yet.">
        <Columns>
            <asp:BoundField DataField="CourseIDNumber" HeaderText="Number" />
            <asp:BoundField DataField="CourseName" HeaderText="Name" />
            <asp:TemplateField HeaderText="Start">
                <ItemTemplate><asp:Label ID="lblCourseStartDate" runat="server" /></ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="End">
                <ItemTemplate><asp:Label ID="lblCourseEndDate" runat="server" /></ItemTemplate>
            </asp:TemplateField>
            <asp:CheckBoxField DataField="IsActive" HeaderText="Active" ReadOnly="true" />
            <asp:CheckBoxField DataField="IsRetired" HeaderText="Retired" ReadOnly="true" />
            <asp:TemplateField>
                <ItemTemplate>
                    <asp:LinkButton ID="lnkbtnEditCourse" runat="server" Text="Edit" CausesValidation="false" CommandName="editcourse" CommandArgument='<%# Eval("CourseID") %>' />
                    <asp:LinkButton ID="lnkbtnDeleteCourse" runat="server" Text="Delete" CausesValidation="false" CommandName="deletecourse" CommandArgument='<%# Eval("CourseID") %>' OnClientClick="return confirm('Are you sure you want to delete this Course?');" />
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
</asp:Panel>
<asp:Panel ID="pnlCourseCommands" runat="server">
    <p><asp:Button ID="btnAddNewCourse" runat="server" Text="Add New Course" CausesValidation="false" /></p>
</asp:Panel>
<asp:Panel ID="pnlAdminCommands" runat="server">
    <p><asp:LinkButton ID="lnkbtnAdminProfessions" runat="server" Text="Manage Professions" CausesValidation="false" /></p>
</asp:Panel>
