Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Search

''' <summary>
''' Static wrappers over the CourseFiles stored procedures. All written values go through
''' dataUtility.GetNull, so marker values such as -1 or "" are stored as nulls.
''' </summary>
Public Class CourseFilesController

#Region "CourseFiles"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to save a new CourseFiles object to the database.
    ''' </summary>
    ''' <param name="CourseFilesInfo">The CourseFilesInfo object to be saved to the database.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub CourseFiles_Insert(ByVal CourseFilesInfo As CourseFilesInfo)

        ' add the CourseFiles
        Dim NewID As Integer = _
        DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_CourseFiles_Insert", _
			dataUtility.GetNull(CourseFilesInfo._CourseID), _
			dataUtility.GetNull(CourseFilesInfo.FileNumber), _
			dataUtility.GetNull(CourseFilesInfo.FileTitle), _
			dataUtility.GetNull(CourseFilesInfo.FileDesc), _
			dataUtility.GetNull(CourseFilesInfo.IsExternalURL), _
			dataUtility.GetNull(CourseFilesInfo.ExternalURL), _
			dataUtility.GetNull(CourseFilesInfo.FileName), _
			dataUtility.GetNull(CourseFilesInfo.FileExtension), _
			dataUtility.GetNull(CourseFilesInfo.WebFileSystemPath), _
			dataUtility.GetNull(CourseFilesInfo.WebFileSystemFileName), _
			dataUtility.GetNull(CourseFilesInfo.PlayerWidth), _
			dataUtility.GetNull(CourseFilesInfo.PlayerHeight), _
			dataUtility.GetNull(CourseFilesInfo.CreatedByUser), _
			dataUtility.GetNull(CourseFilesInfo.CreatedDate) _
			)

        ' The key returned by the insert procedure is copied back so the same object can be
        ' updated or deleted later.
        CourseFilesInfo.CourseFileID = NewID

    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to save a edited CourseFiles to the database.
    ''' </summary>
    ''' <param name="CourseFilesInfo">The CourseFilesInfo object to be saved to the database.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub CourseFiles_Update(ByVal CourseFilesInfo As CourseFilesInfo)

        ' Parameters bind by position, so the key comes first and the rest follow the insert order
        ' exactly. Adding a field means changing this list, the insert list and both procedures
        ' together. Every column is rewritten, including CreatedByUser and CreatedDate.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseFiles_Update", _
            dataUtility.GetNull(CourseFilesInfo.CourseFileID), _
            dataUtility.GetNull(CourseFilesInfo._CourseID), _
            dataUtility.GetNull(CourseFilesInfo.FileNumber), _
            dataUtility.GetNull(CourseFilesInfo.FileTitle), _
            dataUtility.GetNull(CourseFilesInfo.FileDesc), _
            dataUtility.GetNull(CourseFilesInfo.IsExternalURL), _
            dataUtility.GetNull(CourseFilesInfo.ExternalURL), _
            dataUtility.GetNull(CourseFilesInfo.FileName), _
            dataUtility.GetNull(CourseFilesInfo.FileExtension), _
            dataUtility.GetNull(CourseFilesInfo.WebFileSystemPath), _
            dataUtility.GetNull(CourseFilesInfo.WebFileSystemFileName), _
            dataUtility.GetNull(CourseFilesInfo.PlayerWidth), _
            dataUtility.GetNull(CourseFilesInfo.PlayerHeight), _
            dataUtility.GetNull(CourseFilesInfo.CreatedByUser), _
            dataUtility.GetNull(CourseFilesInfo.CreatedDate) _
            )

    End Sub

    ''' <summary>
    ''' Saves each item with its own procedure call and no shared transaction.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)>
    Public Shared Function CourseFiles_UpdateList(ByVal courseFileList As List(Of CourseFilesInfo)) As Integer

        ' Counts completed updates. For three files the result is 3, and an empty list gives 0.
        Dim itemsSaved = 0

        ' A Nothing list throws here. If one update fails, the items before it stay saved and the
        ' exception propagates without a count.
        For Each courseFile As CourseFilesInfo In courseFileList

            CourseFiles_Update(courseFile)
            itemsSaved = itemsSaved + 1

        Next

        Return itemsSaved

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to delete a CourseFiles from the database.
    ''' </summary>
    ''' <param name="CourseFilesInfo">The CourseFilesInfo object to be deleted.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub CourseFiles_Delete(ByVal CourseFilesInfo As CourseFilesInfo)

        ' Only CourseFileID is used, and it is sent without null mapping.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseFiles_Delete", CourseFilesInfo.CourseFileID)

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select a CourseFiles from the database based on the CourseFile ID.
    ''' </summary>
    ''' <param name="CourseFileID">The ID of the CourseFiles to select.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CourseFiles_SelectByID(ByVal CourseFileID As Integer) As CourseFilesInfo

        ' Returns Nothing when no row matches the key.
        Return CBO.FillObject(Of CourseFilesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseFiles_SelectByID", CourseFileID))

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select all CourseFiles from the database.
    ''' </summary>
    ''' -----------------------------------------------------------------------------

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CourseFiles_SelectAll() As List(Of CourseFilesInfo)

        ' Returns an empty list when the table has no rows.
        Return CBO.FillCollection(Of CourseFilesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseFiles_SelectALL"))

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select all CourseFiles for a given course from the database.
    ''' </summary>
    ''' <param name="_CourseID">The course id for which to return all files.</param>
    ''' -----------------------------------------------------------------------------

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CourseFiles_SelectBy_CourseID(ByVal _CourseID As Integer) As List(Of CourseFilesInfo)

        ' Returns an empty list when the course has no files.
        Return CBO.FillCollection(Of CourseFilesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseFiles_SelectBy_CourseID", _CourseID))

    End Function

#End Region

End Class
