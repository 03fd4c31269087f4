' Reads and writes facility type records through DotNetNuke stored procedures, converting between
' FacilityTypesInfo objects and procedure parameters or result rows. Insert, Update and Delete
' take an object, while the select methods take keys and return objects built by CBO.
' FacilityTypes_Init runs a separate procedure for a whole module. Insert stores the returned key
' on the object it was given, so later calls on that instance refer to the saved row.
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
''' The Controller class for FacilityTypes
''' </summary>
''' -----------------------------------------------------------------------------
Public Class FacilityTypesController

    ''' <summary>
    ''' Passes only the module ID, and the procedure decides what happens to that module's facility
    ''' types. It carries the Update role for data source tools even though it takes no object.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub FacilityTypes_Init(ByVal moduleID As Integer)

        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_FacilityTypes_Init", moduleID)

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub FacilityTypes_Insert(ByVal FacilityTypesInfo As FacilityTypesInfo)

        ' Arguments bind to procedure parameters in order, so the two Boolean flags must stay in
        ' the slots the procedure expects. Swapping IsAffiliate and IsOther would still compile,
        ' but each value would go to the other's parameter.
        Dim newID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_FacilityTypes_Insert", _
                        dataUtility.GetNull(FacilityTypesInfo._ModuleID), _
                        dataUtility.GetNull(FacilityTypesInfo.FacilityType), _
                        dataUtility.GetNull(FacilityTypesInfo.IsAffiliate), _
                        dataUtility.GetNull(FacilityTypesInfo.IsOther), _
                        dataUtility.GetNull(FacilityTypesInfo.CreatedByUser), _
                        dataUtility.GetNull(FacilityTypesInfo.CreatedDate))

        ' The scalar result becomes FacilityTypeID. For example, a result of 7 lets
        ' FacilityTypes_SelectByID(7) fetch the same record.
        FacilityTypesInfo.FacilityTypeID = newID

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub FacilityTypes_Update(ByVal FacilityTypesInfo As FacilityTypesInfo)

        ' Sends the same values as Insert, with FacilityTypeID placed first to identify the row.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_FacilityTypes_Update", _
                        dataUtility.GetNull(FacilityTypesInfo.FacilityTypeID), _
                        dataUtility.GetNull(FacilityTypesInfo._ModuleID), _
                        dataUtility.GetNull(FacilityTypesInfo.FacilityType), _
                        dataUtility.GetNull(FacilityTypesInfo.IsAffiliate), _
                        dataUtility.GetNull(FacilityTypesInfo.IsOther), _
                        dataUtility.GetNull(FacilityTypesInfo.CreatedByUser), _
                        dataUtility.GetNull(FacilityTypesInfo.CreatedDate))

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub FacilityTypes_Delete(ByVal FacilityTypesInfo As FacilityTypesInfo)

        ' Uses FacilityTypeID alone; nothing else on the object is sent.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_FacilityTypes_Delete", FacilityTypesInfo.FacilityTypeID)

    End Sub

 <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function FacilityTypes_SelectByID(ByVal FacilityTypeID As Integer) As FacilityTypesInfo

        ' Returns Nothing if the procedure yields no row for this ID.
        Return CBO.FillObject(Of FacilityTypesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_FacilityTypes_SelectByID", FacilityTypeID))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function FacilityTypes_SelectAll(ByVal ModuleID As Integer) As List(Of FacilityTypesInfo)

     ' Gives one object per returned row, in the order the procedure returns them, or an empty
     ' list when there are none.
     Return CBO.FillCollection(Of FacilityTypesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_FacilityTypes_SelectALL", ModuleID))

    End Function


End Class
