' Holds one student course evaluation answer as a plain property bag, which
' StudentCourseEvalAnswersController fills from query rows and reads when it builds procedure
' arguments.
#Region " Namespaces "
Imports System
Imports DotNetNuke
#End Region

#Region " Empty Classes "
#End Region

#Region " StudentCourseEvalAnswersInfo "
Public Class StudentCourseEvalAnswersInfo

#Region " Fields "
    ''' <summary>
    ''' Stays 0 on a new object until the controller's insert writes back the key returned by the
    ''' database.
    ''' </summary>
    Private _studentClassEvalAnswerID As Integer
    Private __CourseStudentID As Integer
    Private __EvaluationQuestionID As Integer
    Private __EvaluationScaleID As Integer
    Private _createdByUser As Integer
    ''' <summary>
    ''' Kept as a String, so this class does no date parsing or checking.
    ''' </summary>
    Private _createdDate As String
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Properties "
    Public Property StudentClassEvalAnswerID() As Integer
        Get
            Return _studentClassEvalAnswerID
        End Get
        Set(ByVal Value As Integer)
            _studentClassEvalAnswerID = Value
        End Set
    End Property
    ''' <summary>
    ''' The leading underscore is part of the public name. CBO loads properties by matching them to
    ''' result column names, so renaming this one breaks loading unless the procedures' columns are
    ''' renamed too.
    ''' </summary>
    Public Property _CourseStudentID() As Integer
        Get
            Return __CourseStudentID
        End Get
        Set(ByVal Value As Integer)
            __CourseStudentID = Value
        End Set
    End Property
    Public Property _EvaluationQuestionID() As Integer
        Get
            Return __EvaluationQuestionID
        End Get
        Set(ByVal Value As Integer)
            __EvaluationQuestionID = Value
        End Set
    End Property
    Public Property _EvaluationScaleID() As Integer
        Get
            Return __EvaluationScaleID
        End Get
        Set(ByVal Value As Integer)
            __EvaluationScaleID = Value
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
