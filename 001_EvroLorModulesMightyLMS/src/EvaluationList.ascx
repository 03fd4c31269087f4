<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="EvaluationList.vb" Inherits="EvroLor.Modules.MightyLMS.EvaluationList" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h2>Evaluations</h2>
    <asp:GridView ID="gvEvaluationList" runat="server" AutoGenerateColumns="False" DataKeyNames="EvaluationID" EmptyDataText="There are no evaluations yet.">
        <Columns>
            <asp:TemplateField HeaderText="Edit">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnEdit" runat="server" CommandName="EditEvaluation" CommandArgument='<%# Eval("EvaluationID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/edit.gif" AlternateText="Edit" ToolTip="Edit this evaluation" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Delete">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnDelete" runat="server" CommandName="DeleteEvaluation" CommandArgument='<%# Eval("EvaluationID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this evaluation" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="EvalName" HeaderText="Name" />
            <asp:BoundField DataField="EvalDesc" HeaderText="Description" />
            <asp:TemplateField HeaderText="Default">
                <ItemTemplate><%# If(CBool(Eval("IsDefault")), "Yes", "No") %></ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
    <p>
        <asp:LinkButton ID="btnNewEvaluation" runat="server" Text="Add a New Evaluation" CausesValidation="False" />
        &nbsp;|&nbsp;
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="False" />
    </p>
</asp:Panel>
