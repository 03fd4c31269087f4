Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>The rules the jobs rest on in the data layer: the 002 controllers against the real schema.</summary>
Public Class DataLayerTests

    ''' <summary>
    ''' Every course this class makes is filed under this module, and the student queries below
    ''' filter by it, so rows that other tests store under other modules never reach these
    ''' assertions.
    ''' </summary>
    Private Const ModuleId As Integer = 901

    ''' <summary>
    ''' Fills every column the course insert binds. The markers -1 for _EvaluationID and
    ''' _CourseAdminID and "" for CourseDesc are what NullMarkersAreStoredAsNullAndReadBackAsMarkers
    ''' expects to find stored as NULL. Courses_Insert writes the new id back into the same object,
    ''' so the caller reads c.CourseID afterwards.
    ''' </summary>
    Private Shared Function NewCourse(number As String, Optional maxAttendees As Integer = 10) As CoursesInfo
        Dim c As New CoursesInfo With {._ModuleID = ModuleId, ._CourseTypeID = 2, ._EvaluationID = -1, ._CourseAdminID = -1,
            ._LocationID = 3, .CEUs = 1.5F, .CourseName = "Data course " & number, .CourseIDNumber = number,
            .CourseDesc = "", .MaxAttendees = maxAttendees, .MinNumberQuestions = 1, .MaxNumberQuestions = 5,
            .NumQuestionsToAsk = 2, .IsTestRequired = True, ._PassCriteriaTypeID = 1, .PassCriteriaValue = 70,
            .IsActive = True, .CreatedByUser = 1, .CreatedDate = Date.Now.ToString()}
        CoursesController.Courses_Insert(c)
        Return c
    End Function

    ''' <summary>
    ''' IsSignedCompleted follows evalDone. The returned object carries the CourseStudentID set by
    ''' the insert, which the join test later uses to find rows and attach answers.
    ''' </summary>
    Private Shared Function Enrol(courseId As Integer, studentId As Integer, testDone As Boolean, passed As Boolean, evalDone As Boolean) As CourseStudentsInfo
        Dim cs As New CourseStudentsInfo With {._CourseID = courseId, ._StudentID = studentId, .DateStarted = Date.Now.ToString(),
            .IsTestCompleted = testDone, .HasPassed = passed, .IsEvalCompleted = evalDone, .IsSignedCompleted = evalDone,
            .CreatedByUser = 1, .CreatedDate = Date.Now.ToString()}
        CourseStudentsController.CourseStudents_Insert(cs)
        Return cs
    End Function

    ''' <summary>
    ''' The question number also serves as DisplayOrder, so either column yields the same order in
    ''' ChildListsComeBackInTheOrderOfTheirNumber.
    ''' </summary>
    Private Shared Function NewQuestion(courseId As Integer, number As Integer) As TestQuestionsInfo
        Dim q As New TestQuestionsInfo With {._CourseID = courseId, .TestQuestionNumber = number, .TestQuestionText = "Q" & number,
            .DisplayOrder = number, .CreatedByUser = 1, .CreatedDate = Date.Now.ToString()}
        TestQuestionsController.TestQuestions_Insert(q)
        Return q
    End Function

    ''' <summary>
    ''' As with questions, the answer number doubles as its DisplayOrder.
    ''' </summary>
    Private Shared Function NewAnswer(questionId As Integer, number As Integer, correct As Boolean) As TestAnswersInfo
        Dim a As New TestAnswersInfo With {._TestQuestionID = questionId, .TestAnswerNumber = number, .TestAnswerText = "A" & number,
            .DisplayOrder = number, .IsCorrectAnswer = correct, .CreatedByUser = 1, .CreatedDate = Date.Now.ToString()}
        TestAnswersController.TestAnswers_Insert(a)
        Return a
    End Function

    <Fact>
    Public Sub InsertBindsValuesByPositionAndHandsBackTheNewId()
        Dim c = NewCourse("DL-BIND")
        Assert.True(c.CourseID > 0)
        Dim back = CoursesController.Courses_SelectByID(c.CourseID)
        Assert.Equal("DL-BIND", back.CourseIDNumber)
        Assert.Equal("Data course DL-BIND", back.CourseName)
        Assert.Equal(2, back._CourseTypeID)
        Assert.Equal(3, back._LocationID)
        ' 1.5 is exact in binary floating point, so a plain equality holds after the round trip.
        Assert.Equal(1.5F, back.CEUs)
        Assert.Equal(10, back.MaxAttendees)
        Assert.Equal(70, back.PassCriteriaValue)
        Assert.True(back.IsActive)
        Assert.False(back.IsRetired)
        ' CreatedDate is stored and read as a string, so the text written must come back
        ' unchanged.
        Assert.Equal(c.CreatedDate, back.CreatedDate)
        ' Two inserts in a row are expected to get consecutive ids, for example 57 and then 58.
        Assert.Equal(c.CourseID, NewCourse("DL-BIND2").CourseID - 1)
    End Sub

    <Fact>
    Public Sub NullMarkersAreStoredAsNullAndReadBackAsMarkers()
        Dim c = NewCourse("DL-NULL")
        ' MySQL returns the logical AND as an integer, which the connector reads as a Long, hence
        ' 1L. The stored NULLs come from the markers -1 and "", and from RetirementDate never
        ' being set.
        Assert.Equal(1L, Db.Scalar("SELECT _EvaluationID IS NULL AND CourseDesc IS NULL AND RetirementDate IS NULL FROM EvroLorMLMS_Courses WHERE CourseID = @p0", c.CourseID))
        Dim back = CoursesController.Courses_SelectByID(c.CourseID)
        ' On reading, NULL turns back into the same markers: -1 for ids and "" for text.
        Assert.Equal(-1, back._EvaluationID)
        Assert.Equal("", back.CourseDesc)
        Assert.Equal("", back.RetirementDate)
        ' An unknown id gives Nothing rather than an empty object, while the list query on the
        ' next line gives an empty list.
        Assert.Null(CoursesController.Courses_SelectByID(-12345))
        Assert.Empty(CoursesController.Courses_SelectBy_CourseIDNumber("DL-NO-SUCH", ModuleId))
    End Sub

    <Fact>
    Public Sub ChildListsComeBackInTheOrderOfTheirNumber()
        Dim c = NewCourse("DL-ORDER")
        ' The questions are inserted as 3, 1, 2, so the order of insertion and of new ids differs
        ' from the number order the list must return.
        For Each n In {3, 1, 2}
            NewQuestion(c.CourseID, n)
        Next
        Assert.Equal({1, 2, 3}, TestQuestionsController.TestQuestions_SelectBy_CourseID(c.CourseID).Select(Function(q) q.TestQuestionNumber).ToArray())
        ' First() is question 1 only because of the ordering just asserted.
        Dim q1 = TestQuestionsController.TestQuestions_SelectBy_CourseID(c.CourseID).First()
        For Each n In {2, 1}
            NewAnswer(q1.TestQuestionID, n, False)
        Next
        Assert.Equal({1, 2}, TestAnswersController.TestAnswers_SelectBy_TestQuestionID(q1.TestQuestionID).Select(Function(a) a.TestAnswerNumber).ToArray())
    End Sub

    <Fact>
    Public Sub JoinedResultsCountStudentsCoursesAndCorrectAnswers()
        ' With 5 seats and 3 students registered, SeatsAvailableCount works out to 5 - 3 = 2.
        Dim c = NewCourse("DL-JOIN", maxAttendees:=5)
        ' Student 9101 passed and evaluated, 9102 took the test and failed, and 9103 has not
        ' tested. That gives 3 registered, 2 tested, 1 passed, 1 failed (tested but not passed)
        ' and 1 evaluated.
        Dim done = Enrol(c.CourseID, 9101, True, True, True)
        Dim failed = Enrol(c.CourseID, 9102, True, False, False)
        Enrol(c.CourseID, 9103, False, False, False)

        Dim counts = CoursesController.Courses_GetCourseStudentCounts(c.CourseID)
        Assert.Equal(3, counts.RegisteredCount)
        Assert.Equal(2, counts.CompletedTestCount)
        Assert.Equal(1, counts.PassedTestCount)
        Assert.Equal(1, counts.FailedTestCount)
        Assert.Equal(1, counts.EvaluationCompletedCount)
        Assert.Equal(2, counts.SeatsAvailableCount)

        ' As this test shows, the flag selects finished courses: 9101's finished row comes back
        ' with True and not with False, and 9102's unfinished one comes back with False.
        Assert.Contains(CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(ModuleId, 9101, True), Function(r) r.CourseStudentID = done.CourseStudentID)
        Assert.Empty(CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(ModuleId, 9101, False))
        Dim active = CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(ModuleId, 9102, False)
        Assert.Equal("DL-JOIN", Assert.Single(active).CourseIDNumber)

        ' Question 1 has one correct answer. Question 2 has a wrong answer numbered 1 and a
        ' correct one numbered 2.
        Dim q1 = NewQuestion(c.CourseID, 1), q2 = NewQuestion(c.CourseID, 2)
        Dim right1 = NewAnswer(q1.TestQuestionID, 1, True), wrong2 = NewAnswer(q2.TestQuestionID, 1, False)
        NewAnswer(q2.TestQuestionID, 2, True)
        For Each a In {right1, wrong2}
            ' The student picks right1 and wrong2, with each row's correctness copied from the
            ' answer chosen. So only question 1 counts as correctly answered, both count as
            ' answered, and none is left unanswered.
            StudentTestAnswersController.StudentTestAnswers_Insert(New StudentTestAnswersInfo With {._CourseStudentID = failed.CourseStudentID,
                ._TestAnswerID = a.TestAnswerID, .IsCorrectAnswer = a.IsCorrectAnswer, .CreatedByUser = 1, .CreatedDate = Date.Now.ToString()})
        Next
        Assert.Equal(q1.TestQuestionID, Assert.Single(TestQuestionsController.TestQuestions_SelectCorrectlyAnswered(failed.CourseStudentID)).TestQuestionID)
        Assert.Equal(2, TestQuestionsController.TestQuestions_SelectAnswered(failed.CourseStudentID).Count)
        Assert.Empty(TestQuestionsController.TestQuestions_SelectUnanswered(failed.CourseStudentID))
    End Sub

End Class
