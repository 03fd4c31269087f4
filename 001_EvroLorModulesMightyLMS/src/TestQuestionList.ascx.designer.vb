Option Strict On
Option Explicit On


Partial Public Class TestQuestionList
    
    '''<summary>
    '''lblMainMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMainMessage As Global.EvroLor.Modules.MightyLMS.EvroLorLabel
    
    '''<summary>
    '''pnlQuestionList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlQuestionList As Global.System.Web.UI.WebControls.Panel
    
    '''<summary>
    '''lblTestQuestions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTestQuestions As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''gvQuestionList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gvQuestionList As Global.System.Web.UI.WebControls.GridView
    
    '''<summary>
    '''lnkbtnAddNewQuestion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lnkbtnAddNewQuestion As Global.System.Web.UI.WebControls.LinkButton
End Class
