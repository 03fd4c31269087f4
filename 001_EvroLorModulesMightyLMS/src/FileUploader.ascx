<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="uploadFile.ascx.vb" Inherits="EvroLor.Modules.MightyLMS.uploadFile" %>
<%@ Register TagPrefix="mlms" TagName="EvroLorLabel" Src="Pro-LightLabel.ascx" %>
<mlms:EvroLorLabel ID="lblMainMessage" runat="server" />
<asp:Panel ID="pnlMain" runat="server">
    <asp:Panel ID="pnlCourseFileType" runat="server">
        <asp:RadioButtonList ID="rbFileType" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
            <asp:ListItem Value="1" Text="Upload a File" Selected="True" />
            <asp:ListItem Value="2" Text="Link an External URL" />
        </asp:RadioButtonList>
    </asp:Panel>
    <table>
        <tr>
            <td>Title:</td>
            <td>
                <asp:TextBox ID="txtFileTitle" runat="server" Columns="60" />
                <asp:RequiredFieldValidator ID="reqFileTitle" runat="server" ControlToValidate="txtFileTitle" Display="Dynamic" ErrorMessage="Please enter a Title." />
            </td>
        </tr>
        <tr>
            <td>Description:</td>
            <td><asp:TextBox ID="txtFileDesc" runat="server" TextMode="MultiLine" Rows="3" Columns="60" /></td>
        </tr>
    </table>
    <asp:Panel ID="pnlFileUpload" runat="server">
        <p><asp:Label ID="lblUploadType" runat="server" /></p>
        <p>Allowed file types: <asp:Label ID="lblAllowedFileExtensions" runat="server" /></p>
        <asp:FileUpload ID="FileUpload1" runat="server" />
        <p>For a Shockwave Flash (.swf) file, the player's
            width: <asp:TextBox ID="txtPlayerWidth" runat="server" Columns="5" />
            and height: <asp:TextBox ID="txtPlayerHeight" runat="server" Columns="5" /></p>
    </asp:Panel>
    <asp:Panel ID="pnlExternalURL" runat="server" Visible="false">
        External URL: <asp:TextBox ID="txtExternalURL" runat="server" Columns="60" />
        <asp:RequiredFieldValidator ID="reqExternalURL" runat="server" ControlToValidate="txtExternalURL" Display="Dynamic" ErrorMessage="Please enter the URL." />
        <asp:RegularExpressionValidator ID="regExternalURL" runat="server" ControlToValidate="txtExternalURL" Display="Dynamic" ValidationExpression="^(https?|ftp)://\S+$" ErrorMessage="Please enter a full URL, starting with http:// or https://." />
    </asp:Panel>
    <p>
        <asp:LinkButton ID="btnUpload" runat="server" Text="Upload" />
        <asp:LinkButton ID="btnSaveURL" runat="server" Text="Save URL" Visible="false" />
        <asp:LinkButton ID="btnCancel" runat="server" Text="Cancel" CausesValidation="false" />
    </p>
</asp:Panel>
