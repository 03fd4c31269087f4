' Stand-in for DotNetNuke: DotNetNuke.UI.Skins.Skin.AddModuleMessage and
' DotNetNuke.UI.Skins.Controls.ModuleMessage (messages shown above the module on the host page).
Imports System.Web
Imports System.Web.UI
Imports DotNetNuke.UI.Skins.Controls

Namespace DotNetNuke.UI.Skins

    Public Class Skin

        ''' <summary>
        ''' Shows the message (HTML, as given) above the module control: in the host page's message
        ''' area, or at the top of the page's form on another page.
        ''' </summary>
        Public Shared Sub AddModuleMessage(control As Control, message As String, moduleMessageType As ModuleMessage.ModuleMessageType)
            If control Is Nothing Then Return
            Dim msg As New ModuleMessage(message, moduleMessageType)
            Dim page As Page = control.Page
            If page Is Nothing AndAlso HttpContext.Current IsNot Nothing Then page = TryCast(HttpContext.Current.Handler, Page)
            If page Is Nothing Then Return
            Dim host As DotNetNuke.Framework.DefaultPage = TryCast(page, DotNetNuke.Framework.DefaultPage)
            If host IsNot Nothing AndAlso host.MessageArea IsNot Nothing Then
                host.MessageArea.Controls.Add(msg)
            ElseIf page.Form IsNot Nothing Then
                page.Form.Controls.AddAt(0, msg)
            End If
        End Sub

    End Class

End Namespace

Namespace DotNetNuke.UI.Skins.Controls

    ''' <summary>One module message: a div whose class names its type, holding the message HTML.</summary>
    Public Class ModuleMessage
        Inherits Control

        Public Enum ModuleMessageType
            GreenSuccess = 0
            YellowWarning = 1
            RedError = 2
            BlueInfo = 3
        End Enum

        Private ReadOnly _text As String
        Private ReadOnly _type As ModuleMessageType

        Friend Sub New(text As String, type As ModuleMessageType)
            _text = If(text, String.Empty)
            _type = type
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "dnnModuleMessage dnnFormMessage dnnForm" & _type.ToString())
            writer.AddAttribute("data-message-type", _type.ToString())
            writer.RenderBeginTag(HtmlTextWriterTag.Div)
            writer.Write(_text)
            writer.RenderEndTag()
            writer.WriteLine()
        End Sub

    End Class

End Namespace
