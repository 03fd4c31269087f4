' Reads and writes student course evaluation answers through DotNetNuke's DataProvider, with one
' stored procedure call per shared method, and CBO turns result rows into
' StudentCourseEvalAnswersInfo objects. Insert stores the new StudentClassEvalAnswerID back on the
' object it was given. Update and Delete find the row by that same ID, so an object must come from
' Insert or a select before it can be changed or removed. Insert and Update pass each field
' through dataUtility.GetNull, while Delete and the selects pass their IDs as they are.
#Region " Namespaces "
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
#End Region

Public Class StudentCourseEvalAnswersController

#Region "Public Methods"

#Region " Insert "
    <DataObjectMethodAttribute(DataObjectMethodType.Insert)> _
    Public Shared Sub StudentCourseEvalAnswers_Insert(StudentCourseEvalAnswersInfo As StudentCourseEvalAnswersInfo)

        ' ExecuteScalar converts the first column of the procedure's first row to Integer, and
        ' that value becomes the new key. The arguments bind to the procedure's parameters by
        ' position, so their order must match it.
        Dim _studentClassEvalAnswerID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_StudentCourseEvalAnswers_Insert", dataUtility.GetNull(StudentCourseEvalAnswersInfo._CourseStudentID), dataUtility.GetNull(StudentCourseEvalAnswersInfo._EvaluationQuestionID), dataUtility.GetNull(StudentCourseEvalAnswersInfo._EvaluationScaleID), dataUtility.GetNull(StudentCourseEvalAnswersInfo.CreatedByUser), dataUtility.GetNull(StudentCourseEvalAnswersInfo.CreatedDate))
        ' Writing the key back lets the caller use this object for Update or Delete without
        ' reloading it.
        StudentCourseEvalAnswersInfo.StudentClassEvalAnswerID = _studentClassEvalAnswerID

    End Sub
#End Region

#Region " Update "
    <DataObjectMethodAttribute(DataObjectMethodType.Update)> _
    Public Shared Sub StudentCourseEvalAnswers_Update(StudentCourseEvalAnswersInfo As StudentCourseEvalAnswersInfo)

        ' Every field is sent, the key first and then the Insert fields in the same order. An
        ' object that holds only the changed values therefore sends its defaults for all the other
        ' fields.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_StudentCourseEvalAnswers_Update", dataUtility.GetNull(StudentCourseEvalAnswersInfo.StudentClassEvalAnswerID), dataUtility.GetNull(StudentCourseEvalAnswersInfo._CourseStudentID), dataUtility.GetNull(StudentCourseEvalAnswersInfo._EvaluationQuestionID), dataUtility.GetNull(StudentCourseEvalAnswersInfo._EvaluationScaleID), dataUtility.GetNull(StudentCourseEvalAnswersInfo.CreatedByUser), dataUtility.GetNull(StudentCourseEvalAnswersInfo.CreatedDate))

    End Sub
#End Region

#Region " Delete "
    <DataObjectMethodAttribute(DataObjectMethodType.Delete)> _
    Public Shared Sub StudentCourseEvalAnswers_Delete(StudentCourseEvalAnswersInfo As StudentCourseEvalAnswersInfo)

        ' Only the key is read from the object, so an object that was never inserted or loaded
        ' sends 0.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_StudentCourseEvalAnswers_Delete", StudentCourseEvalAnswersInfo.StudentClassEvalAnswerID)

    End Sub
#End Region

#Region " Select "
    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvalAnswers_SelectByID(StudentClassEvalAnswerID As Integer) As StudentCourseEvalAnswersInfo

        ' FillObject copies the first row onto a new object by matching column names to property
        ' names, and returns Nothing when no row comes back.
        Return CBO.FillObject(Of StudentCourseEvalAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvalAnswers_SelectByID", StudentClassEvalAnswerID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvalAnswers_SelectAll() As List(Of StudentCourseEvalAnswersInfo)

        ' FillCollection builds one object per row and returns an empty list when there are no
        ' rows.
        Return CBO.FillCollection(Of StudentCourseEvalAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvalAnswers_SelectALL"))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvalAnswers_SelectBy_CourseStudentID(_CourseStudentID As Integer) As List(Of StudentCourseEvalAnswersInfo)

        Return CBO.FillCollection(Of StudentCourseEvalAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_CourseStudentID", _CourseStudentID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvalAnswers_SelectBy_EvaluationQuestionID(_EvaluationQuestionID As Integer) As List(Of StudentCourseEvalAnswersInfo)

        Return CBO.FillCollection(Of StudentCourseEvalAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_EvaluationQuestionID", _EvaluationQuestionID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvalAnswers_SelectBy_EvaluationScaleID(_EvaluationScaleID As Integer) As List(Of StudentCourseEvalAnswersInfo)

        Return CBO.FillCollection(Of StudentCourseEvalAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_EvaluationScaleID", _EvaluationScaleID))

    End Function
#End Region

#End Region

End Class
