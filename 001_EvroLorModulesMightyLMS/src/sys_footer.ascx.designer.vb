Option Strict On
Option Explicit On

Partial Public Class footer

    '''<summary>
    '''lnkSysAdminDashboard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lnkSysAdminDashboard As Global.System.Web.UI.WebControls.LinkButton
End Class
