<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="TestAnswerList.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.TestAnswerList" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h3><asp:Label ID="lblAnswerList" runat="server" Text="Answers" /></h3>
    <asp:GridView ID="gvAnswerList" runat="server" AutoGenerateColumns="false" DataKeyNames="TestAnswerID" EmptyDataText="No Answers yet.">
        <Columns>
            <asp:TemplateField HeaderText="#">
                <ItemTemplate>
                    <asp:Label ID="lblTestAnswerID" runat="server" Text='<%# Eval("TestAnswerID") %>' Visible="false" />
                    <%# Eval("TestAnswerNumber") %>
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="TestAnswerText" HeaderText="Answer" />
            <asp:CheckBoxField DataField="IsCorrectAnswer" HeaderText="Correct" />
            <asp:TemplateField>
                <ItemTemplate>
                    <asp:LinkButton ID="lnkbtnAnswerUp" runat="server" Text="Up" CommandName="up" CommandArgument='<%# Eval("TestAnswerID") %>' CausesValidation="false" />
                    <asp:LinkButton ID="lnkbtnAnswerDown" runat="server" Text="Down" CommandName="down" CommandArgument='<%# Eval("TestAnswerID") %>' CausesValidation="false" />
                    <asp:ImageButton ID="imgbtnAnswerEdit" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/edit.gif" AlternateText="Edit" ToolTip="Edit this Answer" CommandName="editanswer" CommandArgument='<%# Eval("TestAnswerID") %>' CausesValidation="false" />
                    <asp:ImageButton ID="imgbtnAnswerDelete" runat="server" ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this Answer" CommandName="deleteanswer" CommandArgument='<%# Eval("TestAnswerID") %>' CausesValidation="false" />
                </ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
    <asp:LinkButton ID="btnAddUpdateAnswer" runat="server" Text="Add an Answer" CausesValidation="false" />
</asp:Panel>
