' Shows the signed-in student's account details and links to edit the profile or manage the
' password. On the first request only, it returns early when utility.StudentID is -1. Otherwise
' loadMisc sets the four optional field captions from settings for TabModuleId, then loadUserInfo
' shows DisplayName and Email and calls loadStudentInfo for the stored student record. The host
' must set TabModuleId, DisplayName and Email before Load, and TabId, UserId and Navigator before
' a link is clicked.
Imports DotNetNuke.Common
Imports System.Web
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports EvroLor.Modules.MightyLMS.navigator


Public Class StudentAccount
    Inherits System.Web.UI.UserControl

    Public Property Navigator As navigator
    Public Property ModuleId As Integer
    Public Property TabModuleId As Integer
    Public Property TabId As Integer
    Public Property UserId As Integer

    ''' <summary>
    ''' Has no backing field of its own; reads and writes pnlMyAccount.CssClass directly.
    ''' </summary>
    Public Property cssClass As String
        Set(value As String)
            pnlMyAccount.CssClass = value
        End Set
        Get
            Return pnlMyAccount.CssClass
        End Get
    End Property

    Public Property DisplayName() As String
        Get
            Return _displayName
        End Get
        Set(ByVal Value As String)
            _displayName = Value
        End Set
    End Property
    Private _displayName As String

    Public Property Email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property
    Private _email As String

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Postbacks reload nothing, so the labels keep whatever the first request set.
        If IsPostBack = False Then
            ' Returning here skips loadMisc as well, so the misc panels stay visible with their
            ' markup defaults.
            If utility.StudentID = -1 Then
                Return
            End If

            loadMisc()
            loadUserInfo()
        End If
    End Sub

    ''' <summary>
    ''' Each of the four slots works the same way: an empty caption hides its whole panel. The value
    ''' label inside that panel is still filled by loadStudentInfo but is never seen.
    ''' </summary>
    Private Sub loadMisc()
        Dim Misc1 As String = settingsHelper.StudentProfileMisc1(TabModuleId)
        Dim Misc2 As String = settingsHelper.StudentProfileMisc2(TabModuleId)
        Dim Misc3 As String = settingsHelper.StudentProfileMisc3(TabModuleId)
        Dim Misc4 As String = settingsHelper.StudentProfileMisc4(TabModuleId)

        If Misc1 <> "" Then
            lblMisc1.Text = Misc1
        Else
            pnlMisc1.Visible = False
        End If

        If Misc2 <> "" Then
            lblMisc2.Text = Misc2
        Else
            pnlMisc2.Visible = False
        End If

        If Misc3 <> "" Then
            lblMisc3.Text = Misc3
        Else
            pnlMisc3.Visible = False
        End If

        If Misc4 <> "" Then
            lblMisc4.Text = Misc4
        Else
            pnlMisc4.Visible = False
        End If
    End Sub

    Private Sub loadUserInfo()
        ' Label text is rendered without encoding, so user-supplied values go through HtmlEncode
        ' first.
        lblName.Text = HttpUtility.HtmlEncode(DisplayName)
        lblEmail.Text = HttpUtility.HtmlEncode(Email)
        loadStudentInfo()
    End Sub

    Private Sub loadStudentInfo()
        'get student info
        Try

            ' All lookups share one Try. An exception at any step stops the remaining labels from
            ' being filled, while labels set before it keep their values.
            Dim si As StudentsInfo = StudentsController.Students_SelectByID(utility.StudentID)

            Dim pi As ProfessionsInfo = ProfessionsController.Professions_SelectByID(si._ProfessionID)
            lblProfession.Text = pi.ProfessionName

            Dim fi As FacilitiesInfo = FacilitiesController.Facilities_SelectByID(si._FacilityID)
            lblFacility.Text = fi.FacilityName

            ' Only the "other" facility type loads the student's own facility entries. An empty
            ' list makes otherFacilities(0) throw, which lands in the Catch.
            If (utility.IsFacilityTypeOther(fi)) Then
                Dim otherFacilities As List(Of OtherFacilitiesInfo) = OtherFacilitiesController.OtherFacilities_SelectBy_StudentID(si.StudentID)
                Dim OtherFacilityName As String = otherFacilities(0).OtherFacilityName
                ' Picks the entry with the latest CreatedDate. For entries created on days 1, 3
                ' and 2 in that order, it starts with the first, switches to the second, and keeps
                ' it. The comparison is strict, so a tie keeps the earlier entry in list order.
                If otherFacilities.Count > 1 Then
                    Dim latestCreatedDate As DateTime = CDate(otherFacilities(0).CreatedDate)
                    Dim compareCreatedDate As DateTime
                    For Each o As OtherFacilitiesInfo In otherFacilities
                        compareCreatedDate = CDate(o.CreatedDate)
                        If compareCreatedDate > latestCreatedDate Then
                            latestCreatedDate = compareCreatedDate
                            OtherFacilityName = o.OtherFacilityName
                        End If
                    Next
                End If
                lblOtherFacilityValue.Text = HttpUtility.HtmlEncode(OtherFacilityName)
                lblOtherFacilityValue.Visible = True
                lblOtherFacility.Visible = True
            End If

            lblAddress1.Text = HttpUtility.HtmlEncode(si.Address1)
            lblAddress2.Text = HttpUtility.HtmlEncode(si.Address2)
            lblCity.Text = HttpUtility.HtmlEncode(si.City)
            lblState.Text = HttpUtility.HtmlEncode(si.State)
            lblCountry.Text = HttpUtility.HtmlEncode(si.Country)
            lblZip.Text = HttpUtility.HtmlEncode(si.Zip)
            lblPhone.Text = HttpUtility.HtmlEncode(si.Phone)

            lblMisc1Value.Text = HttpUtility.HtmlEncode(si.Misc1)
            lblMisc2Value.Text = HttpUtility.HtmlEncode(si.Misc2)
            lblMisc3Value.Text = HttpUtility.HtmlEncode(si.Misc3)
            lblMisc4Value.Text = HttpUtility.HtmlEncode(si.Misc4)


        Catch ex As Exception
            lblMessage.Text = "Unable to add this Student: " & ex.Message
            lblMessage.CssClass = "dnnFormMessage dnnFormWarning"
        End Try


    End Sub

    Protected Sub lnkEditMyAccount_Click(sender As Object, e As EventArgs) Handles lnkEditMyAccount.Click
        ' Stores the profile data on the page under these keys, then asks the navigator to move to
        ' the StudentProfile control.
        SetUserControlData(Page, New StudentProfileData(UserControlKeyType.StudentProfile, UserControlKeyType.StudentDashboard, True))
        Navigator.RedirectToUserControlByKey(UserControlKeyType.StudentProfile)
    End Sub

    Protected Sub lnkManageMyPassword_Click(sender As Object, e As EventArgs) Handles lnkManageMyPassword.Click
        ' NavigateURL builds the "Profile" control URL on this tab for UserId. Passing True to
        ' Redirect ends the current response immediately.
        Response.Redirect(DotNetNuke.Common.Globals.NavigateURL(TabId, "Profile", "UserID=" & CStr(UserId)), True)
    End Sub

End Class
