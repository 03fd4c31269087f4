' Holds the values of one test answer record as read/write properties, each backed by a private
' field with no checks or conversion in the setter. Nothing here talks to the database; other code
' fills and reads the object. Until assigned, the Integer fields read 0, the String fields read
' Nothing and IsCorrectAnswer reads False.
Imports System

''' ----------------------------------------------------------------------------
''' <summary>
''' Class TestAnswersInfo
''' </summary>
''' <remarks>
''' Pieces of the Course/Prodedure
''' </remarks>
''' ----------------------------------------------------------------------------

Public Class TestAnswersInfo

#Region " Private Members "

    Private _testAnswerID As Integer

    Private __TestQuestionID As Integer

    Private _testAnswerNumber As Integer

    Private _testAnswerText As String

    Private _testAnswerDesc As String

    Private _displayOrder As Integer

    Private _isCorrectAnswer As Boolean

    Private _createdByUser As Integer

    Private _createdDate As String

#End Region

#Region " Public Properties "


    Public Property TestAnswerID() As Integer
        Get
            Return _testAnswerID
        End Get
        Set(ByVal Value As Integer)
            _testAnswerID = Value
        End Set
    End Property

    ''' <summary>
    ''' _TestQuestionID ties this answer to a question through that question's TestQuestionID. The
    ''' public name keeps its leading underscore, so any binding or mapping by name must use
    ''' _TestQuestionID exactly as written.
    ''' </summary>
    Public Property _TestQuestionID() As Integer
        Get
            Return __TestQuestionID
        End Get
        Set(ByVal Value As Integer)
            __TestQuestionID = Value
        End Set
    End Property

    Public Property TestAnswerNumber() As Integer
        Get
            Return _testAnswerNumber
        End Get
        Set(ByVal Value As Integer)
            _testAnswerNumber = Value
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

    Public Property TestAnswerDesc() As String
        Get
            Return _testAnswerDesc
        End Get
        Set(ByVal Value As String)
            _testAnswerDesc = Value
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

    ''' <summary>
    ''' IsCorrectAnswer is a plain flag, and nothing in this class limits how many answers of one
    ''' question have it set, so several or none may.
    ''' </summary>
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

    ''' <summary>
    ''' CreatedDate is stored as a String, not a date, so it holds whatever format the caller or
    ''' data source supplies and is never parsed here.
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
