' Lets a user add a location record for this module. Page_Load pulls the editor's state from
' navigator on every request and, on first render only, uses its mode to set up the form. The
' add/update button dispatches on the same mode. In add mode it builds an enabled location from
' the trimmed fields and inserts it. It then either clears the form for another entry or redirects
' to the control named in the state.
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

Public Class LocationEditor
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Holds the update mode and the key of the control to return to; it is set in Page_Load before
    ''' any click handler runs on the same request.
    ''' </summary>
    Dim _myInfo As navigator.LocationEditorData

#Region " Page_Load "

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _myInfo = navigator.GetUserControlData(Page, navigator.UserControlKeyType.LocationEditor)
        ' Set-up runs only on first render, so after a postback the text boxes keep what the user
        ' typed and addLocation can read it.
        If Not IsPostBack Then
            loadLocation()
        End If
    End Sub

#End Region

#Region " loadLocation "

    Private Sub loadLocation()
        Select Case _myInfo.LocationUpdateMode
            Case utility.LocationUpdateMode.add
                prepareForNewLocation()
            Case utility.LocationUpdateMode.edit
                prepareForLocationUpdate()
        End Select
    End Sub

#End Region

#Region " btnAddUpdateLocation_Click "

    Protected Sub btnAddUpdateLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddUpdateLocation.Click
        Dim newLocation As SqlDataProvider.LocationsInfo = Nothing
        Select Case _myInfo.LocationUpdateMode
            Case utility.LocationUpdateMode.add
                newLocation = addLocation()
                ' With stay-after-add ticked, the user gets a success message naming the location
                ' and an emptied form; otherwise the user is sent back.
                If chkStayAfterAdd.Checked Then
                    ShowModuleMessage("Location " & newLocation.LocationName & " added.", utility.MessageType.IsSuccess)
                    prepareForNewLocation()
                Else
                    GoBack()
                End If
            Case utility.LocationUpdateMode.edit
                updateLocation()
                GoBack()
        End Select
    End Sub

#End Region

#Region " prepareForNewLocation "

    ''' <summary>
    ''' Blanks every input so the next location starts empty; chkStayAfterAdd is not touched, so its
    ''' ticked state carries over.
    ''' </summary>
    Private Sub prepareForNewLocation()
        txtLocationName.Text = ""
        txtDesc.Text = ""
        txtContactPerson.Text = ""
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtPostalCode.Text = ""
        txtCountry.Text = ""
        txtPhone1.Text = ""
        txtPhone2.Text = ""
        txtUrl.Text = ""
    End Sub

#End Region

#Region " prepareForLocationUpdate "

    Private Sub prepareForLocationUpdate()
    End Sub

#End Region

#Region " addLocation "

    Private Function addLocation() As SqlDataProvider.LocationsInfo
        Dim newLocation As New SqlDataProvider.LocationsInfo
        With newLocation
            ._ModuleID = ModuleId
            .LocationName = txtLocationName.Text.Trim
            ' Each location added here starts out enabled, whatever the user entered.
            .IsEnabled = True
            .LocationDesc = txtDesc.Text.Trim
            .ContactPerson = txtContactPerson.Text.Trim
            .Address1 = txtAddress1.Text.Trim
            .Address2 = txtAddress2.Text.Trim
            .City = txtCity.Text.Trim
            .State = txtState.Text.Trim
            .PostalCode = txtPostalCode.Text.Trim
            .Country = txtCountry.Text.Trim
            .Phone1 = txtPhone1.Text.Trim
            .Phone2 = txtPhone2.Text.Trim
            .URL = txtUrl.Text.Trim
            .CreatedByUser = UserId
            .CreatedDate = DateTime.Now.ToString()
        End With
        SqlDataProvider.LocationsController.Locations_Insert(newLocation)
        Return newLocation
    End Function

#End Region

#Region " updateLocation "

    Private Sub updateLocation()
        Throw New Exception("Not Yet Implemented")
    End Sub

#End Region

#Region " btnReturn_Click "

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        GoBack()
    End Sub

#End Region

#Region " GoBack "

    Private Sub GoBack()
        ' The redirect target comes from the key stored in the state object, not from a fixed
        ' page, so the return control depends on that state.
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
    End Sub

#End Region

End Class
