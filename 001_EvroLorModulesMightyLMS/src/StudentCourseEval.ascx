<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentCourseEval.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentCourseEval" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlOuter" runat="server">
    <asp:Panel ID="pnlCourse" runat="server">
        <h2><asp:Label ID="lblCourseNumber" runat="server" /> <asp:Label ID="lblCourseName" runat="server" /></h2>
    </asp:Panel>
    <asp:Panel ID="pnlInner" runat="server">
        <p><asp:Label ID="lblInstructions" runat="server" Text="Please rate this course on each of the questions below." /></p>
        <asp:GridView ID="gvEvalQuestions" runat="server" AutoGenerateColumns="false" EnableViewState="false">
            <Columns>
                <asp:TemplateField>
                    <ItemTemplate><asp:Label ID="lblEvaluationQuestionID" runat="server" Visible="false" Text='<%# Eval("EvaluationQuestionID") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="EvalQuestionText" HeaderText="Question" HtmlEncode="false" />
                <asp:TemplateField HeaderText="Rating">
                    <ItemTemplate><asp:PlaceHolder ID="phButtonList" runat="server" /></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        <p><asp:Label ID="lblExplanation" runat="server" Text="All questions must be answered before the evaluation can be submitted." /></p>
    </asp:Panel>
    <asp:Panel ID="pnlCommands" runat="server">
        <asp:LinkButton ID="btnSendCommentsToCourseAdmin" runat="server" Text="Send Comments to the Course Administrator" CausesValidation="false" />
        <asp:LinkButton ID="btnGetSupport" runat="server" Text="Get Support" CausesValidation="false" Visible="false" />
        <asp:LinkButton ID="btnSubmitEval" runat="server" Text="Submit Evaluation" CausesValidation="false" />
    </asp:Panel>
</asp:Panel>
