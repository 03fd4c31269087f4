<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="Pro-LightLabel.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.EvroLorLabel" %>
<asp:Panel ID="pnlLabel" runat="server"><asp:Label ID="lblMessage" runat="server" /></asp:Panel>
