' Moves supplementary-file records for courses between the database and CourseSuppFilesInfo
' objects, using stored procedures run by the DotNetNuke data provider. Writes flatten an info
' object into a fixed, ordered argument list. Reads hand the provider's data reader to CBO, which
' builds info objects by matching result column names to property names. Insert writes the
' generated key back into the object it was given. That matters because Update and Delete both
' target rows by CourseSuppFileID, so they should get objects that came from Insert or a select.
Imports System.Data
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data

#Region "CourseSuppFiles Controller Class"
''' <summary>
''' Every member is Shared and makes its own provider call, so nothing is held between calls and no
''' instance is needed.
''' </summary>
Public Class CourseSuppFilesController

#Region "Public Methods"

	''' <summary>
	''' The DataObjectMethod attributes let design-time data source tools list these methods as
	''' insert, update, delete or select operations. Arguments reach the procedure by position, so
	''' their order here must match the procedure's parameter list. Each value first passes through
	''' dataUtility.GetNull. ExecuteScalar takes the first column of the first returned row and
	''' converts it to Integer as the new key.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
	Public Shared Sub CourseSuppFiles_Insert(ByVal CourseSuppFilesInfo As CourseSuppFilesInfo)
		'execute
		Dim CourseSuppFileID As Integer = _
		 DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_CourseSuppFiles_Insert", _
			dataUtility.GetNull(CourseSuppFilesInfo._CourseID), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileNumber), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileTitle), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileDesc), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileName), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileExtension), _
			dataUtility.GetNull(CourseSuppFilesInfo.WebFileSystemPath), _
			dataUtility.GetNull(CourseSuppFilesInfo.WebFileSystemFileName), _
			dataUtility.GetNull(CourseSuppFilesInfo.PlayerWidth), _
			dataUtility.GetNull(CourseSuppFilesInfo.PlayerHeight), _
			dataUtility.GetNull(CourseSuppFilesInfo.CreatedByUser), _
			dataUtility.GetNull(CourseSuppFilesInfo.CreatedDate) _
			)

		' Storing the key on the caller's object lets that same object be passed to Update or
		' Delete afterwards.
		CourseSuppFilesInfo.CourseSuppFileID = CourseSuppFileID
	End Sub

	''' <summary>
	''' Sends CourseSuppFileID first, then the same twelve values in the same order as Insert.
	''' CreatedByUser and CreatedDate are sent again, so an object built from scratch would send 0
	''' and Nothing for them.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Sub CourseSuppFiles_Update(ByVal CourseSuppFilesInfo As CourseSuppFilesInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseSuppFiles_Update", _
			dataUtility.GetNull(CourseSuppFilesInfo.CourseSuppFileID), _
			dataUtility.GetNull(CourseSuppFilesInfo._CourseID), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileNumber), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileTitle), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileDesc), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileName), _
			dataUtility.GetNull(CourseSuppFilesInfo.FileExtension), _
			dataUtility.GetNull(CourseSuppFilesInfo.WebFileSystemPath), _
			dataUtility.GetNull(CourseSuppFilesInfo.WebFileSystemFileName), _
			dataUtility.GetNull(CourseSuppFilesInfo.PlayerWidth), _
			dataUtility.GetNull(CourseSuppFilesInfo.PlayerHeight), _
			dataUtility.GetNull(CourseSuppFilesInfo.CreatedByUser), _
			dataUtility.GetNull(CourseSuppFilesInfo.CreatedDate) _
			)

	End Sub

	''' <summary>
	''' Calls CourseSuppFiles_Update once per item, in list order, and returns how many calls
	''' completed: 3 for a three-item list, 0 for an empty one. Each item is a separate database
	''' call. An exception on the second item leaves the first already written and skips the rest. A
	''' Nothing list throws before any call.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Function CourseSuppFiles_UpdateList(ByVal courseSuppFileList As List(Of CourseSuppFilesInfo)) As Integer
		Dim cnt As Integer = 0
		For Each courseSuppFile As CourseSuppFilesInfo In courseSuppFileList
			CourseSuppFiles_Update(courseSuppFile)
			cnt = cnt + 1
		Next
		Return cnt

	End Function

	''' <summary>
	''' Only CourseSuppFileID is read from the object; its other properties play no part.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
	Public Shared Sub CourseSuppFiles_Delete(ByVal CourseSuppFilesInfo As CourseSuppFilesInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseSuppFiles_Delete", CourseSuppFilesInfo.CourseSuppFileID)
	End Sub


	''' <summary>
	''' CBO.FillObject builds one object from the first row of the reader; when no row matches, the
	''' result is Nothing, so callers must check before use.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function CourseSuppFiles_SelectByID(ByVal CourseSuppFileID As Integer) As CourseSuppFilesInfo
		Return CBO.FillObject(Of CourseSuppFilesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseSuppFiles_SelectByID", CourseSuppFileID))
	End Function

	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function CourseSuppFiles_SelectAll() As List(Of CourseSuppFilesInfo)
		' FillCollection adds one object per row, so an empty result gives an empty list rather
		' than Nothing.
		Return CBO.FillCollection(Of CourseSuppFilesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseSuppFiles_SelectALL"))
	End Function


	''' <summary>
	''' Returns the rows the procedure yields for the given course id, in the order it yields them.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function CourseSuppFiles_SelectBy_CourseID(ByVal _CourseID As Integer) As List(Of CourseSuppFilesInfo)
		Return CBO.FillCollection(Of CourseSuppFilesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseSuppFiles_SelectBy_CourseID", _CourseID))
	End Function
#End Region
End Class

''' <summary>
''' class for the CourseSuppFiles table
''' </summary>
Public Class CourseSuppFilesInfo

	''' <summary>
	''' Class-level Dim fields are private backing stores. CreatedDate is held as a String, not a
	''' date type. The Integer fields start at 0 on a new instance.
	''' </summary>
	Dim _courseSuppFileID As Integer, __CourseID As Integer, _fileNumber As Integer, _fileTitle As String, _fileDesc As String, _fileName As String, _webFileSystemPath As String, _fileExtension As String, _webFileSystemFileName As String, _playerWidth As Integer, _playerHeight As Integer, _createdByUser As Integer, _createdDate As String

	Public Property CourseSuppFileID() As Integer
		Get
			Return _courseSuppFileID
		End Get
		Set(ByVal Value As Integer)
			_courseSuppFileID = Value
		End Set
	End Property

	''' <summary>
	''' CBO fills properties by name, so renaming this one, leading underscore included, would leave
	''' it at 0 after every select.
	''' </summary>
	Public Property _CourseID() As Integer
		Get
			Return __CourseID
		End Get
		Set(ByVal Value As Integer)
			__CourseID = Value
		End Set
	End Property

	Public Property FileNumber() As Integer
		Get
			Return _fileNumber
		End Get
		Set(ByVal Value As Integer)
			_fileNumber = Value
		End Set
	End Property

	Public Property FileTitle() As String
		Get
			Return _fileTitle
		End Get
		Set(ByVal Value As String)
			_fileTitle = Value
		End Set
	End Property

	Public Property FileDesc() As String
		Get
			Return _fileDesc
		End Get
		Set(ByVal Value As String)
			_fileDesc = Value
		End Set
	End Property

	Public Property FileName() As String
		Get
			Return _fileName
		End Get
		Set(ByVal Value As String)
			_fileName = Value
		End Set
	End Property

	Public Property FileExtension() As String
		Get
			Return _fileExtension
		End Get
		Set(ByVal Value As String)
			_fileExtension = Value
		End Set
	End Property

	Public Property WebFileSystemPath() As String
		Get
			Return _webFileSystemPath
		End Get
		Set(ByVal Value As String)
			_webFileSystemPath = Value
		End Set
	End Property

	Public Property WebFileSystemFileName() As String
		Get
			Return _webFileSystemFileName
		End Get
		Set(ByVal Value As String)
			_webFileSystemFileName = Value
		End Set
	End Property

	Public Property PlayerWidth() As Integer
		Get
			Return _playerWidth
		End Get
		Set(ByVal Value As Integer)
			_playerWidth = Value
		End Set
	End Property

	Public Property PlayerHeight() As Integer
		Get
			Return _playerHeight
		End Get
		Set(ByVal Value As Integer)
			_playerHeight = Value
		End Set
	End Property

	Public Property CreatedByUser() As Integer
		Get
			Return _createdByUser
		End Get
		Set(ByVal Value As Integer)
			_createdByUser = Value
		End Set
	End Property

	Public Property CreatedDate() As String
		Get
			Return _createdDate
		End Get
		Set(ByVal Value As String)
			_createdDate = Value
		End Set
	End Property

End Class
#End Region
