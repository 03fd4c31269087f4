''' <summary>
''' Exposes a panel's CSS class and an inner label's text as two properties, so a host page can
''' style and fill this message box.
''' </summary>
Public Class EvroLorLabel
    Inherits System.Web.UI.UserControl

#Region " Properties"
    Public Property CssClass() As String
        Get
            Return Me.pnlLabel.CssClass
        End Get
        Set(ByVal value As String)
            Me.pnlLabel.CssClass = value
        End Set
    End Property
    ''' <summary>
    ''' No field backs the text; it is read and written straight through the inner label.
    ''' </summary>
    Public Property Text() As String
        Get
            Return Me.lblMessage.Text
        End Get
        Set(ByVal value As String)
            Me.lblMessage.Text = value
        End Set
    End Property

#End Region

#Region " Event Handlers"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

#End Region

End Class
