' Holds one student test answer row. CBO fills it from query results, and
' StudentTestAnswersController reads it when building procedure arguments.
#Region " Namespaces "
Imports System
Imports DotNetNuke
#End Region

#Region " Empty Classes "
#End Region

#Region " StudentTestAnswersInfo "
Public Class StudentTestAnswersInfo

#Region " Fields "
    ''' <summary>
    ''' Stays 0 until insert writes back the database key, and Update and Delete rely on it being
    ''' set.
    ''' </summary>
    Private _studentAnswerID As Integer
    Private __CourseStudentID As Integer
    Private __TestAnswerID As Integer
    ''' <summary>
    ''' Set by the caller. Nothing in this class or its controller derives it from the referenced
    ''' test answer.
    ''' </summary>
    Private _isCorrectAnswer As Boolean
    Private _createdByUser As Integer
    ''' <summary>
    ''' Held as a String rather than as a date.
    ''' </summary>
    Private _createdDate As String
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Properties "
    Public Property StudentAnswerID() As Integer
        Get
            Return _studentAnswerID
        End Get
        Set(ByVal Value As Integer)
            _studentAnswerID = Value
        End Set
    End Property
    ''' <summary>
    ''' Underscore-prefixed names are public names that CBO matches to result columns, so none of
    ''' them can be renamed on its own.
    ''' </summary>
    Public Property _CourseStudentID() As Integer
        Get
            Return __CourseStudentID
        End Get
        Set(ByVal Value As Integer)
            __CourseStudentID = Value
        End Set
    End Property
    Public Property _TestAnswerID() As Integer
        Get
            Return __TestAnswerID
        End Get
        Set(ByVal Value As Integer)
            __TestAnswerID = Value
        End Set
    End Property
    Public Property IsCorrectAnswer() As Boolean
        Get
            Return _isCorrectAnswer
        End Get
        Set(ByVal Value As Boolean)
            _isCorrectAnswer = Value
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
