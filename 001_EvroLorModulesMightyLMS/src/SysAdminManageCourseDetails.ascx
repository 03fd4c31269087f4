<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="SysAdminManageCourseDetails.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.SysAdminManageCourseDetails" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<%@ Register TagPrefix="mlms" TagName="TestQuestionList" Src="TestQuestionList.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<h2><asp:Label ID="lblCourseMode" runat="server" /></h2>
<table>
    <tr><td>Course Number:</td><td><asp:Label ID="lblCourseNumber" runat="server" /></td></tr>
    <tr><td>Course Name:</td><td><asp:Label ID="lblCourseName" runat="server" /></td></tr>
    <tr><td>Active:</td><td><asp:Label ID="lblActive" runat="server" /></td></tr>
    <tr><td>Retired:</td><td><asp:Label ID="lblRetired" runat="server" /></td></tr>
    <tr><td>Retirement Date:</td><td><asp:Label ID="lblRetirementDate" runat="server" /></td></tr>
</table>

<h3>Course Files</h3>
<asp:GridView ID="gvCourseFileList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseFileID" EmptyDataText="No Course Files yet.">
    <Columns>
        <asp:TemplateField HeaderText="#">
            <ItemTemplate>
                <asp:Label ID="lblCourseFileID" runat="server" Text='<%# Eval("CourseFileID") %>' Visible="false" />
                <%# Eval("FileNumber") %>
            </ItemTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Title">
            <ItemTemplate>
                <asp:HyperLink ID="lnkCourseFile" runat="server" Target="_blank" Text='<%# Server.HtmlEncode(CStr(Eval("FileTitle"))) %>' />
            </ItemTemplate>
        </asp:TemplateField>
        <asp:BoundField DataField="FileDesc" HeaderText="Description" />
        <asp:BoundField DataField="FileName" HeaderText="File" />
        <asp:TemplateField>
            <ItemTemplate>
                <asp:LinkButton ID="lnkbtnCourseFileUp" runat="server" Text="Up" CommandName="up" CommandArgument='<%# Eval("CourseFileID") %>' CausesValidation="false" />
                <asp:LinkButton ID="lnkbtnCourseFileDown" runat="server" Text="Down" CommandName="down" CommandArgument='<%# Eval("CourseFileID") %>' CausesValidation="false" />
                <asp:ImageButton ID="imgbtnCourseFileDelete" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this Course File" CommandName="deletefile" CommandArgument='<%# Eval("CourseFileID") %>' CausesValidation="false" />
            </ItemTemplate>
        </asp:TemplateField>
    </Columns>
</asp:GridView>
<asp:LinkButton ID="lnkbtnUploadCourseFile" runat="server" Text="Upload a Course File" CausesValidation="false" />

<h3>Supplemental Files</h3>
<asp:GridView ID="gvCourseSuppFileList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseSuppFileID" EmptyDataText="No Supplemental Files yet.">
    <Columns>
        <asp:TemplateField HeaderText="#">
            <ItemTemplate>
                <asp:Label ID="lblCourseSuppFileID" runat="server" Text='<%# Eval("CourseSuppFileID") %>' Visible="false" />
                <%# Eval("FileNumber") %>
            </ItemTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Title">
            <ItemTemplate>
                <asp:HyperLink ID="lnkCourseSuppFile" runat="server" Target="_blank" Text='<%# Server.HtmlEncode(CStr(Eval("FileTitle"))) %>' />
            </ItemTemplate>
        </asp:TemplateField>
        <asp:BoundField DataField="FileDesc" HeaderText="Description" />
        <asp:BoundField DataField="FileName" HeaderText="File" />
        <asp:TemplateField>
            <ItemTemplate>
                <asp:LinkButton ID="lnkbtnSuppUp" runat="server" Text="Up" CommandName="up" CommandArgument='<%# Eval("CourseSuppFileID") %>' CausesValidation="false" />
                <asp:LinkButton ID="lnkbtnSuppDown" runat="server" Text="Down" CommandName="down" CommandArgument='<%# Eval("CourseSuppFileID") %>' CausesValidation="false" />
                <asp:ImageButton ID="imgbtnSuppDelete" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this Supplemental File" CommandName="deletefile" CommandArgument='<%# Eval("CourseSuppFileID") %>' CausesValidation="false" />
            </ItemTemplate>
        </asp:TemplateField>
    </Columns>
