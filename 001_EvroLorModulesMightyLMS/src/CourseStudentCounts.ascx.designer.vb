Option Strict On
Option Explicit On


Partial Public Class courseStudentCounts

    '''<summary>
    '''lnkbtnShowStudentCounts control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lnkbtnShowStudentCounts As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''pnlStudentCounts control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlStudentCounts As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblMaxAttendees control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMaxAttendees As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblSeatsAvailable control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSeatsAvailable As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblRegistered control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRegistered As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCompletedCourse control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCompletedCourse As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCompletedTest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCompletedTest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblPassedTest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPassedTest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblFailedTest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFailedTest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCompletedEvaluation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCompletedEvaluation As Global.System.Web.UI.WebControls.Label
End Class
