' Stand-in for DotNetNuke: the code of SignIn.aspx, the plainest form of DNN's sign-in and user/role
' admin. It is no real authentication: it picks the current user (kept in a cookie) and can put a
' user into an existing role.
'   GET SignIn.aspx?user=<username>[&returnurl=/local/path]  signs that user in and redirects
'       (to returnurl, else Default.aspx?tabid=1); an unknown name gives 404.
'   GET SignIn.aspx?signout=1[&returnurl=...]                 signs out and redirects.
'   GET SignIn.aspx?roleuser=<username>&role=<RoleName>       puts the user into the role, shows the page.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Security.Roles

Namespace DotNetNuke.Framework

    Public Class SignInPage
        Inherits Page

        Protected WithEvents ddlUser As DropDownList
        Protected WithEvents btnSignIn As Button
        Protected WithEvents btnSignOut As Button
        Protected WithEvents ddlRoleUser As DropDownList
        Protected WithEvents ddlRole As DropDownList
        Protected WithEvents btnAddRole As Button
        Protected WithEvents lblCurrent As Literal
        Protected WithEvents lblMessage As Literal
        Protected WithEvents litUsers As Literal

        ''' <summary>
        ''' Every lookup on this page uses portal 0, while DNN takes the portal from the request's
        ''' portal alias.
        ''' </summary>
        Private Const PortalId As Integer = 0

        Private Function ReturnUrl() As String
            Dim url As String = Request.QueryString("returnurl")
            ' Only a path on this site.
            If Not String.IsNullOrEmpty(url) AndAlso url.StartsWith("/") AndAlso Not url.StartsWith("//") AndAlso Not url.StartsWith("/\") Then Return url
            Return ResolveUrl("~/Default.aspx?tabid=1")
        End Function

        Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
            If Not IsPostBack Then
                If Request.QueryString("user") IsNot Nothing Then
                    Dim name As String = Request.QueryString("user")
                    If UserController.GetUserByName(name) Is Nothing Then
                        Response.StatusCode = 404
                        ShowMessage("There is no user """ & name & """.")
                    Else
                        CurrentUser.SignIn(Context, name)
                        Response.Redirect(ReturnUrl(), True)
                    End If
                ElseIf Request.QueryString("signout") IsNot Nothing Then
                    CurrentUser.SignOut(Context)
                    Response.Redirect(ReturnUrl(), True)
                ElseIf Request.QueryString("roleuser") IsNot Nothing Then
                    AddToRole(Request.QueryString("roleuser"), Request.QueryString("role"))
                End If
                BindLists()
            End If
            ShowState()
        End Sub

        Private Sub BindLists()
            Dim users As List(Of UserInfo) = UserController.GetAllUsers()
            For Each list As DropDownList In {ddlUser, ddlRoleUser}
                list.Items.Clear()
                For Each u As UserInfo In users
                    list.Items.Add(New ListItem(u.Username & " - " & u.DisplayName & " (" & u.UserID & ")", u.Username))
                Next
            Next
            Dim current As UserInfo = CurrentUser.GetUser()
            If ddlUser.Items.FindByValue(current.Username) IsNot Nothing Then ddlUser.SelectedValue = current.Username
            ddlRole.Items.Clear()
            For Each r As DataRow In RoleController.AllRoles(PortalId).Rows
                ddlRole.Items.Add(New ListItem(CStr(r("RoleName")), CStr(r("RoleName"))))
            Next
        End Sub

        Private Sub ShowState()
            Dim current As UserInfo = CurrentUser.GetUser()
            lblCurrent.Text = If(current.UserID < 0, "Anonymous", HttpUtility.HtmlEncode(current.Username & " (" & current.DisplayName & ", UserId " & current.UserID & ")"))
            Dim sb As New Text.StringBuilder("<table border=""1"" id=""users""><tr><th>UserId</th><th>Username</th><th>Display name</th><th>Email</th><th>SuperUser</th><th>Roles</th></tr>")
            For Each u As UserInfo In UserController.GetAllUsers()
                sb.Append("<tr><td>").Append(u.UserID).Append("</td><td>").Append(HttpUtility.HtmlEncode(u.Username)).Append("</td><td>").Append(HttpUtility.HtmlEncode(u.DisplayName)) _
                  .Append("</td><td>").Append(HttpUtility.HtmlEncode(u.Email)).Append("</td><td>").Append(If(u.IsSuperUser, "yes", "")) _
                  .Append("</td><td>").Append(HttpUtility.HtmlEncode(String.Join(", ", RoleController.RoleNamesOf(u.UserID)))).Append("</td></tr>")
            Next
            sb.Append("</table>")
            litUsers.Text = sb.ToString()
        End Sub

        Private Sub ShowMessage(text As String)
            lblMessage.Text = "<p class=""message"">" & HttpUtility.HtmlEncode(text) & "</p>"
        End Sub

        Private Sub AddToRole(username As String, roleName As String)
            Dim u As UserInfo = UserController.GetUserByName(username)
            Dim rc As New RoleController()
            Dim role As RoleInfo = If(String.IsNullOrEmpty(roleName), Nothing, rc.GetRoleByName(PortalId, roleName))
            If u Is Nothing Then
                Response.StatusCode = 404
                ShowMessage("There is no user """ & username & """.")
            ElseIf role Is Nothing Then
                Response.StatusCode = 404
                ShowMessage("There is no role """ & roleName & """.")
            Else
                rc.AddUserRole(PortalId, u.UserID, role.RoleID, DotNetNuke.Common.Utilities.Null.NullDate, DotNetNuke.Common.Utilities.Null.NullDate)
                ShowMessage(u.Username & " is now in the role " & role.RoleName & ".")
            End If
        End Sub

        Protected Sub btnSignIn_Click(sender As Object, e As EventArgs) Handles btnSignIn.Click
            CurrentUser.SignIn(Context, ddlUser.SelectedValue)
            Response.Redirect(ReturnUrl(), True)
        End Sub

        Protected Sub btnSignOut_Click(sender As Object, e As EventArgs) Handles btnSignOut.Click
            CurrentUser.SignOut(Context)
            ShowState()
            ShowMessage("Signed out.")
        End Sub

        Protected Sub btnAddRole_Click(sender As Object, e As EventArgs) Handles btnAddRole.Click
            AddToRole(ddlRoleUser.SelectedValue, ddlRole.SelectedValue)
            ShowState()
        End Sub

    End Class

End Namespace
