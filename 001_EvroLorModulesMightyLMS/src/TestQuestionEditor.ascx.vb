' Edits one test question of a course, using the TestQuestionEditorData that the calling control
' stored with SetUserControlData and that this control reads back at the start of every load. On
' first load it fills the inputs for either a new question or an existing one. It disables editing
' when the course already has students. The Add/Update button inserts or updates the question
' through TestQuestionsController, then either resets for another add or redirects to
' ReturnToUserControlKey. Requests from the embedded answer list are passed on to the answer
' editor with the full course and question context, and with this control as the place to return
' to.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Imports System.Web.UI.WebControls

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.UI.WebControls

Public Class TestQuestionEditor
	Inherits MightyLMSModuleBase

#Region "   Private Members   "

	''' <summary>
	''' Reassigned at the top of every Page_Load, so every later handler in the same request can
	''' rely on it being set.
	''' </summary>
	Private _myInfo As TestQuestionEditorData
	''' <summary>
	''' Created in code rather than in markup, so it only becomes part of the page when Page_Load
	''' adds it to the placeholder.
	''' </summary>
	Private teQuestionDescContent As DotNetNuke.UI.WebControls.DNNRichTextEditControl = New DotNetNuke.UI.WebControls.DNNRichTextEditControl()

#End Region


