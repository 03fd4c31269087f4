' Lets the signed-in portal user create or edit a student profile. It fills the address fields
' from the user's portal profile and binds the module's profession and facility lists. On submit
' it saves a student record and writes the address back to the portal profile. Page_Load fetches
' the navigator data for this control. On the first request only, loadUserInfo picks insert or
' update mode from IsStudent and stores that choice in lbSubmit.CommandName, which lbSubmit_Click
' passes to InsertUpdateStudent. Dropdown postbacks switch the state text box, the other-facility
' box and the misc validators on or off.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Partial Public Class StudentProfile
    Inherits MightyLMSModuleBase

#Region "Private Properties"

    ''' <summary>
    ''' Per-control data from the navigator; loadUserInfo reads IsStudent from it to choose between
    ''' insert and update mode.
    ''' </summary>
    Dim _myInfo As navigator.StudentProfileData

#End Region

#Region "Event Handlers"

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Fetched again on every request, postbacks included, because a control field keeps no
        ' value between requests.
        _myInfo = CType(navigator.GetUserControlData(Page, navigator.UserControlKeyType.StudentProfile), navigator.StudentProfileData)
        Me.HideModuleMessage()

        ' Lists and values are loaded only on the first request. On postback the controls keep
        ' their view state, so reloading them would overwrite the user's edits and the submit
        ' button's CommandName.
        If Not Page.IsPostBack Then
            loadUserInfo()
        End If

    End Sub

    Protected Sub lbSubmit_Click(sender As Object, e As EventArgs) Handles lbSubmit.Click

        ' CommandName is "Insert" or "Update", as set by loadUserInfo. On failure
        ' InsertUpdateStudent has already written the error to lblMessage, so the page stays where
        ' it is.
        If Me.InsertUpdateStudent(lbSubmit.CommandName) Then
            'go to StudentDashboard
            Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentDashboard)
        End If

    End Sub

    Protected Sub lbCancel_Click(sender As Object, e As EventArgs) Handles lbCancel.Click

        ' Users who already hold the students role go back to the dashboard. Anyone else, such as
        ' a user cancelling before a profile exists, goes to the site root.
        If DotNetNuke.Security.PortalSecurity.IsInRole("MightyLMS Students") Then
            'go to StudentDashboard
            Navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentDashboard)
        Else
            Response.Redirect("~/")
        End If

    End Sub

    Protected Sub ddlFacility_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlFacility.SelectedIndexChanged

        ' The selected facility is looked up by ID, and the free-text facility box is shown only
        ' when its type is "other". InsertUpdateOtherFacility uses the same test when saving.
        If utility.IsFacilityTypeOther(FacilitiesController.Facilities_SelectByID(CInt(ddlFacility.SelectedItem.Value))) Then
            lblOtherFacility.Visible = True
            txtOtherFacility.Visible = True
        Else
            lblOtherFacility.Visible = False
            txtOtherFacility.Visible = False
        End If

    End Sub

    Protected Sub ddlProfession_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlProfession.SelectedIndexChanged

        ' Which of the four misc fields are required depends on the profession, so the validators
        ' are reset on each change.
        setValMisc()

    End Sub

    Protected Sub ddlCountry_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlCountry.SelectedIndexChanged

        ' Regions are fetched under the parent key "Country.<value>" and preselected by display
        ' text from the saved profile region. The old region stays selected only if the new
        ' country has an entry with that text.
        loadList(ddlState, "Region", If(Me.UserInfo.Profile.Region, String.Empty), True, "Country." + ddlCountry.SelectedItem.Value.ToString())

        ' A count of 1 means only the "Please Select" placeholder from loadList, so the country
        ' has no region entries. The free-text box then replaces the dropdown, and reqState is
        ' enabled only while the text box is in use.
        If ddlState.Items.Count <= 1 Then
            ddlState.Visible = False
            txtState.Visible = True
            txtState.Text = If(Me.UserInfo.Profile.Region, String.Empty)
            reqState.Enabled = True
        Else
            ddlState.Visible = True
            txtState.Visible = False
            reqState.Enabled = False
        End If

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Both the profession list and the facility list must be non-empty, or a warning is shown and
    ''' the signup panel is hidden. The profession list must be bound before setValMisc or
    ''' loadStudentInfo runs, because both read its selected item.
    ''' </summary>
    Private Sub loadUserInfo()

        loadUserProfileInfo()

        If loadProfessions() Then
            If loadFacilities() Then
                loadMisc()
                ' Existing students get their stored values and update mode. New users get
                ' validators for the default-selected profession and insert mode.
                If _myInfo.IsStudent Then
                    'load Student info if exists
                    loadStudentInfo()
                    lbSubmit.Text = "Update Profile"
                    lbSubmit.CommandName = "Update"
                Else
                    setValMisc()
                    lbSubmit.Text = "Create Profile"
                    lbSubmit.CommandName = "Insert"
                End If
            Else
                Me.ShowModuleMessage("Sorry, no Facilities have been created so you will not be able to create your profile." + _
                                     "</p><p>Please contact the System Administration to request that at least one Facility be added.", utility.MessageType.IsWarning)
                pnlSignup.Visible = False
            End If
        Else
            Me.ShowModuleMessage("<p>Sorry, no Professions have been created so you will not be able to create your profile.</p>" + _
                                 "<p>Please contact the System Administration to request that at least one Profession be added.</p>", utility.MessageType.IsWarning)
            pnlSignup.Visible = False
        End If

    End Sub

    Private Sub loadUserProfileInfo()

        Dim street As String
        Dim unit As String
        Dim city As String
        Dim country As String
        Dim region As String
        Dim postalCode As String
        Dim telephone As String

        lblName.Text = Me.UserInfo.DisplayName
        lblEmail.Text = Me.UserInfo.Email

        ' Null or empty profile values become String.Empty, so the text boxes and loadList always
        ' receive a real string; loadList reads SelectedValue.Length, which needs a non-null
        ' value.
        street = CType(IIf(String.IsNullOrEmpty(Me.UserInfo.Profile.Street) = False, Me.UserInfo.Profile.Street, String.Empty), String)
        unit = CType(IIf(String.IsNullOrEmpty(Me.UserInfo.Profile.Unit) = False, Me.UserInfo.Profile.Unit, String.Empty), String)
        city = CType(IIf(String.IsNullOrEmpty(Me.UserInfo.Profile.City) = False, Me.UserInfo.Profile.City, String.Empty), String)
        country = CType(IIf(String.IsNullOrEmpty(Me.UserInfo.Profile.Country) = False, Me.UserInfo.Profile.Country, String.Empty), String)
        region = CType(IIf(String.IsNullOrEmpty(Me.UserInfo.Profile.Region) = False, Me.UserInfo.Profile.Region, String.Empty), String)
        postalCode = CType(IIf(String.IsNullOrEmpty(Me.UserInfo.Profile.PostalCode) = False, Me.UserInfo.Profile.PostalCode, String.Empty), String)
        telephone = CType(IIf(String.IsNullOrEmpty(Me.UserInfo.Profile.Telephone) = False Or IsNothing(Me.UserInfo.Profile.Telephone) = False, Me.UserInfo.Profile.Telephone, String.Empty), String)

        txtAddress1.Text = street
        txtAddress2.Text = unit
        txtCity.Text = city
        ' Country is preselected by display text, because InsertUpdateStudent stores
        ' SelectedItem.Text in the profile.
        loadList(ddlCountry, "Country", country, True, "")
        ' The region list depends on the country selected just above, so this call must follow it.
        loadList(ddlState, "Region", region, True, "Country." + ddlCountry.SelectedItem.Value.ToString())

        ' Applies the same placeholder-only test as the country change handler.
        If ddlState.Items.Count <= 1 Then
            ddlState.Visible = False
            txtState.Visible = True
            txtState.Text = region
            reqState.Enabled = True
        End If

        txtZip.Text = postalCode
        txtPhone.Text = telephone

    End Sub

    Private Function loadProfessions() As Boolean

        ' Returning False makes loadUserInfo hide the form and show a warning.
        Dim Professions As List(Of ProfessionsInfo) = ProfessionsController.Professions_SelectAll(Me.ModuleId)

        If Professions Is Nothing Or Professions.Count = 0 Then
            Return False
        Else
            ' Values are profession IDs, so CInt on SelectedItem.Value in setValMisc and
            ' InsertUpdateStudent yields an ID.
            ddlProfession.DataTextField = "ProfessionName"
            ddlProfession.DataValueField = "ProfessionID"
            ddlProfession.DataSource = Professions
            ddlProfession.DataBind()
        End If

        Return True

    End Function

    Private Function loadFacilities() As Boolean

        Dim Facilities As List(Of FacilitiesInfo) = FacilitiesController.Facilities_SelectAll(Me.ModuleId)

        If Facilities Is Nothing Or Facilities.Count = 0 Then
            Return False
        Else
            ddlFacility.DataTextField = "FacilityName"
            ddlFacility.DataValueField = "FacilityID"
            ddlFacility.DataSource = Facilities
            ddlFacility.DataBind()
        End If

        Return True

    End Function

    Private Sub loadMisc()

        ' Labels for up to four misc fields come from the tab-module settings. A blank label hides
        ' that field's whole panel.
        Dim misc1Name As String = settingsHelper.StudentProfileMisc1(Me.TabModuleId)
        Dim misc2Name As String = settingsHelper.StudentProfileMisc2(Me.TabModuleId)
        Dim misc3Name As String = settingsHelper.StudentProfileMisc3(Me.TabModuleId)
        Dim misc4Name As String = settingsHelper.StudentProfileMisc4(Me.TabModuleId)

        If misc1Name <> "" Then
            lblMisc1.Text = misc1Name
        Else
            pnlMisc1.Visible = False
        End If

        If misc2Name <> "" Then
            lblMisc2.Text = misc2Name
        Else
            pnlMisc2.Visible = False
        End If

        If misc3Name <> "" Then
            lblMisc3.Text = misc3Name
        Else
            pnlMisc3.Visible = False
        End If

        If misc4Name <> "" Then
            lblMisc4.Text = misc4Name
        Else
            pnlMisc4.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Uses whatever profession is currently selected; right after DataBind with no explicit
    ''' choice, that is the first one in the list.
    ''' </summary>
    Private Sub setValMisc()

        Dim prof As ProfessionsInfo = ProfessionsController.Professions_SelectByID(CInt(ddlProfession.SelectedItem.Value))

        reqMisc1.Enabled = prof.IsMisc1Required
        reqMisc2.Enabled = prof.IsMisc2Required
        reqMisc3.Enabled = prof.IsMisc3Required
        reqMisc4.Enabled = prof.IsMisc4Required

    End Sub

    Private Sub loadStudentInfo()

        Try
            ' Any failure in this block is caught and shown in lblMessage instead of stopping the
            ' page. That includes a stored profession or facility ID that is absent from its
            ' dropdown, because assigning an unknown SelectedValue throws.
            Dim studentInfo As StudentsInfo = StudentsController.Students_SelectByID(utility.StudentID)
            ddlProfession.SelectedValue = CStr(studentInfo._ProfessionID)
            ' Must run after the stored profession is selected, so the validators match that
            ' profession rather than the default.
            setValMisc()

            ddlFacility.SelectedValue = CStr(studentInfo._FacilityID)
            'Other Faclity
            If utility.IsFacilityTypeOther(FacilitiesController.Facilities_SelectByID(studentInfo._FacilityID)) Then
                Dim otherFacility As String = String.Empty
                Dim otherFacilities As List(Of OtherFacilitiesInfo) = OtherFacilitiesController.OtherFacilities_SelectBy_StudentID(studentInfo.StudentID)
                ' Starts with the first record, then keeps the name of any record with a strictly
                ' later CreatedDate. Example: records created on day 1, 5 and 3 yield the day-5
                ' name. On equal dates the earlier record in the list wins.
                otherFacility = otherFacilities(0).OtherFacilityName
                'If more than one, use the latest
                If otherFacilities.Count > 1 Then
                    Dim dtPrev As Date = CType(otherFacilities(0).CreatedDate, Date)
                    Dim dtPrevComp As Date = Nothing
                    For Each otherFac As OtherFacilitiesInfo In otherFacilities
                        dtPrevComp = CType(otherFac.CreatedDate, Date)
                        If dtPrevComp > dtPrev Then
                            dtPrev = dtPrevComp
                            otherFacility = otherFac.OtherFacilityName
                        End If
                    Next
                End If

                Me.txtOtherFacility.Text = otherFacility
                lblOtherFacility.Visible = True
                txtOtherFacility.Visible = True
            End If

            txtMisc1.Text = studentInfo.Misc1
            txtMisc2.Text = studentInfo.Misc2
            txtMisc3.Text = studentInfo.Misc3
            txtMisc4.Text = studentInfo.Misc4

        Catch ex As Exception
            ' Shown with the same warning styling as the save error.
            lblMessage.Text = "Unable to load info for this Student: " + ex.Message
            lblMessage.CssClass = "dnnFormMessage dnnFormWarning"
            lblMessage.Visible = True
        End Try

    End Sub

    Private Function InsertUpdateStudent(ByVal action As String) As Boolean

        Try
            ' Built entirely from the form controls; in update mode StudentID is filled from
            ' utility.StudentID just before saving.
            Dim studentInfo As StudentsInfo = New StudentsInfo
            studentInfo._ModuleID = Me.ModuleId
            studentInfo._UserID = Me.UserId
            studentInfo._ProfessionID = CInt(ddlProfession.SelectedItem.Value)
            studentInfo._FacilityID = CInt(ddlFacility.SelectedItem.Value)
            studentInfo.Address1 = txtAddress1.Text
            studentInfo.Address2 = txtAddress2.Text
            studentInfo.City = txtCity.Text
            ' Stores the dropdown text when the country has region entries beyond the placeholder,
            ' and otherwise the free-text state.
            studentInfo.State = If(ddlState.Items.Count > 1, ddlState.SelectedItem.Text, txtState.Text)
            studentInfo.Country = ddlCountry.SelectedItem.Text
            studentInfo.Zip = txtZip.Text
            studentInfo.Phone = txtPhone.Text
            studentInfo.Misc1 = txtMisc1.Text
            studentInfo.Misc2 = txtMisc2.Text
            studentInfo.Misc3 = txtMisc3.Text
            studentInfo.Misc4 = txtMisc4.Text
            studentInfo.IsActive = True
            ' Created date and user are stamped on inserts and updates alike.
            studentInfo.CreatedDate = Date.Now.ToString()
            studentInfo.CreatedByUser = Me.UserId

            If action = "Insert" Then
                StudentsController.Students_Insert(studentInfo)
                ' Only an insert adds the role; lbCancel_Click later relies on it to send the user
                ' to the dashboard.
                addStudentToRole()
            ElseIf action = "Update" Then
                studentInfo.StudentID = utility.StudentID
                StudentsController.Students_Update(studentInfo)
            End If

            'Update user info as well
            Me.UserInfo.Profile.SetProfileProperty("Street", txtAddress1.Text)
            Me.UserInfo.Profile.SetProfileProperty("Unit", txtAddress2.Text)
            Me.UserInfo.Profile.SetProfileProperty("City", txtCity.Text)


            ' Region is written as text, which is how loadUserProfileInfo and the country handler
            ' preselect it on a later visit.
            If ddlState.Items.Count > 1 Then
                Me.UserInfo.Profile.SetProfileProperty("Region", ddlState.SelectedItem.Text)
            Else
                Me.UserInfo.Profile.SetProfileProperty("Region", txtState.Text)
            End If

            Me.UserInfo.Profile.SetProfileProperty("Country", ddlCountry.SelectedItem.Text)
            Me.UserInfo.Profile.SetProfileProperty("PostalCode", txtZip.Text)
            Me.UserInfo.Profile.SetProfileProperty("Telephone", txtPhone.Text)
            ' Saves the profile values set above to the portal together with the user record.
            DotNetNuke.Entities.Users.UserController.UpdateUser(Me.PortalId, Me.UserInfo)

            'Add Other Facility as needed
            InsertUpdateOtherFacility(studentInfo, action)

            ' True is returned only when every save above finished without throwing; any exception
            ' goes to the catch block, which reports it and returns False.
            Return True

        Catch ex As Exception
            lblMessage.Text = "Unable to add this Student: " + ex.Message
            lblMessage.CssClass = "dnnFormMessage dnnFormWarning"
            lblMessage.Visible = True
            Return False
        End Try

    End Function

    Private Sub addStudentToRole()

        Dim objRoleController As New DotNetNuke.Security.Roles.RoleController()
        Dim objRole As DotNetNuke.Security.Roles.RoleInfo = objRoleController.GetRoleByName(Me.PortalId, "MightyLMS Students")
        ' Null.NullDate for both the start and the expiry date gives the role membership no time
        ' limits.
        objRoleController.AddUserRole(Me.PortalId, Me.UserInfo.UserID, objRole.RoleID, DotNetNuke.Common.Utilities.Null.NullDate, DotNetNuke.Common.Utilities.Null.NullDate)

    End Sub

    ''' <summary>
    ''' Only facilities of the "other" type get an other-facility record. On update, the student's
    ''' existing records are searched for an exact name match. A match is updated in place,
    ''' refreshing its CreatedDate; otherwise a new record is added. Example: the student has
    ''' "Clinic A" and types "Clinic B", so a new record with the current time becomes the newest
    ''' one shown by loadStudentInfo. Retyping "Clinic A" later re-stamps that record and makes it
    ''' the newest again.
    ''' </summary>
    Private Function InsertUpdateOtherFacility(ByVal infoStudent As StudentsInfo, ByVal action As String) As Boolean

        Dim infoFacility As FacilitiesInfo = FacilitiesController.Facilities_SelectByID(infoStudent._FacilityID)

        If utility.IsFacilityTypeOther(infoFacility) Then
            'Insert this new Facility as an Other Facility
            Dim OtherFacilityID As Integer = -1
            Dim infoOtherFacility As New OtherFacilitiesInfo()
            infoOtherFacility.OtherFacilityName = Me.txtOtherFacility.Text
            infoOtherFacility._StudentID = infoStudent.StudentID
            infoOtherFacility._FacilityTypeID = infoFacility._FacilityTypeID
            ' Set on every save, so an updated record also becomes the latest one.
            infoOtherFacility.CreatedDate = CStr(Date.Now)
            infoOtherFacility.CreatedByUser = Me.UserId

            If action = "Insert" Then
                OtherFacilitiesController.OtherFacilities_Insert(infoOtherFacility)
            ElseIf action = "Update" Then
                Dim IsNewFacility As Boolean = True
                Dim currentStudentOtherFacilities As List(Of OtherFacilitiesInfo) = OtherFacilitiesController.OtherFacilities_SelectBy_StudentID(utility.StudentID)
                If Not currentStudentOtherFacilities Is Nothing Then
                    For Each otherFacility As OtherFacilitiesInfo In currentStudentOtherFacilities
                        If otherFacility.OtherFacilityName = Me.txtOtherFacility.Text Then
                            OtherFacilityID = otherFacility.OtherFacilityID
                            IsNewFacility = False
                            Exit For
                        End If
                    Next
                End If
                If IsNewFacility Then
                    OtherFacilitiesController.OtherFacilities_Insert(infoOtherFacility)
                Else
                    infoOtherFacility.OtherFacilityID = OtherFacilityID
                    OtherFacilitiesController.OtherFacilities_Update(infoOtherFacility)
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Binds a portal list such as Country or Region, filtered by parent key and portal when a key
    ''' is given. It then adds a "Please Select" item with value "-1" at index 0. The item is
    ''' preselected by value, or by text when UseDisplayText is set. An empty SelectedValue or no
    ''' match leaves nothing explicitly selected. The Items.Count &lt;= 1 checks elsewhere depend on
    ''' this single placeholder.
    ''' </summary>
    Private Sub loadList(ByVal ListControl As System.Web.UI.WebControls.ListControl, ByVal ListName As String, ByVal SelectedValue As String, Optional ByVal UseDisplayText As Boolean = False, Optional ByVal ParentKey As String = "")

        Dim obj As New DotNetNuke.Common.Lists.ListController()
        Dim listCollection As IEnumerable(Of DotNetNuke.Common.Lists.ListEntryInfo)
        If (ParentKey.Length > 0) Then
            listCollection = obj.GetListEntryInfoItems(ListName, ParentKey, Me.PortalId)
        Else
            listCollection = obj.GetListEntryInfoItems(ListName)
        End If

        ListControl.DataTextField = "Text"
        ListControl.DataValueField = "Value"
        ListControl.DataSource = listCollection
        With ListControl
            .DataBind()
            ' Inserted after DataBind, because binding replaces the whole item list.
            .Items.Insert(0, New System.Web.UI.WebControls.ListItem("Please Select", "-1"))
            If SelectedValue.Length > 0 Then
                If UseDisplayText = False Then
                    If Not ListControl.Items.FindByValue(SelectedValue) Is Nothing Then
                        ListControl.Items.FindByValue(SelectedValue).Selected = True
                    End If
                Else
                    If Not ListControl.Items.FindByText(SelectedValue) Is Nothing Then
                        ListControl.Items.FindByText(SelectedValue).Selected = True
                    End If
                End If
            End If
        End With
    End Sub

#End Region


End Class
