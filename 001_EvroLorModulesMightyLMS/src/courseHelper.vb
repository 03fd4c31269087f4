' Copies a course into a new inactive course, together with its test questions and answers, course
' files, supporting files and links. Each loaded source record is reused as the insert payload
' after its ID, owning course, creator and date are reset. The course insert fills in
' Course.CourseID, which then links every child row, and each question's new ID links its copied
' answers. CurrStep records progress so that a failure reports where it stopped. Exceptions come
' back inside CloneCourseResults rather than being thrown, and rows inserted before a failure are
' not removed here.
Imports System
Imports System.IO
Imports DotNetNuke.Common.Utilities

''' <summary>
''' Basic logic code for Course
''' </summary>
''' <remarks></remarks>
Public Class courseHelper

    ''' <summary>
    ''' Returns the new course ID on success. On any failure it returns -1 with a wrapped exception;
    ''' it never throws.
    ''' </summary>
    Public Shared Function CloneCourse(ByVal page As System.Web.UI.Page, ByVal SourceCourseID As Integer, _
                                       ByVal NewCourseIDNumber As String, ByVal NewCourseName As String, _
                                       ByVal CreatedByUserID As Integer) As CloneCourseResults

        Dim ccr As New CloneCourseResults

        ' Updated before each risky call, so the error message names the step reached; for
        ' example, a failing answer insert reports "4c".
        Dim CurrStep As String = "0"
        Dim LastTestQuestionId As Integer
        Dim NewCourseId As Integer
        Try
            NewCourseId = -1
            ' Step 1: Get the current course
            CurrStep = "1"
            ' The loaded record itself becomes the new course once its fields are overwritten
            ' below.
            Dim Course As SqlDataProvider.CoursesInfo = SqlDataProvider.CoursesController.Courses_SelectByID(SourceCourseID)
            ' configure new Course
            CurrStep = "2"
            ' An ID of -1 marks the record for insert. The code then reads Course.CourseID back as
            ' the new key, which relies on Courses_Insert writing it into the object.
            Course.CourseID = -1
            Course.CourseIDNumber = NewCourseIDNumber
            Course.CourseName = NewCourseName
            ' The clone starts inactive and not retired, whatever the state of the source course.
            Course.IsActive = False
            Course.IsRetired = False
            Course.CreatedByUser = CreatedByUserID
            Course.CreatedDate = DateTime.Now.ToString

            ' Step 2: Create Course
            CurrStep = "3"
            SqlDataProvider.CoursesController.Courses_Insert(Course)

            'set Course Id we are inserting into
            NewCourseId = Course.CourseID

            ' Step 3: Copy the TestQuestions
            CurrStep = "4"
            ' The questions are loaded by the source course ID, before any of them is reinserted
            ' under the new course.
            Dim SourceTestQuestions As List(Of SqlDataProvider.TestQuestionsInfo) = SqlDataProvider.TestQuestionsController.TestQuestions_SelectBy_CourseID(SourceCourseID)
            For Each tq As SqlDataProvider.TestQuestionsInfo In SourceTestQuestions
                ' The source question ID is saved before it is overwritten just below, because the
                ' source answers are loaded with it after the insert.
                LastTestQuestionId = tq.TestQuestionID
                tq.TestQuestionID = -1
                tq._CourseID = Course.CourseID
                tq.CreatedByUser = CreatedByUserID
                tq.CreatedDate = DateTime.Now.ToString
                CurrStep = "4a"
                ' After this insert, tq.TestQuestionID holds the new question's ID, which becomes
                ' the parent of the copied answers.
                SqlDataProvider.TestQuestionsController.TestQuestions_Insert(tq)

                '   copy the TestAnswers associated with this TestQuestion
                CurrStep = "4b"
                ' Answers come from the source question (LastTestQuestionId), not the new one,
                ' which has none yet.
                Dim SourceTestAnswers As List(Of SqlDataProvider.TestAnswersInfo) = SqlDataProvider.TestAnswersController.TestAnswers_SelectBy_TestQuestionID(LastTestQuestionId)
                For Each ta As SqlDataProvider.TestAnswersInfo In SourceTestAnswers
                    ta.TestAnswerID = -1
                    ta._TestQuestionID = tq.TestQuestionID
                    ta.CreatedByUser = CreatedByUserID
                    ta.CreatedDate = DateTime.Now
                    CurrStep = "4c"
                    SqlDataProvider.TestAnswersController.TestAnswers_Insert(ta)
                Next
            Next

            ' Step 4: Copy the CourseFiles
            CurrStep = "5"
            Dim SourceCourseFiles As List(Of SqlDataProvider.CourseFilesInfo) = SqlDataProvider.CourseFilesController.CourseFiles_SelectBy_CourseID(SourceCourseID)
            For Each cf As SqlDataProvider.CourseFilesInfo In SourceCourseFiles
                ' get reference to the current source CourseFile
                With cf
                    CurrStep = "5a"
                    ' External URLs are copied as records only. For uploaded files, a request URL
                    ' containing "localhost" skips the disk copy and just prefixes the stored
                    ' name. Otherwise CloneUploadedFile writes a copy under a GUID name, so
                    ' "a.pdf" becomes "<guid>.pdf" and the new record points at its own file.
                    If Not .IsExternalURL Then
                        ' copy the uploaded file
                        If Not page.Request.Url.ToString.ToLower.Contains("localhost") Then
                            ' A failed copy throws, the Catch turns it into step "5a", and the
                            ' clone stops there.
                            Dim tFileInfo As FileInfo = fileUploadHelper.CloneUploadedFile(.WebFileSystemPath, .WebFileSystemFileName)
                            .WebFileSystemFileName = tFileInfo.Name
                        Else
                            ' work around since Clone doen't work on local
                            .WebFileSystemFileName = "TEST_TEST_TEST" + .WebFileSystemFileName
                        End If

                    End If
                    ' configure for creating a new CourseFile
                    .CourseFileID = -1
                    ._CourseID = Course.CourseID
                    .CreatedByUser = CreatedByUserID
                    .CreatedDate = DateTime.Now.ToString
                    CurrStep = "5b"
                    SqlDataProvider.CourseFilesController.CourseFiles_Insert(cf)
                End With
            Next

            ' Step 5: Copy the Suppoporting Files (same as above but different type)
            CurrStep = "6"
            Dim SourceCourseSuppFiles As List(Of SqlDataProvider.CourseSuppFilesInfo) = SqlDataProvider.CourseSuppFilesController.CourseSuppFiles_SelectBy_CourseID(SourceCourseID)
            For Each cssf As SqlDataProvider.CourseSuppFilesInfo In SourceCourseSuppFiles
                ' get reference to the current source CourseSuppFile
                With cssf
                    CurrStep = "6a"
                    ' Supporting files have no external-URL check, so every one is either copied
                    ' on disk or renamed with a prefix.
                    If Not page.Request.Url.ToString.ToLower.Contains("localhost") Then
                        Dim tFileInfo As FileInfo = fileUploadHelper.CloneUploadedFile(.WebFileSystemPath, .WebFileSystemFileName)
                        .WebFileSystemFileName = tFileInfo.Name
                    Else
                        ' work around since Clone doen't work on local
                        .WebFileSystemFileName = "BBBBB" + .WebFileSystemFileName
                    End If
                    ' configure for creating a new CourseSuppFile
                    .CourseSuppFileID = -1
                    ._CourseID = Course.CourseID
                    .CreatedByUser = CreatedByUserID
                    .CreatedDate = DateTime.Now.ToString
                    CurrStep = "6b"
                    SqlDataProvider.CourseSuppFilesController.CourseSuppFiles_Insert(cssf)
                End With
            Next

            ' Step 6: Copy the Course Links
            CurrStep = "7"
            ' Links have no files, so only the records are copied.
            Dim SourceCourseLinks As List(Of SqlDataProvider.CourseLinksInfo) = SqlDataProvider.CourseLinksController.CourseLinks_SelectBy_CourseID(SourceCourseID)
            For Each cl As SqlDataProvider.CourseLinksInfo In SourceCourseLinks
                With cl
                    ' configure for creating a new CourseLink
                    .CourseLinkID = -1
                    ._CourseID = Course.CourseID
                    .CreatedByUser = CreatedByUserID
                    .CreatedDate = DateTime.Now.ToString
                    CurrStep = "7a"
                    SqlDataProvider.CourseLinksController.CourseLinks_Insert(cl)
                End With
            Next

            ' done...
            ccr.NewCourseId = NewCourseId
            ' Both fields are set explicitly so the result shows success plainly.
            ccr.CloneCourseException = Nothing

        Catch ex As Exception
            ccr.NewCourseId = -1
            ' The original exception is kept as InnerException, and the message carries the source
            ' course ID and the step.
            ccr.CloneCourseException = New Exception("Unable to clone the Course with CourseID=" & SourceCourseID.ToString & "failed in Step# " & CurrStep & ", because: " & ex.Message, ex)
        End Try

        Return ccr

    End Function


    ''' <summary>
    ''' NewCourseId stays -1 and CloneCourseException is set when the clone fails.
    ''' </summary>
    Public Class CloneCourseResults

        Public NewCourseId As Integer = -1
        Public CloneCourseException As Exception = Nothing

    End Class

End Class
