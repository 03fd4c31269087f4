<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="SysAdminDashboard.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.SysAdminDashboard" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<asp:Panel ID="pnlLMSInitializer" runat="server" Visible="false">
    <h2>MightyLMS first-run setup</h2>
    <mlms:EvroLorLabel ID="lblInitializerStatus" runat="server" />
    <p><asp:LinkButton ID="lnkInitializerContinue" runat="server" Text="Continue" CausesValidation="false" /></p>
</asp:Panel>
<asp:Panel ID="pnlMain" runat="server">
    <mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
    <asp:Panel ID="pnlCourseList" runat="server">
        <h2>Courses</h2>
        <asp:GridView ID="gvCourseList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseID" AllowPaging="true" PageSize="10" EmptyDataText="No Courses have been created yet.">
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
        <p><asp:LinkButton ID="btnAddNewCourse" runat="server" Text="Add New Course" CausesValidation="false" /></p>
    </asp:Panel>
    <asp:Panel ID="pnlOtherAdminTasks" runat="server">
        <h3>Administration</h3>
        <ul>
            <li><asp:LinkButton ID="lnkbtnConfiguration" runat="server" Text="Configuration" CausesValidation="false" /></li>
            <li><asp:LinkButton ID="lnkbtnAdminEvaluations" runat="server" Text="Manage Evaluations" CausesValidation="false" /></li>
            <li><asp:LinkButton ID="lnkbtnAdminProfessions" runat="server" Text="Manage Professions" CausesValidation="false" /></li>
            <li><asp:LinkButton ID="lnkbtnAdminFacilities" runat="server" Text="Manage Facilities" CausesValidation="false" /></li>
        </ul>
    </asp:Panel>
</asp:Panel>
