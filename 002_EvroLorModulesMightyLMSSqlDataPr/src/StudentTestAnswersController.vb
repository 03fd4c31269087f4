' Reads and writes the answers students recorded on tests through DotNetNuke's DataProvider, with
' one stored procedure per shared method, and CBO maps rows to StudentTestAnswersInfo. Insert puts
' the generated StudentAnswerID on the given object, and Update and Delete then use that ID to
' find the row. Answers can be read back one at a time by ID, all at once, or filtered by
' course-student or by the referenced test answer.
#Region " Namespaces "
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
#End Region

Public Class StudentTestAnswersController

#Region "Public Methods"

#Region " Insert "
    <DataObjectMethodAttribute(DataObjectMethodType.Insert)> _
    Public Shared Sub StudentTestAnswers_Insert(StudentTestAnswersInfo As StudentTestAnswersInfo)

        ' IsCorrectAnswer is taken from the object as the caller set it; this method does not look
        ' it up from the referenced test answer. The scalar result becomes the new key.
        Dim _studentAnswerID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_StudentTestAnswers_Insert", dataUtility.GetNull(StudentTestAnswersInfo._CourseStudentID), dataUtility.GetNull(StudentTestAnswersInfo._TestAnswerID), dataUtility.GetNull(StudentTestAnswersInfo.IsCorrectAnswer), dataUtility.GetNull(StudentTestAnswersInfo.CreatedByUser), dataUtility.GetNull(StudentTestAnswersInfo.CreatedDate))
        StudentTestAnswersInfo.StudentAnswerID = _studentAnswerID

    End Sub
#End Region

#Region " Update "
    <DataObjectMethodAttribute(DataObjectMethodType.Update)> _
    Public Shared Sub StudentTestAnswers_Update(StudentTestAnswersInfo As StudentTestAnswersInfo)

        ' All fields are sent by position after the key, so the object must carry current values
        ' for every field.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_StudentTestAnswers_Update", dataUtility.GetNull(StudentTestAnswersInfo.StudentAnswerID), dataUtility.GetNull(StudentTestAnswersInfo._CourseStudentID), dataUtility.GetNull(StudentTestAnswersInfo._TestAnswerID), dataUtility.GetNull(StudentTestAnswersInfo.IsCorrectAnswer), dataUtility.GetNull(StudentTestAnswersInfo.CreatedByUser), dataUtility.GetNull(StudentTestAnswersInfo.CreatedDate))

    End Sub
#End Region

#Region " Delete "
    <DataObjectMethodAttribute(DataObjectMethodType.Delete)> _
    Public Shared Sub StudentTestAnswers_Delete(StudentTestAnswersInfo As StudentTestAnswersInfo)

        ' Only StudentAnswerID is used, and it is passed without null conversion.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_StudentTestAnswers_Delete", StudentTestAnswersInfo.StudentAnswerID)

    End Sub
#End Region

#Region " Select "
    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentTestAnswers_SelectByID(StudentAnswerID As Integer) As StudentTestAnswersInfo

        ' Returns Nothing when no row has this ID.
        Return CBO.FillObject(Of StudentTestAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentTestAnswers_SelectByID", StudentAnswerID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentTestAnswers_SelectAll() As List(Of StudentTestAnswersInfo)

        Return CBO.FillCollection(Of StudentTestAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentTestAnswers_SelectALL"))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentTestAnswers_SelectBy_CourseStudentID(_CourseStudentID As Integer) As List(Of StudentTestAnswersInfo)

        ' Returns one object per answer recorded for the course-student ID, or an empty list when
        ' there are none.
        Return CBO.FillCollection(Of StudentTestAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentTestAnswers_SelectBy_CourseStudentID", _CourseStudentID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentTestAnswers_SelectBy_TestAnswerID(_TestAnswerID As Integer) As List(Of StudentTestAnswersInfo)

        ' Returns every student answer that points at one test answer, or an empty list if there
        ' are none.
        Return CBO.FillCollection(Of StudentTestAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentTestAnswers_SelectBy_TestAnswerID", _TestAnswerID))

    End Function
#End Region

#End Region

End Class
