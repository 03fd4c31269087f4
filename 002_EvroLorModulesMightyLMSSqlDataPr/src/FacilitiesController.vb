' Moves facility records between FacilitiesInfo objects and the database through named stored
' procedures run by the DotNetNuke data provider. Writes pass the object's properties in a fixed
' order. Reads hand the returned reader to CBO, which builds FacilitiesInfo instances from columns
' whose names match its properties. Insert puts the key it gets back onto the caller's object, so
' Update and Delete can then be called on that same instance. Lists are scoped by module, and one
' list is narrowed further by facility type.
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
''' The Controller class for Facilities
''' </summary>
''' -----------------------------------------------------------------------------
Public Class FacilitiesController

    ''' <summary>
    ''' DataObjectMethod marks each method's role, so an ObjectDataSource designer can offer it for
    ''' the matching operation.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub Facilities_Insert(ByVal FacilitiesInfo As FacilitiesInfo)

        ' Values are bound to the procedure's parameters by position, so this argument order must
        ' match the procedure. The new key is read from the first column of the first row the
        ' procedure returns.
        Dim newID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_Facilities_Insert", _
                        dataUtility.GetNull(FacilitiesInfo._ModuleID), _
                        dataUtility.GetNull(FacilitiesInfo._FacilityTypeID), _
                        dataUtility.GetNull(FacilitiesInfo.FacilityName), _
                        dataUtility.GetNull(FacilitiesInfo.CreatedByUser), _
                        dataUtility.GetNull(FacilitiesInfo.CreatedDate))

        ' Sets the key on the caller's instance. For example, a returned 42 makes FacilityID 42,
        ' which Facilities_SelectByID(42) would read back.
        FacilitiesInfo.FacilityID = newID

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub Facilities_Update(ByVal FacilitiesInfo As FacilitiesInfo)

        ' FacilityID leads the list, ahead of the same five values Insert sends in the same order.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Facilities_Update", _
                        dataUtility.GetNull(FacilitiesInfo.FacilityID), _
                        dataUtility.GetNull(FacilitiesInfo._ModuleID), _
                        dataUtility.GetNull(FacilitiesInfo._FacilityTypeID), _
                        dataUtility.GetNull(FacilitiesInfo.FacilityName), _
                        dataUtility.GetNull(FacilitiesInfo.CreatedByUser), _
                        dataUtility.GetNull(FacilitiesInfo.CreatedDate))

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub Facilities_Delete(ByVal FacilitiesInfo As FacilitiesInfo)

        ' Only FacilityID is read from the object; its other properties play no part here.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Facilities_Delete", FacilitiesInfo.FacilityID)

    End Sub

 <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Facilities_SelectByID(ByVal FacilityID As Integer) As FacilitiesInfo

        ' FillObject maps the first row onto a new FacilitiesInfo. When no row comes back the
        ' result is Nothing, so callers must check it before use.
        Return CBO.FillObject(Of FacilitiesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Facilities_SelectByID", FacilityID))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function Facilities_SelectAll(ByVal ModuleID As Integer) As List(Of FacilitiesInfo)

     ' FillCollection builds one FacilitiesInfo per row. When there are no rows it gives an empty
     ' list rather than Nothing.
     Return CBO.FillCollection(Of FacilitiesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Facilities_SelectALL", ModuleID))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function Facilities_SelectBy_FacilityTypeID(ByVal _FacilityTypeID As Integer, ByVal ModuleID As Integer) As List(Of FacilitiesInfo)

     ' Both values go to the procedure by position, with the type ID first and the module ID
     ' second.
     Return CBO.FillCollection(Of FacilitiesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Facilities_SelectBy_FacilityTypeID", _FacilityTypeID, ModuleID))

    End Function


End Class
