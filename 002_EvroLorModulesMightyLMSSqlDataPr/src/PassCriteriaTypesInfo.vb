' Holds one pass criteria type as read-write properties over private fields, with no logic beyond
' storing values. Controller writes read these properties, and CBO sets them by name on reads.
Imports System.Web
Imports System.Web.Caching

#Region " PassCriteriaTypes"

Public Class PassCriteriaTypesInfo

#Region " Private Members "
    Private _passCriteriaTypeID As Integer
    Private __ModuleID As Integer
    Private _criteriaName As String
    Private _createdByUser As Integer
    ''' <summary>
    ''' Stored as text rather than a date type, so the caller picks its format.
    ''' </summary>
    Private _createdDate As String

#End Region

#Region " Constructors "

    ''' <summary>
    ''' CBO creates each instance through this parameterless constructor. New objects start with 0
    ''' for numbers and Nothing for strings.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Properties "


    Public Property PassCriteriaTypeID() As Integer
        Get
            Return _passCriteriaTypeID
        End Get
        Set(ByVal Value As Integer)
            _passCriteriaTypeID = Value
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


    Public Property CriteriaName() As String
        Get
            Return _criteriaName
        End Get
        Set(ByVal Value As String)
            _criteriaName = Value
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
