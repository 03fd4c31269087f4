<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="EvalQuestionList.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.EvalQuestionList" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlQuestionList" runat="server">
    <h3><asp:Label ID="lblEvalQuestions" runat="server" Text="Questions" /></h3>
    <asp:GridView ID="gvQuestionList" runat="server" AutoGenerateColumns="False" DataKeyNames="EvaluationQuestionID" EmptyDataText="This evaluation has no questions yet.">
        <Columns>
            <asp:TemplateField HeaderText="Edit">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnQuestionEdit" runat="server" CommandName="EditQuestion" CommandArgument='<%# Eval("EvaluationQuestionID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/edit.gif" AlternateText="Edit" ToolTip="Edit this question" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Delete">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnQuestionDelete" runat="server" CommandName="DeleteQuestion" CommandArgument='<%# Eval("EvaluationQuestionID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this question" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Move">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnQuestionUp" runat="server" CommandName="Up" CommandArgument='<%# Eval("EvaluationQuestionID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/up.gif" AlternateText="Up" ToolTip="Move this question up" CausesValidation="False" />
                    <asp:ImageButton ID="imgbtnQuestionDown" runat="server" CommandName="Down" CommandArgument='<%# Eval("EvaluationQuestionID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/down.gif" AlternateText="Down" ToolTip="Move this question down" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="EvalQuestionNumber" HeaderText="#" />
            <asp:BoundField DataField="EvalQuestionText" HeaderText="Question" />
            <asp:TemplateField HeaderText="ID">
                <ItemTemplate>
                    <asp:Label ID="lblEvaluationQuestionID" runat="server" Text='<%# Eval("EvaluationQuestionID") %>' />
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
    <p>
        <asp:LinkButton ID="lnkbtnAddNewQuestion" runat="server" Text="Add a New Question" CausesValidation="False" />
    </p>
</asp:Panel>
