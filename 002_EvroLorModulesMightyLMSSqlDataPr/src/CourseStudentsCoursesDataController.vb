' Reads a student's enrollments joined with course details, through a single stored procedure
' whose rows CBO maps onto CourseStudentsCoursesDataInfo by column name. The controller forwards
' ModuleID, StudentID and GetCompleted by position and does no filtering of its own. Which
' enrollments come back, completed or not, is therefore decided by the procedure. Nothing in this
' file writes rows back. The CourseStudentID each row carries is the key that
' CourseStudentsController uses for Update and Delete.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke.Services.Search
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data
Imports DotNetNuke.Services.Log.EventLog
Imports DotNetNuke.Entities.Modules

Public Class CourseStudentsCoursesDataController

    ''' <summary>
    ''' The three arguments must stay in the order of the procedure's parameters. The result is an
    ''' empty list, not Nothing, when no rows come back.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function CourseStudentsCoursesData_SelectBy_StudentID(ModuleID As Integer, StudentID As Integer, GetCompleted As Boolean) As List(Of CourseStudentsCoursesDataInfo)
        Return CBO.FillCollection(Of CourseStudentsCoursesDataInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseStudentsCoursesData_SelectBy_StudentID", ModuleID, StudentID, GetCompleted))
    End Function


End Class

''' <summary>
''' Holds enrollment fields and course fields together in one flat row. Unlike CourseStudentsInfo,
''' its CourseID and StudentID properties have no leading underscore, so the two classes expect
''' differently named result columns.
''' </summary>
Public Class CourseStudentsCoursesDataInfo
    Private _courseStudentID As Integer
    Private _CourseID As Integer
    Private _StudentID As Integer
    Private __ModuleID As Integer
    Private _IsSignedCompleted As Boolean
    Private _IsTestCompleted As Boolean
    Private _IsEvalCompleted As Boolean
    Private _HasPassed As Boolean
    ''' <summary>
    ''' These dates are Date-typed, unlike the string dates in CourseStudentsInfo. If no column
    ''' fills one, it keeps Date.MinValue, the default for Date.
    ''' </summary>
    Private _DateStarted As Date
    Private _DateCompleted As Date
    Private _CourseIDNumber As String
    Private _CourseName As String
    Private _CourseDesc As String
    ''' <summary>
    ''' CEUs is a Single and stays 0 if the row has no matching column.
    ''' </summary>
    Private _CEUs As Single
    ''' <summary>
    ''' Retired courses are not excluded by the controller, so callers that hide them must check
    ''' this flag themselves.
    ''' </summary>
    Private _IsRetired As Boolean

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

    Public Property CourseID() As Integer
        Get
            Return _CourseID
        End Get
        Set(ByVal value As Integer)
            _CourseID = value
        End Set
    End Property

    Public Property StudentID() As Integer
        Get
            Return _StudentID
        End Get
        Set(ByVal value As Integer)
            _StudentID = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only from a column named _ModuleID. The ModuleID argument given to the controller is
    ''' not copied here.
    ''' </summary>
    Public Property _ModuleID() As Integer
        Get
            Return __ModuleID
        End Get
        Set(ByVal value As Integer)
            __ModuleID = value
        End Set
    End Property

    Public Property IsSignedCompleted() As Boolean
        Get
            Return _IsSignedCompleted
        End Get
        Set(ByVal value As Boolean)
            _IsSignedCompleted = value
        End Set
    End Property

    Public Property IsTestCompleted() As Boolean
        Get
            Return _IsTestCompleted
        End Get
        Set(ByVal value As Boolean)
            _IsTestCompleted = value
        End Set
    End Property

    Public Property IsEvalCompleted() As Boolean
        Get
            Return _IsEvalCompleted
        End Get
        Set(ByVal value As Boolean)
            _IsEvalCompleted = value
        End Set
    End Property

    Public Property HasPassed() As Boolean
        Get
            Return _HasPassed
        End Get
        Set(ByVal value As Boolean)
            _HasPassed = value
        End Set
    End Property

    Public Property DateStarted() As Date
        Get
            Return _DateStarted
        End Get
        Set(ByVal value As Date)
            _DateStarted = value
        End Set
    End Property

    Public Property DateCompleted() As Date
        Get
            Return _DateCompleted
        End Get
        Set(ByVal value As Date)
            _DateCompleted = value
        End Set
    End Property

    Public Property CourseIDNumber() As String
        Get
            Return _CourseIDNumber
        End Get
        Set(ByVal value As String)
            _CourseIDNumber = value
        End Set
    End Property

    Public Property CourseName() As String
        Get
            Return _CourseName
        End Get
        Set(ByVal value As String)
            _CourseName = value
        End Set
    End Property

    Public Property CourseDesc() As String
        Get
            Return _CourseDesc
        End Get
        Set(ByVal value As String)
            _CourseDesc = value
        End Set
    End Property

    Public Property CEUs() As Single
        Get
            Return _CEUs
        End Get
        Set(ByVal value As Single)
            _CEUs = value
        End Set
    End Property

    Public Property IsRetired() As Boolean
        Get
            Return _IsRetired
        End Get
        Set(ByVal value As Boolean)
            _IsRetired = value
        End Set
    End Property


End Class
