''' <summary>
''' Per-course counts filled by CBO from EvroLorMLMS_Courses_GetCourseStudentCounts, matched by
''' column name. The class does no arithmetic. Any count the procedure does not return stays 0.
''' </summary>
Public Class CourseAttendees
    ''' <summary>
    ''' Each property keeps its backing field's name pairing with a result column, so renaming a
    ''' property makes its count silently stay 0.
    ''' </summary>
    Private _courseId As Integer
    Private _registeredCount As Integer
    Private _completedCourseCount As Integer
    Private _completedTestCount As Integer
    ''' <summary>
    ''' Passed and failed counts are stored separately, and nothing checks that they add up to
    ''' CompletedTestCount.
    ''' </summary>
    Private _passedTestCount As Integer
    Private _failedTestCount As Integer
    Private _evaluationCompletedCount As Integer
    ''' <summary>
    ''' MaxAttendees and SeatsAvailableCount are independent fields: setting one never changes the
    ''' other.
    ''' </summary>
    Private _maxAttendees As Integer
    Private _seatsAvailableCount As Integer

    ''' <summary>
    ''' CBO needs this parameterless constructor to create each instance before it sets properties.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Property CourseID() As Integer
        Get
            Return _courseId
        End Get
        Set(ByVal value As Integer)
            _courseId = value
        End Set
    End Property

    Public Property RegisteredCount() As Integer
        Get
            Return _registeredCount
        End Get
        Set(ByVal value As Integer)
            _registeredCount = value
        End Set
    End Property

    Public Property CompletedCourseCount() As Integer
        Get
            Return _completedCourseCount
        End Get
        Set(ByVal value As Integer)
            _completedCourseCount = value
        End Set
    End Property

    Public Property CompletedTestCount() As Integer
        Get
            Return _completedTestCount
        End Get
        Set(ByVal value As Integer)
            _completedTestCount = value
        End Set
    End Property

    Public Property PassedTestCount() As Integer
        Get
            Return _passedTestCount
        End Get
        Set(ByVal value As Integer)
            _passedTestCount = value
        End Set
    End Property

    Public Property FailedTestCount() As Integer
        Get
            Return _failedTestCount
        End Get
        Set(ByVal value As Integer)
            _failedTestCount = value
        End Set
    End Property

    Public Property EvaluationCompletedCount() As Integer
        Get
            Return _evaluationCompletedCount
        End Get
        Set(ByVal value As Integer)
            _evaluationCompletedCount = value
        End Set
    End Property

    Public Property MaxAttendees() As Integer
        Get
            Return _maxAttendees
        End Get
        Set(ByVal value As Integer)
            _maxAttendees = value
        End Set
    End Property

    Public Property SeatsAvailableCount() As Integer
        Get
            Return _seatsAvailableCount
        End Get
        Set(ByVal value As Integer)
            _seatsAvailableCount = value
        End Set
    End Property


End Class
