' Fetches per-question test results for one enrollment. The controller passes a CourseStudentID to
' a stored procedure, and CBO turns each returned row into a
' CourseStudentsTestQuestionsAnswersDataInfo, setting properties whose names match the columns.
' Nothing here writes results or computes a score.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke.Services.Search
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data
Imports DotNetNuke.Services.Log.EventLog
Imports DotNetNuke.Entities.Modules

Public Class CourseStudentsTestQuestionsAnswersDataController

    ''' <summary>
    ''' Rows come back in whatever order the procedure returns them. The list is empty rather than
    ''' Nothing when the enrollment has no rows.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function CourseStudentsTestQuestionsAnswersData_SelectBy_CourseStudentID(CourseStudentID As Integer) As List(Of CourseStudentsTestQuestionsAnswersDataInfo)
        Return CBO.FillCollection(Of CourseStudentsTestQuestionsAnswersDataInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseStudentsTestQuestionsAnswersData_SelectBy_CourseStudentID", CourseStudentID))
    End Function


End Class

Public Class CourseStudentsTestQuestionsAnswersDataInfo
    Private _courseStudentID As Integer
    ''' <summary>
    ''' TestQuestionNumber stays 0 if no column fills it.
    ''' </summary>
    Private _TestQuestionNumber As Integer
    Private _TestQuestionText As String
    Private _TestQuestionDesc As String
    ''' <summary>
    ''' There is one flag per question row. False is also what an object keeps when no column fills
    ''' it, so a missing column reads the same as a wrong answer.
    ''' </summary>
    Private _IsCorrectAnswer As Boolean

    Public Sub New()
    End Sub

    Public Property CourseStudentID() As Integer
        Get
            Return _courseStudentID
        End Get
        Set(ByVal value As Integer)
            _courseStudentID = value
        End Set
    End Property

    Public Property TestQuestionNumber() As Integer
        Get
            Return _TestQuestionNumber
        End Get
        Set(ByVal value As Integer)
            _TestQuestionNumber = value
        End Set
    End Property

    Public Property TestQuestionText() As String
        Get
            Return _TestQuestionText
        End Get
        Set(ByVal value As String)
            _TestQuestionText = value
        End Set
    End Property

    Public Property TestQuestionDesc() As String
        Get
            Return _TestQuestionDesc
        End Get
        Set(ByVal value As String)
            _TestQuestionDesc = value
        End Set
    End Property

    Public Property IsCorrectAnswer() As Boolean
        Get
            Return _IsCorrectAnswer
        End Get
        Set(ByVal value As Boolean)
            _IsCorrectAnswer = value
        End Set
    End Property


End Class
