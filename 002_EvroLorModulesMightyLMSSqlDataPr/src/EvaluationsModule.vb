' Data access for evaluations, their questions and their scale values. Each has a controller that
' calls stored procedures through the DotNetNuke data provider and an info class that CBO fills
' from result rows by property name. An evaluation belongs to a module and can be flagged as
' default, which SelectDefault fetches per module. Questions and scale values point back to an
' evaluation through _EvaluationID and are listed by it. Every Insert writes the generated key
' back onto the object, so later updates and deletes keyed on that id reach the same row.
Imports System.Data
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Data

#Region "EvalQuestions Controller Class"
''' <summary>
''' Shared methods only; each call is independent and holds no state between calls.
''' </summary>
Public Class EvalQuestionsController

#Region "Public Methods"
	''' <summary>
	''' Arguments reach the procedure by position, so the order here must match its parameters:
	''' _EvaluationID, number, text, display order, creator, date. The first column of the returned
	''' row becomes EvaluationQuestionID.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
	Public Shared Sub EvalQuestions_Insert(ByVal EvalQuestionsInfo As EvalQuestionsInfo)
		'execute
		Dim EvaluationQuestionID As Integer = _
		 DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_EvalQuestions_Insert", _
			dataUtility.GetNull(EvalQuestionsInfo._EvaluationID), _
			dataUtility.GetNull(EvalQuestionsInfo.EvalQuestionNumber), _
			dataUtility.GetNull(EvalQuestionsInfo.EvalQuestionText), _
			dataUtility.GetNull(EvalQuestionsInfo.DisplayOrder), _
			dataUtility.GetNull(EvalQuestionsInfo.CreatedByUser), _
			dataUtility.GetNull(EvalQuestionsInfo.CreatedDate) _
			)

		EvalQuestionsInfo.EvaluationQuestionID = EvaluationQuestionID
	End Sub

	''' <summary>
	''' The key leads, followed by the insert values in the insert order.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Sub EvalQuestions_Update(ByVal EvalQuestionsInfo As EvalQuestionsInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_EvalQuestions_Update", _
			dataUtility.GetNull(EvalQuestionsInfo.EvaluationQuestionID), _
			dataUtility.GetNull(EvalQuestionsInfo._EvaluationID), _
			dataUtility.GetNull(EvalQuestionsInfo.EvalQuestionNumber), _
			dataUtility.GetNull(EvalQuestionsInfo.EvalQuestionText), _
			dataUtility.GetNull(EvalQuestionsInfo.DisplayOrder), _
			dataUtility.GetNull(EvalQuestionsInfo.CreatedByUser), _
			dataUtility.GetNull(EvalQuestionsInfo.CreatedDate) _
			)

	End Sub

	''' <summary>
	''' Updates each question in list order and returns the count sent, so four questions give 4. An
	''' empty list returns 0 without touching the database. A failure partway stops the loop with
	''' earlier updates already written; nothing here rolls them back.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Function EvalQuestions_UpdateList(ByVal evalQuestionList As List(Of EvalQuestionsInfo)) As Integer
		Dim cnt As Integer = 0
		For Each evalQuestion As EvalQuestionsInfo In evalQuestionList
			EvalQuestions_Update(evalQuestion)
			cnt = cnt + 1
		Next
		Return cnt

	End Function

	''' <summary>
	''' Takes a raw id rather than an object and runs a different procedure from
	''' EvalQuestions_Delete. Which of the two to use depends on what each procedure does on the
	''' database side.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
	Public Shared Sub EvalQuestions_DeleteComplete(ByVal evaluationQuestionID As Integer)
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_EvalQuestions_DeleteComplete", evaluationQuestionID)
	End Sub

	''' <summary>
	''' Only EvaluationQuestionID is read from the object.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
	Public Shared Sub EvalQuestions_Delete(ByVal EvalQuestionsInfo As EvalQuestionsInfo)
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_EvalQuestions_Delete", EvalQuestionsInfo.EvaluationQuestionID)
	End Sub

	''' <summary>
	''' Nothing comes back when no question has the id.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function EvalQuestions_SelectByID(ByVal EvaluationQuestionID As Integer) As EvalQuestionsInfo
		Return CBO.FillObject(Of EvalQuestionsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_EvalQuestions_SelectByID", EvaluationQuestionID))
	End Function

	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function EvalQuestions_SelectAll() As List(Of EvalQuestionsInfo)
		Return CBO.FillCollection(Of EvalQuestionsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_EvalQuestions_SelectALL"))
	End Function

	''' <summary>
	''' Lists one evaluation's questions in the order the procedure returns them; DisplayOrder is
	''' not applied in this code.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function EvalQuestions_SelectBy_EvaluationID(ByVal _EvaluationID As Integer) As List(Of EvalQuestionsInfo)
		Return CBO.FillCollection(Of EvalQuestionsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_EvalQuestions_SelectBy_EvaluationID", _EvaluationID))
	End Function
#End Region
End Class

''' <summary>
''' One instance per question row; _EvaluationID links it to its evaluation.
''' </summary>
Public Class EvalQuestionsInfo

	''' <summary>
	''' EvalQuestionNumber and DisplayOrder are separate fields, so changing one leaves the other as
	''' it was.
	''' </summary>
	Dim _evaluationQuestionID As Integer, __EvaluationID As Integer, _evalQuestionNumber As Integer, _evalQuestionText As String, _displayOrder As Integer, _createdByUser As Integer, _createdDate As String

	Public Property EvaluationQuestionID() As Integer
		Get
			Return _evaluationQuestionID
		End Get
		Set(ByVal Value As Integer)
			_evaluationQuestionID = Value
		End Set
	End Property

	''' <summary>
	''' The underscore is part of the name CBO matches against columns, so keep it when editing.
	''' </summary>
	Public Property _EvaluationID() As Integer
		Get
			Return __EvaluationID
		End Get
		Set(ByVal Value As Integer)
			__EvaluationID = Value
		End Set
	End Property

	Public Property EvalQuestionNumber() As Integer
		Get
			Return _evalQuestionNumber
		End Get
		Set(ByVal Value As Integer)
			_evalQuestionNumber = Value
		End Set
	End Property

	Public Property EvalQuestionText() As String
		Get
			Return _evalQuestionText
		End Get
		Set(ByVal Value As String)
			_evalQuestionText = Value
		End Set
	End Property

	Public Property DisplayOrder() As Integer
		Get
			Return _displayOrder
		End Get
		Set(ByVal Value As Integer)
			_displayOrder = Value
		End Set
	End Property

	Public Property CreatedByUser() As Integer
		Get
			Return _createdByUser
		End Get
		Set(ByVal Value As Integer)
			_createdByUser = Value
		End Set
	End Property

	Public Property CreatedDate() As String
		Get
			Return _createdDate
		End Get
		Set(ByVal Value As String)
			_createdDate = Value
		End Set
	End Property

End Class
#End Region

#Region "EvalScaleValues Controller Class"
''' <summary>
''' Same shape as the question controller, for the scale values attached to an evaluation.
''' </summary>
Public Class EvalScaleValuesController

#Region "Public Methods"

	''' <summary>
	''' ScaleDisplay (text) and ScaleValue (number) are sent as separate arguments, then display
	''' order and the creation fields. The returned scalar becomes EvaluationScaleID.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
	Public Shared Sub EvalScaleValues_Insert(ByVal EvalScaleValuesInfo As EvalScaleValuesInfo)
		'execute
		Dim EvaluationScaleID As Integer = _
		 DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_EvalScaleValues_Insert", _
			dataUtility.GetNull(EvalScaleValuesInfo._EvaluationID), _
			dataUtility.GetNull(EvalScaleValuesInfo.ScaleDisplay), _
			dataUtility.GetNull(EvalScaleValuesInfo.ScaleValue), _
			dataUtility.GetNull(EvalScaleValuesInfo.DisplayOrder), _
			dataUtility.GetNull(EvalScaleValuesInfo.CreatedByUser), _
			dataUtility.GetNull(EvalScaleValuesInfo.CreatedDate) _
			)

		EvalScaleValuesInfo.EvaluationScaleID = EvaluationScaleID
	End Sub

	''' <summary>
	''' EvaluationScaleID leads, then the insert values in their insert order.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Sub EvalScaleValues_Update(ByVal EvalScaleValuesInfo As EvalScaleValuesInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_EvalScaleValues_Update", _
			dataUtility.GetNull(EvalScaleValuesInfo.EvaluationScaleID), _
			dataUtility.GetNull(EvalScaleValuesInfo._EvaluationID), _
			dataUtility.GetNull(EvalScaleValuesInfo.ScaleDisplay), _
			dataUtility.GetNull(EvalScaleValuesInfo.ScaleValue), _
			dataUtility.GetNull(EvalScaleValuesInfo.DisplayOrder), _
			dataUtility.GetNull(EvalScaleValuesInfo.CreatedByUser), _
			dataUtility.GetNull(EvalScaleValuesInfo.CreatedDate) _
			)

	End Sub


	''' <summary>
	''' Keyed on EvaluationScaleID alone.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
	Public Shared Sub EvalScaleValues_Delete(ByVal EvalScaleValuesInfo As EvalScaleValuesInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_EvalScaleValues_Delete", EvalScaleValuesInfo.EvaluationScaleID)
	End Sub


	''' <summary>
	''' Returns Nothing when no scale value has the id.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function EvalScaleValues_SelectByID(ByVal EvaluationScaleID As Integer) As EvalScaleValuesInfo
		Return CBO.FillObject(Of EvalScaleValuesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_EvalScaleValues_SelectByID", EvaluationScaleID))
	End Function

	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function EvalScaleValues_SelectAll() As List(Of EvalScaleValuesInfo)
		Return CBO.FillCollection(Of EvalScaleValuesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_EvalScaleValues_SelectALL"))
	End Function

	''' <summary>
	''' Returns one evaluation's scale values, or an empty list when it has none.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function EvalScaleValues_SelectBy_EvaluationID(ByVal _EvaluationID As Integer) As List(Of EvalScaleValuesInfo)
		Return CBO.FillCollection(Of EvalScaleValuesInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_EvalScaleValues_SelectBy_EvaluationID", _EvaluationID))
	End Function

#End Region
End Class

Public Class EvalScaleValuesInfo

	''' <summary>
	''' ScaleDisplay holds the shown text and ScaleValue the integer kept alongside it. On a new
	''' instance they start as Nothing and 0.
	''' </summary>
	Dim _evaluationScaleID As Integer, __EvaluationID As Integer, _scaleDisplay As String, _scaleValue As Integer, _displayOrder As Integer, _createdByUser As Integer, _createdDate As String

	Public Property EvaluationScaleID() As Integer
		Get
			Return _evaluationScaleID
		End Get
		Set(ByVal Value As Integer)
			_evaluationScaleID = Value
		End Set
	End Property

	Public Property _EvaluationID() As Integer
		Get
			Return __EvaluationID
		End Get
		Set(ByVal Value As Integer)
			__EvaluationID = Value
		End Set
	End Property

	Public Property ScaleDisplay() As String
		Get
			Return _scaleDisplay
		End Get
		Set(ByVal Value As String)
			_scaleDisplay = Value
		End Set
	End Property

	Public Property ScaleValue() As Integer
		Get
			Return _scaleValue
		End Get
		Set(ByVal Value As Integer)
			_scaleValue = Value
		End Set
	End Property

	Public Property DisplayOrder() As Integer
		Get
			Return _displayOrder
		End Get
		Set(ByVal Value As Integer)
			_displayOrder = Value
		End Set
	End Property

	Public Property CreatedByUser() As Integer
		Get
			Return _createdByUser
		End Get
		Set(ByVal Value As Integer)
			_createdByUser = Value
		End Set
	End Property

	Public Property CreatedDate() As String
		Get
			Return _createdDate
		End Get
		Set(ByVal Value As String)
			_createdDate = Value
		End Set
	End Property

End Class
#End Region

#Region "Evaluations Controller Class"
''' <summary>
''' Handles the evaluation records themselves, scoped by module. Procedure names are passed exactly
''' as spelled here, so they must match the database names character for character.
''' </summary>
Public Class EvaluationsController

#Region "Public Methods"

	''' <summary>
	''' Sends module, name, description, default flag and creation fields in procedure order. The
	''' scalar result becomes EvaluationID, which questions and scale values then carry as their
	''' _EvaluationID.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
	Public Shared Sub Evaluations_Insert(ByVal EvaluationsInfo As EvaluationsInfo)
		'execute
		Dim EvaluationID As Integer = _
		 DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_Evalutaions_Insert", _
			dataUtility.GetNull(EvaluationsInfo._ModuleID), _
			dataUtility.GetNull(EvaluationsInfo.EvalName), _
			dataUtility.GetNull(EvaluationsInfo.EvalDesc), _
			dataUtility.GetNull(EvaluationsInfo.IsDefault), _
			dataUtility.GetNull(EvaluationsInfo.CreatedByUser), _
			dataUtility.GetNull(EvaluationsInfo.CreatedDate) _
			)

		EvaluationsInfo.EvaluationID = EvaluationID
	End Sub

	''' <summary>
	''' IsDefault is passed like any other value. This code does not clear the flag on other
	''' evaluations of the module; that is left to the procedure.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
	Public Shared Sub Evaluations_Update(ByVal EvaluationsInfo As EvaluationsInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Evalutaions_Update", _
			dataUtility.GetNull(EvaluationsInfo.EvaluationID), _
			dataUtility.GetNull(EvaluationsInfo._ModuleID), _
			dataUtility.GetNull(EvaluationsInfo.EvalName), _
			dataUtility.GetNull(EvaluationsInfo.EvalDesc), _
			dataUtility.GetNull(EvaluationsInfo.IsDefault), _
			dataUtility.GetNull(EvaluationsInfo.CreatedByUser), _
			dataUtility.GetNull(EvaluationsInfo.CreatedDate) _
			)

	End Sub


	''' <summary>
	''' Keyed on EvaluationID only. This code does not touch the questions and scale values that
	''' reference it.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
	Public Shared Sub Evaluations_Delete(ByVal EvaluationsInfo As EvaluationsInfo)
		'execute
		DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Evalutaions_Delete", EvaluationsInfo.EvaluationID)
	End Sub


	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function Evaluations_SelectByID(ByVal EvaluationID As Integer) As EvaluationsInfo
		Return CBO.FillObject(Of EvaluationsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Evalutaions_SelectByID", EvaluationID))
	End Function

	''' <summary>
	''' Fetches the module's default evaluation as one object. If the procedure returns several
	''' rows, only the first is used; if it returns none, the result is Nothing.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function Evaluations_SelectDefault(ByVal ModuleID As Integer) As EvaluationsInfo
		Return CBO.FillObject(Of EvaluationsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Evalutaions_SelectDefault", ModuleID))
	End Function

	''' <summary>
	''' Every evaluation the procedure returns for the module, as a list that is empty when there
	''' are none.
	''' </summary>
	<System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
	Public Shared Function Evaluations_SelectAll(ByVal ModuleID As Integer) As List(Of EvaluationsInfo)
		Return CBO.FillCollection(Of EvaluationsInfo)(DataProvider.Instance().ExecuteReader("EvroLorMLMS_Evalutaions_SelectALL", ModuleID))
	End Function

#End Region
End Class

Public Class EvaluationsInfo

	''' <summary>
	''' IsDefault is a plain Boolean starting as False. Which row counts as the module's default is
	''' decided by the SelectDefault procedure, not here.
	''' </summary>
	Dim _evaluationID As Integer, __ModuleID As Integer, _evalName As String, _evalDesc As String, _isDefault As Boolean, _createdByUser As Integer, _createdDate As String

	Public Property EvaluationID() As Integer
		Get
			Return _evaluationID
		End Get
		Set(ByVal Value As Integer)
			_evaluationID = Value
		End Set
	End Property

	Public Property _ModuleID() As Integer
		Get
			Return __ModuleID
		End Get
		Set(ByVal Value As Integer)
			__ModuleID = Value
		End Set
	End Property

	Public Property EvalName() As String
		Get
			Return _evalName
		End Get
		Set(ByVal Value As String)
			_evalName = Value
		End Set
	End Property

	Public Property EvalDesc() As String
		Get
			Return _evalDesc
		End Get
		Set(ByVal Value As String)
			_evalDesc = Value
		End Set
	End Property

	Public Property IsDefault() As Boolean
		Get
			Return _isDefault
		End Get
		Set(ByVal Value As Boolean)
			_isDefault = Value
		End Set
	End Property

	Public Property CreatedByUser() As Integer
		Get
			Return _createdByUser
		End Get
		Set(ByVal Value As Integer)
			_createdByUser = Value
		End Set
	End Property

	Public Property CreatedDate() As String
		Get
			Return _createdDate
		End Get
		Set(ByVal Value As String)
			_createdDate = Value
		End Set
	End Property

End Class
#End Region
