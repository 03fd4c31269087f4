<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentViewCourse.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentViewCourse" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlOuter" runat="server">
    <asp:Panel ID="pnlInner" runat="server">
        <h2><asp:Label ID="lblNumber" runat="server" /> <asp:Label ID="lblName" runat="server" /></h2>
        <h3>Course Files</h3>
        <asp:GridView ID="gvCourseFileList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseFileID" EmptyDataText="This course has no files.">
            <Columns>
                <asp:BoundField DataField="FileNumber" HeaderText="#" />
                <asp:TemplateField HeaderText="File">
                    <ItemTemplate>
                        <asp:HyperLink ID="lnkCourseFile" runat="server" Target="_blank" Text='<%# Eval("FileTitle") %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="FileDesc" HeaderText="Description" HtmlEncode="false" />
            </Columns>
        </asp:GridView>
        <h3>Supplemental Files</h3>
        <asp:GridView ID="gvCourseSuppFileList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseSuppFileID" EmptyDataText="This course has no supplemental files.">
            <Columns>
                <asp:BoundField DataField="FileNumber" HeaderText="#" />
                <asp:TemplateField HeaderText="File">
                    <ItemTemplate>
                        <asp:HyperLink ID="lnkCourseSuppFile" runat="server" Target="_blank" Text='<%# Eval("FileTitle") %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="FileDesc" HeaderText="Description" HtmlEncode="false" />
            </Columns>
        </asp:GridView>
        <h3>Links</h3>
        <asp:GridView ID="gvCourseLinkList" runat="server" AutoGenerateColumns="false" DataKeyNames="CourseLinkID" EmptyDataText="This course has no links.">
            <Columns>
                <asp:BoundField DataField="LinkNumber" HeaderText="#" />
                <asp:HyperLinkField HeaderText="Link" DataNavigateUrlFields="LinkURL" DataTextField="LinkTitle" Target="_blank" />
                <asp:BoundField DataField="LinkDesc" HeaderText="Description" HtmlEncode="false" />
            </Columns>
        </asp:GridView>
        <asp:Panel ID="pnlChkCourseCompleted" runat="server">
            <asp:CheckBox ID="chkCourseCompleted" runat="server" AutoPostBack="true" Text="I have viewed the course files." />
        </asp:Panel>
    </asp:Panel>
    <asp:Panel ID="pnlCommands" runat="server">
        <asp:LinkButton ID="btnTakeTest" runat="server" Text="Take Test" CausesValidation="false" />
        <asp:LinkButton ID="btnSaveForLater" runat="server" Text="Save for Later" CausesValidation="false" />
        <asp:LinkButton ID="btnEmailCourseAdmin" runat="server" Text="Email Course Administrator" CausesValidation="false" />
        <asp:LinkButton ID="btnGetSupport" runat="server" Text="Get Support" CausesValidation="false" Visible="false" />
    </asp:Panel>
    <img id="keepAliveIMG" runat="server" src="~/DesktopModules/EvroLor/MightyLMS/images/keepalive.gif" alt="" width="1" height="1" />
    <asp:HiddenField ID="hfHasClickedCourse" runat="server" Value="false" />
    <asp:PlaceHolder ID="phScript" runat="server" />
</asp:Panel>
