<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentDashboard.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentDashboard" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<%@ Register TagPrefix="mlms" TagName="StudentAccount" Src="StudentAccount.ascx" %>
<%@ Register TagPrefix="mlms" TagName="StudentCEUs" Src="StudentCEUs.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server" Visible="false">
    <h2>My Active Courses</h2>
    <asp:Label ID="lblMyActiveCourseMessage" runat="server" Visible="false" />
    <asp:GridView ID="gvMyActiveCourse" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseStudentID"
        AllowPaging="true" PageSize="10" OnPageIndexChanging="gvMyActiveCourse_PageIndexChanging">
        <Columns>
            <asp:BoundField DataField="CourseIDNumber" HeaderText="Course #" />
            <asp:BoundField DataField="CourseName" HeaderText="Course" />
            <asp:BoundField DataField="CEUs" HeaderText="CEUs" />
            <asp:BoundField DataField="DateStarted" HeaderText="Started" DataFormatString="{0:d}" />
            <asp:TemplateField HeaderText="Status">
                <ItemTemplate><asp:Label ID="lblStatus" runat="server" /></ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Actions">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnResume" runat="server" CommandName="resumecourse" CommandArgument='<%# Eval("CourseStudentID") %>'
                        ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/resume.gif" AlternateText="Resume" ToolTip="Resume this Course" CausesValidation="false" />
                    <asp:ImageButton ID="imgbtnEval" runat="server" CommandName="evalcourse" CommandArgument='<%# Eval("CourseStudentID") %>'
                        ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/evaluate.gif" AlternateText="Evaluate" ToolTip="Evaluate this Course" CausesValidation="false" />
                    <asp:ImageButton ID="imgbtnUnreg" runat="server" CommandName="unregcourse" CommandArgument='<%# Eval("CourseStudentID") %>'
                        ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/unregister.gif" AlternateText="Unregister" ToolTip="Unregister from this Course" CausesValidation="false" />
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>

    <h2>My Completed Courses</h2>
    <asp:Label ID="lblMyCompletedCoursesMessage" runat="server" Visible="false" />
    <asp:GridView ID="gvMyCompletedCourses" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseStudentID"
        AllowPaging="true" PageSize="10" OnPageIndexChanging="gvMyCompletedCourses_PageIndexChanging">
        <Columns>
            <asp:BoundField DataField="CourseIDNumber" HeaderText="Course #" />
            <asp:BoundField DataField="CourseName" HeaderText="Course" />
            <asp:BoundField DataField="CEUs" HeaderText="CEUs" />
            <asp:BoundField DataField="DateCompleted" HeaderText="Completed" DataFormatString="{0:d}" />
            <asp:TemplateField HeaderText="Status">
                <ItemTemplate><asp:Label ID="lblStatus" runat="server" /></ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Certificate">
                <ItemTemplate>
                    <asp:HyperLink ID="lnkShowStudentCert" runat="server" Target="_blank" ToolTip="View and Print Certificate">
                        <asp:Image ID="imgShowStudentCert" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/certificate.gif" AlternateText="Certificate" ToolTip="View and Print Certificate" />
                    </asp:HyperLink>
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>

    <h2>Available Courses</h2>
    <asp:Label ID="lblAvailableCoursesMessage" runat="server" Visible="false" />
    <asp:GridView ID="gvAvailableCourses" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseID"
        AllowPaging="true" PageSize="10" OnPageIndexChanging="gvAvailableCourses_PageIndexChanging">
        <Columns>
            <asp:BoundField DataField="CourseIDNumber" HeaderText="Course #" />
            <asp:BoundField DataField="CourseName" HeaderText="Course" />
            <asp:BoundField DataField="CEUs" HeaderText="CEUs" />
            <asp:BoundField DataField="CourseStartDate" HeaderText="Start" />
            <asp:BoundField DataField="CourseEndDate" HeaderText="End" />
            <asp:TemplateField>
                <ItemTemplate>
                    <asp:LinkButton ID="lnkViewCourse" runat="server" CommandName="viewcourse" CommandArgument='<%# Eval("CourseID") %>' Text="View Course" CausesValidation="false" />
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>

    <asp:UpdatePanel ID="pnlMyAccount" runat="server">
        <ContentTemplate>
            <mlms:StudentAccount ID="StudentAccount1" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
    <asp:UpdatePanel ID="pnlMyCEUs" runat="server">
        <ContentTemplate>
            <mlms:StudentCEUs ID="StudentCEUs1" runat="server" />
        </ContentTemplate>
    </asp:UpdatePanel>
    <asp:Panel ID="pnlTest" runat="server" />
    <asp:Label ID="lblVersion" runat="server" />
</asp:Panel>
