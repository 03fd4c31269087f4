Option Strict Off
Option Explicit On


Partial Public Class ProfessionEditor

    '''<summary>
    '''lblMainMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMainMessage As Global.EvroLor.Modules.MightyLMS.EvroLorLabel

    '''<summary>
    '''lblUpdateMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUpdateMode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblProfNameCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblProfNameCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtProfessionName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtProfessionName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''reqfldProfessionName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents reqfldProfessionName As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lblProfDescCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblProfDescCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtProfessionDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtProfessionDesc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblProfessionEligibility control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblProfessionEligibility As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEligibleForCEUs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEligibleForCEUs As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkElibibleForCEUs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkElibibleForCEUs As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblReqFieldsForProfession control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReqFieldsForProfession As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlMisc1 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkMisc1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc1 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''pnlMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlMisc2 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkMisc2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc2 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''pnlMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlMisc3 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkMisc3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc3 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''pnlMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlMisc4 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMisc4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkMisc4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkMisc4 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''btnAddUpdate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddUpdate As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''btnReturn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnReturn As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''chkStayAfterAdd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkStayAfterAdd As Global.System.Web.UI.WebControls.CheckBox
End Class
