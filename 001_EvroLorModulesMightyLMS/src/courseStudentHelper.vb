''' <summary>
''' Basic logic code for CourseStudent
''' </summary>
''' <remarks></remarks>
Public Class courseStudentHelper

    ''' <summary>
    ''' True when at least one course-student row exists for the course.
    ''' </summary>
    Public Shared Function CourseHasStudents(ByVal courseId As Integer) As Boolean

        Return (GetRegisteredStudentCount(courseId) > 0)

    End Function

    Public Shared Function GetRegisteredStudentCount(ByVal courseId As Integer) As Integer

        ' Loads every course-student row for the course and counts them.
        Return SqlDataProvider.CourseStudentsController.CourseStudents_SelectBy_CourseID(courseId).Count

    End Function


    Public Shared Property IsStudentRetakingCourse() As Boolean
        Get
            ' A missing session value reads as False, so each new session starts as not retaking.
            If System.Web.HttpContext.Current.Session("IsStudentRetakingCourse") Is Nothing Then
                Return False
            Else
                Return CBool(System.Web.HttpContext.Current.Session("IsStudentRetakingCourse"))
            End If
        End Get

        Set(ByVal value As Boolean)
            ' Stored per user session, which needs a current HttpContext, so it works only during
            ' a web request.
            System.Web.HttpContext.Current.Session("IsStudentRetakingCourse") = value
        End Set

    End Property


End Class
