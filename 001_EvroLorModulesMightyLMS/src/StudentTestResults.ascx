<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentTestResults.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentTestResults" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<asp:Panel ID="pnlOuter" runat="server">
    <asp:Panel ID="pnlInner" runat="server">
        <mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
        <h2>Test Results</h2>
        <table>
            <tr><td>Course Number:</td><td><asp:Label ID="lblNumber" runat="server" /></td></tr>
            <tr><td>Course Name:</td><td><asp:Label ID="lblName" runat="server" /></td></tr>
            <tr><td>Result:</td><td><asp:Label ID="lblStatus" runat="server" /></td></tr>
        </table>
        <p><asp:Label ID="lblExplanation" runat="server" Text="Each question you answered is listed below and marked correct or incorrect." /></p>
        <asp:GridView ID="gvQuestionList" runat="server" AutoGenerateColumns="false" DataKeyNames="TestQuestionID">
            <Columns>
                <asp:TemplateField HeaderText="#">
                    <ItemTemplate><asp:Label ID="lblTestQuestionNumber" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="TestQuestionText" HeaderText="Question" />
                <asp:BoundField DataField="TestAnswerText" HeaderText="Your Answer" />
                <asp:TemplateField HeaderText="Result">
                    <ItemTemplate>
                        <asp:Image ID="imgResult" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/correct.gif" ToolTip="Correct" AlternateText="" />
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:Panel ID="pnlCommands" runat="server">
        <asp:LinkButton ID="btnMyeLearningCenter" runat="server" Text="Return to My eLearning Center" CausesValidation="false" Visible="false" />
        <asp:LinkButton ID="btnCourseEval" runat="server" Text="Evaluate this Course" CausesValidation="false" Visible="false" />
    </asp:Panel>
</asp:Panel>
