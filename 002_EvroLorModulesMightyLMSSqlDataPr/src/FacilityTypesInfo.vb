' Carries one facility type as settable properties over private fields, with two Boolean flags
' alongside the name and creator details. The controller reads these when it writes, and CBO
' assigns them by name from query results.
Imports System.Web
Imports System.Web.Caching

#Region " FacilityTypes"

Public Class FacilityTypesInfo

#Region " Private Members "
    Private _facilityTypeID As Integer
    Private __ModuleID As Integer
    ''' <summary>
    ''' The field's spelling differs from its property, but only FacilityType reads and writes it.
    ''' </summary>
    Private _facilityTYpe As String
    ''' <summary>
    ''' Booleans start as False, so a new object sent to insert has both flags off unless the caller
    ''' sets them.
    ''' </summary>
    Private _isAffiliate As Boolean
    Private _isOther As Boolean
    Private _createdByUser As Integer
    ''' <summary>
    ''' Stored as text rather than a date type, so the caller chooses its format.
    ''' </summary>
    Private _createdDate As String

#End Region

#Region " Constructors "

    ''' <summary>
    ''' CBO needs this constructor: it makes an empty instance and then sets the properties from the
    ''' row.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Properties "


    Public Property FacilityTypeID() As Integer
        Get
            Return _facilityTypeID
        End Get
        Set(ByVal Value As Integer)
            _facilityTypeID = Value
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


    Public Property FacilityType() As String
        Get
            Return _facilityTYpe
        End Get
        Set(ByVal Value As String)
            _facilityTYpe = Value
        End Set
    End Property

    Public Property IsAffiliate() As Boolean
        Get
            Return _isAffiliate
        End Get
        Set(ByVal Value As Boolean)
            _isAffiliate = Value
        End Set
    End Property

    Public Property IsOther() As Boolean
        Get
            Return _isOther
        End Get
        Set(ByVal Value As Boolean)
            _isOther = Value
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
