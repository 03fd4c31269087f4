' Holds one student record: integer links to the module, user, facility and profession, address
' and phone text, four free-form Misc strings, an active flag and the creation fields.
' StudentsController fills it from query rows with CBO and reads every property when it builds
' Insert and Update arguments, so property names must match the procedures' column names.
#Region " Namespaces "
Imports System
Imports DotNetNuke
#End Region

#Region " Empty Classes "
#End Region

#Region " StudentsInfo "
Public Class StudentsInfo

#Region " Fields "
    ''' <summary>
    ''' Stays 0 on a new object until Students_Insert writes back the generated key, and Update and
    ''' Delete use that key to find the row.
    ''' </summary>
    Private _studentID As Integer
    ''' <summary>
    ''' Sent on Insert and Update with the other fields. The controller's list queries take a
    ''' separate ModuleID argument.
    ''' </summary>
    Private __ModuleID As Integer
    ''' <summary>
    ''' The integer links start at 0. To send NULL for one of them, set it to Null.NullInteger,
    ''' which the controller's GetNull turns into DBNull, because a 0 is sent as 0.
    ''' </summary>
    Private __UserID As Integer
    Private __FacilityID As Integer
    Private __ProfessionID As Integer
    ''' <summary>
    ''' The address, phone and Misc fields are plain Strings with no length or format checks in this
    ''' class, and Misc1 to Misc4 hold whatever the caller puts in them.
    ''' </summary>
    Private _address1 As String
    Private _address2 As String
    Private _city As String
    Private _state As String
    Private _country As String
    Private _zip As String
    Private _phone As String
    Private _misc1 As String
    Private _misc2 As String
    Private _misc3 As String
    Private _misc4 As String
    ''' <summary>
    ''' Defaults to False. Through the controller's GetNull, a False value reaches the procedures as
    ''' DBNull, not as 0.
    ''' </summary>
    Private _isActive As Boolean
    Private _createdByUser As Integer
    ''' <summary>
    ''' Kept as a String, so this class neither parses nor checks dates.
    ''' </summary>
    Private _createdDate As String
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Properties "
    Public Property StudentID() As Integer
        Get
            Return _studentID
        End Get
        Set(ByVal Value As Integer)
            _studentID = Value
        End Set
    End Property
    ''' <summary>
    ''' The underscore is part of the public name that CBO matches to a result column. Rename it
    ''' only together with the procedures' columns and the controller's references to it.
    ''' </summary>
    Public Property _ModuleID() As Integer
        Get
            Return __ModuleID
        End Get
        Set(ByVal Value As Integer)
            __ModuleID = Value
        End Set
    End Property
    Public Property _UserID() As Integer
        Get
            Return __UserID
        End Get
        Set(ByVal Value As Integer)
            __UserID = Value
        End Set
    End Property
    Public Property _FacilityID() As Integer
        Get
            Return __FacilityID
        End Get
        Set(ByVal Value As Integer)
            __FacilityID = Value
        End Set
    End Property
    Public Property _ProfessionID() As Integer
        Get
            Return __ProfessionID
        End Get
        Set(ByVal Value As Integer)
            __ProfessionID = Value
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal Value As String)
            _address1 = Value
        End Set
    End Property
    Public Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal Value As String)
            _address2 = Value
        End Set
    End Property
    Public Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal Value As String)
            _city = Value
        End Set
    End Property
    Public Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal Value As String)
            _state = Value
        End Set
    End Property
    Public Property Country() As String
        Get
            Return _country
        End Get
        Set(ByVal Value As String)
            _country = Value
        End Set
    End Property
    Public Property Zip() As String
        Get
            Return _zip
        End Get
        Set(ByVal Value As String)
            _zip = Value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return _phone
        End Get
        Set(ByVal Value As String)
            _phone = Value
        End Set
    End Property
    Public Property Misc1() As String
        Get
            Return _misc1
        End Get
        Set(ByVal Value As String)
            _misc1 = Value
        End Set
    End Property
    Public Property Misc2() As String
        Get
            Return _misc2
        End Get
        Set(ByVal Value As String)
            _misc2 = Value
        End Set
    End Property
    Public Property Misc3() As String
        Get
            Return _misc3
        End Get
        Set(ByVal Value As String)
            _misc3 = Value
        End Set
    End Property
    Public Property Misc4() As String
        Get
            Return _misc4
        End Get
        Set(ByVal Value As String)
            _misc4 = Value
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal Value As Boolean)
            _isActive = Value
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
#End Region
End Class
#End Region