#Region "   Event Handlers   "

	Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

		' determine which TestQuestion we're dealing with (TestQuestionId) by retrieving the correct "data" ...
		_myInfo = CType(GetUserControlData(Page, UserControlKeyType.TestQuestionEditor), TestQuestionEditorData)

		'---------------------------------------------------------------------------------------------------------------------
		' load the TestQuestionDesc Content control ...
		'---------------------------------------------------------------------------------------------------------------------
		teQuestionDescContent.Width = Unit.Pixel(590)
		teQuestionDescContent.Height = Unit.Pixel(400)
		' Added on every request, postbacks included, so the editor exists to pick up its posted
		' value before the click handlers read teQuestionDescContent.Value.
		phQuestionDescContent.Controls.Add(teQuestionDescContent)
		'---------------------------------------------------------------------------------------------------------------------

		'---------------------------------------------------------------------------------------------------------------------
		' Load the Question details if this is the first time the page has loaded ...
		'---------------------------------------------------------------------------------------------------------------------
		If Not IsPostBack Then
			' Locks the inputs in both add and edit mode, because prepareForNewQuestion never
			' re-enables them.
			If (_myInfo.CourseHasStudents) Then
				btnAddUpdateQuestion.Enabled = False
				chkStayAfterAdd.Enabled = False
				txtQuestionText.ReadOnly = True
				teQuestionDescContent.Enabled = False
				TestAnswerList1.CourseHasStudents = True
			End If
			loadQuestion()
		End If
		'---------------------------------------------------------------------------------------------------------------------

	End Sub

	Private Sub loadQuestion()
		'---------------------------------------------------------------------------------------------------------------------
		' populate the TestQuestion Edit controls, ready for the user wanting either to ... 
		'  (a) add a new TestQuestion 
		'  (b) update an existing TestQuestion
		'---------------------------------------------------------------------------------------------------------------------
		Select Case _myInfo.QuestionUpdateMode
			' Any mode other than add or edit runs neither branch, so only the course label below
			' gets set.
			Case QuestionUpdateMode.add
				prepareForNewQuestion()

			Case QuestionUpdateMode.edit
				prepareForQuestionUpdate()

		End Select

		'---------------------------------------------------------------------------------------------------------------------
		' show the CourseID and CourseName so that the user knows which Course we're dealing with here ...
		'---------------------------------------------------------------------------------------------------------------------
		Dim TheCourse As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseID)
		' For example, CourseIDNumber "C101" and CourseName "Algebra" give "for Course [C101] -
		' Algebra".
		lblCourseInfo.Text = "for Course [" & TheCourse.CourseIDNumber & "] - " & TheCourse.CourseName
		'---------------------------------------------------------------------------------------------------------------------

	End Sub

	''' <summary>
	''' The number is derived from the count of questions already stored for the course, so a course
	''' with 4 questions offers 5.
	''' </summary>
	Private Function getNextQuestionNumber() As Integer
		Return TestQuestionsController.TestQuestions_SelectBy_CourseID(_myInfo.CourseID).Count + 1
	End Function

	Protected Sub btnAddUpdateQuestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddUpdateQuestion.Click

		Dim TestQuestion As TestQuestionsInfo = Nothing

		'----------------------------------------------------------------------------
		' add a new TestQuestion if required (based on the users's choice)
		'----------------------------------------------------------------------------
		Select Case _myInfo.QuestionUpdateMode
			Case QuestionUpdateMode.add
				TestQuestion = addQuestion()
				' Staying on the page recomputes the number from the now larger count, so after
				' adding question 5 the label shows 6.
				If (chkStayAfterAdd.Checked) Then
					'----------------------------------------------------------------------------
					' stay on the page and reset the page ...
					'----------------------------------------------------------------------------
					ShowModuleMessage("Question#" & TestQuestion.TestQuestionNumber.ToString() & " added.", MessageType.IsSuccess)
					prepareForNewQuestion()
				Else
					'----------------------------------------------------------------------------
					' return to the Test Questions list ...
					'----------------------------------------------------------------------------
					GoBack()
				End If
			' Edit mode always leaves the page after saving; only add mode can stay.
			Case QuestionUpdateMode.edit
				updateQuestion()
				GoBack()
		End Select
		'----------------------------------------------------------------------------

	End Sub

	Private Sub prepareForNewQuestion()
		lblQuestionUpdateMode.Text = "Add a New Question"
		btnAddUpdateQuestion.Text = "Add"
		' The label is the only source of the number: addQuestion reads it back from
		' lblQuestionNumber.Text when saving, so the number shown is the number stored.
		lblQuestionNumber.Text = getNextQuestionNumber().ToString()
		txtQuestionText.Text = ""
		teQuestionDescContent.Value = ""
		chkStayAfterAdd.Visible = True
		' Hidden in add mode because no QuestionId has been handed to the answer list yet.
		TestAnswerList1.Visible = False
	End Sub

	Private Sub prepareForQuestionUpdate()
		btnAddUpdateQuestion.Text = "Update"
		Dim TestQuestion As TestQuestionsInfo = TestQuestionsController.TestQuestions_SelectByID(_myInfo.QuestionId)
		lblQuestionNumber.Text = TestQuestion.TestQuestionNumber.ToString
		txtQuestionText.Text = TestQuestion.TestQuestionText
		teQuestionDescContent.Value = TestQuestion.TestQuestionDesc
		chkStayAfterAdd.Visible = False

		' The answer list gets the question's Id and the student flag, so it can show this
		' question's answers and lock them in the same way.
		With TestAnswerList1
			.QuestionId = _myInfo.QuestionId
			.CourseHasStudents = _myInfo.CourseHasStudents
			.Visible = True
		End With

		' With students enrolled, the screen becomes a view: the button is disabled and the text
		' inputs are read-only.
		If (Not _myInfo.CourseHasStudents) Then
			lblQuestionUpdateMode.Text = "Update this Question"
		Else
			lblQuestionUpdateMode.Text = "View Question"
			btnAddUpdateQuestion.Enabled = False
			txtQuestionText.ReadOnly = True
			teQuestionDescContent.Enabled = False
		End If
	End Sub

	Private Function addQuestion() As TestQuestionsInfo
		Dim TestQuestion As New TestQuestionsInfo
		With TestQuestion
			._CourseID = _myInfo.CourseID
			' CInt throws if the label text is not a number.
			.TestQuestionNumber = CInt(lblQuestionNumber.Text)
			.TestQuestionText = txtQuestionText.Text.Trim
			' A null or empty editor value is stored as String.Empty, so the description is never
			' saved as Nothing.
			If (String.IsNullOrEmpty(teQuestionDescContent.Value)) Then
				.TestQuestionDesc = String.Empty
			Else
				.TestQuestionDesc = teQuestionDescContent.Value.ToString
			End If
			.CreatedByUser = UserId
			.CreatedDate = Date.Now.ToString
		End With
		' The same object is returned so the caller can show its TestQuestionNumber in the success
		' message.
		TestQuestionsController.TestQuestions_Insert(TestQuestion)
		Return (TestQuestion)
	End Function

	Private Sub updateQuestion()
		'------------------------------------------------------------------------------------------------
		' Get the record being updated ...
		'------------------------------------------------------------------------------------------------
		Dim TestQuestion As TestQuestionsInfo = TestQuestionsController.TestQuestions_SelectByID(_myInfo.QuestionId)
		'------------------------------------------------------------------------------------------------
		With TestQuestion
			' Only the text and the description change; the course, number and creator stay as
			' loaded from the database.
			.TestQuestionText = txtQuestionText.Text.Trim
			If (String.IsNullOrEmpty(teQuestionDescContent.Value)) Then
				.TestQuestionDesc = String.Empty
			Else
				.TestQuestionDesc = teQuestionDescContent.Value.ToString
			End If
		End With
		'------------------------------------------------------------------------------------------------
		' Update the record in the database ..
		'------------------------------------------------------------------------------------------------
		TestQuestionsController.TestQuestions_Update(TestQuestion)
	End Sub

	Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReturn.Click
		GoBack()
	End Sub

	Protected Sub TestAnswerList1_EditTestAnswerRequest(ByVal sender As Object, ByVal updateMode As utility.AnswerUpdateMode, ByVal testAnswerId As Integer) Handles TestAnswerList1.EditTestAnswerRequest
		' Passes on the course and question context so that the answer editor can return here and
		' rebuild this control in the same state.
		SetUserControlData(Page, New TestAnswerEditorData(UserControlKeyType.TestAnswerEditor, _
														  UserControlKeyType.TestQuestionEditor, _
														  _myInfo.CourseUpdateMode, _
														  _myInfo.CourseID, _
														  _myInfo.CourseHasStudents, _
														  _myInfo.QuestionUpdateMode, _
														  _myInfo.QuestionId, _
														  AnswerUpdateMode.edit, _
														  testAnswerId))
		Navigator.RedirectToUserControlByKey(UserControlKeyType.TestAnswerEditor)
	End Sub

	''' <summary>
	''' -1 stands for "no answer yet" in add mode, as with the -1 given to a new Profession.
	''' </summary>
	Protected Sub TestAnswerList1_AddTestAnswerRequest(ByVal sender As Object) Handles TestAnswerList1.AddTestAnswerRequest
		SetUserControlData(Page, New TestAnswerEditorData(UserControlKeyType.TestAnswerEditor, _
														  UserControlKeyType.TestQuestionEditor, _
														  _myInfo.CourseUpdateMode, _
														  _myInfo.CourseID, _
														  _myInfo.CourseHasStudents, _
														  _myInfo.QuestionUpdateMode, _
														  _myInfo.QuestionId, _
														  AnswerUpdateMode.add, _
														  -1))
		Navigator.RedirectToUserControlByKey(UserControlKeyType.TestAnswerEditor)
	End Sub

	''' <summary>
	''' Returns to the control whose key the caller stored in the editor data, not to a fixed
	''' screen.
	''' </summary>
	Private Sub GoBack()
		Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)
	End Sub

#End Region

End Class
