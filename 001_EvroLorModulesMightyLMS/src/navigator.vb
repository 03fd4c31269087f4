' Moves the user between this module's user controls on a DotNetNuke page and passes state between
' them through the ASP.NET session. A navigator instance is built with the current tab and module
' ids. Its RedirectToUserControlByKey and GetRedirectToUserControlByKey overloads turn a
' UserControlKeyType into a NavigateURL that carries a mid pair, and Redirect sends the browser
' there without aborting the request thread. The shared methods store objects under session keys
' made of a prefix plus a page name or control key string. A caller therefore sets data before
' redirecting, and the target control reads it after the new request arrives. UserControlData and
' its subclasses hold the target key, the key to return to, and the ids and modes each view needs.
Imports System.Web
Imports DotNetNuke


''' <summary>
''' Instance members depend on the tab and module ids given to the constructor. The session helpers
''' are Shared and need only the current Page, so any control can read or write passed data without
''' a navigator instance.
''' </summary>
Public Class navigator

       Private _response As System.Web.HttpResponse
       Private _tabId As Integer
       Private _moduleId As Integer
       ''' <summary>
       ''' Prefix for free-form page data keys. For example, pageName "results" is stored under
       ''' "elpage:results", so it cannot collide with the user control keys below.
       ''' </summary>
       Public Const ELEARNING_PAGE_SESSION_KEY_PREFIX = "elpage:"
       ''' <summary>
       ''' Prefix for UserControlData keys. The suffix is UserControlKeyTypeString, so StudentTest
       ''' is stored under "eluc:StudentTest", while SysAdminDashboard maps to an empty string and
       ''' is stored under the bare prefix.
       ''' </summary>
       Public Const ELEARNING_USER_CONTROL_SESSION_KEY_PREFIX = "eluc:"

       ''' <summary>
       ''' The member names matter as well as the numbers. Their ToString form becomes the control
       ''' key in URLs and session keys, and UserControlKey(String) parses names back, so renaming a
       ''' member changes URLs and session slots.
       ''' </summary>
       Public Enum UserControlKeyType
           Configuration = 0
           SysAdminDashboard = 1                       ' Sys admin grid of existing courses
           SysAdminManageCourse = 2                    ' Sys admin form for adding new course

           ' Test Questions may be multiple choice or true/false
           SysAdminManageCourseDetails = 3             ' Sys admin form for editing or deleting course details, and adding/editing/deleting tests, modules, and attachments
           TestQuestionEditor = 4                      ' Sys admin form to enter test questions
           TestAnswerEditor = 5                        ' Sys admin form to enter test answers

           ' Student area user controls
           CourseAdminDashboard = 6                    ' Course admin dashboard
           StudentDashboard = 7
           StudentCEUs = 8
           StudentProfile = 9
           StudentCourseDetail = 10
           StudentEmailCourseAdmin = 11
           StudentViewCourse = 12
           StudentTestResults = 13
           StudentCourseEval = 14
           StudentTest = 15
           Settings = 16
           ShowMessagePage = 17
           FileUploader = 18
           ProfessionList = 19
           ProfessionEditor = 20
           FacilityList = 21
           FacilityEditor = 22
           EvaluationList = 23
           EvaluationEditor = 24
           EvalQuestionEditor = 25
           CourseLinkEditor = 26
           LocationEditor = 27

           ' User Control Aliases to avoid breaking existing stuff
           HomeUserControl = SysAdminDashboard
       End Enum

       ''' <summary>
       ''' Keeps the tab and module ids that every URL built by this instance targets. Redirect
       ''' itself works through HttpContext.Current.
       ''' </summary>
       Sub New(response As System.Web.HttpResponse, tabId As Integer, moduleId As Integer)
           _response = response
           _tabId = tabId
           _moduleId = moduleId
       End Sub


       '*****************************************
       '
       ' Redirect to User Control By User Control Key and query string parameters
       '
       '******************************************
       Public Sub RedirectToUserControlByKey(userControlKey As UserControlKeyType, queryStringParm As String)

           Dim userControlUrl As String

           ' Trim is called directly, so a Nothing query string throws NullReferenceException;
           ' callers pass "" when there are no extra parameters, as the one-argument overload
           ' does.
           If (queryStringParm.Trim.Length = 0) Then
               ' With SysAdminDashboard the control key is an empty string, so the URL leads to
               ' the module's default view instead of a named control.
               userControlUrl = DotNetNuke.Common.NavigateURL(_tabId, UserControlKeyTypeString(userControlKey), "mid=" & _moduleId)
           Else
               userControlUrl = DotNetNuke.Common.NavigateURL(_tabId, UserControlKeyTypeString(userControlKey), "mid=" & _moduleId, queryStringParm)
           End If

           ' The first attempt redirects normally. If it throws, the same URL is retried with
           ' hasErrored set, which clears the pending server error before redirecting again.
           Try
               Redirect(userControlUrl)
           Catch ex As Exception
               Redirect(userControlUrl, True)
           End Try

       End Sub
       ''' <summary>
       ''' Same flow as the overload above, but it adds a msgtype pair holding the MessageType
       ''' member name, for example "msgtype=" followed by the value of msgType.ToString().
       ''' </summary>
       Public Sub RedirectToUserControlByKey(userControlKey As UserControlKeyType, msgType As utility.MessageType, queryStringParm As String)

           Dim userControlUrl As String

           If (queryStringParm.Trim.Length = 0) Then
               userControlUrl = DotNetNuke.Common.NavigateURL(_tabId, UserControlKeyTypeString(userControlKey), "mid=" & _moduleId)
           Else
               userControlUrl = DotNetNuke.Common.NavigateURL(_tabId, UserControlKeyTypeString(userControlKey), "mid=" & _moduleId, "msgtype=" & msgType.ToString(), queryStringParm)
           End If

           Try
               Redirect(userControlUrl)
           Catch ex As Exception
               Redirect(userControlUrl, True)
           End Try

       End Sub

       ''' <summary>
       ''' Response.Redirect with False only sets the redirect response and does not end the thread,
       ''' so no ThreadAbortException is raised. CompleteRequest then skips the remaining pipeline
       ''' events so the page does not keep rendering. Code after a call to this method still runs,
       ''' so callers should return straight away.
       ''' </summary>
       Public Sub Redirect(ByVal url As String, Optional ByVal hasErrored As Boolean = False)
           If (Not hasErrored) Then
               HttpContext.Current.Response.Redirect(url, False)
               HttpContext.Current.ApplicationInstance.CompleteRequest()
           Else
               ' Clears the last server error first so the error handling pipeline does not
               ' replace the redirect with an error page.
               HttpContext.Current.Server.ClearError()
               HttpContext.Current.Response.Redirect(url, False)
               HttpContext.Current.ApplicationInstance.CompleteRequest()
           End If
       End Sub

       ''' <summary>
       ''' Shortcut that passes an empty query string, so only the control key and the mid pair end
       ''' up in the URL.
       ''' </summary>
       Public Sub RedirectToUserControlByKey(userControlKey As UserControlKeyType)
           RedirectToUserControlByKey(userControlKey, "")
       End Sub

       ''' <summary>
       ''' Builds the same URL as RedirectToUserControlByKey without redirecting, for use in links
       ''' or client-side navigation. The same rule on a Nothing query string applies.
       ''' </summary>
       Public Function GetRedirectToUserControlByKey(userControlKey As UserControlKeyType, queryStringParm As String) As String

           Dim userControlUrl As String
           If (queryStringParm.Trim.Length = 0) Then
               userControlUrl = DotNetNuke.Common.NavigateURL(_tabId, UserControlKeyTypeString(userControlKey), "mid=" & _moduleId)
           Else
               userControlUrl = DotNetNuke.Common.NavigateURL(_tabId, UserControlKeyTypeString(userControlKey), "mid=" & _moduleId, queryStringParm)
           End If

           GetRedirectToUserControlByKey = userControlUrl
       End Function

       ''' <summary>
       ''' Passes "" so the URL carries only the control key and the mid pair.
       ''' </summary>
       Public Function GetRedirectToUserControlByKey(userControlKey As UserControlKeyType) As String
           GetRedirectToUserControlByKey = GetRedirectToUserControlByKey(userControlKey, "")
       End Function

       '****************************************
       '
       ' Get/Set Page Passing Data
       '
       '****************************************        
       Public Shared Function GetPagePassingData(page As System.Web.UI.Page, pageName As String) As Object
           ' Returns whatever object was stored for the page name, or Nothing when no entry exists
           ' or it was cleared; callers must cast the result themselves.
           If (page.Session(ELEARNING_PAGE_SESSION_KEY_PREFIX & pageName) IsNot Nothing) Then
               GetPagePassingData = page.Session(ELEARNING_PAGE_SESSION_KEY_PREFIX & pageName)
           Else
               GetPagePassingData = Nothing
           End If
       End Function

       ''' <summary>
       ''' One slot per page name per session, so a second call with the same name replaces the
       ''' earlier data.
       ''' </summary>
       Public Shared Sub SetPagePassingData(page As System.Web.UI.Page, pageName As String, pageData As Object)

           page.Session(ELEARNING_PAGE_SESSION_KEY_PREFIX & pageName) = pageData

       End Sub

       ''' <summary>
       ''' Writes Nothing into the slot instead of removing the key, which GetPagePassingData then
       ''' reports as Nothing.
       ''' </summary>
       Public Shared Sub ClearPagePassingData(page As System.Web.UI.Page, pageName As String)

           page.Session(ELEARNING_PAGE_SESSION_KEY_PREFIX & pageName) = Nothing

       End Sub

       ''' <summary>
       ''' CType does not check the value, so an integer with no matching member, such as 99, comes
       ''' back as an undefined key and not as an error.
       ''' </summary>
       Public Shared Function UserControlKey(value As Integer) As UserControlKeyType
           Return CType(value, UserControlKeyType)
       End Function

       ''' <summary>
       ''' SysAdminDashboard and its alias HomeUserControl share the value 1, so both give "". Every
       ''' other key gives its member name, for example StudentTest gives "StudentTest".
       ''' </summary>
       Public Shared Function UserControlKeyTypeString(userControlKey As UserControlKeyType) As String
           If (userControlKey = UserControlKeyType.SysAdminDashboard) Then
               Return ""
           Else
               Return userControlKey.ToString()
           End If
       End Function

       ''' <summary>
       ''' Enum.Parse is case-sensitive here and throws ArgumentException for an unknown name. It
       ''' also accepts numeric strings, so "7" gives StudentDashboard, and "HomeUserControl" gives
       ''' the value of SysAdminDashboard.
       ''' </summary>
       Public Shared Function UserControlKey(value As String) As UserControlKeyType
           Return CType([Enum].Parse(GetType(navigator.UserControlKeyType), value), UserControlKeyType)
       End Function

       ''' <summary>
       ''' Looks up the slot for the given control key. CType throws InvalidCastException if that
       ''' slot holds an object that is not a UserControlData; otherwise the caller can cast the
       ''' result down to the subclass the sender stored.
       ''' </summary>
       Public Shared Function GetUserControlData(page As System.Web.UI.Page, userControlKey As UserControlKeyType) As UserControlData
           If (page.Session(ELEARNING_USER_CONTROL_SESSION_KEY_PREFIX & UserControlKeyTypeString(userControlKey)) IsNot Nothing) Then
               GetUserControlData = CType(page.Session(ELEARNING_USER_CONTROL_SESSION_KEY_PREFIX & UserControlKeyTypeString(userControlKey)), UserControlData)
           Else
               GetUserControlData = Nothing
           End If
       End Function

       ''' <summary>
       ''' The slot is chosen from the data object's own UserControlKey, not from a separate
       ''' argument. Building data for StudentTest therefore overwrites any earlier StudentTest data
       ''' in the same session.
       ''' </summary>
       Public Shared Sub SetUserControlData(page As System.Web.UI.Page, userControlData As UserControlData)
           page.Session(ELEARNING_USER_CONTROL_SESSION_KEY_PREFIX & UserControlKeyTypeString(userControlData.UserControlKey)) = userControlData
       End Sub

       ''' <summary>
       ''' Empties the slot for one control key so a later GetUserControlData returns Nothing, for
       ''' example after a control has used its data.
       ''' </summary>
       Public Shared Sub ClearUserControlData(page As System.Web.UI.Page, userControlDataType As UserControlKeyType)
           page.Session(ELEARNING_USER_CONTROL_SESSION_KEY_PREFIX & UserControlKeyTypeString(userControlDataType)) = Nothing
       End Sub


       ''' <summary>
       ''' Base record for data handed to a control: the key of the control it is meant for, which
       ''' also picks its session slot, and the key to go back to when that control finishes.
       ''' </summary>
       Public Class UserControlData

           Public Sub New(userControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType)
               Me.UserControlKey = userControlKey
               Me.ReturnToUserControlKey = returnToUserControlKey
           End Sub

           ''' <summary>
           ''' Overridable, so a subclass may change how the key is kept. SetUserControlData reads
           ''' this property to build the session key.
           ''' </summary>
           Public Overridable Property UserControlKey As UserControlKeyType
           Public Overridable Property ReturnToUserControlKey As UserControlKeyType
       End Class

       '
       ' UserControlData subclass for Student Profile
       '
       Public Class StudentProfileData
           Inherits UserControlData

           ''' <summary>
           ''' Carries whether the profile is shown to a student, in addition to the target and
           ''' return keys.
           ''' </summary>
           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, isStudent As Boolean)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.IsStudent = isStudent
           End Sub

           ''' <summary>
           ''' The flag is kept as an Integer. CInt(True) is -1 and CInt(False) is 0 in Visual
           ''' Basic, and the getter treats any nonzero value as True, so True round-trips as -1 and
           ''' back to True.
           ''' </summary>
           Public Property IsStudent As Boolean
               Get
                   Return (_isStudent <> 0)
               End Get
               Set(value As Boolean)
                   _isStudent = CInt(value)
               End Set
           End Property
           Private _isStudent As Integer
       End Class

       '
       ' UserControlData subclass for Student Course Details
       '
       Public Class StudentCourseDetailData
           Inherits UserControlData

           ''' <summary>
           ''' Adds the course id the detail view should show. The email form below carries the same
           ''' single id.
           ''' </summary>
           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseId As Integer)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseId = courseId
           End Sub

           Public Property CourseId As Integer
       End Class

       '
       ' UserControlData subclass for Student Email Course Admin
       '
       Public Class StudentEmailCourseAdminData
           Inherits UserControlData

           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseId As Integer)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseId = courseId
           End Sub

           Public Property CourseId As Integer
       End Class

       '
       ' UserControlData subclass for Student View Course
       '
       Public Class StudentViewCourseData
           Inherits UserControlData

           ''' <summary>
           ''' Identified by a course-student id and not a course id, unlike the detail and email
           ''' data above.
           ''' </summary>
           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseStudentId As Integer)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseStudentID = courseStudentId
           End Sub

           Public Property CourseStudentID As Integer
       End Class

       '
       ' UserControlData subclass for Student Test Results
       '
       Public Class StudentTestResultsData
           Inherits UserControlData

           ''' <summary>
           ''' Needs both the course-student record and its course; the evaluation data below takes
           ''' the same pair in the same order.
           ''' </summary>
           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseStudentId As Integer, courseId As Integer)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseStudentID = courseStudentId
               Me.CourseId = courseId
           End Sub

           Public Property CourseStudentID As Integer
           Public Property CourseId As Integer

       End Class


       '
       ' UserControlData subclass for StudentCourseEval
       '
       Public Class StudentCourseEvalData
           Inherits UserControlData

           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseStudentId As Integer, courseId As Integer)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseStudentID = courseStudentId
               Me.CourseID = courseId
           End Sub

           Public Property CourseStudentID As Integer
           Public Property CourseID As Integer
       End Class

       '
       ' UserControlData subclass for Student Test
       '
       Public Class StudentTestData
           Inherits UserControlData

           ''' <summary>
           ''' Only the course-student id is passed to the test view.
           ''' </summary>
           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseStudentId As Integer)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseStudentId = courseStudentId
           End Sub

           Public Property CourseStudentId As Integer
       End Class


       '
       ' UserControlData subclass for Sys Admin Manage Course Details
       '
       Public Class SysAdminManageCourseDetailsData
           Inherits UserControlData

           ''' <summary>
           ''' Carries the update mode and course id for the course details form, plus whether the
           ''' course already has students, a flag the form may use to limit changes.
           ''' </summary>
           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseUpdateMode As utility.CourseUpdateMode, courseId As Integer, courseHasStudents As Boolean)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseUpdateMode = courseUpdateMode
               Me.CourseId = courseId
               Me.CourseHasStudents = courseHasStudents
           End Sub

           Public Property CourseUpdateMode As utility.CourseUpdateMode
           Public Property CourseId As Integer
           ''' <summary>
           ''' Stored as an Integer in the same way as IsStudent: True is kept as -1 and any nonzero
           ''' value reads back as True.
           ''' </summary>
           Public Property CourseHasStudents As Boolean
               Get
                   Return (_courseHasStudents <> 0)
               End Get
               Set(value As Boolean)
                   _courseHasStudents = CInt(value)
               End Set
           End Property
           Private _courseHasStudents As Integer

       End Class

       '
       ' Test Question Editor UserControlData Class
       '
       Public Class TestQuestionEditorData
           Inherits UserControlData

           ''' <summary>
           ''' Carries the whole course context as well as the question, so the question editor can
           ''' rebuild the course details data when it returns.
           ''' </summary>
           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseUpdateMode As utility.CourseUpdateMode, courseId As Integer,
                         courseHasStudents As Boolean, questionUpdateMode As utility.QuestionUpdateMode, questionId As Integer)
               MyBase.New(targetUserControlKey, returnToUserControlKey)
               Me.CourseUpdateMode = courseUpdateMode
               Me.CourseID = courseId
               Me.CourseHasStudents = courseHasStudents
               Me.QuestionUpdateMode = questionUpdateMode
               Me.QuestionId = questionId
           End Sub

           Public Property CourseUpdateMode As utility.CourseUpdateMode
           ''' <summary>
           ''' The -1 and False initializers run before the constructor body, and the only
           ''' constructor always assigns these properties, so the passed values always replace the
           ''' defaults.
           ''' </summary>
           Public Property CourseID As Integer = -1
           Public Property CourseHasStudents As Boolean = False
           Public Property QuestionUpdateMode As utility.QuestionUpdateMode
           Public Property QuestionId As Integer = -1
       End Class

       '
       ' Evaluation Editor UserControlData Class
       '
       Public Class EvaluationEditorData
           Inherits UserControlData

           ''' <summary>
           ''' Mode, id and whether student evaluations already exist for the evaluation being
           ''' edited. The initialized defaults are replaced by the constructor arguments.
           ''' </summary>
           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, evaluationUpdateMode As utility.EvaluationUpdateMode, evaluationId As Integer, evaluationHasStudentEvals As Boolean)
               MyBase.New(targetUserControlKey, returnToUserControlKey)
               Me.EvaluationUpdateMode = evaluationUpdateMode
               Me.EvaluationId = evaluationId
               Me.EvaluationHasStudentEvals = evaluationHasStudentEvals
           End Sub

           Public Property EvaluationUpdateMode As utility.EvaluationUpdateMode = utility.EvaluationUpdateMode.add
           Public Property EvaluationId As Integer = -1
           Public Property EvaluationHasStudentEvals As Boolean = False
       End Class
       '
       ' Eval Question Editor UserControlData class
       '
       Public Class EvalQuestionEditorData
           Inherits UserControlData

           ''' <summary>
           ''' Holds the owning evaluation context, including whether it is assigned to a course,
           ''' plus the mode and id of the question inside it.
           ''' </summary>
           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, evaluationUpdateMode As utility.EvaluationUpdateMode, evaluationId As Integer, evaluationIsAssignedToCourse As Boolean, evalQuestionUpdateMode As utility.EvalQuestionUpdateMode, evalQuestionId As Integer)
               MyBase.New(targetUserControlKey, returnToUserControlKey)
               Me.EvaluationUpdateMode = evaluationUpdateMode
               Me.EvaluationID = evaluationId
               Me.EvaluationIsAssignedToCourse = evaluationIsAssignedToCourse
               Me.EvalQuestionUpdateMode = evalQuestionUpdateMode
               Me.EvalQuestionId = evalQuestionId
           End Sub

           Public Property EvaluationUpdateMode As utility.EvaluationUpdateMode
           Public Property EvaluationID As Integer = -1
           Public Property EvaluationIsAssignedToCourse As Boolean = False
           Public Property EvalQuestionUpdateMode As utility.EvalQuestionUpdateMode
           Public Property EvalQuestionId As Integer = -1
       End Class

       '
       ' Test Answer Editor UserControlData Class
       '
       Public Class TestAnswerEditorData
           Inherits TestQuestionEditorData

           ''' <summary>
           ''' Extends the test question data, so an answer editor carries the course and question
           ''' context along with its own answer mode and id. The base constructor fills those first
           ''' and the answer fields are set after it.
           ''' </summary>
           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseUpdateMode As utility.CourseUpdateMode, courseId As Integer, courseHasStudents As Boolean,
                          questionUpdateMode As utility.QuestionUpdateMode, questionId As Integer, answerUpdateMode As utility.AnswerUpdateMode, answerId As Integer)
               MyBase.New(targetUserControlKey, returnToUserControlKey, courseUpdateMode, courseId, courseHasStudents, questionUpdateMode, questionId)
               Me.AnswerUpdateMode = answerUpdateMode
               Me.AnswerId = answerId
           End Sub

           Public Property AnswerUpdateMode As utility.AnswerUpdateMode = utility.AnswerUpdateMode.add
           Public Property AnswerId As Integer = -1
       End Class

       '
       ' Upload File UserControlData class
       '
       Public Class UploadFileData
           Inherits UserControlData

           ''' <summary>
           ''' Describes an upload for a course: the kind of file and whether it is an external URL
           ''' instead of an uploaded file.
           ''' </summary>
           Public Sub New(targetUserControl As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseUpdateMode As utility.CourseUpdateMode, courseId As Integer, fileUploadType As fileUploadHelper.FileUploadType, fileIsExternalURL As Boolean)
               MyBase.New(targetUserControl, returnToUserControlKey)
               Me.CourseUpdateMode = courseUpdateMode
               Me.CourseId = courseId
               Me.FileUploadType = fileUploadType
               Me.FileIsExternalURL = fileIsExternalURL
               ' Every new instance starts with no upload recorded and no FileUploadInfo attached.
               Me.FileWasUploaded = False
               Me.FileUploadData = Nothing
           End Sub

           Public Property CourseUpdateMode As utility.CourseUpdateMode
           Public Property CourseId As Integer
           Public Property FileUploadType As fileUploadHelper.FileUploadType
           Public Property FileIsExternalURL As Boolean
           Public Property FileWasUploaded As Boolean = False
           Public Property FileUploadData As FileUploadInfo = Nothing
       End Class

       '
       ' Profession Editor UserControlData class
       '
       Public Class ProfessionEditorData
           Inherits UserControlData

           ''' <summary>
           ''' Mode and id of the profession to edit; the initializers are replaced by the
           ''' constructor arguments.
           ''' </summary>
           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, professionUpdateMode As utility.ProfessionUpdateMode, professionId As Integer)
               MyBase.New(targetUserControlKey, returnToUserControlKey)
               Me.ProfessionUpdateMode = professionUpdateMode
               Me.ProfessionId = professionId
           End Sub

           Public Property ProfessionUpdateMode As utility.ProfessionUpdateMode = utility.ProfessionUpdateMode.add
           Public Property ProfessionId As Integer = -1
       End Class

       '
       ' Facility Editor UserControlData class
       '
       Public Class FacilityEditorData
           Inherits UserControlData

           ''' <summary>
           ''' Mode and id of the facility to edit; the initializers are replaced by the constructor
           ''' arguments.
           ''' </summary>
           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, facilityUpdateMode As utility.FacilityUpdateMode, facilityId As Integer)
               MyBase.New(targetUserControlKey, returnToUserControlKey)
               Me.FacilityUpdateMode = facilityUpdateMode
               Me.FacilityId = facilityId
           End Sub

           Public Property FacilityUpdateMode As utility.FacilityUpdateMode = utility.FacilityUpdateMode.add
           Public Property FacilityId As Integer = -1
       End Class

       '
       ' Course Link Editor UserControlData class
       '
       Public Class CourseLinkEditorData
           Inherits UserControlData

           ''' <summary>
           ''' A course link belongs to a course, so the course id is carried along with the link's
           ''' mode and id.
           ''' </summary>
           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, courseId As Integer, courseLinkUpdateMode As utility.CourseLinkUpdateMode, courseLinkId As Integer)
               MyBase.New(targetUserControlKey, returnToUserControlKey)
               Me.CourseId = courseId
               Me.CourseLinkUpdateMode = courseLinkUpdateMode
               Me.CourseLinkId = courseLinkId
           End Sub

           Public Property CourseId As Integer = -1
           Public Property CourseLinkUpdateMode As utility.CourseLinkUpdateMode = utility.CourseLinkUpdateMode.add
           Public Property CourseLinkId As Integer = -1

       End Class

       '
       ' Location Editor UserControlData class
       '
       Public Class LocationEditorData
           Inherits UserControlData

           Public Sub New(targetUserControlKey As UserControlKeyType, returnToUserControlKey As UserControlKeyType, locationUpdateMode As utility.LocationUpdateMode, locationId As Integer)
               MyBase.New(targetUserControlKey, returnToUserControlKey)
               Me.LocationUpdateMode = locationUpdateMode
               Me.LocationId = locationId
           End Sub

           ''' <summary>
           ''' Declared in the opposite order from the constructor arguments, which has no effect
           ''' because the constructor assigns both by name.
           ''' </summary>
           Public Property LocationId As Integer = -1
           Public Property LocationUpdateMode As utility.LocationUpdateMode = utility.LocationUpdateMode.add
       End Class

   End Class
