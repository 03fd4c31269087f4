Imports System.Net
Imports System.Text.RegularExpressions
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>
''' Issue 7: the portal administrator keeps the evaluations (with their questions), the professions and the
''' facilities. Everything runs in a module of its own (ModuleId = TabModuleId = 707), so its default
''' evaluation, misc captions and facility types touch no one else's.
''' </summary>
Public Class AdminListsTests

    ''' <summary>
    ''' Every lookup and setting below filters on this module id, so a row found by name here always
    ''' belongs to this module and never to another test's module.
    ''' </summary>
    Private Const Mid As Integer = 707

    ''' <summary>
    ''' Builds a short unique suffix from the first eight hex digits of a fresh GUID, giving names
    ''' like "m7" followed by eight characters. Names stay unique across runs and tests, which lets
    ''' EvalId and the row clicks find a record by its name alone.
    ''' </summary>
    Private Shared Function Tag() As String
        Return "m7" & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>
    ''' Each call returns a new browser signed in as "admin", so no test inherits another test's
    ''' page or form state.
    ''' </summary>
    Private Shared Function Admin() As Browser
        Return New Browser("admin")
    End Function

    ''' <summary>
    ''' Returns the value of the ctl query parameter, which names the control the page shows; for
    ''' example "...?ctl=EvaluationEditor&amp;mid=707" gives "EvaluationEditor". A URL without ctl
    ''' gives an empty string, which the return test uses to recognise the module's dashboard.
    ''' </summary>
    Private Shared Function Key(page As WebPage) As String
        Return Regex.Match(page.Url, "[?&]ctl=([^&]*)").Groups(1).Value
    End Function

    ''' <summary>
    ''' Callers only ask for names they have just created, since CInt of a missing row would fail;
    ''' the Tag suffix keeps the name from matching more than one row.
    ''' </summary>
    Private Shared Function EvalId(name As String) As Integer
        Return CInt(Db.Scalar("SELECT EvaluationID FROM EvroLorMLMS_Evaluations WHERE _ModuleID = @p0 AND EvalName = @p1", Mid, name))
    End Function

    ''' <summary>
    ''' Reads the stored flag directly from the table, so the tests check what was saved rather than
    ''' what the page displays.
    ''' </summary>
    Private Shared Function IsDefault(evaluationId As Integer) As Boolean
        Return CBool(Db.Scalar("SELECT IsDefault FROM EvroLorMLMS_Evaluations WHERE EvaluationID = @p0", evaluationId))
    End Function

    ''' <summary>Adds an evaluation through the list and the editor, which then stays open on it.</summary>
    Private Shared Function AddEvaluation(b As Browser, name As String, Optional isDefault As Boolean = False) As WebPage
        ' Opens the list with ReturnToUserControl=1 and clicks New, which must land on the editor
        ' before any field is filled.
        Dim page = b.Click(b.Open(Mid, "EvaluationList", "&ReturnToUserControl=1"), "btnNewEvaluation")
        Assert.Equal("EvaluationEditor", Key(page))
        ' The default box posts back when ticked, so it is ticked in a click of its own that also
        ' carries the name; the save click follows.
        If isDefault Then page = b.Click(page, "chkIsDefault", Values("txtName", name, "chkIsDefault", "on"))
        ' The description "About " plus the name is what the first test later reads back from
        ' EvalDesc.
        Return b.Click(page, "btnUpdate", Values("txtName", name, "txtDesc", "About " & name))
    End Function

    Private Shared Function FacilityTypeId(name As String) As Integer
        ' Reuses the lowest-numbered type with this name in this module, so repeated runs do not
        ' add a new type each time.
        Dim id = Db.Scalar("SELECT MIN(FacilityTypeID) FROM EvroLorMLMS_FacilityTypes WHERE _ModuleID = @p0 AND FacilityType = @p1", Mid, name)
        If id IsNot Nothing Then Return CInt(id)
        ' When no type exists yet, one is inserted through the controller, and the id it returns
        ' is the one the insert writes back into the info object.
        Dim t As New FacilityTypesInfo With {._ModuleID = Mid, .FacilityType = name, .CreatedByUser = 1, .CreatedDate = Date.Now.ToString()}
        FacilityTypesController.FacilityTypes_Insert(t)
        Return t.FacilityTypeID
    End Function

    ' ------------------------------------------------------------------ evaluations

    <Fact>
    Public Sub AdminAddsEditsAndDeletesAnEvaluation()
        Dim b = Admin()
        Dim name = "Eval " & Tag()
        Dim page = AddEvaluation(b, name)
        ' The confirmation shows the new name in square brackets, and the same bracket format is
        ' checked after every update and delete.
        Assert.Contains("Evaluation [" & name & "] Added", page.Text)
        ' The editor stays on the new evaluation, now in edit mode with its (empty) question list.
        Assert.Contains("Add a New Question", page.Text)
        Dim id = EvalId(name)
        Assert.Equal("About " & name, Db.Scalar("SELECT EvalDesc FROM EvroLorMLMS_Evaluations WHERE EvaluationID = @p0", id))
        Assert.False(IsDefault(id))

        ' ClickInRow finds the grid row that contains the name and clicks that row's edit image.
        page = b.ClickInRow(b.Open(Mid, "EvaluationList", "&ReturnToUserControl=1"), name, "imgbtnEdit")
        Assert.Equal("EvaluationEditor", Key(page))
        Assert.Equal(name, page.Fields(page.Name("txtName")))
        ' Saving an edit returns to the list, unlike adding, which keeps the editor open.
        page = b.Click(page, "btnUpdate", Values("txtName", name & " v2", "txtDesc", "Changed"))
        Assert.Equal("EvaluationList", Key(page))
        Assert.Contains("Evaluation [" & name & " v2] Updated", page.Text)
        Assert.Equal("Changed", Db.Scalar("SELECT EvalDesc FROM EvroLorMLMS_Evaluations WHERE EvaluationID = @p0", id))

        page = b.ClickInRow(page, name & " v2", "imgbtnDelete")
        Assert.Contains("[" & name & " v2] Deleted", page.Text)
        ' Removes the delete message and then checks the name appears nowhere else. Because the
        ' name is a prefix of the renamed evaluation, this shows that both the old row and the
        ' renamed row are gone from the grid.
        Assert.DoesNotContain(name, page.Text.Replace("[" & name & " v2] Deleted", ""))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_Evaluations WHERE EvaluationID = @p0", id)))
    End Sub

    <Fact>
    Public Sub MakingAnEvaluationTheDefaultClearsThePreviousDefault()
        Dim b = Admin()
        Dim first = "Eval " & Tag(), second = "Eval " & Tag()
        ' The first evaluation becomes this module's default before the second one is created.
        AddEvaluation(b, first, isDefault:=True)
        Dim page = b.Click(b.Open(Mid, "EvaluationList", "&ReturnToUserControl=1"), "btnNewEvaluation")
        ' Ticking the box posts back and arms a prompt that names the evaluation that loses the flag.
        page = b.Click(page, "chkIsDefault", Values("txtName", second, "chkIsDefault", "on"))
        ' The prompt is looked for in the decoded HTML, not the visible text, because it is placed
        ' in the page markup for the next click.
        Assert.Contains("[" & first & "] will no longer be the default evaluation", WebUtility.HtmlDecode(page.Html))
        ' Saves with no new values, so the name and ticked box posted with the checkbox click are
        ' what gets added.
        page = b.Click(page, "btnUpdate")
        Assert.Contains("Evaluation [" & second & "] Added", page.Text)
        Assert.False(IsDefault(EvalId(first)))
        Assert.True(IsDefault(EvalId(second)))
        ' Exactly one evaluation per module carries the flag after the switch, and the
        ' controller's default lookup below agrees with the table.
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_Evaluations WHERE _ModuleID = @p0 AND IsDefault = 1", Mid)))
        Assert.Equal(second, EvaluationsController.Evaluations_SelectDefault(Mid).EvalName)

        ' The same through an edit; saving the default again keeps it the default.
        page = b.ClickInRow(b.Open(Mid, "EvaluationList"), first, "imgbtnEdit")
        ' Re-ticking the box while editing the first evaluation takes the flag back from the
        ' second one.
        page = b.Click(page, "btnUpdate", Values("chkIsDefault", "on"))
        Assert.Contains("Evaluation [" & first & "] Updated", page.Text)
        ' Opens the current default again and saves it unchanged; the checks below confirm that it
        ' stays the default and the other one stays cleared.
        page = b.Click(b.ClickInRow(page, first, "imgbtnEdit"), "btnUpdate")
        Assert.Equal(first, EvaluationsController.Evaluations_SelectDefault(Mid).EvalName)
        Assert.False(IsDefault(EvalId(second)))
    End Sub

    <Fact>
    Public Sub AdminAddsEditsReordersAndDeletesQuestionsOfAnEvaluation()
        Dim b = Admin()
        Dim name = "Eval " & Tag()
        ' AddEvaluation leaves the editor open on the new evaluation, so the add-question link is
        ' already on the page it returns.
        Dim page = b.Click(AddEvaluation(b, name), "lnkbtnAddNewQuestion")
        Assert.Equal("EvalQuestionEditor", Key(page))
        Assert.Contains("for Evaluation [" & name & "]", page.Text)
        ' With chkStayAfterAdd ticked, the question editor stays open for the next question. With
        ' it cleared, as on the third add, the save goes back to the evaluation editor.
        page = b.Click(page, "btnAddUpdateQuestion", Values("txtQuestionText", "Was it clear?", "chkStayAfterAdd", "on"))
        Assert.Contains("Question#1 added.", page.Text)
        page = b.Click(page, "btnAddUpdateQuestion", Values("txtQuestionText", "Was it useful?", "chkStayAfterAdd", "on"))
        page = b.Click(page, "btnAddUpdateQuestion", Values("txtQuestionText", "Was it long enough?", "chkStayAfterAdd", ""))
        Assert.Equal("EvaluationEditor", Key(page))
        Dim id = EvalId(name)
        ' Reads the stored position number of a question, found by its text within this
        ' evaluation.
        Dim number = Function(text As String) CInt(Db.Scalar(
            "SELECT EvalQuestionNumber FROM EvroLorMLMS_EvalQuestions WHERE _EvaluationID = @p0 AND EvalQuestionText = @p1", id, text))
        ' Numbers follow the order of adding, starting at 1: clear = 1, useful = 2, long enough =
        ' 3.
        Assert.Equal(3, number("Was it long enough?"))

        ' Up moves the third question to second place; its neighbour moves down.
        page = b.ClickInRow(page, "Was it long enough?", "imgbtnQuestionUp")
        ' Up swaps the question with the one above it: long enough goes from 3 to 2 and useful
        ' from 2 to 3, while clear stays at 1.
        Assert.Equal({1, 2, 3}, {number("Was it clear?"), number("Was it long enough?"), number("Was it useful?")})
        ' The grid lists the questions in number order, so the new order also shows in the page
        ' text.
        Assert.True(page.Text.IndexOf("Was it long enough?") < page.Text.IndexOf("Was it useful?"))
        ' Down swaps clear (1) with long enough (2), giving long enough = 1, clear = 2, useful =
        ' 3.
        page = b.ClickInRow(page, "Was it clear?", "imgbtnQuestionDown")
        Assert.Equal({1, 2, 3}, {number("Was it long enough?"), number("Was it clear?"), number("Was it useful?")})

        page = b.ClickInRow(page, "Was it useful?", "imgbtnQuestionEdit")
        Assert.Equal("EvalQuestionEditor", Key(page))
        ' The stored text is compared without its surrounding whitespace.
        Assert.Equal("Was it useful?", page.Fields(page.Name("txtQuestionText")).Trim())
        page = b.Click(page, "btnAddUpdateQuestion", Values("txtQuestionText", "Was it worth your time?"))
        Assert.Equal("EvaluationEditor", Key(page))
        ' Changing a question's text keeps its position, so the edited question is still number 3.
        Assert.Equal(3, number("Was it worth your time?"))

        ' Deleting clear, which is now number 2, leaves two questions in this evaluation.
        page = b.ClickInRow(page, "Was it clear?", "imgbtnQuestionDelete")
        Assert.DoesNotContain("Was it clear?", page.Text)
        Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_EvalQuestions WHERE _EvaluationID = @p0", id)))

        ' Deleting the evaluation takes its questions with it.
        b.ClickInRow(b.Open(Mid, "EvaluationList"), name, "imgbtnDelete")
        ' No questions remain for the deleted evaluation's id.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM EvroLorMLMS_EvalQuestions WHERE _EvaluationID = @p0", id)))
    End Sub

    ' ------------------------------------------------------------------ professions

    <Fact>
    Public Sub AdminAddsEditsAndDeletesAProfessionWithTheMiscFieldsItRequires()
        ' The misc captions are per-module settings; Misc2 and Misc4 are given empty captions.
        Db.SetSetting(Mid, "MightyLmsStudentProfileMisc1", "Licence number")
        Db.SetSetting(Mid, "MightyLmsStudentProfileMisc2", "")
        Db.SetSetting(Mid, "MightyLmsStudentProfileMisc3", "Badge number")
        Db.SetSetting(Mid, "MightyLmsStudentProfileMisc4", "")
        Dim b = Admin()
        Dim name = "Nurse " & Tag()
        Dim page = b.Click(b.Open(Mid, "ProfessionList", "&ReturnToUserControl=1"), "btnNewProfession")
        Assert.Equal("ProfessionEditor", Key(page))
        ' The captions come from the settings; a misc field without a caption is not offered.
        Assert.Contains("Licence number", page.Text)
        Assert.Contains("Badge number", page.Text)
        ' Control ids are looked for in the HTML, because an unoffered checkbox would have no
        ' visible text to miss.
        Assert.DoesNotContain("chkMisc2", page.Html)
        Assert.DoesNotContain("chkMisc4", page.Html)

        page = b.Click(page, "btnAddUpdate", Values("txtProfessionName", name, "txtProfessionDesc", "Registered",
                                                      "chkElibibleForCEUs", "on", "chkMisc3", "on"))
        Assert.Equal("ProfessionList", Key(page))
        Assert.Contains("Profession [" & name & "] added", page.Text)
        Dim p = ProfessionsController.Professions_SelectAll(Mid).Single(Function(x) x.ProfessionName = name)
        ' Order of the flags is CEUs, then Misc1 through Misc4; only CEUs and Misc3 were ticked.
        Assert.Equal({True, False, False, True, False}, {p.IsEligibleForCEUs, p.IsMisc1Required, p.IsMisc2Required, p.IsMisc3Required, p.IsMisc4Required})

        page = b.ClickInRow(page, name, "imgbtnEdit")
        Assert.Equal(name, page.Fields(page.Name("txtProfessionName")))
        ' On reopening, the form carries Misc3 but not Misc1, matching the flags just saved.
        Assert.True(page.Fields.ContainsKey(page.Name("chkMisc3")))
        Assert.False(page.Fields.ContainsKey(page.Name("chkMisc1")))
        ' An empty value clears Misc3, while Misc1 is ticked in the same save.
        page = b.Click(page, "btnAddUpdate", Values("txtProfessionName", name & " RN", "chkMisc1", "on", "chkMisc3", ""))
        Assert.Contains("Profession [" & name & " RN] updated", page.Text)
        p = ProfessionsController.Professions_SelectByID(p.ProfessionID)
        Assert.Equal(name & " RN", p.ProfessionName)
        Assert.Equal({True, False, False}, {p.IsMisc1Required, p.IsMisc2Required, p.IsMisc3Required})

        page = b.ClickInRow(page, name & " RN", "imgbtnDelete")
        Assert.Contains("Profession [" & name & " RN] Deleted", page.Text)
        ' After the delete, the lookup by id finds nothing.
        Assert.Null(ProfessionsController.Professions_SelectByID(p.ProfessionID))
    End Sub

    ' ------------------------------------------------------------------ facilities

    <Fact>
    Public Sub AdminAddsEditsAndDeletesAFacilityOfAFacilityType()
        ' Both types are made sure to exist first, so the dropdown offers them and the test can
        ' move a facility from one to the other.
        Dim hospital = FacilityTypeId("M7 Hospital"), clinic = FacilityTypeId("M7 Clinic")
        Dim b = Admin()
        Dim name = "St Mary " & Tag()
        Dim page = b.Click(b.Open(Mid, "FacilityList", "&ReturnToUserControl=1"), "btnNewFacility")
        Assert.Equal("FacilityEditor", Key(page))
        Assert.Contains("M7 Clinic", page.Text)
        ' The dropdown value sent is the facility type id as a string.
        page = b.Click(page, "btnAddUpdate", Values("txtFacilityName", name, "ddlFacilityType", clinic.ToString()))
        Assert.Equal("FacilityList", Key(page))
        Assert.Contains(name, page.Text)
        Dim f = FacilitiesController.Facilities_SelectAll(Mid).Single(Function(x) x.FacilityName = name)
        Assert.Equal(clinic, f._FacilityTypeID)

        page = b.ClickInRow(page, name, "imgbtnEdit")
        Assert.Equal(name, page.Fields(page.Name("txtFacilityName")))
        ' The editor preselects the saved type, here the clinic.
        Assert.Equal(clinic.ToString(), page.Fields(page.Name("ddlFacilityType")))
        page = b.Click(page, "btnAddUpdate", Values("txtFacilityName", name & " Hospital", "ddlFacilityType", hospital.ToString()))
        Assert.Equal("FacilityList", Key(page))
        f = FacilitiesController.Facilities_SelectByID(f.FacilityID)
        ' Name and type are compared together, both as strings.
        Assert.Equal({name & " Hospital", hospital.ToString()}, {f.FacilityName, f._FacilityTypeID.ToString()})

        page = b.ClickInRow(page, name & " Hospital", "imgbtnDelete")
        Assert.Contains("Facility [" & name & " Hospital] Deleted", page.Text)
        Assert.Null(FacilitiesController.Facilities_SelectByID(f.FacilityID))
    End Sub

    <Fact>
    Public Sub AFacilityOrProfessionInUseByAStudentIsNotDeleted()
        Dim used = "Used " & Tag()
        ' The facility and profession are inserted through the controllers, and a student row then
        ' references both of them. That student row is what the delete screens must refuse to
        ' orphan.
        Dim f As New FacilitiesInfo With {._ModuleID = Mid, ._FacilityTypeID = FacilityTypeId("M7 Hospital"), .FacilityName = used,
            .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()}
        FacilitiesController.Facilities_Insert(f)
        Dim p As New ProfessionsInfo With {._ModuleID = Mid, .ProfessionName = used, .CreatedByUser = 2, .CreatedDate = Date.Now.ToString()}
        ProfessionsController.Professions_Insert(p)
        StudentsController.Students_Insert(New StudentsInfo With {._ModuleID = Mid, ._UserID = 6, ._FacilityID = f.FacilityID,
            ._ProfessionID = p.ProfessionID, .IsActive = True, .CreatedByUser = 6, .CreatedDate = Date.Now.ToString()})
        Dim b = Admin()

        ' Deleting the facility in use shows an apology, and the record is still there afterwards.
        Dim page = b.ClickInRow(b.Open(Mid, "FacilityList", "&ReturnToUserControl=1"), used, "imgbtnDelete")
        Assert.Contains("Sorry, Unable to delete the Facility named [" & used & "], probably because there are one or more Students associated with it", page.Text)
        Assert.NotNull(FacilitiesController.Facilities_SelectByID(f.FacilityID))

        ' The profession in use is refused the same way on its own list.
        page = b.ClickInRow(b.Open(Mid, "ProfessionList", "&ReturnToUserControl=1"), used, "imgbtnDelete")
        Assert.Contains("Sorry, Unable to delete the Profession named [" & used & "], probably because there are one or more Students associated with it", page.Text)
        Assert.NotNull(ProfessionsController.Professions_SelectByID(p.ProfessionID))
    End Sub

    ' ------------------------------------------------------------------ harmless mistakes and the way back

    <Fact>
    Public Sub AnEmptyProfessionOrFacilityNameIsRefused()
        ' The editors check the name with a required-field validator, which the browser runs before it sends the form.
        Dim b = Admin()
        ' The required-field validator runs in the browser before the form is sent, so the check
        ' looks at the page's validators rather than at a server reply.
        b.AsDesktopBrowser()
        Dim page = b.Click(b.Open(Mid, "ProfessionList", "&ReturnToUserControl=1"), "btnNewProfession")
        Assert.True(page.RequiresField("txtProfessionName"))
        ' Only the name is required; the description may stay empty.
        Assert.False(page.RequiresField("txtProfessionDesc"))
        Assert.Contains("The profession name is required.", page.Html)

        ' Makes sure at least one facility type exists before the facility editor is opened.
        FacilityTypeId("M7 Hospital")
        page = b.Click(b.Open(Mid, "FacilityList", "&ReturnToUserControl=1"), "btnNewFacility")
        Assert.True(page.RequiresField("txtFacilityName"))
        Assert.Contains("The facility name is required.", page.Html)
    End Sub

    <Fact>
    Public Sub ReturnGoesBackToTheScreenThatSentYou()
        Dim b = Admin()
        ' Question editor -> evaluation editor -> evaluation list.
        Dim page = b.Click(AddEvaluation(b, "Eval " & Tag()), "lnkbtnAddNewQuestion")
        ' Return from the question editor leads back to the evaluation editor, still showing the
        ' question section.
        page = b.Click(page, "btnReturn")
        Assert.Equal("EvaluationEditor", Key(page))
        Assert.Contains("Add a New Question", page.Text)
        page = b.Click(page, "btnReturn")
        Assert.Equal("EvaluationList", Key(page))
        ' Profession and facility editors -> their lists.
        page = b.Click(b.Click(b.Open(Mid, "ProfessionList"), "btnNewProfession"), "btnReturn")
        Assert.Equal("ProfessionList", Key(page))
        page = b.Click(b.Click(b.Open(Mid, "FacilityList"), "btnNewFacility"), "btnReturn")
        Assert.Equal("FacilityList", Key(page))
        ' The dashboard's links open the lists, whose Return goes back to the dashboard. The first visit to
        ' this module's dashboard may be its first-run setup.
        b.Open(Mid)
        page = b.Open(Mid)
        ' Each entry pairs a dashboard link id with the ctl key it should open, separated by a
        ' colon.
        For Each link In {"lnkbtnAdminEvaluations:EvaluationList", "lnkbtnAdminProfessions:ProfessionList", "lnkbtnAdminFacilities:FacilityList"}
            page = b.Click(page, link.Split(":"c)(0))
            Assert.Equal(link.Split(":"c)(1), Key(page))
            page = b.Click(page, "btnReturn")
            ' An empty key means the URL has no ctl, which is the dashboard itself, as the text
            ' check below confirms.
            Assert.Equal("", Key(page))
            Assert.Contains("Manage Facilities", page.Text)
        Next
    End Sub

End Class
