' Stand-in for DotNetNuke: DotNetNuke.UI.WebControls.DNNRichTextEditControl (a plain textarea whose
' Value posts back through IPostBackDataHandler; a control added during Load gets it in the page's
' second post-data pass, before the click handlers run).
Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace DotNetNuke.UI.WebControls

    Public Class DNNRichTextEditControl
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Textarea)
        End Sub

        ''' <summary>The text (HTML) in the editor; kept in view state and updated from the posted form.</summary>
        Public Property Value As Object
            Get
                Return ViewState("Value")
            End Get
            Set(v As Object)
                ViewState("Value") = v
            End Set
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            writer.AddAttribute(HtmlTextWriterAttribute.Rows, "10")
            writer.AddAttribute(HtmlTextWriterAttribute.Cols, "60")
            MyBase.AddAttributesToRender(writer)
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            ' A newline right after <textarea> is dropped by browsers, so text starting with one keeps it.
            writer.WriteLine()
            writer.Write(HttpUtility.HtmlEncode(Convert.ToString(Value)))
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim posted As String = postCollection(postDataKey)
            If posted Is Nothing OrElse Not IsEnabled Then Return False
            If String.Equals(posted, Convert.ToString(Value), StringComparison.Ordinal) Then Return False
            Value = posted
            Return True
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

    End Class

End Namespace
