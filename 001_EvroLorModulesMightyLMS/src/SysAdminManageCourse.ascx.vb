' Drives the course add/edit screen for system administrators. Page_Load reads the shared
' navigation data, which holds the mode and course id, and fills the lookup lists on the first
' request. It then either clears the fields for a new course or loads the stored one. Saving goes
' through saveCourseData, which validates with isValidCourseInfo and then inserts or updates
' through CoursesController, switching the shared data to edit mode after an insert. The
' CourseHasStudents flag is kept in ViewState, and its setter drives setCourseIsEditable. Clone,
' retire, add-location and questions-and-files actions either reload the course or pass navigation
' data to another control.
Imports System
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization

Imports System.Collections.Generic
Imports DotNetNuke.Security.Roles
Imports DotNetNuke.Entities.Users
Imports System.Text

Imports EvroLor.Modules.MightyLMS.SqlDataProvider

Partial Public Class SysAdminManageCourse
    Inherits MightyLMSModuleBase

    ''' <summary>
    ''' Shown in the Max. Attendees box instead of a number. parseMaxAttendeesField turns this exact
    ''' text back into 0, and loadCourseForEdit shows it for a stored 0, so 0 and this text stand
    ''' for the same thing.
    ''' </summary>
    Private Const MAX_ATTENDEES_UNLIMITED_MESSAGE As String = "(unlimited)"
    ''' <summary>
    ''' Navigation data for this screen: the add/edit mode and the course id. Page_Load reads it on
    ''' every request, including postbacks, because the handlers need the id and the mode.
    ''' </summary>
    Private _myInfo As SysAdminManageCourseDetailsData
    ''' <summary>
    ''' ViewState key, so the flag survives postbacks without querying the student count again.
    ''' </summary>
    Private Const KEYWORD_COURSE_HAS_STUDENTS As String = "CourseHasStudents"

    ''' <summary>
    ''' Reads False when nothing was stored yet, for example on a new course. The value is stored as
    ''' a Boolean and read back through its "True"/"False" text form.
    ''' </summary>
    Private Property CourseHasStudents() As Boolean
        Get
            If Not ViewState(KEYWORD_COURSE_HAS_STUDENTS) Is Nothing Then
                Return Boolean.Parse(CStr(ViewState(KEYWORD_COURSE_HAS_STUDENTS)))
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Setting the flag always re-applies the editable state, so callers get the field
            ' locking as a side effect.
            ViewState(KEYWORD_COURSE_HAS_STUDENTS) = Value
            'if Course has Students, disable editing
            setCourseIsEditable(Not Value)
        End Set
    End Property

    ''' <summary>
    ''' Locks or unlocks the fields that must not change once a course has students or is retired.
    ''' The admin dropdown, end date, retirement date and Save button stay enabled in every case.
    ''' The Active checkbox does not follow isEditable: it is enabled only when the course has at
    ''' least one file, plus at least one answered question if a test is required. Because it reads
    ''' chkIsTestRequired.Checked, that box must already hold the course's value before this runs.
    ''' </summary>
    Private Sub setCourseIsEditable(ByVal isEditable As Boolean)
        lnkbtnAddLocation.Enabled = isEditable

        'disable editing of ALL fields that should NOT be changed once Students have registered in the Course OR the Course has been made Active.
        If chkIsTestRequired.Checked Then
            ' With a test required, both conditions must hold: for example, 2 files but no
            ' answered questions keeps Active disabled. And evaluates both sides, so both lookups
            ' run every time.
            If (CourseHasQuestionsWithAnswers() And CourseFileCount() > 0) Then
                chkIsActive.Enabled = True
                lblIsActiveMessage.Visible = False
            Else
                chkIsActive.Enabled = False
                lblIsActiveMessage.Text = "You must provide at least ONE Course File as well as the Course Questions and Answers before you can make this Course Active"
                lblIsActiveMessage.CssClass = "dnnFormMessage dnnFormInfo"
                lblIsActiveMessage.Visible = True
            End If
        Else
            ' Without a test requirement, one course file is enough to allow activation.
            If CourseFileCount() > 0 Then
                chkIsActive.Enabled = True
                lblIsActiveMessage.Visible = False
            Else
                chkIsActive.Enabled = False
                lblIsActiveMessage.Text = "You must provide at least ONE Course File before you can make this Course Active"
                lblIsActiveMessage.CssClass = "dnnFormMessage dnnFormInfo"
                lblIsActiveMessage.Visible = True
            End If
        End If
        chkIsRetired.Enabled = isEditable
        chkIsTestRequired.Enabled = isEditable
        chkIsEvaluationRequired.Enabled = isEditable
        ddlCourseEvaluation.Enabled = isEditable
        ddlLocations.Enabled = isEditable
        txtName.ReadOnly = Not isEditable
        txtDescription.ReadOnly = Not isEditable
        ' Always enabled: the course admin can be reassigned even when the course is locked.
        ddlCourseAdmin.Enabled = True
        optlstType.Enabled = isEditable
        txtMaxAttendees.Enabled = isEditable
        txtCEUs.Enabled = isEditable
        chooseCourseStart.Enabled = isEditable
        chooseCourseEnd.Enabled = True
        chooseCourseRetirement.Enabled = True
        txtMaxNumQuestions.Enabled = isEditable
        txtMinNumQuestions.Enabled = isEditable
        txtNumQuestionsToAsk.Enabled = isEditable
        ddlPassCriteriaType.Enabled = isEditable
        txtPassCriteriaValue.Enabled = isEditable
        btnSave.Enabled = True
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Runs before the IsPostBack check because the event handlers below use _myInfo on
            ' postbacks too.
            _myInfo = DirectCast(Navigator.GetUserControlData(Page, UserControlKeyType.SysAdminManageCourse), SysAdminManageCourseDetailsData)
            HideModuleMessage()

            ' Lists and field values are only filled on the first request; on postbacks they come
            ' back from ViewState, which keeps the user's edits.
            If Not IsPostBack Then
                ' The lookup lists must be bound before loadCourseForEdit or clearFieldsForAddNew,
                ' because both select items that must already be in these lists.
                loadLocations()
                loadEvaluations()
                loadCourseAdmins()
                loadCourseTypes()
                loadPassCriteriaTypes()

                Select Case _myInfo.CourseUpdateMode
                    Case CourseUpdateMode.add
                        lblCourseMode.Text = "New Course"
                        btnClone.Visible = False
                        btnRetire.Visible = False
                        CourseStudentCounts1.Visible = False
                        ' In add mode there is no course id yet, so the clone, retire and
                        ' student-count controls are hidden.
                        clearFieldsForAddNew()
                    Case CourseUpdateMode.edit
                        lblCourseMode.Text = "Edit Course"
                        btnClone.Visible = True

                        ' Client-side confirm: if the user cancels the dialog, the Retire postback
                        ' is not sent.
                        btnRetire.Attributes.Add("onclick", "return confirm('Are you sure you want to Retire this Course? Once the Course is Retired you will not be able to change the Course nor will Students be able to Register for the Course.');")
                        loadCourseForEdit()
                        CourseStudentCounts1.Visible = True
                        CourseStudentCounts1.CourseId = _myInfo.CourseId
                End Select
            End If
        Catch exc As Exception
            ' Any failure while preparing the screen is logged and shown in the module message
            ' instead of being thrown to the page.
            ShowModuleMsgAndLogEx(exc, "preparing the Manage Course screen")
        End Try

    End Sub

    Private Sub loadCourseAdmins()
        ' Only users in this portal role can be chosen as course admin.
        Dim courseAdminsArray As ArrayList = roleHelper.GetUsersByRole(PortalId, "MightyLMS Course Administrators")
        ' Pairs of display name and user id, listed in name order; two admins may share a display name.
        Dim courseAdmins As New List(Of KeyValuePair(Of String, Integer))(courseAdminsArray.Count)
        Dim anAdmin As UserInfo
        For Each anAdmin In courseAdminsArray
            courseAdmins.Add(New KeyValuePair(Of String, Integer)(anAdmin.DisplayName, anAdmin.UserID))
        Next
        ' Sorted by display name with String.Compare, so the dropdown is alphabetical whatever
        ' order the role query returned.
        courseAdmins.Sort(Function(a, b) String.Compare(a.Key, b.Key))
        ddlCourseAdmin.DataTextField = "Key"
        ddlCourseAdmin.DataValueField = "Value"
        ddlCourseAdmin.DataSource = courseAdmins
        ddlCourseAdmin.DataBind()
    End Sub

    Private Sub loadLocations()
        ddlLocations.DataTextField = "LocationName"
        ddlLocations.DataValueField = "LocationID"
        ddlLocations.DataSource = LocationsController.Locations_SelectAll(ModuleId)
        ddlLocations.DataBind()
    End Sub

    Private Sub loadEvaluations()
        ddlCourseEvaluation.DataTextField = "EvalName"
        ddlCourseEvaluation.DataValueField = "EvaluationID"
        ddlCourseEvaluation.DataSource = EvaluationsController.Evaluations_SelectAll(ModuleId)
        ddlCourseEvaluation.DataBind()
    End Sub

    Private Sub loadCourseTypes()
        optlstType.DataTextField = "CourseType"
        optlstType.DataValueField = "CourseTypeID"
        optlstType.DataSource = CourseTypesController.CourseTypes_SelectAll(ModuleId)
        optlstType.DataBind()
    End Sub

    Private Sub loadPassCriteriaTypes()
        ddlPassCriteriaType.DataTextField = "CriteriaName"
        ddlPassCriteriaType.DataValueField = "PassCriteriaTypeID"
        ddlPassCriteriaType.DataSource = PassCriteriaTypesController.PassCriteriaTypes_SelectAll(ModuleId)
        ddlPassCriteriaType.DataBind()
    End Sub

    Private Sub loadCourseForEdit()
        ' Each FindByValue below is used directly. The stored location, evaluation, admin, course
        ' type and pass criteria ids must therefore already be in the lists bound in Page_Load,
        ' and with no match FindByValue gives Nothing.
        Dim myinfo As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)
        ' The course number cannot be changed once the course exists; it is the key that duplicate
        ' checks and cloning use.
        txtNumber.Enabled = False
        With myinfo

            txtNumber.Text = .CourseIDNumber
            txtName.Text = .CourseName

            ddlLocations.Items.FindByValue(._LocationID).Selected = True

            chkIsActive.Checked = .IsActive
            chkIsRetired.Checked = .IsRetired
            chkIsTestRequired.Checked = .IsTestRequired
            chkIsEvaluationRequired.Checked = .IsEvaluationRequired
            If chkIsEvaluationRequired.Checked Then
                ' The evaluation is only selected when one is required, because a course without
                ' one stores -1, which has no list item.
                ddlCourseEvaluation.Items.FindByValue(._EvaluationID).Selected = True
                pnlCourseEvaluation.Visible = True
            Else
                pnlCourseEvaluation.Visible = False
            End If

            If .MaxAttendees = 0 Then
                txtMaxAttendees.Text = MAX_ATTENDEES_UNLIMITED_MESSAGE
            Else
                txtMaxAttendees.Text = .MaxAttendees.ToString()
            End If
            txtDescription.Text = .CourseDesc
            ddlCourseAdmin.Items.FindByValue(._CourseAdminID).Selected = True
            optlstType.Items.FindByValue(._CourseTypeID).Selected = True
            txtCEUs.Text = CStr(.CEUs)
            ' The dates are stored as strings and turned back into dates with CDate, so they must
            ' be in a format CDate accepts under the current culture.
            chooseCourseStart.SelectedDateAndTime = CDate(.CourseStartDate)
            chooseCourseEnd.SelectedDateAndTime = CDate(.CourseEndDate)
            chooseCourseRetirement.SelectedDateAndTime = CDate(.RetirementDate)

            txtMaxNumQuestions.Text = CStr(.MaxNumberQuestions)
            txtMinNumQuestions.Text = CStr(.MinNumberQuestions)
            txtNumQuestionsToAsk.Text = CStr(.NumQuestionsToAsk)
            ddlPassCriteriaType.Items.FindByValue(._PassCriteriaTypeID).Selected = True
            txtPassCriteriaValue.Text = CStr(.PassCriteriaValue)

        End With

        ' Collects reasons, each ending in " AND ". The last five characters are cut off before
        ' display: for example, "because this Course is Retired AND " becomes "because this Course
        ' is Retired".
        Dim alertMessage As String = ""
        If myinfo.IsRetired Then
            btnRetire.Visible = False
            alertMessage &= "because this Course is Retired AND "
        Else
            btnRetire.Visible = True
        End If

        'disable fields if students have registered for Course
        Dim totalStudents As Integer = CourseStudentHelper.GetRegisteredStudentCount(_myInfo.CourseId)
        If totalStudents > 0 Then
            CourseHasStudents = True
            alertMessage &= "because Students have already registered for this Course. " & totalStudents.ToString() & " students have registered thus far AND "
        Else
            CourseHasStudents = False
        End If
        ' If either reason applies, the fields are locked again explicitly. A retired course with
        ' no students is locked this way even though CourseHasStudents is False.
        If alertMessage.Length > 0 Then
            setCourseIsEditable(False)
            ShowModuleMessage("You may NOT edit this Course " & alertMessage.Substring(0, alertMessage.Length - 5) & ".", utility.MessageType.IsWarning)
            'change tool tip
            btnViewQuestionsFiles.ToolTip = "View Questions and Files for this Course"
        End If
    End Sub


    Private Function CourseHasQuestionsWithAnswers() As Boolean
        ' True only when the lookup returns a non-empty list; a Nothing result counts the same as
        ' an empty list.
        Dim questionsWithAnswers As List(Of TestQuestionsInfo) = TestQuestionsController.TestQuestions_SelectWithAnswersBy_CourseID(_myInfo.CourseId)
        If questionsWithAnswers IsNot Nothing Then
            If questionsWithAnswers.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    Private Function CourseFileCount() As Integer
        ' Called once or twice each time setCourseIsEditable runs, so each call is a fresh
        ' database count.
        Return CourseFilesController.CourseFiles_SelectBy_CourseID(_myInfo.CourseId).Count
    End Function


    Private Sub clearFieldsForAddNew()
        ' The course number is only editable in add mode; loadCourseForEdit disables it again.
        txtNumber.Enabled = True
        txtNumber.Text = ""
        txtName.Text = ""
        ddlLocations.SelectedIndex = 0
        ' A new course cannot be active or retired yet: activation needs files, which can only be
        ' added after the course is saved.
        chkIsActive.Enabled = False
        chkIsActive.Checked = False
        chkIsRetired.Enabled = False
        chkIsRetired.Checked = False
        chkIsTestRequired.Checked = True
        'if there is no Course Evaluation, disable the Evaluation Required checkbox
        'Otherwise, load up available Course Evaluations
        If ddlCourseEvaluation.Items.Count > 0 Then
            ' Picks the module's default evaluation if it is in the list. Otherwise the dropdown
            ' keeps its first item after binding.
            Dim defaultEvaluationItem As ListItem = ddlCourseEvaluation.Items.FindByValue(getDefaultEvaluationId().ToString())
            If defaultEvaluationItem IsNot Nothing Then
                ddlCourseEvaluation.SelectedIndex = ddlCourseEvaluation.Items.IndexOf(defaultEvaluationItem)
            End If
            chkIsEvaluationRequired.Checked = True
            chkIsEvaluationRequired.Enabled = True
            pnlCourseEvaluation.Visible = True
        Else
            chkIsEvaluationRequired.Checked = False
            chkIsEvaluationRequired.Enabled = False
            pnlCourseEvaluation.Visible = False
        End If
        txtDescription.Text = ""
        ' No admin is preselected, so the user has to choose one.
        ddlCourseAdmin.SelectedIndex = -1
        ' The first course type is selected before setMaxAttendeesByCourseType so that the
        ' attendee default matches it.
        optlstType.SelectedIndex = 0
        setMaxAttendeesByCourseType()
        txtCEUs.Text = ""
        chooseCourseStart.SelectedDateAndTime = Date.Now
        chooseCourseEnd.SelectedDateAndTime = Date.Now
        ' RetirementDateInterval is a count of months. For example, 6 gives now plus six months,
        ' and 0 or less gives now plus 100 years.
        If RetirementDateInterval(TabModuleId) > 0 Then
            chooseCourseRetirement.SelectedDateAndTime = Date.Now.AddMonths(RetirementDateInterval(TabModuleId))
        Else
            chooseCourseRetirement.SelectedDateAndTime = Date.Now.AddYears(100)
        End If
        txtMaxNumQuestions.Text = CStr(DefaultMaxNumberQuestions(TabModuleId))
        txtMinNumQuestions.Text = CStr(DefaultMinNumberQuestions(TabModuleId))
        txtNumQuestionsToAsk.Text = CStr(DefaultNumQuestionsToAsk(TabModuleId))
        ddlPassCriteriaType.SelectedIndex = -1
        txtPassCriteriaValue.Text = ""
    End Sub

    Private Function addNewCourse() As CoursesInfo
        ' The new course is always saved inactive, not multi-section and not retired, whatever the
        ' checkboxes show.
        Dim myInfo As New CoursesInfo()
        With myInfo
            .CourseIDNumber = txtNumber.Text
            .CourseName = txtName.Text.Trim()
            ._LocationID = Integer.Parse(ddlLocations.SelectedValue)
            .IsActive = False
            .IsMultiSection = False
            .IsRetired = False
            .IsTestRequired = chkIsTestRequired.Checked
            .IsEvaluationRequired = chkIsEvaluationRequired.Checked
            If (chkIsEvaluationRequired.Checked) Then
                ._EvaluationID = Integer.Parse(ddlCourseEvaluation.SelectedValue)
            Else
                ' -1 is stored as "no evaluation"; loadCourseForEdit only looks up the evaluation
                ' when one is required.
                ._EvaluationID = -1
            End If
            .MaxAttendees = parseMaxAttendeesField()
            If txtMaxAttendees.Text = MAX_ATTENDEES_UNLIMITED_MESSAGE Then
                .MaxAttendees = 0
            Else
                .MaxAttendees = Integer.Parse(txtMaxAttendees.Text)
            End If
            .CourseDesc = txtDescription.Text.Trim()
            ' Integer.Parse fails here if no admin is selected. clearFieldsForAddNew leaves the
            ' admin unselected, and isValidCourseInfo does not check it.
            ._CourseAdminID = Integer.Parse(ddlCourseAdmin.SelectedValue)
            ._CourseTypeID = CInt(optlstType.SelectedValue)
            .CEUs = Single.Parse(txtCEUs.Text)
            .CourseStartDate = CStr(chooseCourseStart.SelectedDateAndTime)
            .CourseEndDate = CStr(chooseCourseEnd.SelectedDateAndTime)
            ' The retirement date is worked out again from now and the module interval, so the
            ' retirement chooser's value is not used on insert.
            If RetirementDateInterval(TabModuleId) > 0 Then
                .RetirementDate = CStr(Date.Now.AddMonths(RetirementDateInterval(TabModuleId)))
            Else
                .RetirementDate = CStr(Date.Now.AddYears(100))
            End If
            .MaxNumberQuestions = Integer.Parse(txtMaxNumQuestions.Text)
            .MinNumberQuestions = Integer.Parse(txtMinNumQuestions.Text)
            .NumQuestionsToAsk = Integer.Parse(txtNumQuestionsToAsk.Text)
            ' An empty pass criteria value makes Integer.Parse throw. clearFieldsForAddNew sets
            ' this box to "" and validation does not check it.
            .PassCriteriaValue = Integer.Parse(txtPassCriteriaValue.Text)
            ._ModuleID = ModuleId
            ._PassCriteriaTypeID = CInt(ddlPassCriteriaType.SelectedValue)
            .CreatedByUser = UserId
            .CreatedDate = Date.Now.ToString()
        End With

        ' The returned object must carry the new CourseID, because saveCourseData copies it into
        ' _myInfo.
        CoursesController.Courses_Insert(myInfo)

        Return myInfo
    End Function

    Private Function updateCourse() As CoursesInfo
        ' Loads the stored record first, so fields this screen does not edit, such as the course
        ' number, creator and creation date, keep their stored values.
        Dim myInfo As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)
        With myInfo
            .CourseName = txtName.Text.Trim()
            ._LocationID = CInt(ddlLocations.SelectedValue)
            .CourseDesc = txtDescription.Text.Trim()
            .IsActive = chkIsActive.Checked
            .IsRetired = chkIsRetired.Checked
            .IsTestRequired = chkIsTestRequired.Checked
            .IsEvaluationRequired = chkIsEvaluationRequired.Checked
            If (chkIsEvaluationRequired.Checked) Then
                ._EvaluationID = Integer.Parse(ddlCourseEvaluation.SelectedValue)
            Else
                ._EvaluationID = -1
            End If
            .MaxAttendees = parseMaxAttendeesField()
            ._CourseAdminID = Integer.Parse(ddlCourseAdmin.SelectedValue)
            ._CourseTypeID = CInt(optlstType.SelectedValue)
            .CEUs = Single.Parse(txtCEUs.Text)
            .CourseStartDate = CStr(chooseCourseStart.SelectedDateAndTime)
            .CourseEndDate = CStr(chooseCourseEnd.SelectedDateAndTime)
            ' Unlike insert, an update takes the retirement date from the chooser.
            .RetirementDate = CStr(chooseCourseRetirement.SelectedDateAndTime)
            .MaxNumberQuestions = Integer.Parse(txtMaxNumQuestions.Text)
            .MinNumberQuestions = Integer.Parse(txtMinNumQuestions.Text)
            .NumQuestionsToAsk = Integer.Parse(txtNumQuestionsToAsk.Text)
            .PassCriteriaValue = Integer.Parse(txtPassCriteriaValue.Text)
            ._PassCriteriaTypeID = CInt(ddlPassCriteriaType.SelectedValue)

        End With

        CoursesController.Courses_Update(myInfo)
        Return myInfo
    End Function

    Private Function parseMaxAttendeesField() As Integer
        ' The unlimited text gives 0. Any other non-numeric text makes Integer.Parse throw.
        If txtMaxAttendees.Text = MAX_ATTENDEES_UNLIMITED_MESSAGE Then
            Return 0
        Else
            Return Integer.Parse(txtMaxAttendees.Text)
        End If
    End Function
    Private Sub setMaxAttendeesToUnlimited()
        txtMaxAttendees.Text = MAX_ATTENDEES_UNLIMITED_MESSAGE
        ' Disabled so the user cannot type over the unlimited marker.
        txtMaxAttendees.Enabled = False
    End Sub
    ''' <summary>
    ''' Each failed check appends a sentence fragment ending in " and ". saveCourseData cuts the
    ''' final " and " before showing the text. The ByRef builder is replaced with a new one, so the
    ''' caller reads the message from the replaced instance. It can also rewrite txtMaxAttendees: it
    ''' sets "(unlimited)" for unlimited types, or the type's default when a number of 0 or less was
    ''' entered.
    ''' </summary>
    Private Function isValidCourseInfo(ByRef valMessage As StringBuilder) As Boolean
        Dim isValid As Boolean = True
        Dim isValidDate As Boolean = True
        valMessage = New StringBuilder()
        If optlstType.SelectedItem Is Nothing Then
            valMessage.Append("You must select a Course Type and ")
            isValid = False
        Else
            ' The Max. Attendees check depends on the course type, so it only runs when a type is
            ' selected.
            Dim courseTypeInfo As CourseTypesInfo = CourseTypesController.CourseTypes_SelectByID(Integer.Parse(optlstType.SelectedValue))
            ' has a valid course type been selected?
            'If so, does MaxAttendees contain a meaningful value?
            If courseTypeInfo.IsUnlimitedAttendees Then
                setMaxAttendeesToUnlimited()
            Else
                ' Both sides are evaluated. TryParse only tests the text here, and the value is
                ' parsed again on the next line.
                If txtMaxAttendees.Text.Trim().Length > 0 And Integer.TryParse(txtMaxAttendees.Text.Trim, Nothing) Then
                    Dim attendees As Integer = Integer.Parse(txtMaxAttendees.Text.Trim)
                    If attendees <= 0 Then
                        valMessage.Append("The Course Type that you selected, " & optlstType.SelectedItem.Text & ", requires that you enter a number that is greater than 0 (zero) for the Max. Attendees field. Note that the default value of this Course Type has been supplied for you.")
                        If courseTypeInfo.DefaultMaxAttendees > 0 Then
                            ' For example, an entry of 0 for a type with DefaultMaxAttendees 25 is
                            ' rejected and the box is reset to 25. With a default of 0 the box is
                            ' cleared.
                            txtMaxAttendees.Text = courseTypeInfo.DefaultMaxAttendees.ToString()
                        Else
                            txtMaxAttendees.Text = ""
                        End If
                        isValid = False
                    End If
                Else
                    valMessage.Append("The Course Type that you selected, " & optlstType.SelectedItem.Text & ", requires that you enter a number that is greater than 0 (zero) for the Max. Attendees field. Note that the default value of this Course Type has been supplied for you.")
                    isValid = False
                End If
            End If
        End If

        If Not (chooseCourseStart.IsValidDate()) Then
            valMessage.Append("The Course Start Date is not valid - please correct and ")
            isValid = False
            isValidDate = False
        End If
        If Not (chooseCourseEnd.IsValidDate()) Then
            valMessage.Append("The Course End Date is not valid - please correct and ")
            isValid = False
            isValidDate = False
        End If
        ' The order check only runs when both dates are valid, so an unreadable date gives only
        ' its own message.
        If isValidDate And (chooseCourseEnd.SelectedDateAndTime < chooseCourseStart.SelectedDateAndTime) Then
            valMessage.Append("The Course End date and time can NOT be earlier than the Course Start date and time - please correct and ")
            isValid = False
        End If
        If Not (chooseCourseRetirement.IsValidDate()) Then
            valMessage.Append("The Course Retirement Date is not valid - please correct and ")
            isValid = False
        End If

        'If this is a new course, check that it Number does not already exist
        If _myInfo.CourseUpdateMode = CourseUpdateMode.add Then
            If CoursesController.Courses_SelectBy_CourseIDNumber(txtNumber.Text.Trim(), ModuleId).Count > 0 Then
                valMessage.Append("The Course Number [" & txtNumber.Text.Trim() & "] already exists, please enter another Course Number and ")
                isValid = False
            End If
        End If
        Return isValid
    End Function

    Private Function getDefaultEvaluationId() As Integer
        Dim defaultEvaluation As EvaluationsInfo = EvaluationsController.Evaluations_SelectDefault(ModuleId)
        ' Uses the returned object directly, so it relies on the module having a default
        ' evaluation.
        Return defaultEvaluation.EvaluationID
    End Function

    Private Sub GoBack()
        Navigator.RedirectToUserControlByKey(UserControlKeyType.SysAdminDashboard)
    End Sub

    Protected Sub optlstType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles optlstType.SelectedIndexChanged
        setMaxAttendeesByCourseType()
    End Sub
    Private Sub setMaxAttendeesByCourseType()
        'if no course type selected, set to 0 - force user to select a Course Type else
        'if selected CourseType.IsUnlimitedAttendees is TRUE then set Max Attendees to unlimited and disable.
        'else
        '   set Max Attendees to Module Settings Course Default value and enable.

        If optlstType.SelectedItem Is Nothing Or optlstType.SelectedValue.Trim().Length = 0 Then
            txtMaxAttendees.Text = "0"
            txtMaxAttendees.Enabled = True
            Exit Sub
        End If

        Dim courseTypeInfo As CourseTypesInfo = CourseTypesController.CourseTypes_SelectByID(Integer.Parse(optlstType.SelectedValue))
        If courseTypeInfo.IsUnlimitedAttendees Then
            setMaxAttendeesToUnlimited()
        Else
            ' Limited course types start from the module-level default rather than the type's own
            ' DefaultMaxAttendees.
            txtMaxAttendees.Text = CStr(DefaultMaxCourseAttendees(TabModuleId))
            txtMaxAttendees.Enabled = True
        End If

    End Sub

    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        GoBack()
    End Sub
    Protected Sub lnkbtnAddLocation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkbtnAddLocation.Click
        ' Opens the location editor in add mode (id -1) and names this control as the one to
        ' return to.
        navigator.SetUserControlData(Page, New navigator.LocationEditorData(navigator.UserControlKeyType.LocationEditor, navigator.UserControlKeyType.SysAdminManageCourse, utility.LocationUpdateMode.add, -1))
        Navigator.RedirectToUserControlByKey(UserControlKeyType.LocationEditor)
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        saveCourseData()
    End Sub

    ''' <summary>
    ''' Returns the saved course, or Nothing when validation fails. btnViewQuestionsFiles uses that
    ''' to decide whether to navigate.
    ''' </summary>
    Private Function saveCourseData() As CoursesInfo
        Dim errMessage As New System.Text.StringBuilder()
        Dim myInfo As CoursesInfo = Nothing
        If isValidCourseInfo(errMessage) Then
            Select Case _myInfo.CourseUpdateMode
                Case CourseUpdateMode.add
                    myInfo = addNewCourse()
                    ' The new id and the switch to edit mode are written to the shared navigation
                    ' data, so showQuestionsAndFiles and later actions use the inserted course.
                    _myInfo.CourseId = myInfo.CourseID
                    ShowModuleMessage("Course Added", utility.MessageType.IsSuccess)
                    'change the Mode so that this course can be viewed from now on
                    _myInfo.CourseUpdateMode = CourseUpdateMode.edit
                Case CourseUpdateMode.edit
                    myInfo = updateCourse()
                    ShowModuleMessage("Course Updated", utility.MessageType.IsSuccess)
            End Select
            Return myInfo
        Else
            Dim errMessageStr As String = errMessage.ToString()
            ' Removes the trailing " and " joiner left by isValidCourseInfo: five characters,
            ' matching " and ".
            If errMessageStr.EndsWith(" and ") Then
                errMessageStr = errMessageStr.Substring(0, errMessageStr.Length - 5)
            End If
            ShowModuleMessage(errMessageStr, utility.MessageType.IsWarning)
            Return Nothing
        End If
    End Function

    Private Sub showQuestionsAndFiles()
        ' Passes the course id, edit mode and the current CourseHasStudents flag to the details
        ' control, with this control as the return target.
        navigator.SetUserControlData(Page, New navigator.SysAdminManageCourseDetailsData(navigator.UserControlKeyType.SysAdminManageCourseDetails, navigator.UserControlKeyType.SysAdminManageCourse, utility.CourseUpdateMode.edit, _myInfo.CourseId, CourseHasStudents))
        Navigator.RedirectToUserControlByKey(UserControlKeyType.SysAdminManageCourseDetails)
    End Sub

    Protected Sub btnViewQuestionsFiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewQuestionsFiles.Click
        ' a) save current course details data to ensure that the data is correct/accurate/up to date
        ' b) view questions and files pertaining to this course, once the course is saved
        If saveCourseData() IsNot Nothing Then showQuestionsAndFiles()
    End Sub

    Protected Sub btnClone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClone.Click
        ' The details and command panels are disabled while the clone dialog is open, until the
        ' clone succeeds or Cancel is clicked.
        pnlCourseDetails.Enabled = False
        pnlCourseCommands.Enabled = False
        pnlCloneCourse.Visible = True
        lblCloneCourseFrom.Text = txtNumber.Text & " - " & txtName.Text
    End Sub
    Protected Sub btnExecCloneCourse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExecCloneCourse.Click
        Try
            ' The new number must not exist in this module. Otherwise the clone stops here and the
            ' dialog stays open with the message.
            If (CoursesController.Courses_SelectBy_CourseIDNumber(txtNewCourseNumber.Text.Trim(), ModuleId).Count > 0) Then
                lblCloneCourseMsg.Text = "The Course Number [" & txtNewCourseNumber.Text.Trim() & "] already exists, please enter another Course Number."
            Else
                ' A NewCourseId above -1 means the clone succeeded. Otherwise CloneCourseException
                ' holds the reason.
                Dim results As CloneCourseResults = CloneCourse(Page, _myInfo.CourseId, txtNewCourseNumber.Text.Trim(), txtNewCourseName.Text.Trim(), UserId)
                If results.NewCourseId > -1 Then
                    pnlCloneCourse.Visible = False
                    pnlCourseDetails.Enabled = True
                    pnlCourseCommands.Enabled = True
                    ' The message reads the number and name boxes before loadCourseForEdit
                    ' replaces them, so it names the source course.
                    ShowModuleMessage("This Course was cloned from Course: " & txtNumber.Text & " - " & txtName.Text, utility.MessageType.IsSuccess)
                    ' From here on the screen edits the new course, because loadCourseForEdit
                    ' reads _myInfo.CourseId.
                    _myInfo.CourseId = results.NewCourseId
                    loadCourseForEdit()
                Else
                    ' Course Clone FAILED - SHOW THE CLONE FAILURE REASON
                    showCloneCourseMessage("Sorry, the Course may NOT have been completely cloned because<br />" & results.CloneCourseException.ToString(), utility.MessageType.IsWarning)
                    ' After a failure the current course is reloaded and the clone dialog stays
                    ' visible with the reason.
                    loadCourseForEdit()
                End If
            End If
        Catch ex As Exception
            showCloneCourseMessage("Sorry, the Course may NOT have been completely cloned because:<br>" & ex.Message, utility.MessageType.IsWarning)
            loadCourseForEdit()
        End Try
    End Sub
    Protected Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        pnlCloneCourse.Visible = False
        pnlCourseDetails.Enabled = True
        pnlCourseCommands.Enabled = True
    End Sub

    Protected Sub btnRetire_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRetire.Click
        'set IsRetired to True
        Dim courseInfo As CoursesInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)
        ' Retiring is saved straight away, without going through validation, and the retirement
        ' date becomes now.
        courseInfo.IsRetired = True
        courseInfo.RetirementDate = Date.Now.ToString
        CoursesController.Courses_Update(courseInfo)
        ShowModuleMessage("This Course has been Retired", utility.MessageType.IsSuccess)
        ' The reload hides the Retire button and locks the fields, because the course is now
        ' retired.
        loadCourseForEdit()
    End Sub

    Protected Sub chkIsEvaluationRequired_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIsEvaluationRequired.CheckedChanged
        ' Only toggles the panel. Whether an evaluation is required is read from the checkbox when
        ' saving.
        If chkIsEvaluationRequired.Checked Then
            pnlCourseEvaluation.Visible = True
        Else
            pnlCourseEvaluation.Visible = False
        End If
    End Sub
    Private Sub hideCloneCourseMessage()
        pnlCloneCourseMsg.Visible = False
    End Sub
    Private Sub showCloneCourseMessage(ByVal msg As String, ByVal msgType As utility.MessageType)
        ' Shown inside the clone dialog rather than the module message area, so the reason appears
        ' next to the clone inputs.
        utility.SetMessageLabel(lblCloneCourseMsg, msg, msgType)
        pnlCloneCourseMsg.Visible = True
    End Sub
End Class
