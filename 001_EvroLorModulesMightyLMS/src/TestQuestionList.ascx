<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="TestQuestionList.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.TestQuestionList" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlQuestionList" runat="server">
    <h3><asp:Label ID="lblTestQuestions" runat="server" Text="Test Questions" /></h3>
    <asp:GridView ID="gvQuestionList" runat="server" AutoGenerateColumns="false" DataKeyNames="TestQuestionID" EmptyDataText="No Test Questions yet.">
        <Columns>
            <asp:TemplateField HeaderText="#">
                <ItemTemplate>
                    <asp:Label ID="lblTestQuestionID" runat="server" Text='<%# Eval("TestQuestionID") %>' Visible="false" />
                    <%# Eval("TestQuestionNumber") %>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="TestQuestionText" HeaderText="Question" />
            <asp:TemplateField>
                <ItemTemplate>
                    <asp:LinkButton ID="lnkbtnQuestionUp" runat="server" Text="Up" CommandName="up" CommandArgument='<%# Eval("TestQuestionID") %>' CausesValidation="false" />
                    <asp:LinkButton ID="lnkbtnQuestionDown" runat="server" Text="Down" CommandName="down" CommandArgument='<%# Eval("TestQuestionID") %>' CausesValidation="false" />
                    <asp:ImageButton ID="imgbtnQuestionEdit" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/edit.gif" AlternateText="Edit" ToolTip="Edit this Question" CommandName="editquestion" CommandArgument='<%# Eval("TestQuestionID") %>' CausesValidation="false" />
                    <asp:ImageButton ID="imgbtnQuestionDelete" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this Question and its Answers" CommandName="deletequestion" CommandArgument='<%# Eval("TestQuestionID") %>' CausesValidation="false" />
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
    <asp:LinkButton ID="lnkbtnAddNewQuestion" runat="server" Text="Add a New Question" CausesValidation="false" />
</asp:Panel>
