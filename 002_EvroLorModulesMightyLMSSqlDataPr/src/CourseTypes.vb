' Reads and writes course-type records, each tied to a module, through stored procedures run by
' the DotNetNuke data provider. It converts between result rows and CourseTypesInfo objects.
' Writes pass the object's values as an ordered argument list, and reads let CBO build objects by
' matching column names to property names. Insert stores the generated key on the object for later
' Update or Delete calls. Both Init and SelectAll take a module id, so this data is handled per
' module.
Imports System.Data
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data


#Region "CourseTypes Controller Class"
''' <summary>
''' Shared methods only; each call opens its own provider command and keeps no state.
''' </summary>
Public Class CourseTypesController

#Region "Public Methods"

	''' <summary>
	''' Sends only a module id and a user id to the Init procedure and returns nothing. Whatever it
	''' creates or changes shows up only through later selects. It is tagged as an Update for data
	''' source tools.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Sub CourseTypes_Init(ByVal moduleID As Integer, ByVal userID As Integer)
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseTypes_Init", moduleID, userID)
	End Sub

	''' <summary>
	''' Arguments are positional and must follow the procedure's parameter order; _ModuleID is what
	''' ties the new type to its module. The single scalar result is converted to Integer and stored
	''' as CourseTypeID.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
	Public Shared Sub CourseTypes_Insert(ByVal CourseTypesInfo As CourseTypesInfo)
		'execute
		Dim CourseTypeID As Integer = _
		 DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_CourseTypes_Insert", _
			dataUtility.GetNull(CourseTypesInfo._ModuleID), _
			dataUtility.GetNull(CourseTypesInfo.CourseType), _
			dataUtility.GetNull(CourseTypesInfo.CourseTypeDesc), _
			dataUtility.GetNull(CourseTypesInfo.IsUnlimitedAttendees), _
			dataUtility.GetNull(CourseTypesInfo.DefaultMaxAttendees), _
			dataUtility.GetNull(CourseTypesInfo.IsPhysicalClassroom), _
			dataUtility.GetNull(CourseTypesInfo.IsOnline), _
			dataUtility.GetNull(CourseTypesInfo.IsSelfPaced), _
			dataUtility.GetNull(CourseTypesInfo.CreatedByUser), _
			dataUtility.GetNull(CourseTypesInfo.CreatedDate) _
			)

		CourseTypesInfo.CourseTypeID = CourseTypeID
	End Sub

	''' <summary>
	''' Sends CourseTypeID followed by the same ten values as Insert, in the same order. The Boolean
	''' flags are sent as they stand, so an unset flag goes as False.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Sub CourseTypes_Update(ByVal CourseTypesInfo As CourseTypesInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseTypes_Update", _
			dataUtility.GetNull(CourseTypesInfo.CourseTypeID), _
			dataUtility.GetNull(CourseTypesInfo._ModuleID), _
			dataUtility.GetNull(CourseTypesInfo.CourseType), _
			dataUtility.GetNull(CourseTypesInfo.CourseTypeDesc), _
			dataUtility.GetNull(CourseTypesInfo.IsUnlimitedAttendees), _
			dataUtility.GetNull(CourseTypesInfo.DefaultMaxAttendees), _
			dataUtility.GetNull(CourseTypesInfo.IsPhysicalClassroom), _
			dataUtility.GetNull(CourseTypesInfo.IsOnline), _
			dataUtility.GetNull(CourseTypesInfo.IsSelfPaced), _
			dataUtility.GetNull(CourseTypesInfo.CreatedByUser), _
			dataUtility.GetNull(CourseTypesInfo.CreatedDate) _
			)

	End Sub


	''' <summary>
	''' Deletes by CourseTypeID alone; the rest of the object is ignored.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
	Public Shared Sub CourseTypes_Delete(ByVal CourseTypesInfo As CourseTypesInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseTypes_Delete", CourseTypesInfo.CourseTypeID)
	End Sub


	''' <summary>
	''' Yields Nothing when no row has that id, so check the result before reading its properties.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function CourseTypes_SelectByID(ByVal CourseTypeID As Integer) As CourseTypesInfo
		Return CBO.FillObject(Of CourseTypesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseTypes_SelectByID", CourseTypeID))
	End Function

	''' <summary>
	''' The ModuleID is passed straight to the procedure. The list holds one object per returned row
	''' and is empty when the module has none.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function CourseTypes_SelectAll(ByVal ModuleID As Integer) As List(Of CourseTypesInfo)
		Return CBO.FillCollection(Of CourseTypesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseTypes_SelectALL", ModuleID))
	End Function
#End Region
End Class

''' <summary>
''' class for the CourseTypes table
''' </summary>
Public Class CourseTypesInfo

	''' <summary>
	''' IsUnlimitedAttendees and DefaultMaxAttendees are stored independently, and nothing in this
	''' class keeps them consistent, so a type can carry both a True flag and a maximum. The Boolean
	''' fields start as False.
	''' </summary>
	Dim _courseTypeID As Integer, __ModuleID As Integer, _courseType As String, _courseTypeDesc As String, _isUnlimitedAttendees As Boolean, _defaultMaxAttendees As Integer, _isPhysicalClassroom As Boolean, _isOnline As Boolean, _isSelfPaced As Boolean, _createdByUser As Integer, _createdDate As String

	Public Property CourseTypeID() As Integer
		Get
			Return _courseTypeID
		End Get
		Set(ByVal Value As Integer)
			_courseTypeID = Value
		End Set
	End Property

	''' <summary>
	''' The leading underscore is part of the name CBO matches to a column; renaming it would leave
	''' the value at 0 after every select.
	''' </summary>
	Public Property _ModuleID() As Integer
		Get
			Return __ModuleID
		End Get
		Set(ByVal Value As Integer)
			__ModuleID = Value
		End Set
	End Property

	Public Property CourseType() As String
		Get
			Return _courseType
		End Get
		Set(ByVal Value As String)
			_courseType = Value
		End Set
	End Property

	Public Property CourseTypeDesc() As String
		Get
			Return _courseTypeDesc
		End Get
		Set(ByVal Value As String)
			_courseTypeDesc = Value
		End Set
	End Property

	Public Property IsUnlimitedAttendees() As Boolean
		Get
			Return _isUnlimitedAttendees
		End Get
		Set(ByVal Value As Boolean)
			_isUnlimitedAttendees = Value
		End Set
	End Property

	Public Property DefaultMaxAttendees() As Integer
		Get
			Return _defaultMaxAttendees
		End Get
		Set(ByVal Value As Integer)
			_defaultMaxAttendees = Value
		End Set
	End Property

	Public Property IsPhysicalClassroom() As Boolean
		Get
			Return _isPhysicalClassroom
		End Get
		Set(ByVal Value As Boolean)
			_isPhysicalClassroom = Value
		End Set
	End Property

	Public Property IsOnline() As Boolean
		Get
			Return _isOnline
		End Get
		Set(ByVal Value As Boolean)
			_isOnline = Value
		End Set
	End Property

	Public Property IsSelfPaced() As Boolean
		Get
			Return _isSelfPaced
		End Get
		Set(ByVal Value As Boolean)
			_isSelfPaced = Value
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
