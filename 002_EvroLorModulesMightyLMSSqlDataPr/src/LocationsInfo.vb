' Models one location as a flat set of read-write properties over private fields: identity,
' module, enabled flag, descriptive text, contact, address, phones, URL and creator details.
' Nothing is validated or trimmed here, so any rule on lengths or required values must live in the
' caller or the procedures. CBO fills instances by matching result column names to these property
' names. The controller reads the properties back out in a fixed order for inserts and updates.
Imports System.Web
Imports System.Web.Caching

#Region " Locations"

Public Class LocationsInfo

#Region " Private Members "
    ''' <summary>
    ''' Is 0 on a fresh object, and is set either from the insert result or from the row on reads.
    ''' </summary>
    Private _locationID As Integer
    Private __ModuleID As Integer
    ''' <summary>
    ''' Defaults to False, so a location built in code and inserted without setting this flag is
    ''' sent with it False.
    ''' </summary>
    Private _isEnabled As Boolean
    Private _locationName As String
    Private _locationDesc As String
    Private _contactPerson As String
    ''' <summary>
    ''' The two address lines are kept apart and sent to the procedures as separate parameters.
    ''' </summary>
    Private _address1 As String
    Private _address2 As String
    Private _city As String
    Private _state As String
    Private _postalCode As String
    Private _country As String
    ''' <summary>
    ''' Two independent phone slots; neither is required by this class.
    ''' </summary>
    Private _phone1 As String
    Private _phone2 As String
    ''' <summary>
    ''' Held as a plain string, with no URL parsing or checking.
    ''' </summary>
    Private _uRL As String
    Private _createdByUser As Integer
    ''' <summary>
    ''' Stored as text, so its format is whatever the caller supplies.
    ''' </summary>
    Private _createdDate As String

#End Region

#Region " Constructors "

    ''' <summary>
    ''' CBO needs this parameterless constructor to create each instance before copying row values
    ''' in. Strings start as Nothing and numbers as 0.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Properties "


    Public Property LocationID() As Integer
        Get
            Return _locationID
        End Get
        Set(ByVal Value As Integer)
            _locationID = Value
        End Set
    End Property


    ''' <summary>
    ''' Links the location to its module, and Locations_SelectAll takes the same kind of module ID
    ''' as its only key.
    ''' </summary>
    Public Property _ModuleID() As Integer
        Get
            Return __ModuleID
        End Get
        Set(ByVal Value As Integer)
            __ModuleID = Value
        End Set
    End Property


    Public Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
        End Set
    End Property

    Public Property LocationName() As String
        Get
            Return _locationName
        End Get
        Set(ByVal Value As String)
            _locationName = Value
        End Set
    End Property

    Public Property LocationDesc() As String
        Get
            Return _locationDesc
        End Get
        Set(ByVal Value As String)
            _locationDesc = Value
        End Set
    End Property

    Public Property ContactPerson() As String
        Get
            Return _contactPerson
        End Get
        Set(ByVal Value As String)
            _contactPerson = Value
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

    Public Property PostalCode() As String
        Get
            Return _postalCode
        End Get
        Set(ByVal Value As String)
            _postalCode = Value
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

    Public Property Phone1() As String
        Get
            Return _phone1
        End Get
        Set(ByVal Value As String)
            _phone1 = Value
        End Set
    End Property

    Public Property Phone2() As String
        Get
            Return _phone2
        End Get
        Set(ByVal Value As String)
            _phone2 = Value
        End Set
    End Property

    Public Property URL() As String
        Get
            Return _uRL
        End Get
        Set(ByVal Value As String)
            _uRL = Value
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
