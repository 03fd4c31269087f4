' Static data-access layer for test questions: each method forwards to one
' EvroLorMLMS_TestQuestions_* stored procedure through the DotNetNuke DataProvider, and for reads
' it lets CBO turn the rows into TestQuestionsInfo objects. Writes pass the object's fields
' positionally through dataUtility.GetNull. Insert writes the new key back onto the same object,
' so later Update or Delete calls on that object target the new row. The DataObjectMethod
' attributes let an ObjectDataSource offer these methods as its insert, update, delete and select
' choices. The class keeps no state between calls, and each method makes its own call through
' DataProvider.Instance().
Imports System
Imports System.Collections.Generic

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data

Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' <summary>
''' The TestQuestionsController class for Mighty LMS
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class TestQuestionsController

#Region " Public Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a new TestQuestions item
    ''' </summary>
    ''' <param name="TestQuestionsInfo">The TestQuestionsInfo object.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Insert)> _
    Public Shared Sub TestQuestions_Insert(ByVal TestQuestionsInfo As TestQuestionsInfo)
        ' ExecuteScalar(Of Integer) takes the first column of the first row the procedure returns
        ' and converts it to Integer. TestQuestionID itself is not sent, and neither are
        ' TestAnswerText or IsCorrectAnswer. The seven values are matched to the procedure's
        ' parameters by position, so any reordering or added argument here must match the
        ' procedure.
        Dim result As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_TestQuestions_Insert", _
            dataUtility.GetNull(TestQuestionsInfo._CourseID), _
            dataUtility.GetNull(TestQuestionsInfo.TestQuestionNumber), _
            dataUtility.GetNull(TestQuestionsInfo.TestQuestionText), _
            dataUtility.GetNull(TestQuestionsInfo.TestQuestionDesc), _
            dataUtility.GetNull(TestQuestionsInfo.DisplayOrder), _
            dataUtility.GetNull(TestQuestionsInfo.CreatedByUser), _
            dataUtility.GetNull(TestQuestionsInfo.CreatedDate))
        ' The key is written back onto the object that was passed in, so the caller can use it
        ' right away: a new object whose TestQuestionID read 0 now holds the returned value, for
        ' example 42.
        TestQuestionsInfo.TestQuestionID = result
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Updates a TestQuestions item
    ''' </summary>
    ''' <param name="TestQuestionsInfo">The TestQuestionsInfo object.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Update)> _
    Public Shared Sub TestQuestions_Update(ByVal TestQuestionsInfo As TestQuestionsInfo)
        ' Uses the same argument list as Insert, with TestQuestionID placed first to pick the row.
        ' Every other column, CreatedByUser and CreatedDate included, is sent again, so a partly
        ' filled object sends whatever GetNull makes of its unset defaults (0 or Nothing).
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_TestQuestions_Update", _
            dataUtility.GetNull(TestQuestionsInfo.TestQuestionID), _
            dataUtility.GetNull(TestQuestionsInfo._CourseID), _
            dataUtility.GetNull(TestQuestionsInfo.TestQuestionNumber), _
            dataUtility.GetNull(TestQuestionsInfo.TestQuestionText), _
            dataUtility.GetNull(TestQuestionsInfo.TestQuestionDesc), _
            dataUtility.GetNull(TestQuestionsInfo.DisplayOrder), _
            dataUtility.GetNull(TestQuestionsInfo.CreatedByUser), _
            dataUtility.GetNull(TestQuestionsInfo.CreatedDate))
    End Sub

    ''' -----------------------------------------------------------------------------
    '''  <summary>
    '''  Updates questions item
    '''  </summary>
    '''  <remarks>
    '''  </remarks>
    '''  -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Update)> _
    Public Shared Function TestQuestions_UpdateList(ByVal testQuestionList As List(Of TestQuestionsInfo)) As Integer
        ' Counts completed updates, so it equals the list length only when every call returns: a
        ' list of 3 gives 3 and an empty list gives 0.
        Dim returnResult As Integer = 0


        ' Each question is updated by its own call with no shared transaction. If the third of
        ' five throws, the first two stay saved and the exception leaves this method before any
        ' count is returned. A Nothing list throws before any update runs.
        For Each Question As TestQuestionsInfo In testQuestionList
            'updates
            TestQuestions_Update(Question)
            returnResult += 1
        Next


        Return returnResult

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes a TestQuestions item
    ''' </summary>
    ''' <param name="testQuestionID">The ID of the test question.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Delete)> _
    Public Shared Sub TestQuestions_DeleteComplete(ByVal testQuestionID As Integer)
        ' Runs a different procedure from TestQuestions_Delete and takes the bare ID rather than
        ' an object; what each procedure removes is decided in the database.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_TestQuestions_DeleteComplete", testQuestionID)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes a TestQuestions item
    ''' </summary>
    ''' <param name="TestQuestionsInfo">The TestQuestionsInfo object.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Delete)> _
    Public Shared Sub TestQuestions_Delete(ByVal TestQuestionsInfo As TestQuestionsInfo)
        ' Only TestQuestionID is read from the object, so an object with nothing else set still
        ' deletes the same row.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_TestQuestions_Delete", TestQuestionsInfo.TestQuestionID)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Gets TestQuestions items for studentID
    ''' </summary>
    ''' <returns>A collection of TestQuestionsInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectUnanswered(ByVal CourseStudentId As Integer) As List(Of TestQuestionsInfo)
        ' The four selects by CourseStudentId (unanswered, correctly answered, answered, answered
        ' with results) differ only in the procedure name, and each procedure decides which rows
        ' match. CBO.FillCollection matches result columns to TestQuestionsInfo properties by name
        ' and returns an empty list when no rows come back.
        Return CBO.FillCollection(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectUnanswered", CourseStudentId))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Gets TestQuestions items for studentID
    ''' </summary>
    ''' <returns>A collection of TestQuestionsInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectCorrectlyAnswered(ByVal CourseStudentId As Integer) As List(Of TestQuestionsInfo)
        Return CBO.FillCollection(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectCorrectlyAnswered", CourseStudentId))
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Gets TestQuestions items for studentID
    ''' </summary>
    ''' <returns>A collection of TestQuestionsInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectAnswered(ByVal CourseStudentId As Integer) As List(Of TestQuestionsInfo)
        Return CBO.FillCollection(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectAnswered", CourseStudentId))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Gets TestQuestions items for studentID
    ''' </summary>
    ''' <returns>A collection of TestQuestionsInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectAnsweredWithResults(ByVal CourseStudentId As Integer) As List(Of TestQuestionsInfo)
        ' Through CBO, TestAnswerText and IsCorrectAnswer get values only when this procedure's
        ' result set has columns of those names; otherwise they keep their defaults of Nothing and
        ' False.
        Return CBO.FillCollection(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectAnsweredWithResults", CourseStudentId))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Gets a TestQuestions item for studentID
    ''' </summary>
    ''' <returns>A TestQuestionsInfo object</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectNextUnanswered(ByVal CourseStudentId As Integer) As TestQuestionsInfo
        ' CBO.FillObject maps only the first row and returns Nothing when the procedure yields no
        ' row. A caller that uses the result without checking for Nothing fails whenever no
        ' question comes back.
        Return CBO.FillObject(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectNextUnanswered", CourseStudentId))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a single TestQuestions item
    ''' </summary>
    ''' <returns>A TestQuestionsInfo object</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectByID(ByVal TestQuestionID As Integer) As TestQuestionsInfo
        ' Uses the same single-row mapping as SelectNextUnanswered, so an ID with no matching row
        ' gives Nothing, not an empty object.
        Return CBO.FillObject(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectByID", TestQuestionID))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of TestQuestions items
    ''' </summary>
    ''' <returns>An collection of TestQuestionsInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectAll() As List(Of TestQuestionsInfo)
        ' Passes no parameters, so every row the procedure returns is loaded into the list at
        ' once.
        Return CBO.FillCollection(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectALL"))
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of TestQuestions items
    ''' </summary>
    ''' <returns>An collection of TestQuestionsInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectBy_CourseID(ByVal _CourseID As Integer) As List(Of TestQuestionsInfo)
        ' The _CourseID argument is the procedure's only parameter. The _CourseID property on the
        ' results is filled only if the returned column carries that name.
        Return CBO.FillCollection(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectBy_CourseID", _CourseID))
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of TestQuestions items plus Answers
    ''' </summary>
    ''' <returns>An collection of TestQuestionsInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------


    <DataObjectMethod(DataObjectMethodType.Select)> _
    Public Shared Function TestQuestions_SelectWithAnswersBy_CourseID(ByVal _CourseID As Integer) As List(Of TestQuestionsInfo)
        ' Returns TestQuestionsInfo items rather than separate answer objects, so any answer data
        ' arrives in each item's TestAnswerText and IsCorrectAnswer properties. If the procedure
        ' returns one row per answer, a question with several answers appears as several items.
        Return CBO.FillCollection(Of TestQuestionsInfo)(DotNetNuke.Data.DataProvider.Instance.ExecuteReader("EvroLorMLMS_TestQuestions_SelectWithAnswersBy_CourseID", _CourseID))
    End Function

#End Region

End Class
