' Models one profession as plain read-write properties over private fields: key, module, name,
' description, five Boolean flags and creator details. Values are stored exactly as given. The
' controller reads them for writes, and CBO assigns them by name on reads.
Imports System.Web
Imports System.Web.Caching

#Region " Professions"

Public Class ProfessionsInfo

#Region " Private Members "
    Private _professionID As Integer
    Private __ModuleID As Integer
    Private _professionName As String
    Private _professionDesc As String
    ''' <summary>
    ''' Like the other Boolean fields here it starts False, so a new profession is sent with every
    ''' flag off unless the caller sets them.
    ''' </summary>
    Private _isEligibleForCEUs As Boolean
    ''' <summary>
    ''' The four numbered flags are independent; nothing in this class links one to another or to
    ''' IsEligibleForCEUs.
    ''' </summary>
    Private _isMisc1Required As Boolean
    Private _isMisc2Required As Boolean
    Private _isMisc3Required As Boolean
    Private _isMisc4Required As Boolean
    Private _createdByUser As Integer
    ''' <summary>
    ''' Kept as text, so its format is the caller's choice.
    ''' </summary>
    Private _createdDate As String

#End Region

#Region " Constructors "

    ''' <summary>
    ''' CBO relies on this parameterless constructor to create each instance before filling it from
    ''' a row.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Properties "


    ''' <summary>
    ''' Stays 0 until Professions_Insert stores the returned key or CBO sets it from a row.
    ''' </summary>
    Public Property ProfessionID() As Integer
        Get
            Return _professionID
        End Get
        Set(ByVal Value As Integer)
            _professionID = Value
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


    Public Property ProfessionName() As String
        Get
            Return _professionName
        End Get
        Set(ByVal Value As String)
            _professionName = Value
        End Set
    End Property

    Public Property ProfessionDesc() As String
        Get
            Return _professionDesc
        End Get
        Set(ByVal Value As String)
            _professionDesc = Value
        End Set
    End Property

    Public Property IsEligibleForCEUs() As Boolean
        Get
            Return _isEligibleForCEUs
        End Get
        Set(ByVal Value As Boolean)
            _isEligibleForCEUs = Value
        End Set
    End Property

    Public Property IsMisc1Required() As Boolean
        Get
            Return _isMisc1Required
        End Get
        Set(ByVal Value As Boolean)
            _isMisc1Required = Value
        End Set
    End Property

    Public Property IsMisc2Required() As Boolean
        Get
            Return _isMisc2Required
        End Get
        Set(ByVal Value As Boolean)
            _isMisc2Required = Value
        End Set
    End Property

    Public Property IsMisc3Required() As Boolean
        Get
            Return _isMisc3Required
        End Get
        Set(ByVal Value As Boolean)
            _isMisc3Required = Value
        End Set
    End Property

    Public Property IsMisc4Required() As Boolean
        Get
            Return _isMisc4Required
        End Get
        Set(ByVal Value As Boolean)
            _isMisc4Required = Value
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
