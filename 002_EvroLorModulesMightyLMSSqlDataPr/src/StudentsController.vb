' Reads and writes student records through DotNetNuke's DataProvider, with CBO mapping rows to
' StudentsInfo. Insert and Update send all eighteen data fields by position through the private
' GetNull, which turns DotNetNuke's null sentinels into DBNull. Insert then stores the generated
' StudentID on the object for a later Update or Delete. Every list query also passes a ModuleID
' along with its own filter.
#Region " Namespaces "
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
#End Region

Public Class StudentsController

#Region "Public Methods"

#Region " Insert "
    <DataObjectMethodAttribute(DataObjectMethodType.Insert)> _
    Public Shared Sub Students_Insert(StudentsInfo As StudentsInfo)

        ' Argument order is the procedure's parameter order. Adding a field to StudentsInfo means
        ' adding it here and in Update at the matching position.
        Dim _studentID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_Students_Insert", GetNull(StudentsInfo._ModuleID), GetNull(StudentsInfo._UserID), GetNull(StudentsInfo._FacilityID), GetNull(StudentsInfo._ProfessionID), GetNull(StudentsInfo.Address1), GetNull(StudentsInfo.Address2), GetNull(StudentsInfo.City), GetNull(StudentsInfo.State), GetNull(StudentsInfo.Country), GetNull(StudentsInfo.Zip), GetNull(StudentsInfo.Phone), GetNull(StudentsInfo.Misc1), GetNull(StudentsInfo.Misc2), GetNull(StudentsInfo.Misc3), GetNull(StudentsInfo.Misc4), GetNull(StudentsInfo.IsActive), GetNull(StudentsInfo.CreatedByUser), GetNull(StudentsInfo.CreatedDate))
        ' The returned scalar becomes StudentID, which Update and Delete use to find the row.
        StudentsInfo.StudentID = _studentID

    End Sub
#End Region

#Region " Update "
    <DataObjectMethodAttribute(DataObjectMethodType.Update)> _
    Public Shared Sub Students_Update(StudentsInfo As StudentsInfo)

        ' Sends StudentID first and then the same eighteen fields as Insert, so each field's
        ' current value on the object is sent, not only the changed ones.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Students_Update", GetNull(StudentsInfo.StudentID), GetNull(StudentsInfo._ModuleID), GetNull(StudentsInfo._UserID), GetNull(StudentsInfo._FacilityID), GetNull(StudentsInfo._ProfessionID), GetNull(StudentsInfo.Address1), GetNull(StudentsInfo.Address2), GetNull(StudentsInfo.City), GetNull(StudentsInfo.State), GetNull(StudentsInfo.Country), GetNull(StudentsInfo.Zip), GetNull(StudentsInfo.Phone), GetNull(StudentsInfo.Misc1), GetNull(StudentsInfo.Misc2), GetNull(StudentsInfo.Misc3), GetNull(StudentsInfo.Misc4), GetNull(StudentsInfo.IsActive), GetNull(StudentsInfo.CreatedByUser), GetNull(StudentsInfo.CreatedDate))

    End Sub
#End Region

#Region " Delete "
    <DataObjectMethodAttribute(DataObjectMethodType.Delete)> _
    Public Shared Sub Students_Delete(StudentsInfo As StudentsInfo)

        ' Only StudentID is passed, without GetNull, so an object that was never saved sends 0.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Students_Delete", StudentsInfo.StudentID)

    End Sub
#End Region

#Region " Select "
    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function Students_SelectByID(StudentID As Integer) As StudentsInfo

        Return CBO.FillObject(Of StudentsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Students_SelectByID", StudentID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function Students_SelectAll(ModuleID As Integer) As List(Of StudentsInfo)

        ' Despite its name, this query passes a ModuleID, so the rows are tied to that module.
        Return CBO.FillCollection(Of StudentsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Students_SelectALL", ModuleID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function Students_SelectBy_UserID(_UserID As Integer, ModuleID As Integer) As List(Of StudentsInfo)

        ' Returns a list, so callers must handle zero or several rows for one user ID.
        Return CBO.FillCollection(Of StudentsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Students_SelectBy_UserID", _UserID, ModuleID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function Students_SelectBy_FacilityID(_FacilityID As Integer, ModuleID As Integer) As List(Of StudentsInfo)

        Return CBO.FillCollection(Of StudentsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Students_SelectBy_FacilityID", _FacilityID, ModuleID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function Students_SelectBy_ProfessionID(_ProfessionID As Integer, ModuleID As Integer) As List(Of StudentsInfo)

        Return CBO.FillCollection(Of StudentsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Students_SelectBy_ProfessionID", _ProfessionID, ModuleID))

    End Function

#End Region

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Null.GetNull replaces a value equal to DotNetNuke's null sentinel for its type with
    ''' DBNull.Value and returns any other value unchanged. For example, a _FacilityID set to
    ''' Null.NullInteger (-1) reaches the database as NULL, while a never-set 0 is sent as 0.
    ''' Booleans are compared against Null.NullBoolean, which is False, so IsActive = False is also
    ''' sent as DBNull.
    ''' </summary>
    Private Shared Function GetNull(ByVal Field As Object) As Object

        Return Null.GetNull(Field, DBNull.Value)

    End Function

#End Region

End Class
