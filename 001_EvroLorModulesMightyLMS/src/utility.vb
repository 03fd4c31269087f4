' Shared helpers and constants for the MightyLms module: keyword strings for stored settings,
' session and column keys, add/edit mode enums, and static helpers for status labels, HTML table
' rows, date and yes/no formatting, and DotNetNuke event-log entries. The helpers keep no state of
' their own except the student id, which both StudentID properties read and write in the ASP.NET
' session under the same key. The logging helpers build a title from a fixed prefix and a method
' name, and write it through a new EventLogController with the same numeric log type each time.
' versionHelper builds a display string from its own build constants.
Imports System.Web

Public Class utility
    ''' <summary>
    ''' Keyword strings, one per setting, each starting with the MightyLms prefix so that they stay
    ''' distinct from other modules' keys in a shared store. The first five mark whether a set of
    ''' lookup data has already been set up.
    ''' </summary>
    Public Const SETTING_KEYWORD_IS_ROLES_INITIALIZED As String = "MightyLmsIsRolesInitialized"
    Public Const SETTING_KEYWORD_IS_FACILITY_TYPES_INITIALIZED As String = "MightyLmsIsFacilityTypesInitialized"
    Public Const SETTING_KEYWORD_IS_COURSE_TYPES_INITIALIZED As String = "MightyLmsIsCourseTypesInitialized"
    Public Const SETTING_KEYWORD_IS_LOCATIONS_INITIALIZED As String = "MightyLmsIsLocationsInitialized"
    Public Const SETTING_KEYWORD_IS_PASS_CRITERIA_TYPES_INITIALIZED As String = "MightyLmsIsPassCriteriaTypesInitialized"

    Public Const SETTING_KEYWORD_LICENSE_KEY As String = "MightyLmsLicenseKey"
    Public Const SETTING_KEYWORD_NOTIFY_COURSE_ADMINS_OF_STUDENT_TEST_RESULTS As String = "MightyLmsNotifyCourseAdminsOfStudentTestResults"
    Public Const SETTING_KEYWORD_REQUIRE_VIEW_COURSE_FOR_TEST As String = "MightyLmsRequireViewCourseForTest"
    Public Const SETTING_KEYWORD_RETIREMENT_DATE_INTERVAL As String = "MightyLmsRetirementDateInterval"
    Public Const SETTING_KEYWORD_DEFAULT_MAX_ATTENDEES As String = "MightyLmsDefaultMaxAttendees"
    Public Const SETTING_KEYWORD_DEFAULT_MAX_NUMBER_QUESTIONS As String = "MightyLmsDefaultMaxNumberQuestions"
    Public Const SETTING_KEYWORD_DEFAULT_MIN_NUMBER_QUESTIONS As String = "MightyLmsDefaultMinNumberQuestions"
    Public Const SETTING_KEYWORD_DEFAULT_NUMBER_QUESTIONS_TO_ASK As String = "MightyLmsDefaultNumberQuestionsToAsk"
    Public Const SETTING_KEYWORD_COURSE_FILE_UPLOAD_EXT As String = "MightyLmsCourseFileUploadExt"
    Public Const SETTING_KEYWORD_USE_EXTERNAL_SUPPORT As String = "MightyLmsUseExternalSupport"
    Public Const SETTING_KEYWORD_EXTERNAL_SUPPORT_URL As String = "MightyLmsExternalSupportURL"
    Public Const SETTING_KEYWORD_DISPLAY_CORRECT_ANSWERS_DURING_TEST As String = "MightyLmsDisplayCorrectAnswersDuringTest"
    Public Const SETTING_KEYWORD_ALLOW_MULTI_REG_SAME_COURSE As String = "MightyLmsAllowMultiRegSameCourse"
    Public Const SETTING_KEYWORD_MAX_NUMBER_ACTIVE_COURSES As String = "MightyLmsMaxNumberActiveCourses"
    Public Const SETTING_KEYWORD_MAX_NUM_CEUS_FACILITY_TYPE_IS_PRIMARY As String = "MightyLmsMaxNumCEUsFacilityTypeIsPrimary"
    Public Const SETTING_KEYWORD_MAX_NUM_CEUS_FACILITY_TYPE_IS_AFFILIATE As String = "MightyLmsMaxNumCEUsFacilityTypeIsAffiliate"
    Public Const SETTING_KEYWORD_MAX_NUM_CEUS_FACILITY_TYPE_IS_OTHER As String = "MightyLmsMaxNumCEUsFacilityTypeIsOther"
    ''' <summary>
    ''' The four SP_MISC keywords pair with a Required keyword each, so every miscellaneous profile
    ''' field has a value setting and a flag setting.
    ''' </summary>
    Public Const SETTING_KEYWORD_SP_MISC1 As String = "MightyLmsStudentProfileMisc1"
    Public Const SETTING_KEYWORD_SP_MISC1_REQUIRED As String = "MightyLmsStudentProfileMisc1Required"
    Public Const SETTING_KEYWORD_SP_MISC2 As String = "MightyLmsStudentProfileMisc2"
    Public Const SETTING_KEYWORD_SP_MISC2_REQUIRED As String = "MightyLmsStudentProfileMisc2Required"
    Public Const SETTING_KEYWORD_SP_MISC3 As String = "MightyLmsStudentProfileMisc3"
    Public Const SETTING_KEYWORD_SP_MISC3_REQUIRED As String = "MightyLmsStudentProfileMisc3Required"
    Public Const SETTING_KEYWORD_SP_MISC4 As String = "MightyLmsStudentProfileMisc4"
    Public Const SETTING_KEYWORD_SP_MISC4_REQUIRED As String = "MightyLmsStudentProfileMisc4Required"
    Public Const SETTING_KEYWORD_SHOW_REMAINING_CEUS As String = "MightyLmsShowRemainingCEUs"
    Public Const SETTING_KEYWORD_ALLOW_CERTIFICATES As String = "MightyLmsAllowCertificates"
    Public Const SETTING_KEYWORD_CERT_TITLE As String = "MightyLmsCertTitle"
    Public Const SETTING_KEYWORD_CERT_BACKGROUND_IMAGE As String = "MightyLmsCertBackgroundImage"
    Public Const SETTING_KEYWORD_SHOW_PROFESSION_FACILITY_SECTION As String = "MightyLmsShowProfessionFacilitySection"
    Public Const SETTING_KEYWORD_SHOW_PROFESSION As String = "MightyLmsShowProfession"
    Public Const SETTING_KEYWORD_SHOW_FACILITY As String = "MightyLmsShowFacility"
    Public Const SETTING_KEYWORD_SHOW_ADDRESS_SECTION As String = "MightyLmsShowAddressSection"
    Public Const SETTING_KEYWORD_SHOW_ADDRESS_1 As String = "MightyLmsShowAddress1"
    Public Const SETTING_KEYWORD_SHOW_ADDRESS_2 As String = "MightyLmsShowAddress2"
    Public Const SETTING_KEYWORD_SHOW_CITY As String = "MightyLmsShowCity"
    Public Const SETTING_KEYWORD_SHOW_STATE_REGION As String = "MightyLmsShowStateRegion"
    Public Const SETTING_KEYWORD_SHOW_COUNTRY As String = "MightyLmsShowCountry"
    Public Const SETTING_KEYWORD_SHOW_POSTAL_CODE As String = "MightyLmsShowPostalCode"
    Public Const SETTING_KEYWORD_SHOW_PHONE As String = "MightyLmsShowPhone"
    Public Const SETTING_KEYWORD_SHOW_MISC_SECTION As String = "MightyLmsShowMiscSection"
    Public Const SETTING_KEYWORD_SHOW_MISC_1 As String = "MightyLmsShowMisc1"
    Public Const SETTING_KEYWORD_SHOW_MISC_2 As String = "MightyLmsShowMisc2"
    Public Const SETTING_KEYWORD_SHOW_MISC_3 As String = "MightyLmsShowMisc3"
    Public Const SETTING_KEYWORD_SHOW_MISC_4 As String = "MightyLmsShowMisc4"
    Public Const SETTING_KEYWORD_COURSE_COMPLETION_INTRO As String = "MightyLmsCourseCompletionIntro"
    Public Const SETTING_KEYWORD_EDUCATOR_CREDENTIALS As String = "MightyLmsEducatorCredentials"
    Public Const SETTING_KEYWORD_CEU_DESCRIPTOR As String = "MightyLmsCEUDescriptor"
    Public Const SETTING_KEYWORD_SIGNATOR_PROFESSIONAL_NAME As String = "MightyLmsSignatorProfessionalName"
    Public Const SETTING_KEYWORD_SIGNATOR_TITLE As String = "MightyLmsSignatorTitle"
    Public Const SETTING_KEYWORD_BOTTOM_SPACING As String = "MightyLmsBottomSpacing"
    Public Const SETTING_KEYWORD_EDUCATOR_INFO As String = "MightyLmsEducatorInfo"

    ''' <summary>
    ''' Each value holds two CSS classes: the shared dnnFormMessage base and one modifier that picks
    ''' the look. SetMessageLabel copies them whole into a label's CssClass.
    ''' </summary>
    Public Const CSS_CLASS_MESSAGE_INFO As String = "dnnFormMessage dnnFormInfo"
    Public Const CSS_CLASS_MESSAGE_SUCCESS As String = "dnnFormMessage dnnFormSuccess"
    Public Const CSS_CLASS_MESSAGE_WARNING As String = "dnnFormMessage dnnFormWarning"
    Public Const CSS_CLASS_MESSAGE_ERROR_VALIDATION As String = "dnnFormMessage dnnFormValidationSummary"
    Public Const CSS_CLASS_MESSAGE_ERROR As String = "dnnFormMessage dnnFormError"

    ''' <summary>
    ''' Column names. COLNAME_STUDENT_ID also serves as the session key for both StudentID
    ''' properties.
    ''' </summary>
    Public Const COLNAME_COURSE_ID As String = "CourseID"
    Public Const COLNAME_STUDENT_ID As String = "StudentID"
    Public Const COLNAME_COURSE_STUDENT_ID As String = "CourseStudentID"
    Public Const COLNAME_TEST_QUESTION_ID As String = "TestQuestionID"
    Public Const COLNAME_TEST_ANSWER_ID As String = "TestAnswerID"
    Public Const COLNAME_PROFESSION_ID As String = "ProfessionID"
    Public Const COLNAME_EVALUATION_ID As String = "EvaluationID"

    Public Const KEYNAME_COURSE_UPDATE_MODE As String = "CourseUpdateMode"
    ''' <summary>
    ''' "CourseId" differs from COLNAME_COURSE_ID only in letter case, so any case-sensitive lookup
    ''' treats the two keys as different.
    ''' </summary>
    Public Const KEYNAME_COURSE_ID As String = "CourseId"
    Public Const KEYNAME_QUESTION_INFO_PROVIDED As String = "QuestEditInfo"
    Public Const KEYNAME_QUESTION_UPDATE_MODE As String = "QuestUpdateMode"
    Public Const KEYNAME_ANSWER_INFO_PROVIDED As String = "AnswerEditInfo"
    Public Const KEYNAME_ANSWER_UPDATE_MODE As String = "AnswerUpdateMode"
    Public Const KEYNAME_PROFESSION_UPDATE_MODE As String = "ProfessionUpdateMode"
    Public Const KEYNAME_CLONE_MODE As String = "CloneMode"

    Public Const KEYNAME_MESSAGE_TYPE As String = "MsgType"
    Public Const KEYNAME_SHOW_MESSAGE As String = "ShowMessage"
    Public Const KEYNAME_RETURN_TO_USER_CONTROL_KEY As String = "ReturnToUserControl"
    Public Const KEYNAME_FORCE_SHOW_DASHBOARD As String = "ForceShowDashboard"

    Public Const KEYNAME_IS_FILE_UPLOADED As String = "IsFileUploaded"
    Public Const KEYNAME_FILE_UPLOAD_INFO_OBJECT As String = "FileUploadInfoObject"
    Public Const KEYNAME_FILE_UPLOAD_TYPE As String = "FileUploadType"

    Public Const KEYNAME_ON_CANCEL_TARGET_USER_CONTROL As String = "OnCancelTargetUserControl"

    Public Const KEYNAME_HTTP_SERVER_NAME As String = "HTTP_SERVER_NAME"

    ''' <summary>
    ''' Values 0 to 4 each map to one CSS constant in SetMessageLabel. The none value has no style
    ''' of its own and falls to the info style there.
    ''' </summary>
    Public Enum MessageType
        IsInfo = 0
        IsSuccess = 1
        IsWarning = 2
        IsErrorValidation = 3
        IsError = 4
        none = 5
    End Enum
    ''' <summary>
    ''' Every update-mode enum uses add = 0 and edit = 1, so a mode stored as an integer means the
    ''' same thing for every entity.
    ''' </summary>
    Public Enum CourseUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum QuestionUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum AnswerUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum LocationUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum CourseLinkUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum EvaluationUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum EvalQuestionUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum FacilityUpdateMode
        add = 0
        edit = 1
    End Enum
    Public Enum ProfessionUpdateMode
        add = 0
        edit = 1
    End Enum

    ''' <summary>
    ''' Sets the text and the style class in one step. A Nothing label is ignored, so callers may
    ''' pass a control that is absent on the current page.
    ''' </summary>
    Public Shared Sub SetMessageLabel(lbl As EvroLorLabel, msg As String, msgType As MessageType)
        If lbl Is Nothing Then Exit Sub

        lbl.Text = msg
        Select Case msgType
            Case MessageType.IsInfo
                lbl.CssClass = CSS_CLASS_MESSAGE_INFO
                Exit Select
            Case MessageType.IsSuccess
                lbl.CssClass = CSS_CLASS_MESSAGE_SUCCESS
                Exit Select
            Case MessageType.IsWarning
                lbl.CssClass = CSS_CLASS_MESSAGE_WARNING
                Exit Select
            Case MessageType.IsErrorValidation
                lbl.CssClass = CSS_CLASS_MESSAGE_ERROR_VALIDATION
                Exit Select
            Case MessageType.IsError
                lbl.CssClass = CSS_CLASS_MESSAGE_ERROR
                Exit Select
            ' Reached by MessageType.none and by any integer cast to MessageType outside 0 to 4;
            ' these get the info style.
            Case Else
                lbl.CssClass = CSS_CLASS_MESSAGE_INFO
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Same mapping as the EvroLorLabel overload, for a standard ASP.NET Label.
    ''' </summary>
    Public Shared Sub SetMessageLabel(lbl As System.Web.UI.WebControls.Label, msg As String, msgType As MessageType)
        If lbl Is Nothing Then Exit Sub

        lbl.Text = msg
        Select Case msgType
            Case MessageType.IsInfo
                lbl.CssClass = CSS_CLASS_MESSAGE_INFO
                Exit Select
            Case MessageType.IsSuccess
                lbl.CssClass = CSS_CLASS_MESSAGE_SUCCESS
                Exit Select
            Case MessageType.IsWarning
                lbl.CssClass = CSS_CLASS_MESSAGE_WARNING
                Exit Select
            Case MessageType.IsErrorValidation
                lbl.CssClass = CSS_CLASS_MESSAGE_ERROR_VALIDATION
                Exit Select
            Case MessageType.IsError
                lbl.CssClass = CSS_CLASS_MESSAGE_ERROR
                Exit Select
            Case Else
                lbl.CssClass = CSS_CLASS_MESSAGE_INFO
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the facility's type record by its _FacilityTypeID and returns that record's IsOther
    ''' flag. A Nothing facility, or a lookup that returns Nothing, raises NullReferenceException
    ''' before any flag is read.
    ''' </summary>
    Public Shared Function IsFacilityTypeOther(infoFacility As SqlDataProvider.FacilitiesInfo) As Boolean
        Dim infoFacilityTypes As SqlDataProvider.FacilityTypesInfo
        infoFacilityTypes = SqlDataProvider.FacilityTypesController.FacilityTypes_SelectByID(infoFacility._FacilityTypeID)

        If infoFacilityTypes.IsOther Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A shared field rather than a constant, so changing it at run time alters every later
    ''' PrepExceptionContextMsg result. The token is swapped for " while " plus context, or for
    ''' nothing.
    ''' </summary>
    Public Shared MESSAGE_CONTACT_SYSTEM_ADMIN As String = "Sorry, an unexpected condition occurred[WHILE_TOKEN]. Please contact your System Administrator."
    Public Shared MESSAGE_WHILE_TOKEN As String = "[WHILE_TOKEN]"
    Public Shared MESSAGE_WHILE As String = " while "

    ''' <summary>
    ''' The doubled quotes in VB write one quote mark each, so cellCount 3 gives &lt;tr&gt;&lt;td
    ''' colspan="3"&gt;&amp;nbsp;&lt;/td&gt;&lt;/tr&gt;. The non-breaking space keeps the empty cell
    ''' from collapsing in the browser.
    ''' </summary>
    Public Shared Function addTableRowEmpty(cellCount As Integer) As String
        Return "<tr><td colspan=""" + cellCount.ToString() + """>&nbsp;</td></tr>"
    End Function
    ''' <summary>
    ''' Single-cell form; delegates with a colspan of 1.
    ''' </summary>
    Public Shared Function addTableRowCell(cell As String) As String
        Return addTableRowCell(cell, 1)
    End Function
    Public Shared Function addTableRowCell(cell As String, colSpan As Integer) As String
        Return "<tr><td colspan=""" + colSpan.ToString() + """>" + cell + "</td></tr>"
    End Function
    ''' <summary>
    ''' Builds one row with one cell per argument, in argument order. Cell text is inserted as
    ''' given, so a cell may carry its own markup.
    ''' </summary>
    Public Shared Function addTableRowCells(ParamArray cells() As String) As String
        Dim sb As New System.Text.StringBuilder
        ' UBound is the last index, not the count, so the cells are written when one or more are
        ' passed. No argument yields a single blank cell.
        If UBound(cells) >= 0 Then
            sb.Append("<tr>")
            For Each cell As String In cells
                sb.Append("<td>" + cell + "</td>")
            Next
            sb.Append("</tr>")
        Else
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Fills the shared contact message. "saving the course" gives "Sorry, an unexpected condition
    ''' occurred while saving the course. Please contact your System Administrator." An empty or
    ''' blank context removes the token, leaving "occurred." Trim is called on the argument, so it
    ''' must not be Nothing.
    ''' </summary>
    Public Shared Function PrepExceptionContextMsg(Optional contextMessage As String = "") As String
        If contextMessage.Trim() = String.Empty Then
            Return MESSAGE_CONTACT_SYSTEM_ADMIN.Replace(MESSAGE_WHILE_TOKEN, String.Empty)
        Else
            Return MESSAGE_CONTACT_SYSTEM_ADMIN.Replace(MESSAGE_WHILE_TOKEN, MESSAGE_WHILE + contextMessage)
        End If

    End Function

    ''' <summary>
    ''' The only logging overload that uses the codeLocation and userId it is given, unchanged. Its
    ''' title reads "MightyLms Event occurred in ...", where the other event overloads write
    ''' "MightyLms Event in ...".
    ''' </summary>
    Public Shared Sub LogEvent(codeLocation As String, message As String, settings As DotNetNuke.Entities.Portals.PortalSettings, userId As Integer)
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        ' The same numeric log type is cast here and in every overload below, so all entries from
        ' this module share one type.
        eventLogController.AddLog("MightyLms Event occurred in " + codeLocation, message, settings, userId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    ''' <summary>
    ''' StackTrace(1, False) skips this method's own frame, so frame 0 is the method that called
    ''' LogEvent and its signature becomes the title. The file-info flag is False, so no source-file
    ''' lookup is done. The user id comes from settings, so settings must not be Nothing.
    ''' </summary>
    Public Shared Sub LogEvent(message As String, settings As DotNetNuke.Entities.Portals.PortalSettings)
        Dim codeLocation As String = New System.Diagnostics.StackTrace(1, False).GetFrame(0).GetMethod().ToString()
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms Event in " + codeLocation, message, settings, settings.UserId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    Public Shared Sub LogEvent(codeLocation As String, message As String, settings As DotNetNuke.Entities.Portals.PortalSettings)
        codeLocation = New System.Diagnostics.StackTrace(1, False).GetFrame(0).GetMethod().ToString()
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms Event in " + codeLocation, message, settings, settings.UserId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    ''' <summary>
    ''' The title takes the calling method from the stack, one frame up. The message and the given
    ''' userId go to the log unchanged.
    ''' </summary>
    Public Shared Sub LogException(codeLocation As String, message As String, settings As DotNetNuke.Entities.Portals.PortalSettings, userId As Integer)
        Dim codeLocationPrev As String = New System.Diagnostics.StackTrace(1, False).GetFrame(0).GetMethod().ToString()
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms EXCEPTION in " + codeLocationPrev, message, settings, userId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    ''' <summary>
    ''' The caller found on the stack names the entry, and settings.UserId is the user. Settings
    ''' must not be Nothing.
    ''' </summary>
    Public Shared Sub LogException(message As String, settings As DotNetNuke.Entities.Portals.PortalSettings)
        Dim codeLocation As String = New System.Diagnostics.StackTrace(1, False).GetFrame(0).GetMethod().ToString()
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms EXCEPTION in " + codeLocation, message, settings, settings.UserId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    ''' <summary>
    ''' ex.ToString() is logged, so the text holds the exception type, message, inner exceptions and
    ''' stack trace, not just the message.
    ''' </summary>
    Public Shared Sub LogException(ex As Exception, settings As DotNetNuke.Entities.Portals.PortalSettings)
        Dim codeLocation As String = New System.Diagnostics.StackTrace(1, False).GetFrame(0).GetMethod().ToString()
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms EXCEPTION in " + codeLocation, ex.ToString(), settings, settings.UserId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    ''' <summary>
    ''' The body reads "while " + msg + ", " + exception text; msg "saving course" gives "while
    ''' saving course, System.Exception: ...". Msg is best written as a verb phrase to fit that
    ''' frame.
    ''' </summary>
    Public Shared Sub LogException(ex As Exception, msg As String, settings As DotNetNuke.Entities.Portals.PortalSettings)
        Dim codeLocation As String = New System.Diagnostics.StackTrace(1, False).GetFrame(0).GetMethod().ToString()
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms EXCEPTION in " + codeLocation, "while " + msg + ", " + ex.ToString(), settings, settings.UserId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    ''' <summary>
    ''' Takes the location from the caller rather than the stack, which suits callers that are
    ''' lambdas or helpers whose frame name would mislead. The user comes from settings.
    ''' </summary>
    Public Shared Sub LogException(codeLocation As String, ex As Exception, msg As String, settings As DotNetNuke.Entities.Portals.PortalSettings)
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms EXCEPTION in " + codeLocation, "while " + msg + ", " + ex.ToString(), settings, settings.UserId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub
    Public Shared Sub LogException(codeLocation As String, message As String, settings As DotNetNuke.Entities.Portals.PortalSettings)
        codeLocation = New System.Diagnostics.StackTrace(1, False).GetFrame(0).GetMethod().ToString()
        Dim eventLogController As DotNetNuke.Services.Log.EventLog.EventLogController = New DotNetNuke.Services.Log.EventLog.EventLogController()
        eventLogController.AddLog("MightyLms EXCEPTION in " + codeLocation, message, settings, settings.UserId, CType(38, DotNetNuke.Services.Log.EventLog.EventLogController.EventLogType))
    End Sub

    ''' <summary>
    ''' Reads the session cache only: it returns -1 when no student id has been stored yet. Needs a
    ''' current HttpContext with session state, or the access throws.
    ''' </summary>
    Public Shared Property StudentID As Integer
        Get
            Dim _StudentID As Integer
            If (HttpContext.Current.Session(COLNAME_STUDENT_ID) Is Nothing) Then
                _StudentID = -1
            Else
                _StudentID = CInt(HttpContext.Current.Session(COLNAME_STUDENT_ID))
            End If
            Return _StudentID
        End Get
        Set(value As Integer)
            ' The setter writes the same session key that the parameterised overload reads, so a
            ' value set here is what that overload returns later.
            HttpContext.Current.Session(COLNAME_STUDENT_ID) = value
        End Set
    End Property
    ''' <summary>
    ''' On a cache miss it loads the students for the user and module, keeps the first one's
    ''' StudentID in session and returns it. Once cached, later calls in the same session return the
    ''' stored id whatever UserID and ModuleID are passed.
    ''' </summary>
    Public Shared Property StudentID(UserID As Integer, ModuleID As Integer) As Integer
        Get
            Dim _StudentID As Integer
            If (HttpContext.Current.Session(COLNAME_STUDENT_ID) Is Nothing) Then
                Dim listStudents As List(Of SqlDataProvider.StudentsInfo)
                listStudents = SqlDataProvider.StudentsController.Students_SelectBy_UserID(UserID, ModuleID)
                ' An empty result list throws ArgumentOutOfRangeException here, and nothing is
                ' cached. With several matches, only the first in list order is used.
                HttpContext.Current.Session(COLNAME_STUDENT_ID) = listStudents(0).StudentID
                _StudentID = listStudents(0).StudentID
            Else
                _StudentID = CInt(HttpContext.Current.Session(COLNAME_STUDENT_ID))
            End If
            Return _StudentID
        End Get
        Set(value As Integer)
            HttpContext.Current.Session(COLNAME_STUDENT_ID) = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing, empty or whitespace-only input returns an empty string. Other input is parsed with
    ''' Convert.ToDateTime under the current culture, and text that does not parse throws
    ''' FormatException. The output joins the culture's short date and short time with one space.
    ''' </summary>
    Public Shared Function FormatStringDateTime(dateString As String) As String
        If dateString Is Nothing OrElse dateString.Trim().Length = 0 Then
            dateString = ""
        Else
            Dim dt As DateTime = Convert.ToDateTime(dateString)
            dateString = dt.ToShortDateString() & " " & dt.ToShortTimeString()
        End If
        Return dateString
    End Function
    ''' <summary>
    ''' Same empty-input and parsing rules, but the output follows the given format string through
    ''' DateTime.ToString, for example "yyyy-MM-dd HH:mm". An invalid format string throws
    ''' FormatException.
    ''' </summary>
    Public Shared Function FormatStringDateTime(dateString As String, format As String) As String
        If dateString Is Nothing OrElse dateString.Trim().Length = 0 Then
            dateString = ""
        Else
            Dim dt As DateTime = Convert.ToDateTime(dateString)
            dateString = dt.ToString(format)
        End If
        Return dateString
    End Function

    ''' <summary>
    ''' Returns the strings "Yes" or "No" typed as Object.
    ''' </summary>
    Public Shared Function FormatYesNo(value As Boolean) As Object
        If value = True Then
            Return "Yes"
        Else
            Return "No"
        End If
    End Function
End Class

''' <summary>
''' Builds a version label from three constants. The build date and build time are joined with no
''' separator between them.
''' </summary>
Public Class versionHelper
    Public Const ELEARNING_VERSION_NUMBER As String = "1.01"
    Public Const ELEARNING_BUILD_DATE As String = "20091129"
    Public Const ELEARNING_BUILD_TIME As String = "1925"
    Public Shared ReadOnly Property eLearningVersion() As String
        Get
            Return "eLearning ver " + ELEARNING_VERSION_NUMBER + ", build: " + ELEARNING_BUILD_DATE + ELEARNING_BUILD_TIME
        End Get
    End Property
    ''' <summary>
    ''' Wraps the version label in a div whose inline style sets an 8px font. The returned string is
    ''' HTML and must be written to the page unencoded to show as styled text.
    ''' </summary>
    Public Shared ReadOnly Property eLearningVersionSmallFont() As String
        Get
            Return "<DIV style='font-size: 8px;'>" + eLearningVersion + "</DIV>"
        End Get
    End Property
End Class
