' Manages the answer options of test questions through DotNetNuke's DataProvider, with CBO mapping
' rows to TestAnswersInfo. Besides the single-row insert, update, delete and selects, it offers
' two batch helpers that call TestAnswers_Update once per item. One of these first clears each
' item's IsCorrectAnswer flag, so the options of a question returned by
' TestAnswers_SelectBy_TestQuestionID can all be unmarked in one call. Delete has two overloads
' that call the same procedure, one taking the object and one taking just the ID.
#Region " Namespaces "
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
#End Region

Public Class TestAnswersController

#Region "Public Methods"

#Region " Insert "
    <DataObjectMethodAttribute(DataObjectMethodType.Insert)> _
    Public Shared Sub TestAnswers_Insert(TestAnswersInfo As TestAnswersInfo)

        ' Arguments bind by position in this order: question ID, number, text, description,
        ' display order, correct flag, then the creator fields. The returned scalar becomes
        ' TestAnswerID on the object.
        Dim _testAnswerID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_TestAnswers_Insert", dataUtility.GetNull(TestAnswersInfo._TestQuestionID), dataUtility.GetNull(TestAnswersInfo.TestAnswerNumber), dataUtility.GetNull(TestAnswersInfo.TestAnswerText), dataUtility.GetNull(TestAnswersInfo.TestAnswerDesc), dataUtility.GetNull(TestAnswersInfo.DisplayOrder), dataUtility.GetNull(TestAnswersInfo.IsCorrectAnswer), dataUtility.GetNull(TestAnswersInfo.CreatedByUser), dataUtility.GetNull(TestAnswersInfo.CreatedDate))
        TestAnswersInfo.TestAnswerID = _testAnswerID

    End Sub
#End Region

#Region " Update "
    <DataObjectMethodAttribute(DataObjectMethodType.Update)> _
    Public Shared Sub TestAnswers_Update(TestAnswersInfo As TestAnswersInfo)

        ' Sends every field after the key, so the object must hold current values for all of them.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_TestAnswers_Update", dataUtility.GetNull(TestAnswersInfo.TestAnswerID), dataUtility.GetNull(TestAnswersInfo._TestQuestionID), dataUtility.GetNull(TestAnswersInfo.TestAnswerNumber), dataUtility.GetNull(TestAnswersInfo.TestAnswerText), dataUtility.GetNull(TestAnswersInfo.TestAnswerDesc), dataUtility.GetNull(TestAnswersInfo.DisplayOrder), dataUtility.GetNull(TestAnswersInfo.IsCorrectAnswer), dataUtility.GetNull(TestAnswersInfo.CreatedByUser), dataUtility.GetNull(TestAnswersInfo.CreatedDate))

    End Sub
    <DataObjectMethodAttribute(DataObjectMethodType.Update)> _
    Public Shared Function TestAnswers_UpdateList(ByVal testAnswerList As List(Of TestAnswersInfo)) As Integer
        Dim i As Integer = 0
        For Each ta As TestAnswersInfo In testAnswerList
            TestAnswers_Update(ta)
            i = i + 1
        Next
        Return i

    End Function
    <DataObjectMethodAttribute(DataObjectMethodType.Update)> _
    Public Shared Function TestAnswers_ClearIsCorrectFlags(ByVal testAnswerList As List(Of TestAnswersInfo)) As Integer
        Dim i As Integer = 0
        For Each ta As TestAnswersInfo In testAnswerList
            ta.IsCorrectAnswer = False
            TestAnswers_Update(ta)
            i = i + 1
        Next
        Return i

    End Function
#End Region

#Region " Delete "
    <DataObjectMethodAttribute(DataObjectMethodType.Delete)> _
    Public Shared Sub TestAnswers_Delete(ByVal TestAnswersInfo As TestAnswersInfo)

        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_TestAnswers_Delete", TestAnswersInfo.TestAnswerID)

    End Sub
    <DataObjectMethodAttribute(DataObjectMethodType.Delete)> _
    Public Shared Sub TestAnswers_Delete(ByVal testAnswerID As Integer)

        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_TestAnswers_Delete", testAnswerID)

    End Sub
#End Region

#Region " Select "
    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function TestAnswers_SelectByID(TestAnswerID As Integer) As TestAnswersInfo

        Return CBO.FillObject(Of TestAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_TestAnswers_SelectByID", TestAnswerID))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function TestAnswers_SelectAll() As List(Of TestAnswersInfo)

        Return CBO.FillCollection(Of TestAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_TestAnswers_SelectALL"))

    End Function

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function TestAnswers_SelectBy_TestQuestionID(_TestQuestionID As Integer) As List(Of TestAnswersInfo)

        ' Returns every answer option of one question, or an empty list if it has none.
        Return CBO.FillCollection(Of TestAnswersInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_TestAnswers_SelectBy_TestQuestionID", _TestQuestionID))

    End Function
#End Region

#End Region

End Class
