' Stand-in for DotNetNuke: the code of controls/LabelControl.ascx (dnn:label). It shows "<id>.Text"
' from the resource file of the module control that contains it, "<id>.Help" as its tooltip.
Imports System.Web
Imports System.Web.UI
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Services.Localization

Namespace DotNetNuke.UI.UserControls

    Public Class LabelControl
        Inherits UserControl

        ''' <summary>The id of the control the label is for (its client id goes in the label's "for").</summary>
        Public Property ControlName As String
        ''' <summary>The resource key; the label's id when not set.</summary>
        Public Property ResourceKey As String
        ''' <summary>Text put after the label text, e.g. ":".</summary>
        Public Property Suffix As String
        ''' <summary>Shown when the resource file has no text for the key.</summary>
        Public Property Text As String
        ''' <summary>Tooltip used when the resource file has no help for the key.</summary>
        Public Property HelpText As String

        Private Function ResourceFile() As String
            Dim c As Control = Me.Parent
            While c IsNot Nothing
                Dim m As PortalModuleBase = TryCast(c, PortalModuleBase)
                If m IsNot Nothing Then Return m.LocalResourceFile
                c = c.Parent
            End While
            Return Nothing
        End Function

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            Dim key As String = If(String.IsNullOrEmpty(ResourceKey), ID, ResourceKey)
            If key IsNot Nothing AndAlso key.EndsWith(".Text", StringComparison.OrdinalIgnoreCase) Then key = key.Substring(0, key.Length - 5)
            Dim file As String = ResourceFile()
            Dim label As String = Nothing
            Dim help As String = Nothing
            If Not Localization.TryGetString(key & ".Text", file, label) Then label = If(String.IsNullOrEmpty(Text), key, Text)
            If Not Localization.TryGetString(key & ".Help", file, help) Then help = HelpText

            Dim target As Control = Nothing
            If Not String.IsNullOrEmpty(ControlName) Then
                If NamingContainer IsNot Nothing Then target = NamingContainer.FindControl(ControlName)
                If target Is Nothing AndAlso Parent IsNot Nothing Then target = Parent.FindControl(ControlName)
            End If

            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "dnnLabel")
            If target IsNot Nothing Then writer.AddAttribute(HtmlTextWriterAttribute.For, target.ClientID)
            If Not String.IsNullOrEmpty(help) Then writer.AddAttribute(HtmlTextWriterAttribute.Title, help)
            writer.RenderBeginTag(HtmlTextWriterTag.Label)
            writer.Write(label)
            If Not String.IsNullOrEmpty(Suffix) Then writer.Write(HttpUtility.HtmlEncode(Suffix))
            writer.RenderEndTag()
        End Sub

    End Class

End Namespace
