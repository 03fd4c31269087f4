' Provides the add and edit screen for a profession record: a name, a description, a CEU
' eligibility flag and four flags for required miscellaneous student fields. Page_Load reads the
' navigation data, which holds the add or edit mode and the profession id. On the first request
' only, it hides any misc panel whose label setting is blank, then fills the form either empty or
' from the stored record. The Add/Update button inserts or updates according to the same mode,
' then either stays on the form for another add or returns with a success message.
Imports System.Web
Imports System.Web.UI.WebControls
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization

Public Class ProfessionEditor
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Set on every request, postbacks included, because btnAddUpdate_Click reads the mode and
    ''' profession id from it.
    ''' </summary>
    Private _myInfo As navigator.ProfessionEditorData

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            _myInfo = CType(navigator.GetUserControlData(Page, navigator.UserControlKeyType.ProfessionEditor), navigator.ProfessionEditorData)
            ' Also stored on the base class property.
            MyUserControlData = _myInfo
            ' The form is filled only on the first request, so the values a user typed survive the
            ' postback and are not overwritten before the click handler reads them.
            If Not IsPostBack Then
                loadMisc()
                loadProfession()
            End If
        Catch exc As Exception
            ' Any failure while preparing the screen is shown in the module and logged instead of
            ' propagating.
            ShowModuleMsgAndLogEx(exc, "attempting to prepare the add/edit Profession screen")
        End Try

    End Sub

    Private Sub loadProfession()
        ' A mode that matches neither case leaves the controls as the markup defines them.
        Select Case _myInfo.ProfessionUpdateMode

            Case utility.ProfessionUpdateMode.add
                prepareForNew()

            Case utility.ProfessionUpdateMode.edit
                prepareForUpdate()

        End Select

    End Sub

    Private Sub prepareForNew()
        lblUpdateMode.Text = "Add a New Profession"
        ' The stay-after-add checkbox is offered only in add mode.
        chkStayAfterAdd.Visible = True
        btnAddUpdate.Text = "Add"
        ' Only the text boxes are reset, so this same call can clear the form after a successful
        ' add when the user chooses to stay.
        txtProfessionName.Text = ""
        txtProfessionDesc.Text = ""


    End Sub

    Private Sub prepareForUpdate()
        lblUpdateMode.Text = "Update this Profession"
        chkStayAfterAdd.Visible = False
        btnAddUpdate.Text = "Update"

        ' In edit mode the form is filled from the stored record with the id taken from the
        ' navigation data.
        Dim prof As SqlDataProvider.ProfessionsInfo = SqlDataProvider.ProfessionsController.Professions_SelectByID(_myInfo.ProfessionId)

        txtProfessionName.Text = prof.ProfessionName
        txtProfessionDesc.Text = prof.ProfessionDesc
        chkElibibleForCEUs.Checked = prof.IsEligibleForCEUs
        chkMisc1.Checked = prof.IsMisc1Required
        chkMisc2.Checked = prof.IsMisc2Required
        chkMisc3.Checked = prof.IsMisc3Required
        chkMisc4.Checked = prof.IsMisc4Required

    End Sub

    Private Sub loadMisc()
        'initialize settings info, show misc student info input fields if specified

        Dim misc1 = settingsHelper.StudentProfileMisc1(TabModuleId)
        Dim misc2 = settingsHelper.StudentProfileMisc2(TabModuleId)
        Dim misc3 = settingsHelper.StudentProfileMisc3(TabModuleId)
        Dim misc4 = settingsHelper.StudentProfileMisc4(TabModuleId)

        ' A blank label setting hides the whole panel, so that misc checkbox is not offered; for
        ' example, if only misc2 is set, only panel 2 is shown.
        If misc1 <> "" Then
            lblMisc1.Text = misc1
        Else
            pnlMisc1.Visible = False
        End If

        If misc2 <> "" Then
            lblMisc2.Text = misc2
        Else
            pnlMisc2.Visible = False
        End If

        If misc3 <> "" Then
            lblMisc3.Text = misc3
        Else
            pnlMisc3.Visible = False
        End If

        If misc4 <> "" Then
            lblMisc4.Text = misc4
        Else
            pnlMisc4.Visible = False
        End If

    End Sub

    Protected Sub btnReturn_Click(sender As Object, e As EventArgs) Handles btnReturn.Click
        GoBack(utility.MessageType.none, "")
    End Sub

    Private Function addNew() As SqlDataProvider.ProfessionsInfo
        ' The new record is stamped with this module, the current user and the current time, and
        ' its text values are trimmed before insert.
        Dim prof As New SqlDataProvider.ProfessionsInfo

        With prof
            ._ModuleID = ModuleId
            .CreatedByUser = UserId
            .CreatedDate = Date.Now
            .ProfessionName = txtProfessionName.Text.Trim
            .ProfessionDesc = txtProfessionDesc.Text.Trim
            .IsEligibleForCEUs = chkElibibleForCEUs.Checked
            .IsMisc1Required = chkMisc1.Checked
            .IsMisc2Required = chkMisc2.Checked
            .IsMisc3Required = chkMisc3.Checked
            .IsMisc4Required = chkMisc4.Checked
        End With
        SqlDataProvider.ProfessionsController.Professions_Insert(prof)
        Return prof

    End Function

    Private Function update() As SqlDataProvider.ProfessionsInfo

        ' Re-reads the stored record and overwrites only the editable fields, so the other
        ' columns, such as the creation data, keep their stored values.
        Dim prof = SqlDataProvider.ProfessionsController.Professions_SelectByID(_myInfo.ProfessionId)
        With prof
            .ProfessionName = txtProfessionName.Text.Trim
            .ProfessionDesc = txtProfessionDesc.Text.Trim
            .IsEligibleForCEUs = chkElibibleForCEUs.Checked
            .IsMisc1Required = chkMisc1.Checked
            .IsMisc2Required = chkMisc2.Checked
            .IsMisc3Required = chkMisc3.Checked
            .IsMisc4Required = chkMisc4.Checked
        End With
        SqlDataProvider.ProfessionsController.Professions_Update(prof)
        Return prof

    End Function

    Protected Sub btnAddUpdate_Click(sender As Object, e As EventArgs) Handles btnAddUpdate.Click
        Dim prof As SqlDataProvider.ProfessionsInfo = Nothing
        Select Case _myInfo.ProfessionUpdateMode

            Case utility.ProfessionUpdateMode.add
                prof = addNew()
                ' When checked, the page shows the message and resets the form for another entry;
                ' otherwise it returns to the previous screen carrying the message.
                If chkStayAfterAdd.Checked Then
                    ShowModuleMessage("Profession [" & prof.ProfessionName & "] added", utility.MessageType.IsSuccess)
                    prepareForNew()
                Else
                    GoBack(utility.MessageType.IsSuccess, "Profession [" & prof.ProfessionName & "] added")
                End If

            Case utility.ProfessionUpdateMode.edit
                prof = update()
                ' Edit mode always returns to the previous screen after saving.
                GoBack(utility.MessageType.IsSuccess, "Profession [" & prof.ProfessionName & "] updated")

        End Select

    End Sub

End Class
