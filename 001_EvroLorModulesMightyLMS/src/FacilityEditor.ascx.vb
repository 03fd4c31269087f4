' Lets a user add a new facility, or change the name and type of an existing one, driven by a
' FacilityEditorData record that the calling page stores through Navigator before redirecting
' here. Page_Load fetches that record on every request. On the first request it binds the
' facility-type list and then fills the form for add or edit mode. The Add/Update button either
' inserts a new FacilitiesInfo built from the form or reloads the stored facility and overwrites
' its name and type. Control then returns to the page named in the record, except after an add
' with the stay box checked, where the form is reset for another entry.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports EvroLor.Modules.MightyLMS.navigator
Imports System.Web
Imports System.Web.Caching
Partial Class FacilityEditor
    Inherits MightyLMS.MightyLMSModuleBase

#Region "Private Members"

    Private _myInfo As FacilityEditorData
#End Region

#Region "Handlers"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fetched on postbacks too, because the button handlers and GoBack depend on the mode,
        ' facility id and return key this record carries.
        _myInfo = Navigator.GetUserControlData(Me.Page, navigator.UserControlKeyType.FacilityEditor)
        If Not IsPostBack Then
            ' Types are bound before loadFacility so that in edit mode prepareForUpdate can find
            ' and select the facility's current type in the list.
            loadFacilityTypes()
            loadFacility()
        End If
        
    End Sub

    Private Sub loadFacility()
        Select Case _myInfo.FacilityUpdateMode
            Case utility.FacilityUpdateMode.add
                prepareForNew()
            Case utility.FacilityUpdateMode.edit
                prepareForUpdate()
        End Select
    End Sub

    Private Sub prepareForNew()
        lblUpdateMode.Text = "Add a New Facility"
        chkStayAfterAdd.Visible = True
        btnAddUpdate.Text = "Add"
        ' Only the name is cleared; the type dropdown keeps its current selection, so after a
        ' stay-and-add the next facility defaults to the previous type.
        txtFacilityName.Text = ""
    End Sub

    Private Sub prepareForUpdate()
        lblUpdateMode.Text = "Update this Facility"
        chkStayAfterAdd.Visible = False
        btnAddUpdate.Text = "Update"
        Dim facility As FacilitiesInfo = FacilitiesController.Facilities_SelectByID(_myInfo.FacilityId)
        txtFacilityName.Text = facility.FacilityName
        ddlFacilityType.Items.FindByValue(facility._FacilityTypeID.ToString).Selected = True
    End Sub

    Private Sub loadFacilityTypes()
        Dim facilityTypes As List(Of FacilityTypesInfo) = FacilityTypesController.FacilityTypes_SelectAll(Me.ModuleId)
        With ddlFacilityType
            .DataTextField = "FacilityType"
            .DataValueField = "FacilityTypeID"
            .DataSource = facilityTypes
            .DataBind()

        End With
    End Sub

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        GoBack()
    End Sub
    Protected Sub btnAddUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddUpdate.Click
        Dim facility As FacilitiesInfo = Nothing
        Select Case _myInfo.FacilityUpdateMode
            Case utility.FacilityUpdateMode.add
                facility = addNew()
                ' With the box checked the user stays on this page with a success message and a
                ' reset form; otherwise the page redirects to the stored return target.
                If chkStayAfterAdd.Checked Then
                    ShowModuleMessage("Facility [" & facility.FacilityName & "] added.", EvroLor.Modules.MightyLMS.utility.MessageType.IsSuccess)
                    prepareForNew()
                Else
                    GoBack()
                End If
            Case utility.FacilityUpdateMode.edit
                update()
                GoBack()
        End Select
    End Sub

#End Region

#Region "Private Methods"
    Private Function addNew() As FacilitiesInfo
        Dim facility As New FacilitiesInfo
        With facility
            ._ModuleID = Me.ModuleId
            .CreatedByUser = Me.UserId
            .CreatedDate = DateTime.Now
            .FacilityName = txtFacilityName.Text.Trim
            ' SelectedValue holds the FacilityTypeID as text, per DataValueField, so it is
            ' converted back to the integer key.
            ._FacilityTypeID = CInt(ddlFacilityType.SelectedValue)
        End With
        FacilitiesController.Facilities_Insert(facility)
        Return facility
    End Function
    Private Sub update()
        ' Reloads the stored record instead of building a new one, so fields the form does not
        ' show, such as creator and module, are kept and only name and type change.
        Dim facility As FacilitiesInfo = FacilitiesController.Facilities_SelectByID(_myInfo.FacilityId)
        With facility
            .FacilityName = txtFacilityName.Text.Trim
            ._FacilityTypeID = CInt(ddlFacilityType.SelectedValue)
        End With
        FacilitiesController.Facilities_Update(facility)
    End Sub

    Private Sub GoBack()
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
    End Sub
#End Region


End Class
