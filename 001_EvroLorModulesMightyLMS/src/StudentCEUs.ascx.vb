' Shows a student's continuing-education credits on the first page load: the annual allowance, the
' credits awarded this year to date, and what remains. Page_Load fills the labels from the two
' private functions, which read numbers from facilityCreditHelper and return them as text. The
' remaining amount is worked out by parsing those label strings back to Single. The lookups read
' TabModuleId and ModuleId, so both need to be set before Load.
Imports DotNetNuke.Common.Utilities

Public Class StudentCEUs
    Inherits System.Web.UI.UserControl

    Private _moduleId As Int32
    Private _tabModuleId As Int32
    Private _tabId As Int32
    Private _userId As Int32

#Region " Public Properties "

    Public Property ModuleId() As Integer
        Get
            Return _moduleId
        End Get
        Set(ByVal value As Integer)
            _moduleId = value
        End Set
    End Property


    Public Property TabModuleId() As Integer
        Get
            Return _tabModuleId
        End Get
        Set(ByVal value As Integer)
            _tabModuleId = value
        End Set
    End Property


    Public Property TabId() As Integer
        Get
            Return _tabId
        End Get
        Set(ByVal value As Integer)
            _tabId = value
        End Set
    End Property


    Public Property UserId() As Integer
        Get
            Return _userId
        End Get
        Set(ByVal value As Integer)
            _userId = value
        End Set
    End Property

#End Region

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not Page.IsPostBack Then

            ' A StudentID of -1 leaves every label and the panel as they are.
            If utility.StudentID <> -1 Then
                lblCEUsAllowed.Text = getAllowedCEUs()
                lblCEUsAwarded.Text = getAwardedCEUs()
                ' "unlimited" is the marker text from getAllowedCEUs; for example, allowed "12"
                ' and awarded "4.5" give "7.5" remaining.
                If LCase(lblCEUsAllowed.Text) <> "unlimited" Then
                    lblCEUsRemaining.Text = CStr(CType(lblCEUsAllowed.Text, Single) - CType(lblCEUsAwarded.Text, Single))
                Else
                    lblCEUsRemaining.Text = "unlimited"
                End If

                pnlRemainingCEUs.Visible = settingsHelper.ShowRemainingCEUs(TabModuleId)

            End If

        End If

    End Sub

    Private Function getAllowedCEUs() As String

        Dim ceus As Single
        Dim result As String

        ceus = facilityCreditHelper.StudentAnnualCredits(utility.StudentID, TabModuleId)
        ' An annual allowance of zero means no cap, so it becomes the "unlimited" text that
        ' Page_Load checks.
        If ceus = 0 Then
            result = "unlimited"
        Else
            result = CStr(ceus)
        End If

        Return result

    End Function

    Private Function getAwardedCEUs() As String

        Return CStr(facilityCreditHelper.StudentCreditsThisYearToDate(ModuleId, utility.StudentID))

    End Function

End Class
