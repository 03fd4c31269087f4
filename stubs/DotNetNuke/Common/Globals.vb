' Stand-in for DotNetNuke: DotNetNuke.Common.Globals (a VB module, so NavigateURL can be called
' as DotNetNuke.Common.NavigateURL).
Imports System.Web

Namespace DotNetNuke.Common

    Public Module Globals

        ''' <summary>The host page that shows a tab's module.</summary>
        Friend Const HostPage As String = "~/Default.aspx"

        ''' <summary>
        ''' The host page's address for the tab: "/Default.aspx?tabid=N", then "&amp;ctl=key" unless the
        ''' key is empty, then each "name=value" parameter as a query pair (name and value URL-encoded), then
        ''' "&amp;mid=" of this request when no parameter gives one: the host page shows one module at a time.
        ''' </summary>
        Public Function NavigateURL(tabID As Integer, controlKey As String, ParamArray additionalParameters As String()) As String
            Dim sb As New Text.StringBuilder(ResolveUrl(HostPage))
            sb.Append("?tabid=").Append(tabID.ToString(System.Globalization.CultureInfo.InvariantCulture))
            If Not String.IsNullOrEmpty(controlKey) Then
                sb.Append("&ctl=").Append(HttpUtility.UrlEncode(controlKey))
            End If
            Dim hasMid As Boolean = False
            If additionalParameters IsNot Nothing Then
                For Each p As String In additionalParameters
                    If String.IsNullOrEmpty(p) Then Continue For
                    Dim eq As Integer = p.IndexOf("="c)
                    sb.Append("&"c)
                    If eq < 0 Then
                        sb.Append(HttpUtility.UrlEncode(p))
                    Else
                        sb.Append(HttpUtility.UrlEncode(p.Substring(0, eq))).Append("="c).Append(HttpUtility.UrlEncode(p.Substring(eq + 1)))
                        If String.Equals(p.Substring(0, eq), "mid", StringComparison.OrdinalIgnoreCase) Then hasMid = True
                    End If
                Next
            End If
            Dim context As HttpContext = HttpContext.Current
            If Not hasMid AndAlso context IsNot Nothing AndAlso Not String.IsNullOrEmpty(context.Request.QueryString("mid")) Then
                sb.Append("&mid=").Append(HttpUtility.UrlEncode(context.Request.QueryString("mid")))
            End If
            Return sb.ToString()
        End Function

        ''' <summary>Turns an application-relative "~/..." address into an absolute path; other addresses are returned as given.</summary>
        Public Function ResolveUrl(url As String) As String
            If String.IsNullOrEmpty(url) OrElse Not url.StartsWith("~") Then Return url
            Dim appPath As String = HttpRuntime.AppDomainAppVirtualPath
            If String.IsNullOrEmpty(appPath) Then appPath = "/"
            If Not appPath.EndsWith("/") Then appPath &= "/"
            Dim rest As String = url.Substring(1)
            If rest.StartsWith("/") Then rest = rest.Substring(1)
            Return appPath & rest
        End Function

    End Module

End Namespace
