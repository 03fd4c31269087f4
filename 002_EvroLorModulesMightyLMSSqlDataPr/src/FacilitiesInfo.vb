' Holds one facility row as plain read-write properties, each backed by its own private field with
' no checks or conversions. The controller reads these properties when writing, and CBO sets them
' by name when reading.
Imports System.Web
Imports System.Web.Caching

#Region " Facilities"

Public Class FacilitiesInfo

#Region " Private Members "
    Private _facilityID As Integer
    Private __ModuleID As Integer
    Private __FacilityTypeID As Integer
    Private _facilityName As String
    Private _createdByUser As Integer
    ''' <summary>
    ''' Kept as text, so whatever string the caller sets is exactly what the insert and update
    ''' procedures receive.
    ''' </summary>
    Private _createdDate As String

#End Region

#Region " Constructors "

    ''' <summary>
    ''' CBO creates each instance through this parameterless constructor before filling it. A fresh
    ''' object has 0 for its numbers and Nothing for its strings.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Properties "


    ''' <summary>
    ''' Stays 0 on a new object until Facilities_Insert stores the returned key here.
    ''' </summary>
    Public Property FacilityID() As Integer
        Get
            Return _facilityID
        End Get
        Set(ByVal Value As Integer)
            _facilityID = Value
        End Set
    End Property


    Public Property _ModuleID() As Integer
        Get
            Return __ModuleID
        End Get
        Set(ByVal Value As Integer)
            __ModuleID = Value
        End Set
    End Property

    Public Property _FacilityTypeID() As Integer
        Get
            Return __FacilityTypeID
        End Get
        Set(ByVal Value As Integer)
            __FacilityTypeID = Value
        End Set
    End Property


    Public Property FacilityName() As String
        Get
            Return _facilityName
        End Get
        Set(ByVal Value As String)
            _facilityName = Value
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
