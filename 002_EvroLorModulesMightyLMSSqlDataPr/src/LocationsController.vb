' Persists location records through DotNetNuke stored procedures. Each record holds an enabled
' flag, a description, a contact, a full postal address, phone numbers and a URL. Writes flatten a
' LocationsInfo into a long positional argument list, and reads let CBO turn result rows into
' LocationsInfo objects. Locations_Init acts on a whole module for a given user. Insert records
' the new key on the passed object, and Update and Delete then find the row by that key.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports DotNetNuke
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Services.Mail
Imports DotNetNuke.Services.Localization



''' -----------------------------------------------------------------------------
''' <summary>
''' The Controller class for Locations
''' </summary>
''' -----------------------------------------------------------------------------
Public Class LocationsController

    ''' <summary>
    ''' Sends the module ID and then the user ID. It is tagged with the Update role for data source
    ''' tools although it takes no object.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub Locations_Init(ByVal moduleID As Integer, ByVal userID As Integer)

        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Locations_Init", moduleID, userID)

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub Locations_Insert(ByVal LocationsInfo As LocationsInfo)

        ' Sixteen values are bound by position, so the order here must match the procedure's
        ' parameter list exactly. Neighbouring string fields such as Address1 and Address2, or
        ' Phone1 and Phone2, would swap silently if reordered.
        Dim newID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_Locations_Insert", _
                        dataUtility.GetNull(LocationsInfo._ModuleID), _
                        dataUtility.GetNull(LocationsInfo.IsEnabled), _
                        dataUtility.GetNull(LocationsInfo.LocationName), _
                        dataUtility.GetNull(LocationsInfo.LocationDesc), _
                        dataUtility.GetNull(LocationsInfo.ContactPerson), _
                        dataUtility.GetNull(LocationsInfo.Address1), _
                        dataUtility.GetNull(LocationsInfo.Address2), _
                        dataUtility.GetNull(LocationsInfo.City), _
                        dataUtility.GetNull(LocationsInfo.State), _
                        dataUtility.GetNull(LocationsInfo.PostalCode), _
                        dataUtility.GetNull(LocationsInfo.Country), _
                        dataUtility.GetNull(LocationsInfo.Phone1), _
                        dataUtility.GetNull(LocationsInfo.Phone2), _
                        dataUtility.GetNull(LocationsInfo.URL), _
                        dataUtility.GetNull(LocationsInfo.CreatedByUser), _
                        dataUtility.GetNull(LocationsInfo.CreatedDate))

        ' For example, a returned 15 becomes LocationID 15, the key that Locations_Update and
        ' Locations_Delete later send.
        LocationsInfo.LocationID = newID

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub Locations_Update(ByVal LocationsInfo As LocationsInfo)

        ' Sends LocationID first, then the same sixteen values as Insert in the same order,
        ' seventeen arguments in all.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Locations_Update", _
                        dataUtility.GetNull(LocationsInfo.LocationID), _
                        dataUtility.GetNull(LocationsInfo._ModuleID), _
                        dataUtility.GetNull(LocationsInfo.IsEnabled), _
                        dataUtility.GetNull(LocationsInfo.LocationName), _
                        dataUtility.GetNull(LocationsInfo.LocationDesc), _
                        dataUtility.GetNull(LocationsInfo.ContactPerson), _
                        dataUtility.GetNull(LocationsInfo.Address1), _
                        dataUtility.GetNull(LocationsInfo.Address2), _
                        dataUtility.GetNull(LocationsInfo.City), _
                        dataUtility.GetNull(LocationsInfo.State), _
                        dataUtility.GetNull(LocationsInfo.PostalCode), _
                        dataUtility.GetNull(LocationsInfo.Country), _
                        dataUtility.GetNull(LocationsInfo.Phone1), _
                        dataUtility.GetNull(LocationsInfo.Phone2), _
                        dataUtility.GetNull(LocationsInfo.URL), _
                        dataUtility.GetNull(LocationsInfo.CreatedByUser), _
                        dataUtility.GetNull(LocationsInfo.CreatedDate))

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub Locations_Delete(ByVal LocationsInfo As LocationsInfo)

        ' Only LocationID is read from the object.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Locations_Delete", LocationsInfo.LocationID)

    End Sub

 <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Locations_SelectByID(ByVal LocationID As Integer) As LocationsInfo

        ' Returns Nothing when no row matches the ID.
        Return CBO.FillObject(Of LocationsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Locations_SelectByID", LocationID))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function Locations_SelectAll(ByVal ModuleID As Integer) As List(Of LocationsInfo)

     ' Each row becomes one list item; no rows give an empty list.
     Return CBO.FillCollection(Of LocationsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Locations_SelectALL", ModuleID))

    End Function


End Class
