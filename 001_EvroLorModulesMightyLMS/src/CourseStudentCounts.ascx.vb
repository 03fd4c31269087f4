' Shows a course's student counts (registered, seats available, test passes and fails, and so on)
' in labels inside a panel that a link button shows or hides. The counts are fetched once for
' CourseId on the first request. The toggle works out its current state from the link's caption.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Public Class courseStudentCounts
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Stays -1 unless the host sets CourseId before this control's Load, because Page_Load reads
    ''' it only on the first request.
    ''' </summary>
    Private _courseId As Integer = -1
    Public Property CourseId() As Integer
        Get
            Return _courseId
        End Get
        Set(value As Integer)
            _courseId = value
        End Set
    End Property

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim attendeeCounts As CourseAttendees = CoursesController.Courses_GetCourseStudentCounts(_courseId)
            lblCompletedCourse.Text = attendeeCounts.CompletedCourseCount.ToString
            lblCompletedEvaluation.Text = attendeeCounts.EvaluationCompletedCount.ToString
            lblCompletedTest.Text = attendeeCounts.CompletedTestCount.ToString
            lblFailedTest.Text = attendeeCounts.FailedTestCount.ToString
            lblMaxAttendees.Text = attendeeCounts.MaxAttendees.ToString
            lblPassedTest.Text = attendeeCounts.PassedTestCount.ToString
            lblRegistered.Text = attendeeCounts.RegisteredCount.ToString
            lblSeatsAvailable.Text = attendeeCounts.SeatsAvailableCount.ToString
            attendeeCounts = Nothing
        End If
    End Sub

    Protected Sub lnkbtnShowStudentCounts_Click(sender As Object, e As EventArgs) Handles lnkbtnShowStudentCounts.Click
        ' The state is read from the caption itself, so these two strings must match exactly,
        ' leading sign included. Any other caption falls to the Else branch and hides the panel.
        If lnkbtnShowStudentCounts.Text = "+ Show Student Counts" Then
            lnkbtnShowStudentCounts.Text = "- Hide Student Counts"
            pnlStudentCounts.Visible = True
        Else
            lnkbtnShowStudentCounts.Text = "+ Show Student Counts"
            pnlStudentCounts.Visible = False
        End If
    End Sub

End Class
