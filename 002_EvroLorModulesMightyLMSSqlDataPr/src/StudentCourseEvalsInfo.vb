' Carries one student course evaluation row between StudentCourseEvalsController and its stored
' procedures. Its properties are named to match the result columns, because CBO maps them by name.
#Region " Namespaces "
Imports System
Imports DotNetNuke
#End Region

#Region " Empty Classes "
#End Region

#Region " StudentCourseEvalsInfo "
Public Class StudentCourseEvalsInfo

#Region " Fields "
    ''' <summary>
    ''' The property keeps the spelling StudenCourseEvalID, and it must match the column name
    ''' returned by the select procedures for CBO to fill it.
    ''' </summary>
    Private _studenCourseEvalID As Integer
    Private __CourseStudentID As Integer
    ''' <summary>
    ''' Defaults to False on a new object. Update always sends it, so it has to be set on any object
    ''' passed to Update.
    ''' </summary>
    Private _isCompleted As Boolean
    ''' <summary>
    ''' Both dates are held as Strings, so nothing here parses them or checks that completion comes
    ''' after the start.
    ''' </summary>
    Private _dateStarted As String
    Private _dateCompleted As String
    Private _createdByUser As Integer
    Private _createdDate As String
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Properties "
    Public Property StudenCourseEvalID() As Integer
        Get
            Return _studenCourseEvalID
        End Get
        Set(ByVal Value As Integer)
            _studenCourseEvalID = Value
        End Set
    End Property
    Public Property _CourseStudentID() As Integer
        Get
            Return __CourseStudentID
        End Get
        Set(ByVal Value As Integer)
            __CourseStudentID = Value
        End Set
    End Property
    Public Property IsCompleted() As Boolean
        Get
            Return _isCompleted
        End Get
        Set(ByVal Value As Boolean)
            _isCompleted = Value
        End Set
    End Property
    Public Property DateStarted() As String
        Get
            Return _dateStarted
        End Get
        Set(ByVal Value As String)
            _dateStarted = Value
        End Set
    End Property
    Public Property DateCompleted() As String
        Get
            Return _dateCompleted
        End Get
        Set(ByVal Value As String)
            _dateCompleted = Value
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
