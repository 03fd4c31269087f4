Option Strict On
Option Explicit On


Partial Public Class StudentCEUs

    '''<summary>
    '''pnlMyCEUs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlMyCEUs As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblCEUsAllowed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCEUsAllowed As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCEUsAwardedCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCEUsAwardedCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCEUsAwarded control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCEUsAwarded As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlRemainingCEUs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlRemainingCEUs As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''phLine control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents phLine As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''lblCEUsRemainingCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCEUsRemainingCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCEUsRemaining control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCEUsRemaining As Global.System.Web.UI.WebControls.Label
End Class
