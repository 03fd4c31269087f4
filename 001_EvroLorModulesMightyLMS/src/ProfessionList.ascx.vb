#Region "   Namespaces   "

Imports System.web.ui.webcontrols

Imports EvroLor.Modules.MightyLMS.SqlDataProvider

#End Region

#Region "   ProfessionList Class Definition   "

''' <summary>
''' Lists the module's Professions and sends add, edit and delete actions on to the Profession
''' editor or the delete call. The Return button goes back to the System Admin Dashboard unless
''' the query string names another control.
''' </summary>
Public Class ProfessionList
	Inherits MightyLMSModuleBase

#Region "   Private Members   "

	''' <summary>
	''' This is the fallback target when the request has no ReturnToUserControl value.
	''' </summary>
	Private _returnToUserControl As UserControlKeyType = UserControlKeyType.SysAdminDashboard

#End Region

#Region "   Event Handlers   "

	Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

		Try

			' Set the module message visibility to False (by "hiding" it) 
			' (that way, if the user clicks a Navigation link, any previous Module Message will not be displayed ...
			HideModuleMessage()

			'----------------------------------------------------------------------------------------
			' - Has the calling UserControl asked us to return to a particular User Control,
			'   other than the System Admin Dashboard ?
			'   If so, which one ?
			'----------------------------------------------------------------------------------------
			If (Request.QueryString("ReturnToUserControl") IsNot Nothing)
				' The query string value must be numeric. Any other text throws, the Catch
				' below reports it, and the list is not loaded. The number is not checked
				' against the enum's defined members.
				_returnToUserControl = CType(Request.QueryString("ReturnToUserControl"), Integer)
			End If
			'----------------------------------------------------------------------------------------

			If Not IsPostBack Then
				' The list is bound only on the first request. On postbacks the grid keeps its
				' rows from view state, and the RowCommand handler relies on those rows.
				loadProfessionList()
			End If

		Catch ex As Exception
			ShowModuleMsgAndLogEx(ex, "attempting to show the list of Professions")
		End Try

	End Sub

	Private Sub loadProfessionList()
		' ModuleId limits the list to this module instance's Professions.
		Dim Professions As List(Of ProfessionsInfo) = ProfessionsController.Professions_SelectAll(ModuleId)
		gvProfessionList.DataSource = Professions
		gvProfessionList.DataBind()
	End Sub

	Protected Sub btnNewProfession_Click(sender As Object, e As EventArgs) Handles btnNewProfession.Click
		Try
			' The id of -1 stands for "no Profession yet" in add mode. ProfessionList is where
			' the editor returns afterwards.
			SetUserControlData(Page, New ProfessionEditorData(UserControlKeyType.ProfessionEditor,
															  UserControlKeyType.ProfessionList,
															  ProfessionUpdateMode.add,
															  -1))
			Navigator.RedirectToUserControlByKey(UserControlKeyType.ProfessionEditor)
		Catch ex As Exception
			ShowModuleMsgAndLogEx(ex, "attempting to show the new Profession screen")
		End Try
	End Sub

	Protected Sub gvProfessionList_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvProfessionList.RowCommand
		Dim professionId As Integer
		Try
			' CommandArgument is passed on as the Profession id, so the markup must bind it to
			' the id. A non-numeric argument throws and is reported below.
			professionId = CInt(e.CommandArgument.ToString())
			' Command names are compared in lower case. Any name other than these two is
			' ignored.
			Select Case e.CommandName.ToLower
				Case "editprofession"
					editProfession(professionId)
				Case "deleteprofession"
					' The grid is reloaded only when the delete succeeded. On failure it stays
					' as it is, and the warning stays on screen.
					If deleteProfession(professionId) Then
						loadProfessionList()
					End If
			End Select
		Catch ex As Exception
			ShowModuleMsgAndLogEx(ex, "attempting to process a Professions edit/delete action")
		End Try
	End Sub

	''' <summary>
	''' Returns True after a successful delete and False when the delete throws. The lookup sits
	''' outside the Try, so a failed lookup goes to the caller's Catch instead.
	''' </summary>
	Private Function deleteProfession(professionId As Integer) As Boolean
		Dim Profession As ProfessionsInfo = ProfessionsController.Professions_SelectByID(professionId)
		Try
			ProfessionsController.Professions_Delete(Profession)
			ShowModuleMessage("Profession [" & Profession.ProfessionName & "] Deleted", MessageType.IsSuccess)
			deleteProfession = True
		Catch ex As Exception
			' If an exception is thrown, this is probably due to there being Students associated with the Profession
			' (which is an UNplanned but certainly possible "error condition" !)
			ShowModuleMessage("Sorry, Unable to delete the Profession named [" & Profession.ProfessionName & _
							  "], probably because there are one or more Students associated with it", MessageType.IsWarning)
			deleteProfession = False
		End Try
	End Function

	Protected Sub gvProfessionList_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvProfessionList.RowDataBound
		Try
			' Header and footer rows carry no DataItem, so only data rows are wired.
			If e.Row.RowType = DataControlRowType.DataRow Then
				Dim Profession As ProfessionsInfo = CType(e.Row.DataItem, ProfessionsInfo)
				'---------------------------------------------------------------------------
				' display confirmation message in JavaScript,
				' similar to <asp:ButtonField CommandName="ConfirmDeleteCourse" Text="Delete Course"/>
				' but avoiding the asp:ButtonField "Text" attribute because I want to use an image button and tooltip
				'---------------------------------------------------------------------------
				Dim imgbtnDelete As ImageButton = CType(e.Row.FindControl("imgbtnDelete"), ImageButton)
				' JavaScriptStringEncode escapes quotes in the name, so a name with an
				' apostrophe cannot break the confirm string. When the user cancels, confirm
				' returns false and the postback is stopped.
				imgbtnDelete.Attributes.Add("onclick", _
											"javascript:return confirm('Are you sure you want to delete the Profession [" & _
											System.Web.HttpUtility.JavaScriptStringEncode(Profession.ProfessionName) & "] ?')")
			End If
		Catch ex As Exception
			ShowModuleMsgAndLogEx(ex, "attempting to prepare the list of Professions")
		End Try
	End Sub

	Private Sub editProfession(professionId As Integer)
		Try
			SetUserControlData(Page, New ProfessionEditorData(UserControlKeyType.ProfessionEditor,
															  UserControlKeyType.ProfessionList,
															  ProfessionUpdateMode.edit,
															  professionId))
			Navigator.RedirectToUserControlByKey(UserControlKeyType.ProfessionEditor)
		Catch ex As Exception
			ShowModuleMsgAndLogEx(ex, "attempting to show the edit Profession screen")
		End Try
	End Sub

	Protected Sub btnReturn_Click(sender As Object, e As EventArgs) Handles btnReturn.Click
		Try
			' Page_Load reads the query string on every request, postbacks included, so the
			' target requested by the caller is used here.
			Navigator.RedirectToUserControlByKey(_returnToUserControl)
		Catch ex As Exception
			ShowModuleMsgAndLogEx(ex, "attempting to return to System Admin Dashboard from the Professions list")
		End Try
	End Sub

#End Region

End Class

#End Region
