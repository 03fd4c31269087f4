' Footer user control whose single link sends the user to the system administration dashboard. It
' relies on its Navigator property being set before the click is handled.
Imports System.Web.UI

Public Class footer
    Inherits System.Web.UI.UserControl

    '''<summary>
    '''Navigator property
    '''</summary>
    Protected Property Navigator() As navigator
        Get
            Return _navigator
        End Get
        Set(ByVal value As navigator)
            _navigator = value
        End Set
    End Property
    Private _navigator As navigator

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub lnkSysAdminDashboard_Click(sender As Object, e As EventArgs) Handles lnkSysAdminDashboard.Click
        ' Uses the backing field directly, so it needs whatever the host assigned through
        ' Navigator.
        _navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.SysAdminDashboard)
    End Sub
End Class
