''' <summary>
''' One course file: an uploaded file or an external address (IsExternalURL), filled by CBO from the
''' CourseFiles procedures by column name.
''' </summary>
Public Class CourseFilesInfo

	''' <summary>
	''' Backing fields for the properties below; each starts at its default (0, False or Nothing)
	''' until CBO or a caller sets it, so an unset number reads as 0 rather than missing.
	''' </summary>
	Dim _courseFileID As Integer, __CourseID As Integer, _fileNumber As Integer, _fileTitle As String, _fileDesc As String, _isExternalURL As Boolean, _externalURL As String, _fileName As String, _fileExtension As String, _webFileSystemPath As String, _webFileSystemFileName As String, _playerWidth As Integer, _playerHeight As Integer, _createdByUser As Integer, _createdDate As String

	Public Property CourseFileID() As Integer
		Get
			Return _courseFileID
		End Get
		Set(ByVal Value As Integer)
			_courseFileID = Value
		End Set
	End Property

	''' <summary>
	''' The public property name itself begins with an underscore, so its backing field carries two.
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

	''' <summary>
	''' The flag and the address are independent properties: nothing in this class clears the file
	''' fields when IsExternalURL is set, or the address when it is cleared, so a row may carry
	''' values in both.
	''' </summary>
	Public Property IsExternalURL() As Boolean
		Get
			Return _isExternalURL
		End Get
		Set(ByVal Value As Boolean)
			_isExternalURL = Value
		End Set
	End Property

	Public Property ExternalURL() As String
		Get
			Return _externalURL
		End Get
		Set(ByVal Value As String)
			_externalURL = Value
		End Set
	End Property

	''' <summary>
	''' FileName and FileExtension are held apart; this class does not join them or keep them
	''' consistent with WebFileSystemFileName.
	''' </summary>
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

	''' <summary>
	''' PlayerWidth and PlayerHeight are plain integers with no range check here; an unset size
	''' reads as 0.
	''' </summary>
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

	''' <summary>
	''' Held as text rather than a date, so any ordering or comparison by it follows the format of
	''' the string that was stored, not calendar order.
	''' </summary>
	Public Property CreatedDate() As String
		Get
			Return _createdDate
		End Get
		Set(ByVal Value As String)
			_createdDate = Value
		End Set
	End Property

End Class
