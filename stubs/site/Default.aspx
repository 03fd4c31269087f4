<%@ Page Language="vb" AutoEventWireup="false" Inherits="DotNetNuke.Framework.DefaultPage" %>
<%-- Stand-in for DotNetNuke: the host page. Default.aspx?tabid=N&mid=M&ctl=Key shows one MightyLMS
     module control (code: DotNetNuke.Framework.DefaultPage in the DotNetNuke stand-in library). --%>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>MightyLMS</title>
</head>
<body>
    <form id="Form" runat="server">
        <asp:ScriptManager ID="sm" runat="server" />
        <div id="dnnUser">
            User: <asp:Literal ID="UserName" runat="server" EnableViewState="false" />
            | <asp:HyperLink ID="SignInLink" runat="server" Text="Sign in / users and roles" EnableViewState="false" />
        </div>
        <div id="dnnModuleMessages"><asp:PlaceHolder ID="MessagePane" runat="server" /></div>
        <div id="dnnModule"><asp:PlaceHolder ID="ContentPane" runat="server" /></div>
    </form>
</body>
</html>
