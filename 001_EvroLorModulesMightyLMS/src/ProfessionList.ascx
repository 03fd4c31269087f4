<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ProfessionList.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.ProfessionList" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h2>Professions</h2>
    <asp:GridView ID="gvProfessionList" runat="server" AutoGenerateColumns="False" DataKeyNames="ProfessionID" EmptyDataText="There are no professions yet.">
        <Columns>
            <asp:TemplateField HeaderText="Edit">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnEdit" runat="server" CommandName="EditProfession" CommandArgument='<%# Eval("ProfessionID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/edit.gif" AlternateText="Edit" ToolTip="Edit this profession" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Delete">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnDelete" runat="server" CommandName="DeleteProfession" CommandArgument='<%# Eval("ProfessionID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this profession" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="ProfessionName" HeaderText="Profession" />
            <asp:BoundField DataField="ProfessionDesc" HeaderText="Description" />
            <asp:TemplateField HeaderText="Eligible for CEUs">
                <ItemTemplate><%# If(CBool(Eval("IsEligibleForCEUs")), "Yes", "No") %></ItemTemplate>
            </asp:TemplateField>
        </Columns>
    </asp:GridView>
    <p>
        <asp:LinkButton ID="btnNewProfession" runat="server" Text="Add a New Profession" CausesValidation="False" />
        &nbsp;|&nbsp;
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="False" />
    </p>
</asp:Panel>
