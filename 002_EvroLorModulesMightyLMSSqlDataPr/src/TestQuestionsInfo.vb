' Holds one test question row as read/write properties over private fields, with no validation.
' TestQuestionsController reads it for inserts and updates, and CBO fills it on every select by
' matching result columns to these property names. It also carries TestAnswerText and
' IsCorrectAnswer, which the controller never writes, so they hold answer data only when a
' select's result set supplies them. The Serializable attribute lets the whole object be
' serialized, answer fields included.
Imports System

''' ----------------------------------------------------------------------------
''' <summary>
''' Class TestQuestionsInfo
''' </summary>
''' <remarks>
''' Pieces of the Course/Prodedure
''' </remarks>
''' ----------------------------------------------------------------------------
<Serializable()> Public Class TestQuestionsInfo

#Region " Private Members "

    Private _testQuestionID As Integer

    Private __CourseID As Integer

    Private _testQuestionNumber As Integer

    Private _testQuestionText As String

    Private _testAnswerText As String

    Private _testQuestionDesc As String

    Private _isCorrectAnswer As Boolean

    Private _displayOrder As Integer

    Private _createdByUser As Integer

    Private _createdDate As String

#End Region

#Region " Public Properties "


    ''' <summary>
    ''' TestQuestionID stays 0 on a new object until TestQuestions_Insert stores the key the
    ''' procedure returns.
    ''' </summary>
    Public Property TestQuestionID() As Integer
        Get
            Return _testQuestionID
        End Get
        Set(ByVal Value As Integer)
            _testQuestionID = Value
        End Set
    End Property

    ''' <summary>
    ''' _CourseID keeps its leading underscore as the public name. The controller reads it on insert
    ''' and update, and CBO sets it only from a column of that name.
    ''' </summary>
    Public Property _CourseID() As Integer
        Get
            Return __CourseID
        End Get
        Set(ByVal Value As Integer)
            __CourseID = Value
        End Set
    End Property

    Public Property TestQuestionNumber() As Integer
        Get
            Return _testQuestionNumber
        End Get
        Set(ByVal Value As Integer)
            _testQuestionNumber = Value
        End Set
    End Property

    Public Property TestQuestionText() As String
        Get
            Return _testQuestionText
        End Get
        Set(ByVal Value As String)
            _testQuestionText = Value
        End Set
    End Property


    Public Property TestAnswerText() As String
        Get
            Return _testAnswerText
        End Get
        Set(ByVal Value As String)
            _testAnswerText = Value
        End Set
    End Property

    Public Property TestQuestionDesc() As String
        Get
            Return _testQuestionDesc
        End Get
        Set(ByVal Value As String)
            _testQuestionDesc = Value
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


    Public Property DisplayOrder() As Integer
        Get
            Return _displayOrder
        End Get
        Set(ByVal Value As Integer)
            _displayOrder = Value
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

    ''' <summary>
    ''' CreatedDate is a String that is passed to and read from the database as given, with no date
    ''' parsing here.
    ''' </summary>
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