</asp:GridView>
<asp:LinkButton ID="lnkbtnUploadSupplementalCourseFile" runat="server" Text="Upload a Supplemental File" CausesValidation="false" />

<h3>Course Links</h3>
<asp:GridView ID="gvCourseLinkList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseLinkID" EmptyDataText="No Course Links yet.">
    <Columns>
        <asp:TemplateField HeaderText="#">
            <ItemTemplate>
                <asp:Label ID="lblCourseLinkID" runat="server" Text='<%# Eval("CourseLinkID") %>' Visible="false" />
                <%# Eval("LinkNumber") %>
            </ItemTemplate>
        </asp:TemplateField>
        <asp:TemplateField HeaderText="Title">
            <ItemTemplate>
                <asp:HyperLink ID="lnkCourseLink" runat="server" Target="_blank" NavigateUrl='<%# Eval("LinkURL") %>' Text='<%# Server.HtmlEncode(CStr(Eval("LinkTitle"))) %>' />
            </ItemTemplate>
        </asp:TemplateField>
        <asp:BoundField DataField="LinkDesc" HeaderText="Description" />
        <asp:TemplateField>
            <ItemTemplate>
                <asp:LinkButton ID="lnkbtnLinkUp" runat="server" Text="Up" CommandName="up" CommandArgument='<%# Eval("CourseLinkID") %>' CausesValidation="false" />
                <asp:LinkButton ID="lnkbtnLinkDown" runat="server" Text="Down" CommandName="down" CommandArgument='<%# Eval("CourseLinkID") %>' CausesValidation="false" />
                <asp:ImageButton ID="imgbtnLinkDelete" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this Course Link" CommandName="deleteclasslink" CommandArgument='<%# Eval("CourseLinkID") %>' CausesValidation="false" />
            </ItemTemplate>
        </asp:TemplateField>
    </Columns>
</asp:GridView>
<asp:LinkButton ID="lnkbtnAddLink" runat="server" Text="Add a Course Link" CausesValidation="false" />

<h3>Test Questions and Answers</h3>
<asp:LinkButton ID="lnkbtnAddNewQuestion" runat="server" Text="Add a New Question" CausesValidation="false" />
<asp:LinkButton ID="lnkbtnExpandAll" runat="server" Text="Expand All" CausesValidation="false" />
<asp:LinkButton ID="lnkbtnCollapseAll" runat="server" Text="Collapse All" CausesValidation="false" />
<asp:LinkButton ID="lnkbtnShowLegend" runat="server" Text="+Show Legend" CausesValidation="false" />
<asp:Panel ID="pnlQuestionTreeLegend" runat="server" Visible="false">
    <asp:Image ID="imgQuestion" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/testquestion.gif" AlternateText="Question" /> Question with a correct Answer<br />
    <asp:Image ID="imgQuestionWarning" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/testQuestiNoAns.gif" AlternateText="Question without a correct Answer" /> Question with NO correct Answer yet<br />
    <asp:Image ID="imgAnswer" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/testanswer.gif" AlternateText="Answer" /> Answer<br />
    <asp:Image ID="imgCorrectAnswer" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/testanswercorrect.gif" AlternateText="Correct Answer" /> Correct Answer
</asp:Panel>
<asp:TreeView ID="tvQuestions" runat="server" ShowLines="true" />

<mlms:TestQuestionList ID="TestQuestionList1" runat="server" />

<p>
    <asp:LinkButton ID="btnReviewCourse" runat="server" Text="Review Course" CausesValidation="false" />
    <asp:LinkButton ID="btnCourseList" runat="server" Text="Course List" CausesValidation="false" />
    <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="false" />
</p>
