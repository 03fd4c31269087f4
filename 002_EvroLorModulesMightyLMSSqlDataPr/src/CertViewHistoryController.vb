Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Search

''' <summary>
''' Static wrappers over the CertViewHistory stored procedures. Every value written goes through
''' dataUtility.GetNull, so DotNetNuke null markers reach the database as nulls.
''' </summary>
Public Class CertViewHistoryController

#Region "CertViewHistory"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to save a new CertViewHistory object to the database.
    ''' </summary>
    ''' <param name="CertViewHistoryInfo">The CertViewHistoryInfo object to be saved to the database.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub CertViewHistory_Insert(ByVal CertViewHistoryInfo As CertViewHistoryInfo)

        ' add the CertViewHistory
        Dim NewID As Integer = _
        DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_CertViewHistory_Insert", _
			dataUtility.GetNull(CertViewHistoryInfo._CourseStudentID), _
			dataUtility.GetNull(CertViewHistoryInfo.CreatedByUser), _
			dataUtility.GetNull(CertViewHistoryInfo.CreatedDate) _
			)

        ' The insert procedure returns the new key as a scalar. Writing it back onto the same
        ' object lets the caller update or delete that row without reloading it.
        CertViewHistoryInfo.CertViewHistoryID = NewID

    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to save a edited CertViewHistory to the database.
    ''' </summary>
    ''' <param name="CertViewHistoryInfo">The CertViewHistoryInfo object to be saved to the database.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub CertViewHistory_Update(ByVal CertViewHistoryInfo As CertViewHistoryInfo)

        ' Values bind to the procedure parameters by position, so this order (key first, then the
        ' insert fields) must match the procedure. CreatedByUser and CreatedDate are resent and
        ' overwritten too.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CertViewHistory_Update", _
            dataUtility.GetNull(CertViewHistoryInfo.CertViewHistoryID), _
            dataUtility.GetNull(CertViewHistoryInfo._CourseStudentID), _
            dataUtility.GetNull(CertViewHistoryInfo.CreatedByUser), _
            dataUtility.GetNull(CertViewHistoryInfo.CreatedDate) _
            )
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to delete a CertViewHistory from the database.
    ''' </summary>
    ''' <param name="CertViewHistoryInfo">The CertViewHistoryInfo object to be deleted.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub CertViewHistory_Delete(ByVal CertViewHistoryInfo As CertViewHistoryInfo)

        ' Only the key is sent, and without GetNull. The other fields of the object play no part
        ' in the delete.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CertViewHistory_Delete", CertViewHistoryInfo.CertViewHistoryID)

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select a CertViewHistory from the database based on the Certview ID.
    ''' </summary>
    ''' <param name="CertViewHistoryID">The ID of the CertViewHistory to select.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CertViewHistory_SelectByID(ByVal CertViewHistoryID As Integer) As CertViewHistoryInfo

        ' CBO maps the first row onto a new object by column name. When no row comes back the
        ' result is Nothing, so callers must check it.
        Return CBO.FillObject(Of CertViewHistoryInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CertViewHistory_SelectByID", CertViewHistoryID))

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select all CertViewHistory from the database.
    ''' </summary>
    ''' -----------------------------------------------------------------------------

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CertViewHistory_SelectAll() As List(Of CertViewHistoryInfo)

        ' When there are no rows the result is an empty list, not Nothing.
        Return CBO.FillCollection(Of CertViewHistoryInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CertViewHistory_SelectALL"))

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select all CertViewHistoryInfo object for a given course studentid from the database.
    ''' </summary>
    ''' <param name="_StudentCourseID">The course studentid id for which to return all entries.</param>
    ''' -----------------------------------------------------------------------------

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CertViewHistory_SelectBy_StudentCourseID(ByVal _StudentCourseID As Integer) As List(Of CertViewHistoryInfo)

        ' The argument is sent as given, with no null mapping, so -1 is passed as -1.
        Return CBO.FillCollection(Of CertViewHistoryInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CertViewHistory_SelectBy_StudentCourseID", _StudentCourseID))

    End Function

#End Region

End Class

''' <summary>
''' CBO fills these properties by matching reader column names, so renaming a property stops that
''' column from loading.
''' </summary>
Public Class CertViewHistoryInfo
#Region "Private Members"
    Private _certViewHistoryID As Integer
    ''' <summary>
    ''' This defaults to 0, which is written as 0. Only -1, the DotNetNuke integer marker, becomes a
    ''' database null.
    ''' </summary>
    Private __CourseStudentID As Integer
    Private _createdByUser As Integer
    ''' <summary>
    ''' Held as a String, so an empty or unset date is written as a database null rather than as
    ''' text.
    ''' </summary>
    Private _createdDate As String
#End Region
#Region "Public Properties"
    Public Property [CertViewHistoryID]() As Integer
        Get
            Return _certViewHistoryID
        End Get
        Set(ByVal Value As Integer)
            _certViewHistoryID = Value
        End Set
    End Property
    Public Property [_CourseStudentID]() As Integer
        Get
            Return __CourseStudentID
        End Get
        Set(ByVal Value As Integer)
            __CourseStudentID = Value
        End Set
    End Property
    Public Property [CreatedByUser]() As Integer
        Get
            Return _createdByUser
        End Get
        Set(ByVal Value As Integer)
            _createdByUser = Value
        End Set
    End Property
    Public Property [CreatedDate]() As String
        Get
            Return _createdDate
        End Get
        Set(ByVal Value As String)
            _createdDate = Value
        End Set
    End Property
#End Region
End Class
