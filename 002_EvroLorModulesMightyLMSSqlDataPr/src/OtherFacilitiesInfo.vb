' Holds one other facility entry as plain properties over private fields: its key, a facility type
' reference, a student reference, a name and creator details. The controller reads them when
' writing, and CBO sets them from result rows when reading.
Imports System.Web
Imports System.Web.Caching

#Region " OtherFacilities"

Public Class OtherFacilitiesInfo

#Region " Private Members "
    Private _otherFacilityID As Integer
    ''' <summary>
    ''' Integers default to 0, so an object whose type was never set still holds 0 when passed to
    ''' insert.
    ''' </summary>
    Private __FacilityTypeID As Integer
    Private __StudentID As Integer
    Private _otherFacilityName As String
    Private _createdByUser As Integer
    ''' <summary>
    ''' Stored as text, so the caller decides its format.
    ''' </summary>
    Private _createdDate As String

#End Region

#Region " Constructors "

    ''' <summary>
    ''' CBO uses this constructor to create the empty instance it then fills.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Properties "


    Public Property OtherFacilityID() As Integer
        Get
            Return _otherFacilityID
        End Get
        Set(ByVal Value As Integer)
            _otherFacilityID = Value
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


    Public Property _StudentID() As Integer
        Get
            Return __StudentID
        End Get
        Set(ByVal Value As Integer)
            __StudentID = Value
        End Set
    End Property


    Public Property OtherFacilityName() As String
        Get
            Return _otherFacilityName
        End Get
        Set(ByVal Value As String)
            _otherFacilityName = Value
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
