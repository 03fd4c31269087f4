' Lets a user add a link to a course. Page_Load fetches the editor's state from navigator: the
' course id, the add or edit mode and the key of the control to return to. On first render the
' mode decides how the form is set up. The add button builds a link record from the trimmed text
' boxes, numbers it after the course's existing links and inserts it. It then either clears the
' form for another entry or redirects to the return control.
#Region " Imports "

Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization

#End Region

Public Class CourseLinkEditor
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Editor state, reloaded in Page_Load on every request; click handlers run after Load, so they
    ''' read the course id, mode and return key from it.
    ''' </summary>
    Private _myInfo As navigator.CourseLinkEditorData

#Region " Page_Load "

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _myInfo = navigator.GetUserControlData(Page, navigator.UserControlKeyType.CourseLinkEditor)
        ' Form set-up runs only on first render; on postback the text boxes keep the posted
        ' values, which addNew then reads.
        If Not IsPostBack Then
            loadCourseLink()
        End If
    End Sub

#End Region

#Region " loadCourseLink "

    Private Sub loadCourseLink()
        Select Case _myInfo.CourseLinkUpdateMode
            Case utility.CourseLinkUpdateMode.add
                prepareForNew()
            Case utility.CourseLinkUpdateMode.edit
                prepareForUpdate()
        End Select
    End Sub

    Private Sub prepareForNew()
        lblUpdateMode.Text = "Add a New Course Link"
        chkStayAfterAdd.Visible = True
        btnAddUpdate.Text = "Add"
        txtLinkTitle.Text = ""
        txtLinkURL.Text = ""
        txtLinkDesc.Text = ""
    End Sub

    Private Sub prepareForUpdate()
        Throw New Exception("Update/Edit is NOT supported for Course Links!")
    End Sub

#End Region

#Region " btnReturn Click "

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        GoBack()
    End Sub

#End Region

#Region " addNew "

    Private Function addNew() As SqlDataProvider.CourseLinksInfo
        Dim newLink As New SqlDataProvider.CourseLinksInfo
        With newLink
            ._CourseID = _myInfo.CourseId
            ._ModuleID = ModuleId
            .CreatedByUser = UserId
            .CreatedDate = DateTime.Now
            .LinkNumber = getNextLinkNumber()
            .LinkTitle = txtLinkTitle.Text.Trim
            .LinkURL = txtLinkURL.Text.Trim
            .LinkDesc = txtLinkDesc.Text.Trim
        End With
        SqlDataProvider.CourseLinksController.CourseLinks_Insert(newLink)
        Return newLink
    End Function

#End Region

#Region " getNextLinkNumber "

    Private Function getNextLinkNumber() As Integer
        ' The new link's number is one past the course's current link count, e.g. three existing
        ' links give 4; stored link numbers are not read.
        Return SqlDataProvider.CourseLinksController.CourseLinks_SelectBy_CourseID(_myInfo.CourseId).Count + 1
    End Function

#End Region

#Region " update "

    Private Sub update()
    End Sub

#End Region

#Region " GoBack "

    Private Sub GoBack()
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
    End Sub

#End Region

#Region " btnAddUpdate Click "

    Protected Sub btnAddUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddUpdate.Click
        Dim newLink As SqlDataProvider.CourseLinksInfo = Nothing

        Select Case _myInfo.CourseLinkUpdateMode
            Case utility.CourseLinkUpdateMode.add
                newLink = addNew()
                ' When the box is ticked, the user stays here, a success message names the added
                ' title, and the fields are cleared for the next link.
                If chkStayAfterAdd.Checked Then
                    ShowModuleMessage("Course Link [" & newLink.LinkTitle & "] added.", utility.MessageType.IsSuccess)
                    prepareForNew()
                Else
                    GoBack()
                End If
        End Select
    End Sub

#End Region

End Class
