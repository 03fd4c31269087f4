' Shows the module's facilities in a grid and sends the user to the facility editor or back to the
' previous screen. Page_Load takes the return destination from the ReturnToUserControl query
' value, defaulting to the system admin dashboard, and binds the grid only on the first request.
' New and edit actions store a FacilityEditorData record with Navigator, naming FacilityList as
' the editor's return target, and then redirect to the editor. Deleting asks for browser
' confirmation, removes the facility and rebinds the grid only when the delete succeeds.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports EvroLor.Modules.MightyLMS.navigator
Imports System.Web
Imports System.Web.Caching
Partial Public Class FacilityList
    Inherits MightyLMS.MightyLMSModuleBase

#Region "Private Members"

    Private _returnToUserControl As navigator.UserControlKeyType = UserControlKeyType.SysAdminDashboard
#End Region

#Region "Handlers"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Request.QueryString("ReturnToUserControl") Is Nothing Then
            _returnToUserControl = Request.QueryString("ReturnToUserControl")
        End If

        ' On postbacks the grid is rebuilt from view state rather than requeried; it is rebound
        ' explicitly after a successful delete.
        If Not IsPostBack Then
            loadFacilityList()
        End If

    End Sub

    Private Sub loadFacilityList()

        Dim facilities As List(Of FacilitiesInfo) = FacilitiesController.Facilities_SelectAll(Me.ModuleId)
        Me.gvFacilityList.DataSource = facilities
        Me.gvFacilityList.DataBind()

    End Sub

    Protected Sub btnNewFacility_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewFacility.Click

        ' Add mode passes -1 as the facility id; the editor's add path never reads that id.
        Navigator.SetUserControlData(Me.Page, New FacilityEditorData(UserControlKeyType.FacilityEditor, UserControlKeyType.FacilityList, utility.FacilityUpdateMode.add, -1))
        Navigator.RedirectToUserControlByKey(UserControlKeyType.FacilityEditor)
    End Sub

    Protected Sub gvFacilityList_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvFacilityList.RowCommand
        ' Both row commands expect the facility's integer ID in CommandArgument.
        Dim facilityid As Integer = CInt(e.CommandArgument.ToString)
        Select Case e.CommandName.ToLower
            Case "editfacility"
                editFacility(facilityid)
            Case "deletefacility"
                If deleteFacility(facilityid) Then
                    loadFacilityList()
                End If
        End Select
    End Sub

    Private Function deleteFacility(ByVal facilityId As Integer) As Boolean
        Dim facility As FacilitiesInfo = FacilitiesController.Facilities_SelectByID(facilityId)
        ' Any exception from the delete is shown as a warning and returns False, so the grid is
        ' not rebound and still lists the facility.
        Try
            FacilitiesController.Facilities_Delete(facility)
            ShowModuleMessage("Facility [" & facility.FacilityName & "] Deleted", utility.MessageType.IsSuccess)
            Return True
        Catch ex As Exception
            ShowModuleMessage("Sorry, Unable to delete the Facility named [" & facility.FacilityName & "], probably because there are one or more Students associated with it", utility.MessageType.IsWarning)
            Return False
        End Try
    End Function

    Protected Sub gvFacilityList_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvFacilityList.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim facility As FacilitiesInfo = CType(e.Row.DataItem, FacilitiesInfo)
            Dim delImgButton As ImageButton = CType(e.Row.FindControl("imgbtnDelete"), ImageButton)
            ' The name is JavaScript-string encoded so quotes or backslashes in it stay inside the
            ' message literal; returning false from confirm cancels the delete postback.
            delImgButton.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete the Facility [" & HttpUtility.JavaScriptStringEncode(facility.FacilityName) & "] ?')")
        End If
    End Sub

    Private Sub editFacility(ByVal facilityId As Integer)
        ' The editor reads this record on its next load, and FacilityList as the return key brings
        ' its Return and save actions back to this list.
        Navigator.SetUserControlData(Me.Page, New FacilityEditorData(UserControlKeyType.FacilityEditor, UserControlKeyType.FacilityList, utility.FacilityUpdateMode.edit, facilityId))
        Navigator.RedirectToUserControlByKey(UserControlKeyType.FacilityEditor)
    End Sub

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        Navigator.RedirectToUserControlByKey(_returnToUserControl)
    End Sub

#End Region

End Class
