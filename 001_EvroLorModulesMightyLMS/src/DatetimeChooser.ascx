<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="DatetimeChooser.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.DatetimeChooser" %>
<asp:PlaceHolder ID="phDate" runat="server"><asp:TextBox ID="txtDate" runat="server" Columns="10" /></asp:PlaceHolder>
<asp:PlaceHolder ID="phSeparator" runat="server">&nbsp;</asp:PlaceHolder>
<asp:PlaceHolder ID="phTime" runat="server">
    <asp:DropDownList ID="ddlHour" runat="server">
        <asp:ListItem Value="1">1</asp:ListItem>
        <asp:ListItem Value="2">2</asp:ListItem>
        <asp:ListItem Value="3">3</asp:ListItem>
        <asp:ListItem Value="4">4</asp:ListItem>
        <asp:ListItem Value="5">5</asp:ListItem>
        <asp:ListItem Value="6">6</asp:ListItem>
        <asp:ListItem Value="7">7</asp:ListItem>
        <asp:ListItem Value="8">8</asp:ListItem>
        <asp:ListItem Value="9">9</asp:ListItem>
        <asp:ListItem Value="10">10</asp:ListItem>
        <asp:ListItem Value="11">11</asp:ListItem>
        <asp:ListItem Value="12">12</asp:ListItem>
    </asp:DropDownList>:<asp:DropDownList ID="ddlMinute" runat="server" />
    <asp:RadioButtonList ID="optAmPm" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
        <asp:ListItem Value="am">am</asp:ListItem>
        <asp:ListItem Value="pm">pm</asp:ListItem>
    </asp:RadioButtonList>
</asp:PlaceHolder>
