Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports EvroLor.Modules.MightyLMS.SqlDataProvider
Imports DotNetNuke.Common.Utilities

Imports DotNetNuke.Security
Imports DotNetNuke.Security.Roles
Imports System.Web.UI.WebControls
Imports System.Reflection
Imports System.Collections.Generic


Partial Public Class SysAdminDashboard
    Inherits MightyLMSModuleBase
    Implements Entities.Modules.IActionable

#Region " Event Handlers "


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            HideModuleMessage()

            'make sure the module is initialized
            checkIsLMSInitialized()


            'test if the current user is a LMS System Administrator (includes DNN Admin or SuperUser roles)
            If PortalSecurity.IsInRole("MightyLMS System Administrators") Or PortalSecurity.IsInRole("Administrators") Or UserInfo.IsSuperUser Then
                ' This panel is set before the Registered Users test, so it follows these three
                ' checks even for a user who is not registered.
                pnlOtherAdminTasks.Visible = True
            Else
                pnlOtherAdminTasks.Visible = False
            End If


            'check that the current user is a Registered User before continuing
            If PortalSecurity.IsInRole("Registered Users") Then

                'if the current user is a LMS Student then direct them to the Student Dashboard
                If PortalSecurity.IsInRole("MightyLMS Students") And UserInfo.IsSuperUser = False Then

                    ' The Students test comes first, so a user who holds both the Students role
                    ' and an administrator role is sent to the Student Dashboard unless they are a
                    ' SuperUser.
                    navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentDashboard)

                    'else if the current user is a LMS Course Admin then direct them to the Course Admin Dashboard
                    '**note that a LMS System Admin PLUS Course Admin will see the SystemAdminDashboard - this is required to support the Time-Saver of the "totally add a new Course..."
                ElseIf PortalSecurity.IsInRole("MightyLMS Course Administrators") And Not PortalSecurity.IsInRole("MightyLMS System Administrators") And Not PortalSecurity.IsInRole("Administrators") And UserInfo.IsSuperUser = False Then

                    ' The role names used in these tests must match the names created in
                    ' initializerCreateSecurityRoles.
                    navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.CourseAdminDashboard)

                    'else if the current user is a LMS system administrator
                ElseIf PortalSecurity.IsInRole("MightyLMS System Administrators") Or PortalSecurity.IsInRole("Administrators") Or UserInfo.IsSuperUser Then

                    ' Courses are loaded only on the first request; on postbacks the grid is
                    ' rebound only by the paging handler.
                    If Not IsPostBack Then

                        'load the data for the given screen
                        loadCourses()

                        'display a message if a course can NOT be added
                        validateCanAddCourse()

                    End If


                    'else the current user is a registered user without rights
                Else

                    'show the Student Profile for the current registered user
                    pnlMain.Visible = False      'keep the main dashboard from showing

                    utility.StudentID = -1
                    ' The navigator data is set before the redirect so the Student Profile screen
                    ' has its data, and the dashboard is named as the control to return to.
                    navigator.SetUserControlData(Me.Page, New navigator.StudentProfileData(navigator.UserControlKeyType.StudentProfile, navigator.UserControlKeyType.SysAdminDashboard, False)) 'ok; no student profile data has been defined for this user yet

                    navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.StudentProfile)

                End If

            Else

                'hide the main portion of the screen
                pnlMain.Visible = False

            End If

        Catch ex As Exception

            'show a module errror message and log the error
            ShowModuleMsgAndLogEx(ex, "preparing the LMS System Administrator Dashboard")

        End Try

    End Sub


    ''' <summary>
    ''' Clicking Continue leaves the initializer status panel and opens the Configuration screen.
    ''' </summary>
    Protected Sub lnkInitializerContinue_Click(sender As Object, e As EventArgs) Handles lnkInitializerContinue.Click

        ' The panels are toggled before the redirect is called.
        pnlLMSInitializer.Visible = False
        pnlMain.Visible = True

        'now go to the Configuration screen for the inital configuration settings
        navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.Configuration)

    End Sub

#End Region

#Region " Methods "


    ''' <summary>
    ''' Runs five seeding steps and records a flag for each step. A step runs only while its own
    ''' flag is False, so a later visit retries only the steps that failed. Flags are stored per
    ''' TabModuleId, while the seeded data is keyed by ModuleId.
    ''' </summary>
    Private Sub checkIsLMSInitialized()

        ' The purpose of this module initializer is to perform the following initialization tasks the first time
        'this module is used after the module is installed.  Specifically:
        '   1) Create the MightyLMS security roles
        '   2) Create initial Course Types
        '   3) Create initial Facility Types
        '   4) Create initial Locations
        '   5) Create initial Pass Criteria Types

        Try

            ' The number shown in each status line. It is incremented whether or not a step runs,
            ' so the numbering stays fixed: Roles 1, Facility Types 2, Locations 3, Course Types
            ' 4, Pass Criteria Types 5.
            Dim initSequence = 1
            ' Boolean.Parse accepts only "True" or "False", ignoring case. Any other stored value
            ' throws FormatException, and Nothing throws ArgumentNullException. Either way the
            ' outer Catch runs and no step runs on this request.
            Dim blIsRolesInitialized = Boolean.Parse(settingsHelper.IsRolesInitialized(TabModuleId))
            Dim blIsCourseTypesInitialized = Boolean.Parse(settingsHelper.IsCourseTypesInitialized(TabModuleId))
            Dim blIsFacilityTypesInitialized = Boolean.Parse(settingsHelper.IsFacilityTypesInitialized(TabModuleId))
            Dim blIsLocationsInitialized = Boolean.Parse(settingsHelper.IsLocationsInitialized(TabModuleId))
            Dim blIsPassCriteriaTypesInitialized = Boolean.Parse(settingsHelper.IsPassCriteriaTypesInitialized(TabModuleId))

            'check if the module has already been initialized
            If (blIsRolesInitialized And blIsCourseTypesInitialized And blIsFacilityTypesInitialized And blIsLocationsInitialized And blIsPassCriteriaTypesInitialized) Then

                'module has already been initialized
                pnlLMSInitializer.Visible = False
                pnlMain.Visible = True

            Else

                'module is NOT initialized

                pnlLMSInitializer.Visible = True
                ' The initializer panel stays visible for the rest of this request even when every
                ' step succeeds; the user leaves through lnkInitializerContinue.
                pnlMain.Visible = False
                lblInitializerStatus.CssClass = "dnnFormMessage dnnFormInfo"

                'CREATE THE MIGHTYLMS SECURITY ROLES - IF NOT ALREADY CREATED
                If Not blIsRolesInitialized Then
                    ' Each step catches its own exceptions and stores a False flag, so a failing
                    ' step does not stop the later steps.
                    initializerCreateSecurityRoles(initSequence)
                Else
                    lblInitializerStatus.Text &= "<br /><br />" & initSequence.ToString & ") Security Roles previously initialized<br />"
                End If

                initSequence += 1


                'CREATE THE INITIAL FACILITY TYPES - IF NOT ALREADY CREATED
                If Not blIsFacilityTypesInitialized Then
                    initializerCreateFacilityTypes(initSequence)
                Else
                    lblInitializerStatus.Text &= "<br />" & initSequence.ToString & ") Facility Types previously initialized<br />"
                End If

                initSequence += 1


                'CREATE THE INITIAL LOCATIONS - IF NOT ALREADY CREATED
                If Not blIsLocationsInitialized Then
                    initializerCreateLocations(initSequence)
                Else
                    lblInitializerStatus.Text &= "<br />" & initSequence.ToString & ") Locations previously initialized<br />"
                End If

                initSequence += 1


                'CREATE THE INITIAL COURSE TYPES - IF NOT ALREADY CREATED
                If Not blIsCourseTypesInitialized Then
                    initializerCreateCourseTypes(initSequence)
                Else
                    lblInitializerStatus.Text &= "<br />" & initSequence.ToString & ") Course Types previously initialized<br />"
                End If

                initSequence += 1


                'CREATE THE INITIAL PASS CRITERIA TYPES - IF NOT ALREADY CREATED
                If Not blIsPassCriteriaTypesInitialized Then
                    initializerCreatePassCriteriaTypes(initSequence)
                Else
                    lblInitializerStatus.Text &= "<br />" & initSequence.ToString & ") Pass Criteria Types previously initialized<br />"
                End If

                initSequence += 1

            End If

        Catch ex As Exception

            'log and show the exception
            utility.LogException("MightyLMS initialization FAILED: " & ex.ToString(), PortalSettings)

            ' This Catch handles failures that escape the step methods, such as a flag that cannot
            ' be parsed or an exception thrown inside a step's own Catch.
            lblInitializerStatus.Text &= "<br /><font color='red'>Sorry, an unexpected condition occurred and MightyLMS was not initialized - please contact the module developer.</font><br />"
            lblInitializerStatus.CssClass = "dnnFormMessage dnnFormValidationSummary"

        End Try


    End Sub

    ''' <summary>
    ''' Creates the three module roles in a fixed order and stops at the first failure. The flag is
    ''' set to True only when all three calls succeed.
    ''' </summary>
    Private Sub initializerCreateSecurityRoles(sequence As Integer)

        'objective:  to create the MightyLMS Security Roles and also set the "is_initialized" flag if everything works as expected

        Try

            ' Starts as failed, so any path that does not reach the innermost success branch
            ' leaves a False flag.
            Dim roleCreationResult = roleHelper.RoleCreationResult.failed

            utility.LogEvent("<br />Creating Security Roles<br />", PortalSettings)

            lblInitializerStatus.Text &= "<br /><br />" & sequence.ToString & ") Creating Security Roles...<br />"

            Dim objRoleController = New RoleController


            Dim rslt = roleHelper.CreateSecurityRole(PortalSettings, objRoleController, "MightyLMS System Administrators", "MightyLMS System Administrators")

            ' An already existing role counts as success, so this method can run again after a
            ' partial earlier run.
            If rslt = roleHelper.RoleCreationResult.created Or rslt = roleHelper.RoleCreationResult.notCreatedAlreadyExists Then

                rslt = roleHelper.CreateSecurityRole(PortalSettings, objRoleController, "MightyLMS Course Administrators", "MightyLMS Course Administrators")

                If rslt = roleHelper.RoleCreationResult.created Or rslt = roleHelper.RoleCreationResult.notCreatedAlreadyExists Then

                    rslt = roleHelper.CreateSecurityRole(PortalSettings, objRoleController, "MightyLMS Students", "MightyLMS Students")

                    If rslt = roleHelper.RoleCreationResult.created Or rslt = roleHelper.RoleCreationResult.notCreatedAlreadyExists Then
                        roleCreationResult = roleHelper.RoleCreationResult.created
                    Else
                        roleCreationResult = roleHelper.RoleCreationResult.failed
                    End If

                Else
                    roleCreationResult = roleHelper.RoleCreationResult.failed
                End If

            Else
                roleCreationResult = roleHelper.RoleCreationResult.failed
            End If

            ' Only this result decides the stored flag; the individual rslt values are not logged.
            If roleCreationResult = roleHelper.RoleCreationResult.created Then

                'set a flag in ModuleSettings to indicate that the Security Roles have been created 
                settingsHelper.setSetting(TabModuleId, "MightyLmsIsRolesInitialized", True)

                Utility.LogEvent("Security Roles have been created", PortalSettings)

                lblInitializerStatus.Text &= "<br /> Security Roles created<br />"
            Else
                'set a flag in ModuleSettings to indicate that the Security Roles were NOT created 
                settingsHelper.setSetting(TabModuleId, "MightyLmsIsRolesInitialized", False)

                Utility.LogEvent("Security Roles were not created successfully!", PortalSettings)

                lblInitializerStatus.Text &= "<br /><font color='red'> Sorry, an unexpected condition occurred and the Security Roles were NOT created - please contact the module developer.</font><br />"
                lblInitializerStatus.CssClass = "dnnFormMessage dnnFormValidationSummary"
            End If


        Catch ex As Exception

            ' An exception thrown here skips the setSetting calls, so the stored roles flag keeps
            ' its earlier value.
            utility.LogException("Security Roles were not added successfully: " & ex.ToString(), PortalSettings)

            lblInitializerStatus.Text &= vbTab & "<font color='red'> Sorry, an unexpected condition occurred and the Security Roles were NOT created - please contact the module developer.</font><br />"
            lblInitializerStatus.CssClass = "dnnFormMessage dnnFormValidationSummary"

        End Try


    End Sub

    ''' <summary>
    ''' Seeds the Facility Types for this ModuleId and stores the flag. Unlike the other seeding
    ''' calls, FacilityTypes_Init receives no UserId.
    ''' </summary>
    Private Sub initializerCreateFacilityTypes(sequence As Integer)

        'objective:  to create the Initial Facility Types records in the database and set the "is_initialized" flag.

        Dim currentMethod As String = String.Empty

        ' currentMethod is set to String.Empty before the Try, so the Catch can still log if
        ' GetCurrentMethod has not run.
        Try

            currentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name

            lblInitializerStatus.Text &= "<br />" & sequence.ToString & ") creating initial Facility Types<br />"

            utility.LogEvent(currentMethod, "MightyLMS creating initial Facility Types", PortalSettings)

            ' If this call succeeds but storing the True flag throws, the Catch stores False and
            ' FacilityTypes_Init runs again on the next load.
            FacilityTypesController.FacilityTypes_Init(ModuleId)

            'set a flag in ModuleSettings to indicate that the Facility Types have been created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsFacilityTypesInitialized", True)

            utility.LogEvent(currentMethod, "MightyLMS initial Facility Types created", PortalSettings)

            lblInitializerStatus.Text &= "<br /> initial Facility Types created<br />"

        Catch ex As Exception

            'set a flag in ModuleSettings to indicate that the Facility Types were NOT created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsFacilityTypesInitialized", False)

            utility.LogException(currentMethod, "MightyLMS Initial Facility Types were not added successfully: " & ex.ToString(), PortalSettings)

            lblInitializerStatus.Text &= "<br /><font color='red'> Sorry, an unexpected condition occurred and the MightyLMS initial Facility Types were NOT created - please contact the module developer.</font><br />"
            lblInitializerStatus.CssClass = "dnnFormMessage dnnFormValidationSummary"

        End Try

    End Sub

    ''' <summary>
    ''' Seeds the Course Types for this ModuleId as the current UserId and stores the flag. It
    ''' follows the same retry rule as the Facility Types step.
    ''' </summary>
    Private Sub initializerCreateCourseTypes(sequence As Integer)

        'objective:  to create the Initial Course Types records in the database and set the "is_initialized" flag.

        Dim currentMethod As String = String.Empty

        Try

            currentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name

            lblInitializerStatus.Text &= "<br />" & sequence.ToString & ") creating initial Course Types<br />"

            utility.LogEvent(currentMethod, "creating initial Course Types", PortalSettings)

            ' If storing the True flag throws after this call, the flag is set to False and
            ' CourseTypes_Init runs again on the next load.
            CourseTypesController.CourseTypes_Init(ModuleId, UserId)

            'set a flag in ModuleSettings to indicate that the Course Types have been created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsCourseTypesInitialized", True)

            utility.LogEvent(currentMethod, "initial Course Types created", PortalSettings)

            lblInitializerStatus.Text &= "<br /> initial Course Types created<br />"

        Catch ex As Exception

            'set a flag in ModuleSettings to indicate that the Course Types were NOT created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsCourseTypesInitialized", False)

            utility.LogException(currentMethod, "Initial Course Types were not added successfully: " & ex.ToString(), PortalSettings)

            lblInitializerStatus.Text &= "<br /><font color='red'> Sorry, an unexpected condition occurred and the initial Course Types were NOT created - please contact the module developer.</font><br />"
            lblInitializerStatus.CssClass = "dnnFormMessage dnnFormValidationSummary"

        End Try

    End Sub

    ''' <summary>
    ''' Seeds the Locations for this ModuleId as the current UserId and stores the flag. It follows
    ''' the same retry rule as the other steps.
    ''' </summary>
    Private Sub initializerCreateLocations(sequence As Integer)

        'objective:  to create the Initial Locations records in the database and set the "is_initialized" flag.

        Dim currentMethod As String = String.Empty

        Try

            currentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name

            lblInitializerStatus.Text &= "<br />" & sequence.ToString & ") creating initial Locations<br />"

            utility.LogEvent(currentMethod, "creating initial Locations", PortalSettings)

            LocationsController.Locations_Init(ModuleId, UserId)

            'set a flag in ModuleSettings to indicate that the Locations have been created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsLocationsInitialized", True)

            utility.LogEvent(currentMethod, "initial Locations created", PortalSettings)

            lblInitializerStatus.Text &= "<br /> initial Locations created<br />"

        Catch ex As Exception

            'set a flag in ModuleSettings to indicate that the Locations were NOT created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsLocationsInitialized", False)

            utility.LogException(currentMethod, "Initial Locations were not added successfully: " & ex.ToString(), PortalSettings)

            lblInitializerStatus.Text &= "<br /><font color='red'> Sorry, an unexpected condition occurred and the initial Locations were NOT created - please contact the module developer.</font><br />"
            lblInitializerStatus.CssClass = "dnnFormMessage dnnFormValidationSummary"

        End Try

    End Sub

    ''' <summary>
    ''' Seeds the Pass Criteria Types for this ModuleId as the current UserId and stores the flag.
    ''' It follows the same retry rule as the other steps.
    ''' </summary>
    Private Sub initializerCreatePassCriteriaTypes(sequence As Integer)

        'objective:  to create the Intial Pass Criteria Types records in the database and set the "is_initialized" flag.

        Dim currentMethod As String = String.Empty

        Try

            currentMethod = System.Reflection.MethodBase.GetCurrentMethod.Name

            lblInitializerStatus.Text &= "<br />" & sequence.ToString & ") creating initial Pass Criteria Types<br />"

            utility.LogEvent(currentMethod, "creating initial Pass Criteria Types", PortalSettings)

            PassCriteriaTypesController.PassCriteriaTypes_Init(ModuleId, UserId)

            'set a flag in ModuleSettings to indicate that the Pass Criteria Types have been created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsPassCriteriaTypesInitialized", True)

            utility.LogEvent(currentMethod, "initial Pass Criteria Types created", PortalSettings)

            lblInitializerStatus.Text &= "<br /> initial Pass Criteria Types created<br />"

        Catch ex As Exception

            'set a flag in ModuleSettings to indicate that the Pass Criteria Types were NOT created 
            settingsHelper.setSetting(TabModuleId, "MightyLmsIsPassCriteriaTypesInitialized", False)

            utility.LogException(currentMethod, "Initial Pass Criteria Types were not added successfully: " & ex.ToString(), PortalSettings)

            lblInitializerStatus.Text &= "<br /><font color='red'> Sorry, an unexpected condition occurred and the initial Pass Criteria Types were NOT created - please contact the module developer.</font><br />"
            lblInitializerStatus.CssClass = "dnnFormMessage dnnFormValidationSummary"

        End Try

    End Sub


    ''' <summary>
    ''' Rebinds the grid from the database with all courses for this ModuleId. The paging handler
    ''' depends on this reload.
    ''' </summary>
    Private Sub loadCourses()

        'objective:  load the Courses that have been created

        gvCourseList.DataSource = CoursesController.Courses_SelectAll(ModuleId)
        gvCourseList.DataBind()

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, so only one warning is shown. The first
    ''' three block Add New Course on the client side; a missing Evaluation only shows a note and
    ''' leaves the button working.
    ''' </summary>
    Private Sub validateCanAddCourse()

        'objective:  display a message is there are NOT enough items prepopulated to ADD a new Course.
        '               this is done by JavaScript to mitigate the load on the server and wasted file transfers (ViewState)

        Dim warning = String.Empty


        'test for a Course Admin role
        Dim adminUsers = roleHelper.GetUsersByRole(PortalId, "MightyLMS Course Administrators")
        If adminUsers Is Nothing Or adminUsers.Count < 1 Then

            warning = "Sorry, you can not add a new Course until you assign the Security Role [MightyLMS Course Administrators] to at least one registered user."
            ' "return false" cancels the postback after the alert, so btnAddNewCourse_Click is not
            ' reached. The warning sits inside a single-quoted JavaScript string, so its text must
            ' not contain an apostrophe.
            btnAddNewCourse.Attributes.Add("OnClick", "alert('" & warning & "'); return false;")
            ShowModuleMessage(warning, Utility.MessageType.IsWarning)
            Exit Sub

        End If


        'there must be at least one Profession
        Dim professions As Generic.List(Of ProfessionsInfo) = ProfessionsController.Professions_SelectAll(ModuleId)
        If professions Is Nothing Or professions.Count = 0 Then
            warning = "Sorry, you can not add a new Course until you create at least one Profession."
            btnAddNewCourse.Attributes.Add("OnClick", "alert('" & warning & "'); return false;")
            ShowModuleMessage(warning, Utility.MessageType.IsWarning)
            Exit Sub
        End If


        'there must be at least one Facility 
        Dim facilities As Generic.List(Of FacilitiesInfo) = FacilitiesController.Facilities_SelectAll(ModuleId)
        If facilities Is Nothing Or facilities.Count = 0 Then
            warning = "Sorry, you can not add a new Course until you create at least one Facility."
            btnAddNewCourse.Attributes.Add("OnClick", "alert('" & warning & "'); return false;")
            ShowModuleMessage(warning, Utility.MessageType.IsWarning)
            Exit Sub
        End If


        'show the admin the warning message if there aren't any Evaluations; all other validation is completed successfuly
        Dim evaluations As List(Of EvaluationsInfo) = EvaluationsController.Evaluations_SelectAll(ModuleId)
        ' This warning is informational only; no OnClick handler is added here.
        If evaluations Is Nothing Or evaluations.Count = 0 Then
            warning = "Note: No Evaluations have been created yet. Click Manage Evaluations if you plan to use an Evaluation for any Courses."
            ShowModuleMessage(warning, Utility.MessageType.IsWarning)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Opens the Manage Course screen in add mode.
    ''' </summary>
    Protected Sub btnAddNewCourse_Click(sender As Object, e As EventArgs) Handles btnAddNewCourse.Click

        Try

            'set the navigator data to the Manage Course Details User Control
            navigator.SetUserControlData(Me.Page, New navigator.SysAdminManageCourseDetailsData(navigator.UserControlKeyType.SysAdminManageCourse,
                                                                                                navigator.UserControlKeyType.SysAdminDashboard,
                                                                                                Utility.CourseUpdateMode.add,
                                                                                                -1,
                                                                                                False)) 'Ok; no students can be attached to a Course that does not yet exist

            ' The navigator data must be set before this redirect; -1 is passed as the course ID
            ' because the course does not exist yet.
            navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.SysAdminManageCourse)

        Catch ex As Exception

            ShowModuleMsgAndLogEx(ex, "attempting to show the Add New Course screen")

        End Try

    End Sub

    ''' <summary>
    ''' CommandArgument holds the course ID, so every command raised by the grid must carry an
    ''' integer argument. A parse failure is caught and shown as a module message.
    ''' </summary>
    Protected Sub gvCourseList_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gvCourseList.RowCommand

        Try

            'get the Course ID (the command argument on the linkbutton) for this record
            Dim courseID = Integer.Parse(CStr(e.CommandArgument))

            'read the current Course record in the database
            Dim course As CoursesInfo = CoursesController.Courses_SelectByID(courseID)

            ' Lowercased, so command names match regardless of case.
            Select Case e.CommandName.ToLower()

                ' The edit screen is told whether the course already has students attached.
                Case "editcourse"

                    'set the navigator data to the Manage Course Details User Control
                    navigator.SetUserControlData(Me.Page, New navigator.SysAdminManageCourseDetailsData(navigator.UserControlKeyType.SysAdminManageCourse,
                                                                                                        navigator.UserControlKeyType.SysAdminDashboard,
                                                                                                        Utility.CourseUpdateMode.edit,
                                                                                                        courseID,
                                                                                                        CourseStudentHelper.CourseHasStudents(courseID)))

                    'redirect to the Manage Course Details user control
                    navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.SysAdminManageCourse)

                Case "deletecourse"
                    CoursesController.Courses_Delete(course)
                    loadCourses()

            End Select

        Catch ex As Exception

            ShowModuleMsgAndLogEx(ex, "processing a " & e.CommandName & " Course List command")

        End Try

    End Sub

    ''' <summary>
    ''' Formats the course start and end dates for each data row.
    ''' </summary>
    Protected Sub gvCourseList_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvCourseList.RowDataBound

        'hook into the row contents after reading
        'catch the date values to format

        Try

            ' Header, footer and pager rows have no DataItem and are skipped.
            If e.Row.RowType = DataControlRowType.DataRow Then


                'read the dates from the database into a CourseInfo object
                Dim objCourse As CoursesInfo = CType(e.Row.DataItem, CoursesInfo)

                'convert the dates for purposes of display
                Dim lblStartDate = CType(e.Row.FindControl("lblCourseStartDate"), Label)
                ' The control IDs lblCourseStartDate and lblCourseEndDate must match the grid
                ' template. "d" is the short date pattern, so for example a start date of 5 March
                ' 2021 in en-US shows as 3/5/2021.
                lblStartDate.Text = Utility.FormatStringDateTime(objCourse.CourseStartDate, "d")

                Dim lblEndDate = CType(e.Row.FindControl("lblCourseEndDate"), Label)
                lblEndDate.Text = Utility.FormatStringDateTime(objCourse.CourseEndDate, "d")

            End If

        Catch ex As Exception

            ShowModuleMsgAndLogEx(ex, "loading a Course record into the Course List")

        End Try

    End Sub

    ''' <summary>
    ''' The grid does not keep its data between requests, so the new page index must be set before
    ''' loadCourses rebinds.
    ''' </summary>
    Protected Sub gvCourseList_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles gvCourseList.PageIndexChanging

        'change the active page based on the pager selection

        Try

            'set the new page index based on the pager selection
            gvCourseList.PageIndex = e.NewPageIndex

            'reload the gridview based on the new page selection
            loadCourses()
        Catch ex As Exception
            ShowModuleMsgAndLogEx(ex, "moving to another page in the Course List")
        End Try
    End Sub

#End Region

#Region " LMS Administrator options "

    ''' <summary>
    ''' Opens the Evaluations list and passes the dashboard as the control to return to.
    ''' </summary>
    Protected Sub lnkbtnAdminEvaluations_Click(sender As Object, e As EventArgs) Handles lnkbtnAdminEvaluations.Click

        'open the screen to Add/Edit Evaluations

        Try

            'Note: Always return here (there is no EV (EvaluationList) to return from:
            navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.EvaluationList,
                                                 "ReturnToUserControl=" & navigator.UserControlKeyType.SysAdminDashboard)

        Catch ex As Exception

            ShowModuleMsgAndLogEx(ex, "navigating to the Evaluations Admin screen")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the Professions list and passes the dashboard as the control to return to.
    ''' </summary>
    Protected Sub lnkbtnAdminProfessions_Click(sender As Object, e As EventArgs) Handles lnkbtnAdminProfessions.Click

        'open the screen to Add/Edit Professions

        Try

            'Note: Always return here (there is no PR (ProfessionList) to return from:
            navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.ProfessionList,
                                                 "ReturnToUserControl=" & navigator.UserControlKeyType.SysAdminDashboard)

        Catch ex As Exception

            ShowModuleMsgAndLogEx(ex, "navigating to the Professions Admin screen")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the Facilities list and passes the dashboard as the control to return to.
    ''' </summary>
    Protected Sub lnkbtnAdminFacilities_Click(sender As Object, e As EventArgs) Handles lnkbtnAdminFacilities.Click

        'open the screen to Add/Edit Facilities

        Try

            'Note: Always return here (there is no FA(FacilityList) to return from:
            navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.FacilityList,
                                                 "ReturnToUserControl=" & navigator.UserControlKeyType.SysAdminDashboard)

        Catch ex As Exception

            ShowModuleMsgAndLogEx(ex, "navigating to the Facilities Admin screen")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the Configuration screen and passes the dashboard as the control to return to;
    ''' lnkInitializerContinue opens the same screen without this parameter.
    ''' </summary>
    Protected Sub lnkbtnConfiguration_Click(sender As Object, e As EventArgs) Handles lnkbtnConfiguration.Click

        'open the screen to Add/Edit Configuration settings
        navigator.RedirectToUserControlByKey(navigator.UserControlKeyType.Configuration,
                                             "ReturnToUserControl=" & navigator.UserControlKeyType.SysAdminDashboard)

    End Sub

#End Region


    ''' <summary>
    ''' Returns an empty collection, so this control adds no entries to the DotNetNuke module
    ''' actions menu.
    ''' </summary>
    Public ReadOnly Property ModuleActions() As DotNetNuke.Entities.Modules.Actions.ModuleActionCollection Implements DotNetNuke.Entities.Modules.IActionable.ModuleActions
        Get
            Return New Entities.Modules.Actions.ModuleActionCollection
        End Get
    End Property

End Class
