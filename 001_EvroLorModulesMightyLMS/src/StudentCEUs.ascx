<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="StudentCEUs.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.StudentCEUs" %>
<asp:Panel ID="pnlMyCEUs" runat="server">
    <h3>My CEUs</h3>
    <table>
        <tr><td>CEUs allowed this year:</td><td><asp:Label ID="lblCEUsAllowed" runat="server" /></td></tr>
        <tr><td><asp:Label ID="lblCEUsAwardedCaption" runat="server" Text="CEUs earned this year:" /></td><td><asp:Label ID="lblCEUsAwarded" runat="server" /></td></tr>
    </table>
    <asp:Panel ID="pnlRemainingCEUs" runat="server">
        <asp:PlaceHolder ID="phLine" runat="server"><hr /></asp:PlaceHolder>
        <asp:Label ID="lblCEUsRemainingCaption" runat="server" Text="CEUs remaining this year:" />
        <asp:Label ID="lblCEUsRemaining" runat="server" />
    </asp:Panel>
</asp:Panel>
