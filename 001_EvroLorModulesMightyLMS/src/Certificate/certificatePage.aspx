<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="certificatePage.aspx.vb" Inherits="EvroLor.Modules.MightyLMS.certificatePage" %>
<!DOCTYPE html>
<html>
<head><title>Certificate</title></head>
<body>
<asp:Label ID="lblMessage" runat="server" />
</body>
</html>
