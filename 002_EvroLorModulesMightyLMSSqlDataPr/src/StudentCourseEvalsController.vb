' Reads and writes student course evaluation records, each with a completion flag and start and
' completion dates, through DotNetNuke's DataProvider and CBO. Insert stores the generated
' StudenCourseEvalID back on the given object. Update and Delete find the row by that ID, so the
' object must be inserted or loaded first. The selects return one record by ID, all records, or
' the records of one course-student.
#Region " Namespaces "
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
#End Region

Public Class StudentCourseEvalsController

#Region "Public Methods"

#Region " Insert "
    <DataObjectMethodAttribute(DataObjectMethodType.Insert)> _
    Public Shared Sub StudentCourseEvals_Insert(StudentCourseEvalsInfo As StudentCourseEvalsInfo)

        ' The returned scalar becomes the key. Arguments bind by position, so the course-student
        ' ID, the completion flag, both dates and the creator fields must stay in the procedure's
        ' parameter order.
        Dim _studenCourseEvalID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_StudentCourseEvals_Insert", dataUtility.GetNull(StudentCourseEvalsInfo._CourseStudentID), dataUtility.GetNull(StudentCourseEvalsInfo.IsCompleted), dataUtility.GetNull(StudentCourseEvalsInfo.DateStarted), dataUtility.GetNull(StudentCourseEvalsInfo.DateCompleted), dataUtility.GetNull(StudentCourseEvalsInfo.CreatedByUser), dataUtility.GetNull(StudentCourseEvalsInfo.CreatedDate))
        StudentCourseEvalsInfo.StudenCourseEvalID = _studenCourseEvalID

    End Sub
#End Region

#Region " Update "
    <DataObjectMethodAttribute(DataObjectMethodType.Update)> _
    Public Shared Sub StudentCourseEvals_Update(StudentCourseEvalsInfo As StudentCourseEvalsInfo)

        ' Every column is sent, key first, so the object must hold current values for all fields
        ' and not only the changed ones such as IsCompleted and DateCompleted.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_StudentCourseEvals_Update", dataUtility.GetNull(StudentCourseEvalsInfo.StudenCourseEvalID), dataUtility.GetNull(StudentCourseEvalsInfo._CourseStudentID), dataUtility.GetNull(StudentCourseEvalsInfo.IsCompleted), dataUtility.GetNull(StudentCourseEvalsInfo.DateStarted), dataUtility.GetNull(StudentCourseEvalsInfo.DateCompleted), dataUtility.GetNull(StudentCourseEvalsInfo.CreatedByUser), dataUtility.GetNull(StudentCourseEvalsInfo.CreatedDate))

    End Sub
#End Region

#Region " Delete "
    <DataObjectMethodAttribute(DataObjectMethodType.Delete)> _
    Public Shared Sub StudentCourseEvals_Delete(StudentCourseEvalsInfo As StudentCourseEvalsInfo)

        ' Uses only StudenCourseEvalID, which is passed without null conversion.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_StudentCourseEvals_Delete", StudentCourseEvalsInfo.StudenCourseEvalID)

    End Sub
#End Region

#Region " Select "
    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvals_SelectByID(StudenCourseEvalID As Integer) As StudentCourseEvalsInfo

        ' Returns Nothing when no row matches; otherwise the first row is mapped onto the object
        ' by column name.
        Return CBO.FillObject(Of StudentCourseEvalsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvals_SelectByID", StudenCourseEvalID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvals_SelectAll() As List(Of StudentCourseEvalsInfo)

        Return CBO.FillCollection(Of StudentCourseEvalsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvals_SelectALL"))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentCourseEvals_SelectBy_CourseStudentID(_CourseStudentID As Integer) As List(Of StudentCourseEvalsInfo)

        ' Returns every evaluation row for one course-student ID, or an empty list if there are
        ' none.
        Return CBO.FillCollection(Of StudentCourseEvalsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentCourseEvals_SelectBy_CourseStudentID", _CourseStudentID))

    End Function
#End Region

#End Region

End Class
