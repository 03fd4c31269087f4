' Stores and reads course-student enrollment rows through DNN's DataProvider, with one stored
' procedure per operation. CourseStudentsController is the static entry point, and
' CourseStudentsInfo is the row object that travels both ways. Writes send the Info's values
' positionally, each passed through dataUtility.GetNull first. Reads hand the procedure's reader
' to CBO, which creates CourseStudentsInfo objects and sets the properties whose names match
' result columns. Insert writes the new key back onto the object passed in, and Update and Delete
' both find the row by that CourseStudentID.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke.Services.Search
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data
Imports DotNetNuke.Services.Log.EventLog
Imports DotNetNuke.Entities.Modules

Public Class CourseStudentsController

    ''' <summary>
    ''' ExecuteScalar reads the procedure's first result value as an Integer and stores it in
    ''' CourseStudentID, so the caller's object holds the new key afterwards; CourseStudentID itself
    ''' is not sent. The ten values are matched to the procedure's parameters by position, so adding
    ''' or reordering one here needs the same change in the procedure.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub CourseStudents_Insert(CourseStudentsInfo As CourseStudentsInfo)
        CourseStudentsInfo.CourseStudentID = DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_CourseStudents_Insert", _
                                                                        dataUtility.GetNull(CourseStudentsInfo._CourseID), _
                                                                        dataUtility.GetNull(CourseStudentsInfo._StudentID), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.DateStarted), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.DateCompleted), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.IsSignedCompleted), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.IsTestCompleted), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.IsEvalCompleted), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.HasPassed), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.CreatedByUser), _
                                                                        dataUtility.GetNull(CourseStudentsInfo.CreatedDate))
    End Sub

    ''' <summary>
    ''' Sends CourseStudentID first, then the same ten values in the same order as Insert. All of
    ''' them are sent on every call, whichever ones the caller changed, so a partly filled object
    ''' sends its default values for the rest.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub CourseStudents_Update(CourseStudentsInfo As CourseStudentsInfo)
        DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseStudents_Update", _
                                                dataUtility.GetNull(CourseStudentsInfo.CourseStudentID), _
                                                dataUtility.GetNull(CourseStudentsInfo._CourseID), _
                                                dataUtility.GetNull(CourseStudentsInfo._StudentID), _
                                                dataUtility.GetNull(CourseStudentsInfo.DateStarted), _
                                                dataUtility.GetNull(CourseStudentsInfo.DateCompleted), _
                                                dataUtility.GetNull(CourseStudentsInfo.IsSignedCompleted), _
                                                dataUtility.GetNull(CourseStudentsInfo.IsTestCompleted), _
                                                dataUtility.GetNull(CourseStudentsInfo.IsEvalCompleted), _
                                                dataUtility.GetNull(CourseStudentsInfo.HasPassed), _
                                                dataUtility.GetNull(CourseStudentsInfo.CreatedByUser), _
                                                dataUtility.GetNull(CourseStudentsInfo.CreatedDate))
    End Sub

    ''' <summary>
    ''' Only CourseStudentID is read from the object, so an instance that holds just the key is
    ''' enough to delete.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub CourseStudents_Delete(CourseStudentsInfo As CourseStudentsInfo)
        DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_CourseStudents_Delete", CourseStudentsInfo.CourseStudentID)
    End Sub

    ''' <summary>
    ''' FillObject maps the first row of the reader onto a new CourseStudentsInfo and returns
    ''' Nothing when the procedure returns no row, so callers must check before using the result.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function CourseStudents_SelectByID(CourseStudentID As Integer) As CourseStudentsInfo
        Return CBO.FillObject(Of CourseStudentsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseStudents_SelectByID", CourseStudentID))
    End Function

    ''' <summary>
    ''' FillCollection creates one CourseStudentsInfo per returned row, and an empty result gives an
    ''' empty list rather than Nothing.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function CourseStudents_SelectAll() As List(Of CourseStudentsInfo)
        Return CBO.FillCollection(Of CourseStudentsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseStudents_SelectALL"))
    End Function

    ''' <summary>
    ''' The course key is forwarded as the procedure's only parameter. The list holds one entry per
    ''' row the procedure returns.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function CourseStudents_SelectBy_CourseID(_CourseID As Integer) As List(Of CourseStudentsInfo)
        Return CBO.FillCollection(Of CourseStudentsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseStudents_SelectBy_CourseID", _CourseID))
    End Function

    ''' <summary>
    ''' Same pattern as the course query, keyed on the student instead.
    ''' </summary>
    <System.ComponentModel.DataObjectMethodAttribute(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function CourseStudents_SelectBy_StudentID(_StudentID As Integer) As List(Of CourseStudentsInfo)
        Return CBO.FillCollection(Of CourseStudentsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_CourseStudents_SelectBy_StudentID", _StudentID))
    End Function


End Class

''' <summary>
''' The same object is written by the controller and filled by CBO, so its property names double as
''' the result-column names CBO looks for.
''' </summary>
Public Class CourseStudentsInfo
    Private _courseStudentID As Integer
    Private __CourseID As Integer
    Private __StudentID As Integer
    ''' <summary>
    ''' These dates are held as strings and sent to the procedure as strings, so their format is
    ''' whatever the caller put in. CourseStudentsCoursesDataInfo holds the same dates as Date.
    ''' </summary>
    Private _dateStarted As String
    Private _dateCompleted As String
    ''' <summary>
    ''' Each flag defaults to False, so an object built in code without setting them sends False for
    ''' all four.
    ''' </summary>
    Private _isSignedCompleted As Boolean
    Private _isTestCompleted As Boolean
    Private _isEvalCompleted As Boolean
    Private _hasPassed As Boolean
    ''' <summary>
    ''' CreatedByUser and CreatedDate are sent on Update as well as on Insert.
    ''' </summary>
    Private _createdByUser As Integer
    Private _createdDate As String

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

    ''' <summary>
    ''' CBO fills this only from a column named _CourseID, underscore included. The controller sends
    ''' it as the procedure's course parameter.
    ''' </summary>
    Public Property _CourseID() As Integer
        Get
            Return __CourseID
        End Get
        Set(ByVal value As Integer)
            __CourseID = value
        End Set
    End Property

    ''' <summary>
    ''' Like _CourseID, this is filled only from a column named _StudentID.
    ''' </summary>
    Public Property _StudentID() As Integer
        Get
            Return __StudentID
        End Get
        Set(ByVal value As Integer)
            __StudentID = value
        End Set
    End Property

    Public Property DateStarted() As String
        Get
            Return _dateStarted
        End Get
        Set(ByVal value As String)
            _dateStarted = value
        End Set
    End Property

    Public Property DateCompleted() As String
        Get
            Return _dateCompleted
        End Get
        Set(ByVal value As String)
            _dateCompleted = value
        End Set
    End Property

    Public Property IsSignedCompleted() As Boolean
        Get
            Return _isSignedCompleted
        End Get
        Set(ByVal value As Boolean)
            _isSignedCompleted = value
        End Set
    End Property

    Public Property IsTestCompleted() As Boolean
        Get
            Return _isTestCompleted
        End Get
        Set(ByVal value As Boolean)
            _isTestCompleted = value
        End Set
    End Property

    Public Property IsEvalCompleted() As Boolean
        Get
            Return _isEvalCompleted
        End Get
        Set(ByVal value As Boolean)
            _isEvalCompleted = value
        End Set
    End Property

    Public Property HasPassed() As Boolean
        Get
            Return _hasPassed
        End Get
        Set(ByVal value As Boolean)
            _hasPassed = value
        End Set
    End Property

    Public Property CreatedByUser() As Integer
        Get
            Return _createdByUser
        End Get
        Set(ByVal value As Integer)
            _createdByUser = value
        End Set
    End Property

    Public Property CreatedDate() As String
        Get
            Return _createdDate
        End Get
        Set(ByVal value As String)
            _createdDate = value
        End Set
    End Property
End Class
