' Stand-in for DotNetNuke: DotNetNuke.Framework.AJAX and DotNetNuke.Framework.jQuery.
Imports System.Web
Imports System.Web.UI

Namespace DotNetNuke.Framework

    Public Class AJAX

        Private Shared Function CurrentPage() As Page
            If HttpContext.Current Is Nothing Then Return Nothing
            Return TryCast(HttpContext.Current.Handler, Page)
        End Function

        ''' <summary>True when the current page has a ScriptManager.</summary>
        Public Shared Function IsInstalled() As Boolean
            Dim p As Page = CurrentPage()
            Return p IsNot Nothing AndAlso ScriptManager.GetCurrent(p) IsNot Nothing
        End Function

        ''' <summary>Makes the control do a full postback from inside an UpdatePanel (through the page's ScriptManager).</summary>
        Public Shared Sub RegisterPostBackControl(objControl As Control)
            If objControl Is Nothing Then Return
            Dim p As Page = If(objControl.Page, CurrentPage())
            If p Is Nothing Then Return
            Dim sm As ScriptManager = ScriptManager.GetCurrent(p)
            If sm IsNot Nothing Then sm.RegisterPostBackControl(objControl)
        End Sub

    End Class

    Public Class jQuery

        Friend Const RequestedKey As String = "DotNetNuke.jQuery.DnnPlugins"

        ''' <summary>
        ''' Asks the host page for jQuery and the dnn plugins. The host page includes
        ''' ~/Resources/Shared/Scripts/jquery/jquery.min.js when the site has that file.
        ''' </summary>
        Public Shared Sub RequestDnnPluginsRegistration()
            If HttpContext.Current IsNot Nothing Then HttpContext.Current.Items(RequestedKey) = True
        End Sub

    End Class

End Namespace
