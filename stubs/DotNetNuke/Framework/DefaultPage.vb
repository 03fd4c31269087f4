' Stand-in for DotNetNuke: the code of the host page Default.aspx. It puts one module control, chosen
' by the control key "ctl", into the page, and shows the module messages above it.
'   Default.aspx?tabid=N&mid=M&ctl=Key
'   tabid: TabId (default 1); mid: ModuleId and TabModuleId (default 1);
'   ctl: the control key; empty = SysAdminDashboard.ascx, else <Key>.ascx in
'   ~/DesktopModules/EvroLor/MightyLMS/.
'   DNN's own keys Login (its login form) and Profile (its profile page, where a password is changed)
'   redirect to the sign-in stand-in SignIn.aspx, which returns to Default.aspx?tabid=N&mid=M.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke.Entities.Users

Namespace DotNetNuke.Framework

    Public Class DefaultPage
        Inherits Page

        Friend Const ModuleFolder As String = "~/DesktopModules/EvroLor/MightyLMS/"
        Friend Const DefaultControl As String = "SysAdminDashboard.ascx"
        Private Const JQueryFile As String = "~/Resources/Shared/Scripts/jquery/jquery.min.js"

        Protected WithEvents sm As ScriptManager
        Protected WithEvents MessagePane As PlaceHolder
        Protected WithEvents ContentPane As PlaceHolder
        Protected WithEvents UserName As Literal
        Protected WithEvents SignInLink As HyperLink

        Friend ReadOnly Property MessageArea As PlaceHolder
            Get
                Return MessagePane
            End Get
        End Property

        Private Function QueryInt(name As String, fallback As Integer) As Integer
            Dim n As Integer
            If Integer.TryParse(Request.QueryString(name), n) Then Return n
            Return fallback
        End Function

        ''' <summary>The .ascx file for the control key, or Nothing when there is none.</summary>
        Private Function ControlFile(key As String) As String
            Dim file As String
            If String.IsNullOrEmpty(key) Then
                file = DefaultControl
                If IO.File.Exists(Server.MapPath(ModuleFolder & file)) Then Return file
                Return Nothing
            End If
            If Not Text.RegularExpressions.Regex.IsMatch(key, "^[A-Za-z0-9_]+$") Then Return Nothing
            file = key & ".ascx"
            If IO.File.Exists(Server.MapPath(ModuleFolder & file)) Then Return file
            Return Nothing
        End Function

        Protected Overrides Sub OnInit(e As EventArgs)
            MyBase.OnInit(e)
            Dim user As UserInfo = CurrentUser.GetUser()
            If UserName IsNot Nothing Then
                UserName.Text = If(user.UserID < 0, "Anonymous", HttpUtility.HtmlEncode(user.DisplayName & " (" & user.Username & ", UserId " & user.UserID & ")"))
            End If
            If SignInLink IsNot Nothing Then
                SignInLink.NavigateUrl = "~/SignIn.aspx?returnurl=" & HttpUtility.UrlEncode(Request.RawUrl)
            End If

            Dim key As String = If(Request.QueryString("ctl"), String.Empty).Trim()
            If String.Equals(key, "Login", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(key, "Profile", StringComparison.OrdinalIgnoreCase) Then
                Response.Redirect("~/SignIn.aspx?returnurl=" & HttpUtility.UrlEncode(ResolveUrl("~/Default.aspx?tabid=" & QueryInt("tabid", 1) & "&mid=" & QueryInt("mid", 1))), True)
            End If
            Dim file As String = ControlFile(key)
            If file Is Nothing Then
                Response.StatusCode = 404
                DotNetNuke.UI.Skins.Skin.AddModuleMessage(Me, "There is no module control for the key """ & HttpUtility.HtmlEncode(If(key = "", "(empty: " & DefaultControl & ")", key)) & """.",
                                                          DotNetNuke.UI.Skins.Controls.ModuleMessage.ModuleMessageType.RedError)
                Return
            End If

            ' The control (a PortalModuleBase) takes its ids, user, portal settings and resource file from this
            ' request: mid, tabid, the signed-in user and its own .ascx path.
            Dim ctl As Control = LoadControl(ModuleFolder & file)
            ctl.ID = "ctr" & QueryInt("mid", 1).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ContentPane.Controls.Add(ctl)
        End Sub

        ''' <summary>Renders without indentation: a browser drops only the newline after &lt;textarea&gt;, so an indent
        ''' there would be posted back as part of the text.</summary>
        Protected Overrides Function CreateHtmlTextWriter(tw As IO.TextWriter) As HtmlTextWriter
            Return New HtmlTextWriter(tw, String.Empty)
        End Function

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            If Context.Items(jQuery.RequestedKey) IsNot Nothing AndAlso IO.File.Exists(Server.MapPath(JQueryFile)) Then
                ClientScript.RegisterClientScriptInclude(GetType(DefaultPage), "jquery", ResolveUrl(JQueryFile))
            End If
        End Sub

    End Class

End Namespace
