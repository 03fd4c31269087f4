' Persists course link records through DotNetNuke's data provider by calling named stored
' procedures, and maps result rows back onto CourseLinksInfo objects with CBO. Insert and update
' send each field through dataUtility.GetNull so that DotNetNuke null sentinels reach the database
' as DBNull. Insert needs no key, but update and delete locate the row by CourseLinkID, so callers
' must hold the ID that insert writes back or that a select returned. CourseLinksController keeps
' no state of its own; every call goes straight to the database.
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Search

Public Class CourseLinksController

#Region "CourseLinks"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to save a new CourseLinks object to the database.
    ''' </summary>
    ''' <param name="CourseLinksInfo">The CourseLinksInfo object to be saved to the database.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub CourseLinks_Insert(ByVal CourseLinksInfo As CourseLinksInfo)

        ' add the CourseLinks
        Dim NewID As Integer = _
        DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_CourseLinks_Insert", _
			dataUtility.GetNull(CourseLinksInfo._ModuleID), _
			dataUtility.GetNull(CourseLinksInfo._CourseID), _
			dataUtility.GetNull(CourseLinksInfo.LinkNumber), _
			dataUtility.GetNull(CourseLinksInfo.LinkTitle), _
			dataUtility.GetNull(CourseLinksInfo.LinkDesc), _
			dataUtility.GetNull(CourseLinksInfo.LinkURL), _
			dataUtility.GetNull(CourseLinksInfo.CreatedByUser), _
			dataUtility.GetNull(CourseLinksInfo.CreatedDate) _
			)

        ' The procedure's scalar result is taken as the new row's key and written back onto the
        ' passed object, so the same instance can then be used with CourseLinks_Update or
        ' CourseLinks_Delete.
        CourseLinksInfo.CourseLinkID = NewID

    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to save a edited CourseLinks to the database.
    ''' </summary>
    ''' <param name="CourseLinksInfo">The CourseLinksInfo object to be saved to the database.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub CourseLinks_Update(ByVal CourseLinksInfo As CourseLinksInfo)

        ' The key goes first, ahead of the same field order used by insert; if CourseLinkID is
        ' still its default 0 because insert never ran, no stored row is tied to this object.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseLinks_Update", _
            dataUtility.GetNull(CourseLinksInfo.CourseLinkID), _
            dataUtility.GetNull(CourseLinksInfo._ModuleID), _
            dataUtility.GetNull(CourseLinksInfo._CourseID), _
            dataUtility.GetNull(CourseLinksInfo.LinkNumber), _
            dataUtility.GetNull(CourseLinksInfo.LinkTitle), _
            dataUtility.GetNull(CourseLinksInfo.LinkDesc), _
            dataUtility.GetNull(CourseLinksInfo.LinkURL), _
            dataUtility.GetNull(CourseLinksInfo.CreatedByUser), _
            dataUtility.GetNull(CourseLinksInfo.CreatedDate) _
            )
    End Sub

    ''' <summary>
    ''' Updates each link in list order, one stored procedure call per item, without an enclosing
    ''' transaction in this code.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)>
    Public Shared Function CourseLinks_UpdateList(ByVal courseLinkList As List(Of CourseLinksInfo)) As Integer

        ' The count covers calls that completed without throwing, not rows reported by the
        ' database; the ExecuteNonQuery result is ignored, so a link whose ID matches no row is
        ' still counted.
        Dim itemsSaved = 0

        ' An empty list returns 0; a list that is Nothing throws before any update runs, and an
        ' exception partway through leaves the earlier updates already sent.
        For Each courseLink As CourseLinksInfo In courseLinkList

            CourseLinks_Update(courseLink)
            itemsSaved = itemsSaved + 1

        Next

        Return itemsSaved

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to delete a CourseLinks from the database.
    ''' </summary>
    ''' <param name="CourseLinksInfo">The CourseLinksInfo object to be deleted.</param>
    ''' -----------------------------------------------------------------------------
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub CourseLinks_Delete(ByVal CourseLinksInfo As CourseLinksInfo)

        ' Only the key is sent, so the other fields on the object make no difference to which row
        ' is deleted.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseLinks_Delete", CourseLinksInfo.CourseLinkID)

    End Sub

    ''' <summary>
    ''' Overload for callers that hold just the ID; it calls the same procedure as the object
    ''' overload.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)>
    Public Shared Sub CourseLinks_Delete(ByVal courseLinkID As Integer)

        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseLinks_Delete", courseLinkID)

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])>
    Public Shared Function CourseLinks_SelectByID(ByVal courseLinkID As Integer) As CourseLinksInfo

        ' CBO.FillObject maps the first row onto a new CourseLinksInfo and yields Nothing when the
        ' procedure returns no row, so callers must check for Nothing before use.
        Return CBO.FillObject(Of CourseLinksInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseLinks_SelectByID", courseLinkID))

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select all CourseLinks from the database.
    ''' </summary>
    ''' -----------------------------------------------------------------------------

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CourseLinks_SelectAll() As List(Of CourseLinksInfo)

        ' CBO.FillCollection builds one CourseLinksInfo per returned row; no rows gives an empty
        ' list rather than Nothing.
        Return CBO.FillCollection(Of CourseLinksInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseLinks_SelectALL"))

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses the data provider to select all CourseLinks for a given course from the database.
    ''' </summary>
    ''' <param name="_CourseID">The course id for which to return all links.</param>
    ''' -----------------------------------------------------------------------------

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.[Select])> _
    Public Shared Function CourseLinks_SelectBy_CourseID(ByVal _CourseID As Integer) As List(Of CourseLinksInfo)

        ' Same mapping as CourseLinks_SelectAll, narrowed to one course by the procedure; an
        ' unknown course ID gives an empty list.
        Return CBO.FillCollection(Of CourseLinksInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseLinks_SelectBy_CourseID", _CourseID))

    End Function

#End Region

End Class

''' <summary>
''' Row shape shared by the controller's parameters and CBO's mapping; CBO fills properties whose
''' names match result columns, so renaming a property breaks loading for that column.
''' </summary>
Public Class CourseLinksInfo
#Region "Private Members"
    ''' <summary>
    ''' Integer fields default to 0 until set, and GetNull sends a value as DBNull only when it
    ''' equals DotNetNuke's null sentinel (Null.NullInteger, which is -1), so an unset 0 is stored
    ''' as 0.
    ''' </summary>
    Private _courseLinkID As Integer
    Private __ModuleID As Integer
    Private __CourseID As Integer
    Private _linkNumber As Integer
    Private _linkTitle As String
    Private _linkDesc As String
    Private _linkURL As String
    Private _createdByUser As Integer
    ''' <summary>
    ''' Held as text rather than a date type, so it is passed to the procedures as a string and any
    ''' formatting is up to the caller.
    ''' </summary>
    Private _createdDate As String
#End Region
#Region "Public Properties"
    Public Property [CourseLinkID]() As Integer
        Get
            Return _courseLinkID
        End Get
        Set(ByVal Value As Integer)
            _courseLinkID = Value
        End Set
    End Property
    ''' <summary>
    ''' The brackets let the property name start with an underscore, matching the name used by the
    ''' insert and update calls, while the backing field adds a second underscore to keep the two
    ''' names distinct.
    ''' </summary>
    Public Property [_ModuleID]() As Integer
        Get
            Return __ModuleID
        End Get
        Set(ByVal Value As Integer)
            __ModuleID = Value
        End Set
    End Property
    Public Property [_CourseID]() As Integer
        Get
            Return __CourseID
        End Get
        Set(ByVal Value As Integer)
            __CourseID = Value
        End Set
    End Property
    Public Property [LinkNumber]() As Integer
        Get
            Return _linkNumber
        End Get
        Set(ByVal Value As Integer)
            _linkNumber = Value
        End Set
    End Property
    Public Property [LinkTitle]() As String
        Get
            Return _linkTitle
        End Get
        Set(ByVal Value As String)
            _linkTitle = Value
        End Set
    End Property
    Public Property [LinkDesc]() As String
        Get
            Return _linkDesc
        End Get
        Set(ByVal Value As String)
            _linkDesc = Value
        End Set
    End Property
    Public Property [LinkURL]() As String
        Get
            Return _linkURL
        End Get
        Set(ByVal Value As String)
            _linkURL = Value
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
