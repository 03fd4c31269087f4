<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="FacilityList.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.FacilityList" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <h2>Facilities</h2>
    <asp:GridView ID="gvFacilityList" runat="server" AutoGenerateColumns="False" DataKeyNames="FacilityID" EmptyDataText="There are no facilities yet.">
        <Columns>
            <asp:TemplateField HeaderText="Edit">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnEdit" runat="server" CommandName="EditFacility" CommandArgument='<%# Eval("FacilityID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/edit.gif" AlternateText="Edit" ToolTip="Edit this facility" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Delete">
                <ItemTemplate>
                    <asp:ImageButton ID="imgbtnDelete" runat="server" CommandName="DeleteFacility" CommandArgument='<%# Eval("FacilityID") %>' ImageUrl="~/DesktopModules/EvroLor/MightyLMS/images/actions/delete.gif" AlternateText="Delete" ToolTip="Delete this facility" CausesValidation="False" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="FacilityName" HeaderText="Facility" />
        </Columns>
    </asp:GridView>
    <p>
        <asp:LinkButton ID="btnNewFacility" runat="server" Text="Add a New Facility" CausesValidation="False" />
        &nbsp;|&nbsp;
        <asp:LinkButton ID="btnReturn" runat="server" Text="Return" CausesValidation="False" />
    </p>
</asp:Panel>
