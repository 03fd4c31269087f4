<%@ Page Language="vb" AutoEventWireup="false" Inherits="DotNetNuke.Framework.SignInPage" %>
<%-- Stand-in for DotNetNuke: pick the current user (no real authentication) and put a user into a role.
     GET SignIn.aspx?user=<username>[&returnurl=/path] signs in and redirects;
     GET SignIn.aspx?signout=1 signs out; GET SignIn.aspx?roleuser=<username>&role=<RoleName> adds the role.
     Code: DotNetNuke.Framework.SignInPage in the DotNetNuke stand-in library. --%>
<!DOCTYPE html>
<html>
<head>
    <title>Sign in (stand-in)</title>
</head>
<body>
    <form id="Form" runat="server">
        <h1>Sign in (stand-in, no password)</h1>
        <p>Current user: <asp:Literal ID="lblCurrent" runat="server" EnableViewState="false" /></p>
        <asp:Literal ID="lblMessage" runat="server" EnableViewState="false" />
        <p>
            Sign in as <asp:DropDownList ID="ddlUser" runat="server" />
            <asp:Button ID="btnSignIn" runat="server" Text="Sign in" />
            <asp:Button ID="btnSignOut" runat="server" Text="Sign out" />
        </p>
        <h2>Roles</h2>
        <p>
            Put <asp:DropDownList ID="ddlRoleUser" runat="server" />
            into role <asp:DropDownList ID="ddlRole" runat="server" />
            <asp:Button ID="btnAddRole" runat="server" Text="Add to role" />
        </p>
        <h2>Users</h2>
        <asp:Literal ID="litUsers" runat="server" EnableViewState="false" />
        <p><a href="Default.aspx?tabid=1">Back to the module</a></p>
    </form>
</body>
</html>
