' Stores "other facility" entries through DotNetNuke stored procedures. Each entry is tied to a
' facility type and a student ID rather than to a module. Writes send an OtherFacilitiesInfo's
' properties by position, and reads have CBO build OtherFacilitiesInfo objects from result rows.
' Insert puts the returned key on the given object for later Update or Delete calls. The lookups
' cover one entry by key, all entries, the entries for one facility type, and the entries for one
' student.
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
''' The Controller class for OtherFacilities
''' </summary>
''' -----------------------------------------------------------------------------
Public Class OtherFacilitiesController

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub OtherFacilities_Insert(ByVal OtherFacilitiesInfo As OtherFacilitiesInfo)

        ' No module ID is sent. The type ID and student ID come first, in that order, and position
        ' decides which procedure parameter each one fills.
        Dim newID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_OtherFacilities_Insert", _
                        dataUtility.GetNull(OtherFacilitiesInfo._FacilityTypeID), _
                        dataUtility.GetNull(OtherFacilitiesInfo._StudentID), _
                        dataUtility.GetNull(OtherFacilitiesInfo.OtherFacilityName), _
                        dataUtility.GetNull(OtherFacilitiesInfo.CreatedByUser), _
                        dataUtility.GetNull(OtherFacilitiesInfo.CreatedDate))

        ' For example, a returned 3 becomes OtherFacilityID 3 on the caller's object.
        OtherFacilitiesInfo.OtherFacilityID = newID

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub OtherFacilities_Update(ByVal OtherFacilitiesInfo As OtherFacilitiesInfo)

        ' OtherFacilityID is added in front of the insert values, giving six arguments in all.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_OtherFacilities_Update", _
                        dataUtility.GetNull(OtherFacilitiesInfo.OtherFacilityID), _
                        dataUtility.GetNull(OtherFacilitiesInfo._FacilityTypeID), _
                        dataUtility.GetNull(OtherFacilitiesInfo._StudentID), _
                        dataUtility.GetNull(OtherFacilitiesInfo.OtherFacilityName), _
                        dataUtility.GetNull(OtherFacilitiesInfo.CreatedByUser), _
                        dataUtility.GetNull(OtherFacilitiesInfo.CreatedDate))

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub OtherFacilities_Delete(ByVal OtherFacilitiesInfo As OtherFacilitiesInfo)

        ' Reads only OtherFacilityID from the object.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_OtherFacilities_Delete", OtherFacilitiesInfo.OtherFacilityID)

    End Sub

 <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function OtherFacilities_SelectByID(ByVal OtherFacilityID As Integer) As OtherFacilitiesInfo

        ' Returns Nothing when the key matches no row.
        Return CBO.FillObject(Of OtherFacilitiesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_OtherFacilities_SelectByID", OtherFacilityID))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function OtherFacilities_SelectAll() As List(Of OtherFacilitiesInfo)

     ' Takes no arguments, so no module or student scope is passed. The list holds every row the
     ' procedure returns, or is empty.
     Return CBO.FillCollection(Of OtherFacilitiesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_OtherFacilities_SelectALL"))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function OtherFacilities_SelectBy_FacilityTypeID(ByVal _FacilityTypeID As Integer) As List(Of OtherFacilitiesInfo)

     ' The facility type ID is the only filter sent.
     Return CBO.FillCollection(Of OtherFacilitiesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_OtherFacilities_SelectBy_FacilityTypeID", _FacilityTypeID))

    End Function


    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function OtherFacilities_SelectBy_StudentID(ByVal _StudentID As Integer) As List(Of OtherFacilitiesInfo)

     ' The student ID is the only filter sent; a student with no rows yields an empty list.
     Return CBO.FillCollection(Of OtherFacilitiesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_OtherFacilities_SelectBy_StudentID", _StudentID))

    End Function

End Class
