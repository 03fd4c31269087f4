<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentTest.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentTest" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<asp:Panel ID="pnlOuter" runat="server">
    <asp:Panel ID="pnlCourse" runat="server">
        <h2><asp:Label ID="lblCourseNumber" runat="server" /> <asp:Label ID="lblCourseName" runat="server" /></h2>
    </asp:Panel>
    <mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
    <asp:Panel ID="pnlInner" runat="server" Visible="false">
        <h3><asp:Label ID="lblQuestionNumber" runat="server" /></h3>
        <p><asp:Label ID="lblQuestion" runat="server" /></p>
        <div><asp:Label ID="lblQuestionDesc" runat="server" /></div>
        <asp:Panel ID="pnlCorrectAnswerMsg" runat="server" Visible="false">
            <asp:Label ID="lblCorrectAnswerMsg" runat="server" />
        </asp:Panel>
        <asp:Panel ID="pnlAnswerList" runat="server">
            <asp:RadioButtonList ID="optlstAnswers" runat="server" RepeatLayout="Table" RepeatDirection="Vertical" />
        </asp:Panel>
        <p>
            <asp:Button ID="btnSubmit" runat="server" Text="Submit Answer" CausesValidation="false" />
            <asp:Button ID="btnReviewCourse" runat="server" Text="Review Course" CausesValidation="false" />
        </p>
    </asp:Panel>
    <asp:LinkButton ID="lnkbtnTest" runat="server" Text="+" CausesValidation="false" Visible="false" />
    <asp:Panel ID="pnlTest" runat="server" Visible="false">
        <asp:GridView ID="gvCourseQuestions" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField DataField="TestQuestionID" HeaderText="ID" />
                <asp:BoundField DataField="TestQuestionText" HeaderText="Question" />
            </Columns>
        </asp:GridView>
        <asp:GridView ID="gvQuestionsWithAnswers" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField DataField="TestQuestionID" HeaderText="ID" />
                <asp:BoundField DataField="TestQuestionText" HeaderText="Question" />
                <asp:BoundField DataField="TestAnswerText" HeaderText="Answer" />
                <asp:BoundField DataField="IsCorrectAnswer" HeaderText="Correct" />
            </Columns>
        </asp:GridView>
        <asp:GridView ID="gvQuestionsUnAnswered" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField DataField="TestQuestionID" HeaderText="ID" />
                <asp:BoundField DataField="TestQuestionText" HeaderText="Unanswered" />
            </Columns>
        </asp:GridView>
        <asp:GridView ID="gvQuestionsAnswered" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField DataField="TestQuestionID" HeaderText="ID" />
                <asp:BoundField DataField="TestQuestionText" HeaderText="Answered" />
            </Columns>
        </asp:GridView>
        <asp:GridView ID="gvRandomizedQuestions" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField DataField="TestQuestionID" HeaderText="ID" />
                <asp:BoundField DataField="TestQuestionText" HeaderText="Asked" />
            </Columns>
        </asp:GridView>
        Questions: <asp:Label ID="lblQuestionCount" runat="server" />
        Current: <asp:Label ID="lblCurrQuestionIndex" runat="server" />
        Correct: <asp:Label ID="lblCorrectAnswerCount" runat="server" />
    </asp:Panel>
</asp:Panel>
