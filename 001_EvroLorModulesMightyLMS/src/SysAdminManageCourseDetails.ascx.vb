Imports System.IO
Imports System.Web.UI.WebControls
Imports EvroLor.Modules.MightyLMS.SqlDataProvider


Partial Public Class SysAdminManageCourseDetails
    Inherits MightyLMSModuleBase

    Protected WithEvents lblCourseMode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblMainMessage As Global.EvroLor.Modules.MightyLMS.EvroLorLabel
    Protected WithEvents lblCourseNumber As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblActive As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblCourseName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblRetired As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblRetirementDate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents gvCourseFileList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents lnkbtnUploadCourseFile As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents gvCourseSuppFileList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents lnkbtnUploadSupplementalCourseFile As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents gvCourseLinkList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents lnkbtnAddLink As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents TestQuestionList1 As Global.EvroLor.Modules.MightyLMS.TestQuestionList
    Protected WithEvents tvQuestions As Global.System.Web.UI.WebControls.TreeView
    Protected WithEvents lnkbtnAddNewQuestion As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents lnkbtnExpandAll As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents lnkbtnCollapseAll As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents pnlQuestionTreeLegend As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents imgQuestion As Global.System.Web.UI.WebControls.Image
    Protected WithEvents imgQuestionWarning As Global.System.Web.UI.WebControls.Image
    Protected WithEvents imgAnswer As Global.System.Web.UI.WebControls.Image
    Protected WithEvents imgCorrectAnswer As Global.System.Web.UI.WebControls.Image
    Protected WithEvents lnkbtnShowLegend As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnReviewCourse As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnCourseList As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnReturn As Global.System.Web.UI.WebControls.LinkButton

    ''' <summary>
    ''' This is read from the user control data at the start of every load. The event handlers run
    ''' after Load and all depend on it.
    ''' </summary>
    Private _myInfo As SysAdminManageCourseDetailsData
    Private _myFileUploadData As UploadFileData

    Private Const CAPTION_BUTTON_QUESTION_ADD As String = "Add Question"
    Private Const CAPTION_BUTTON_QUESTION_UPDATE As String = "Update Question"
    Private Const CAPTION_BUTTON_ANSWER_ADD As String = "Add Answer"
    Private Const CAPTION_BUTTON_ANSWER_UPDATE As String = "Update Answer"
    Private Const CAPTION_SHOW_LEGEND As String = "+Show Legend"
    Private Const CAPTION_HIDE_LEGEND As String = "-Hide Legend"
    Private Const KEYWORD_COURSE_HAS_STUDENTS As String = "CourseHasStudents"
    ''' <summary>
    ''' Applies to both question and answer text in the tree. The full text is still shown in the
    ''' node tooltips.
    ''' </summary>
    Private Const TREEVIEW_QUESTION_CHARACTER_DISPLAY_LIMIT As Integer = 100


    Private Enum nodeImageType
        question = 0
        answer
    End Enum

    '
    ' Module Events
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' This control is used for adding a New Course as well as editing an existing Course
        ' The next line will tell us which situation applies to this visit
        _myInfo = DirectCast(GetUserControlData(Page, UserControlKeyType.SysAdminManageCourseDetails), SysAdminManageCourseDetailsData)

        ' Get File Uploader Data (if any), just in case a Question or Answer has an Image 
        ' (Answers may also have Audio, otherwise they are plain text)
        _myFileUploadData = DirectCast(GetUserControlData(Page, UserControlKeyType.FileUploader), UploadFileData)
        ' This runs on every load, postback or not, and before the first-load block, so a file
        ' returned by the uploader is inserted before the grids are bound. _myInfo must already be
        ' set because addFileRecord reads its CourseId.
        If Not _myFileUploadData Is Nothing Then
            If _myFileUploadData.FileWasUploaded = True Then
                addFileRecord()
                ' The data is cleared right after the insert so a later load of this control does
                ' not see FileWasUploaded again and add a second record for the same file.
                ClearUserControlData(Page, UserControlKeyType.FileUploader)
            End If
        End If


        ' Pass this pages Navigator object to the nested User Controls
        TestQuestionList1.Navigator = Me.Navigator
        ' Inform the Test Question List to hide anything related to adding/changing Questions AND Answers 
        ' if the Course already has Students regsitered in it, so they will not be inadvertantly changed.
        TestQuestionList1.CourseHasStudents = _myInfo.CourseHasStudents

        ' Everything inside runs only on the first load. Labels, grids and the tree are not
        ' reloaded on postbacks; handlers that change data rebind their own grid.
        If Not IsPostBack Then
            ' Only add and edit are valid modes. Anything else stops the first load with an
            ' exception.
            Select Case _myInfo.CourseUpdateMode
                Case CourseUpdateMode.add
                    lblCourseMode.Text = "New Course"
                Case CourseUpdateMode.edit
                    lblCourseMode.Text = "Edit Course"
                Case Else
                    Throw New Exception("Unexpected Course Update Mode, should have been add or edit")
            End Select

            ' Load Course Info and show it at the top of the module
            loadCourseInfo()
            ' Inform the Test Question List to hide anything related to adding/changing Questions AND Answers 
            ' if the Course already has Students regsitered in it, so they will not be inadvertantly changed.
            TestQuestionList1.CourseHasStudents = _myInfo.CourseHasStudents

            ' The course id is passed only on the first load, unlike CourseHasStudents, which is
            ' set on every load above.
            TestQuestionList1.CourseId = _myInfo.CourseId

            ' Load Test Questions and Answers for this Course into the Question Tree Nav to have a quick glance at things
            loadTreeQandA()
            ' Load Course Files
            loadCourseFiles()
            ' Load Course Supplemental Files
            loadCourseSuppFiles()
            ' Load Course Links
            loadCourseLinks()

            ' Just a fyi kind of thing...
            Dim nStudentsRegistered As Integer = courseStudentHelper.GetRegisteredStudentCount(_myInfo.CourseId)
            ' The count is shown only as information. The CourseHasStudents flag from the incoming
            ' data is what locks the actions.
            If _myInfo.CourseHasStudents = True Then
                ShowModuleMessage("There are some actions that will not be available to you because Students have already registered for this Course. " & nStudentsRegistered.ToString & " students have registered thus far.", MessageType.IsInfo)
            End If

        End If

    End Sub

    Private Sub loadTreeQandA()
        With tvQuestions
            ' Clear Treeview each time it is loaded (just in case)
            .Nodes.Clear()
            ' Define a general element used for Questions and Answer Nodes
            Dim nNode As TreeNode
            ' Define a general element used for Questions and Answer child Nodes
            Dim nChildNode As TreeNode
            ' Declare a list used to load Answer Records
            Dim TI_Answers As List(Of TestAnswersInfo)

            ' Retrieve a List of Test Questions for this Course
            Dim TI_Questions As List(Of TestQuestionsInfo) = TestQuestionsController.TestQuestions_SelectBy_CourseID(_myInfo.CourseId)

            ' Cycle thru the List of Test Questions and load Treeview
            For Each tq As TestQuestionsInfo In TI_Questions

                ' Create a New Question Node
                nNode = New TreeNode("#" & tq.TestQuestionNumber.ToString & " " & limitLeft(tq.TestQuestionText, TREEVIEW_QUESTION_CHARACTER_DISPLAY_LIMIT))
                ' The one-letter prefix plus id is what tvQuestions_SelectedNodeChanged splits
                ' apart. Changing the prefix or its length breaks that handler.
                nNode.Value = "q" & tq.TestQuestionID.ToString
                nNode.ToolTip = "Question: " & tq.TestQuestionText

                ' Load list of Answers for this Test Question
                TI_Answers = TestAnswersController.TestAnswers_SelectBy_TestQuestionID(tq.TestQuestionID)

                ' Add to the proper Image for the Question 
                ' depending on whether there is a correct Answer for this Question or not
                If AnswerListHasACorrectAnswer(TI_Answers) Then
                    ' This Question has at least ONE correct Answer
                    nNode.ImageUrl = "~/DesktopModules/EvroLor/MightyLMS/images/actions/testquestion.gif"
                    ' The icon shows at a glance whether the question has a correct answer yet.
                    nNode.ImageToolTip = "Question: " & tq.TestQuestionText
                Else
                    ' This Question has NO correct Answer
                    nNode.ImageUrl = "~/DesktopModules/EvroLor/MightyLMS/images/actions/testQuestiNoAns.gif"
                    nNode.ImageToolTip = "This Question has NO correct Answer yet: " & tq.TestQuestionText
                End If

                ' Now cycle thru the Answers associated with the current Question and ADD corressponding child Nodes
                For Each ansInfo As TestAnswersInfo In TI_Answers

                    ' Create a New Answer Child Node
                    nChildNode = New TreeNode("#" & ansInfo.TestAnswerNumber.ToString & " " & limitLeft(ansInfo.TestAnswerText, TREEVIEW_QUESTION_CHARACTER_DISPLAY_LIMIT))
                    ' This uses the same format as question nodes, with "a" instead of "q". The
                    ' node must stay a child of its question because the answer handler reads the
                    ' question id from the parent.
                    nChildNode.Value = "a" & ansInfo.TestAnswerID.ToString
                    ' Correct answers get their own icon and a tooltip prefix, so they stand out
                    ' under the question.
                    If ansInfo.IsCorrectAnswer = True Then
                        nChildNode.ToolTip = "--> CORRECT Answer: " & ansInfo.TestAnswerText
                        nChildNode.ImageUrl = "~/DesktopModules/EvroLor/MightyLMS/images/actions/testanswercorrect.gif"
                        nChildNode.ImageToolTip = "--> CORRECT Answer: " & ansInfo.TestAnswerText
                    Else
                        nChildNode.ToolTip = "Answer: " & ansInfo.TestAnswerText
                        nChildNode.ImageUrl = "~/DesktopModules/EvroLor/MightyLMS/images/actions/testanswer.gif"
                        nChildNode.ImageToolTip = "Answer: " & ansInfo.TestAnswerText
                    End If

                    ' Add child node to Question node
                    nNode.ChildNodes.Add(nChildNode)
                Next

                ' And finally add the Question Node to the Tree View
                .Nodes.Add(nNode)

            Next
            ' Collapse all Nodes to show only top level Nodes (the Questions)
            .CollapseAll()

            ' Only show Expand All and Collpase All link buttons if there are any Questions to expand or collapse... 
            ' otherwise no need to clutter the UI with meaningless buttons
            If .Nodes.Count > 0 Then
                ' The expand and collapse buttons appear only when at least one question exists.
                lnkbtnExpandAll.Visible = True
                lnkbtnCollapseAll.Visible = True
            Else
                lnkbtnExpandAll.Visible = False
                lnkbtnCollapseAll.Visible = False
            End If
        End With


        ' Configure the "Add New Question" button depending on whehter or not a Course has Students registered in it
        If _myInfo.CourseHasStudents = True Then
            ' The add button is disabled rather than hidden when students are registered, and
            ' AddNewQuestion checks the flag again.
            lnkbtnAddNewQuestion.Enabled = False
        Else
            lnkbtnAddNewQuestion.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Returns True as soon as one answer is marked correct. An empty list returns False, so a
    ''' question with no answers gets the no-correct-answer icon.
    ''' </summary>
    Private Function AnswerListHasACorrectAnswer(ByVal infos As List(Of TestAnswersInfo)) As Boolean
        ' After analyzing all Answers Return TRUE if at least one answer is set to TRUE for IsCorrectAnswer 
        ' Return FALSE if none is set to TRUE 

        Dim blnIsCorrectAnswer As Boolean = False

        For Each ansInfo In infos
            If ansInfo.IsCorrectAnswer = True Then
                blnIsCorrectAnswer = True
                Exit For
            End If
        Next

        AnswerListHasACorrectAnswer = blnIsCorrectAnswer

    End Function
    ''' <summary>
    ''' Shortens text for the tree display. With maxLen 100, a 150-character text becomes its first
    ''' 100 characters plus "...", 103 in all. A text of exactly 100 characters is left unchanged.
    ''' text must not be Nothing, since its Length is read first.
    ''' </summary>
    Private Function limitLeft(ByVal text As String, ByVal maxLen As Integer) As String
        ' This function will ensure that the part of the passed in text (as seen from the left) 
        ' will never be longer than the secified maximum
        ' if text is longer than the maximum, a "..." continuation will be added, otherwise text will be left alone

        If text.Length > maxLen Then
            limitLeft = Left(text, maxLen) & "..."
        Else
            limitLeft = text
        End If

    End Function

    ''' <summary>
    ''' Turns the uploader's result into a course file or supplemental file record for the current
    ''' course. When FileUploadData is Nothing, nothing is inserted and no grid is reloaded. An
    ''' UploadType other than the two handled cases inserts nothing but still reloads the course
    ''' file grid.
    ''' </summary>
    Private Sub addFileRecord()
        Dim myNewFileInfo As FileUploadInfo = _myFileUploadData.FileUploadData
        If Not myNewFileInfo Is Nothing Then

            Try
                Select Case myNewFileInfo.UploadType
                    Case FileUploadType.CourseFile
                        ' First actually add the new Record 
                        Dim CI_CourseFile As New CourseFilesInfo() With {._CourseID = _myInfo.CourseId _
                            , .FileNumber = getNextCourseFileNumber() _
                            , .FileTitle = myNewFileInfo.FileTitle _
                            , .FileDesc = myNewFileInfo.FileDesc _
                            , .FileName = myNewFileInfo.FileName _
                            , .IsExternalURL = False _
                            , .FileExtension = myNewFileInfo.FileExtension _
                            , .WebFileSystemPath = myNewFileInfo.UploadedToPath _
                            , .WebFileSystemFileName = myNewFileInfo.UploadToFileName _
                            , .PlayerWidth = myNewFileInfo.PlayerWidth _
                            , .PlayerHeight = myNewFileInfo.PlayerHeight _
                            , .CreatedByUser = Me.UserId _
                            , .CreatedDate = Date.Now.ToString()}
                        CourseFilesController.CourseFiles_Insert(CI_CourseFile)

                    Case FileUploadType.SupplementalFile
                        ' First actually add the new Record 
                        Dim CI_CourseSuppFile As New CourseSuppFilesInfo() With {._CourseID = _myInfo.CourseId _
                            , .FileNumber = getNextCourseSuppFileNumber() _
                            , .FileTitle = myNewFileInfo.FileTitle _
                            , .FileDesc = myNewFileInfo.FileDesc _
                            , .FileName = myNewFileInfo.FileName _
                            , .FileExtension = myNewFileInfo.FileExtension _
                            , .WebFileSystemPath = myNewFileInfo.UploadedToPath _
                            , .WebFileSystemFileName = myNewFileInfo.UploadToFileName _
                            , .PlayerWidth = myNewFileInfo.PlayerWidth _
                            , .PlayerHeight = myNewFileInfo.PlayerHeight _
                            , .CreatedByUser = Me.UserId _
                            , .CreatedDate = Date.Now.ToString()}
                        CourseSuppFilesController.CourseSuppFiles_Insert(CI_CourseSuppFile)

                End Select

            Catch ex As Exception
                ' Only the message of the original error is carried into the new exception, which
                ' stops the rest of this load.
                Throw New Exception("Sorry, Unable to upload/add the specified file becasue: " & ex.Message)
            End Try

            ' Now reload all existing course files to be safe
            loadCourseFiles()
        End If

    End Sub

    ''' <summary>
    ''' The next number is the current record count plus one: with three files already stored, the
    ''' new one gets 4. It lines up with the end of the sequence only while existing numbers run
    ''' from 1 to n without gaps.
    ''' </summary>
    Private Function getNextCourseFileNumber() As Integer
        getNextCourseFileNumber = CourseFilesController.CourseFiles_SelectBy_CourseID(_myInfo.CourseId).Count + 1
    End Function
    ''' <summary>
    ''' This follows the same count-plus-one rule as getNextCourseFileNumber, counted over
    ''' supplemental files only.
    ''' </summary>
    Private Function getNextCourseSuppFileNumber() As Integer
        getNextCourseSuppFileNumber = CourseSuppFilesController.CourseSuppFiles_SelectBy_CourseID(_myInfo.CourseId).Count + 1
    End Function
    Private Function getNextCourseLinkNumber() As Integer
        getNextCourseLinkNumber = CourseLinksController.CourseLinks_SelectBy_CourseID(_myInfo.CourseId).Count + 1
    End Function

    Private Sub loadCourseInfo()
        ' Loads and displays Course Information at the top of this module
        Dim myCourseInfo As CoursesInfo
        myCourseInfo = CoursesController.Courses_SelectByID(_myInfo.CourseId)

        lblCourseNumber.Text = myCourseInfo.CourseIDNumber
        lblCourseName.Text = myCourseInfo.CourseName
        lblActive.Text = FormatYesNo(myCourseInfo.IsActive)
        lblRetired.Text = FormatYesNo(myCourseInfo.IsRetired)
        ' RetirementDate is parsed with the current culture's rules. A value that is not a
        ' parseable date throws and stops the first load.
        lblRetirementDate.Text = Date.Parse(myCourseInfo.RetirementDate).ToShortDateString

        ' Dispose object 
        myCourseInfo = Nothing
    End Sub

    Private Sub loadCourseFiles()
        Dim CourseFilesList As List(Of CourseFilesInfo)
        CourseFilesList = CourseFilesController.CourseFiles_SelectBy_CourseID(_myInfo.CourseId)
        gvCourseFileList.DataSource = CourseFilesList
        gvCourseFileList.DataBind()
    End Sub
    Private Sub loadCourseSuppFiles()
        Dim CourseSuppFilesList As List(Of CourseSuppFilesInfo)
        CourseSuppFilesList = CourseSuppFilesController.CourseSuppFiles_SelectBy_CourseID(_myInfo.CourseId)
        gvCourseSuppFileList.DataSource = CourseSuppFilesList
        gvCourseSuppFileList.DataBind()
    End Sub

    '
    ' Course Link Functions
    '
    Private Sub loadCourseLinks()
        ' Loads, inits and displays the course link grid
        Dim lst_CourseLinks As List(Of CourseLinksInfo) = CourseLinksController.CourseLinks_SelectBy_CourseID(_myInfo.CourseId)
        With gvCourseLinkList
            .DataSource = lst_CourseLinks
            .DataBind()
        End With
    End Sub

    '
    ' Upload File
    '
    Protected Sub lnkbtnUploadCourseFile_Click(sender As Object, e As EventArgs) Handles lnkbtnUploadCourseFile.Click
        ' Request File Upload
        SetUserControlData(Page, New UploadFileData(UserControlKeyType.FileUploader, UserControlKeyType.SysAdminManageCourseDetails, _myInfo.CourseUpdateMode, _myInfo.CourseId, FileUploadType.CourseFile, False))
        ' The data is stored before the redirect so the uploader can read it; it names this
        ' control as the one to return to. On return, Page_Load picks up the uploaded file from
        ' the FileUploader key.
        Navigator.RedirectToUserControlByKey(UserControlKeyType.FileUploader)

    End Sub

    Protected Sub btnReviewCourse_Click(sender As Object, e As EventArgs) Handles btnReviewCourse.Click
        Throw New Exception("Not yet implemented")
    End Sub
    Private Sub checkAnswerAction()

    End Sub

    '
    ' Upload Supplemental File
    '
    Protected Sub lnkbtnUploadSupplementalCourseFile_Click(sender As Object, e As EventArgs) Handles lnkbtnUploadSupplementalCourseFile.Click
        ' Request File Upload
        SetUserControlData(Page, New UploadFileData(UserControlKeyType.FileUploader, UserControlKeyType.SysAdminManageCourseDetails, _myInfo.CourseUpdateMode, _myInfo.CourseId, FileUploadType.SupplementalFile, False))
        ' This matches the course file upload except for the SupplementalFile type, which
        ' addFileRecord uses to choose the supplemental table.
        Navigator.RedirectToUserControlByKey(UserControlKeyType.FileUploader)

    End Sub

    '
    ' Course Link Code
    '
    Protected Sub lnkbtnAddLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkbtnAddLink.Click
        ' Launch the Course Link Editor to Add A New Link ("add")
        SetUserControlData(Page, New CourseLinkEditorData(UserControlKeyType.CourseLinkEditor _
                                                          , UserControlKeyType.SysAdminManageCourseDetails _
                                                          , _myInfo.CourseId _
                                                          , utility.CourseLinkUpdateMode.add _
                                                          , -1))
        ' The id is -1 in add mode, as there is no link yet.
        Navigator.RedirectToUserControlByKey(UserControlKeyType.CourseLinkEditor)
    End Sub
    ''' <summary>
    ''' Deletes the question together with its answers only when no students are registered;
    ''' otherwise it shows a warning.
    ''' </summary>
    Private Sub deleteQuestion(ByVal testQuestionId As Integer)
        ' Delete Question (and all associted answers)
        If _myInfo.CourseHasStudents = False Then
            ' We are safe to delete...
            TestQuestionsController.TestQuestions_DeleteComplete(testQuestionId)
        Else
            ' Students have already registered for this Course... 
            ' no can do you can't delete Questions if Students have already registered for this Course
            ' This shouldn't ever happen since in this case the command button is hidden
            ShowModuleMessage("Sorry, since Students have already registered for this Course  you can't delete a Question.", utility.MessageType.IsWarning)
        End If


    End Sub
    ''' <summary>
    ''' Selects the first data row whose id label equals itemId. With no match, SelectedIndex is
    ''' left unchanged. The label must exist in each data row and hold an integer.
    ''' </summary>
    Private Sub selectGridViewRowByItemId(ByVal itemId As Integer, ByVal gv As GridView, ByVal labelControlId As String)
        For Each gvr As GridViewRow In gv.Rows
            If gvr.RowType = DataControlRowType.DataRow Then
                Dim lbl As Label = DirectCast(gvr.FindControl(labelControlId), Label)
                If CInt(lbl.Text) = itemId Then
                    ' This is the item we are looking for!
                    gv.SelectedIndex = gvr.RowIndex()
                    Return
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every command on this grid must carry a numeric CommandArgument, because it is converted
    ''' before the command name is checked. CInt throws on anything else, even for commands not
    ''' handled here.
    ''' </summary>
    Protected Sub gvClassLinkList_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvCourseLinkList.RowCommand
        ' Handle Delete, Up, and Down commands
        ' First get the row command argument which is always the course link id
        Dim courseLinkId As Integer = CInt(e.CommandArgument.ToString)
        ' Command names are compared in lower case, so markup may use any casing of
        ' deleteclasslink, up and down.
        Select Case e.CommandName.ToLower
            Case "deleteclasslink"
                ' Delete Course Link
                CourseLinksController.CourseLinks_Delete(courseLinkId)
                ' Now reload all existing course links
                loadCourseLinks()

            Case "up"
                reorderClassLinks(courseLinkId, reorder.direction.up)
            Case "down"
                reorderClassLinks(courseLinkId, reorder.direction.down)
        End Select

    End Sub
    ''' <summary>
    ''' The whole list is reordered in memory and saved back in one call, then the grid is rebound.
    ''' The row is selected again by id after the rebind, because the rebind replaces the rows and
    ''' the moved link now sits at a new index.
    ''' </summary>
    Private Sub reorderClassLinks(ByVal courseLinkId As Integer, ByVal direction As reorder.direction)
        ' REORDER COURSE LINKS:
        ' First load all existing course Links into a List, then sort by current order
        Dim courseLinksInfos As List(Of CourseLinksInfo) = CourseLinksController.CourseLinks_SelectBy_CourseID(_myInfo.CourseId)
        ' Now reorder according to courseLinksInfos
        reorder.ReorderCourseLinks(courseLinksInfos, courseLinkId, direction)
        ' Submit new Course Link Order
        CourseLinksController.CourseLinks_UpdateList(courseLinksInfos)
        'Reload grid
        loadCourseLinks()
        ' Select Set to active link row
        gridViewHelper.selectGridViewRowByItemId(courseLinkId, gvCourseLinkList, "lblCourseLinkID")
    End Sub


    Protected Sub gvClassLinkList_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvCourseLinkList.RowDataBound
        ' Format each row (populate buttons with proper and working images and set up the UpdatePanel)
        If e.Row.RowType = DataControlRowType.DataRow Then
            ' Add alert messages before deleting a Course Link
            Dim myCourseLinkInfo As CourseLinksInfo = DirectCast(e.Row.DataItem, CourseLinksInfo)
            Dim imgbtnLinkDelete As ImageButton = DirectCast(e.Row.FindControl("imgbtnLinkDelete"), ImageButton)
            ' Returning false from confirm cancels the postback, so the deleteclasslink command
            ' only reaches RowCommand when the user agrees.
            imgbtnLinkDelete.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete the Course Link [" & myCourseLinkInfo.LinkTitle & "] ?')")
        End If

    End Sub

    '
    ' Course Supplemental File Code
    '
    Protected Sub gvSupplementalFileList_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvCourseSuppFileList.RowCommand
        ' Handle Delete, Up, and Down commands and any actions...
        ' First get the row command argument which is always the File Id
        Dim courseSuppFileId As Integer = CInt(e.CommandArgument.ToString)
        ' This grid and the course file grid both use the command name deletefile, compared in
        ' lower case.
        Select Case e.CommandName.ToLower
            Case "deletefile"
                Dim myCourseSuppFile As CourseSuppFilesInfo
                ' The check is repeated here as well as in RowDataBound, so the delete is refused
                ' even if the command arrives while the course has students.
                If _myInfo.CourseHasStudents = False Then
                    myCourseSuppFile = CourseSuppFilesController.CourseSuppFiles_SelectByID(courseSuppFileId)

                    ' We have a record, If this File is stored on the server, delete the physical file from our disk space
                    Dim sNetFilePath As String = myCourseSuppFile.WebFileSystemPath & myCourseSuppFile.WebFileSystemFileName
                    ' The stored path and file name are joined exactly as stored, so
                    ' WebFileSystemPath must end with a directory separator for the full path to
                    ' be right.
                    Dim fiNetFileToBeDeleted As FileInfo = New FileInfo(sNetFilePath)
                    ' A missing file or a failed delete is only logged. The record is still
                    ' deleted below so the grid no longer lists it.
                    If fiNetFileToBeDeleted.Exists = True Then
                        ' Delete this file
                        Try
                            fiNetFileToBeDeleted.Delete()
                        Catch ex As Exception
                            LogException("SysAdminManageCourseDetails", "Could NOT delete the file [" & sNetFilePath & "] while deleted a Course Supplemental File for CourseID: " & _myInfo.CourseId.ToString, PortalSettings, UserId)
                        End Try
                    Else
                        LogException("SysAdminManageCourseDetails", "Could NOT delete the file [" & sNetFilePath & "] while deleted a Course File Supplemental for CourseID: " & _myInfo.CourseId.ToString, PortalSettings, UserId)
                    End If
                    ' Now Delete the actual record
                    Try
                        ' Delete Course Supplemental File Record
                        CourseSuppFilesController.CourseSuppFiles_Delete(myCourseSuppFile)
                    Catch ex As Exception
                        LogException("SysAdminManageCourseDetails", "Could NOT delete the Course Supplemental File record for CourseID: " & _myInfo.CourseId.ToString, PortalSettings, UserId)
                    End Try
                    ' Now reload all existing supplemental files to be safe
                    loadCourseSuppFiles()
                Else
                    ' Students have already registered for this Course... 
                    ' no can do you can't delete a Supplemental File if Students have already registered for this Course
                    ' This shouldn't ever happen since in this case the command button is hidden
                    ShowModuleMessage("Sorry, since Students have already registered for this Course  you can't delete a Supplemental File.", utility.MessageType.IsWarning)
                End If

            Case "up"
                reorderCourseSuppFiles(courseSuppFileId, reorder.direction.up)
            Case "down"
                reorderCourseSuppFiles(courseSuppFileId, reorder.direction.down)
        End Select
    End Sub
    Protected Sub gvSupplementalFileList_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvCourseSuppFileList.RowDataBound
        ' Format each row (populate buttons with proper and working images and set up the UpdatePanel)
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim myCourseSuppFileInfo As CourseSuppFilesInfo = DirectCast(e.Row.DataItem, CourseSuppFilesInfo)

            'Populate Link filepath
            Dim lnkCourseSuppFile = DirectCast(e.Row.FindControl("lnkCourseSuppFile"), HyperLink)
            ' The link is built from the portal's upload URL and the stored file name, not from
            ' WebFileSystemPath, which the delete code uses as a disk location.
            lnkCourseSuppFile.NavigateUrl = fileUploadHelper.GetUploadFileLinkPath(PortalId) & myCourseSuppFileInfo.WebFileSystemFileName

            ' Add alert messages before deleting a Course File
            Dim imgbtnSuppDelete As ImageButton = DirectCast(e.Row.FindControl("imgbtnSuppDelete"), ImageButton)
            ' HIDE command button if Students have already registered for this Course:
            If _myInfo.CourseHasStudents = False Then
                imgbtnSuppDelete.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete the Supplemental Course File [" & myCourseSuppFileInfo.FileTitle & "] ?')")
            Else
                ' Students have already registered for this Course... Hide the Delete command
                imgbtnSuppDelete.Visible = False
            End If
        End If

    End Sub

    '
    ' Course File Code
    '
    Protected Sub gvCourseFileList_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvCourseFileList.RowCommand
        ' Handle Delete, Up, and Down commands and any actions...
        ' First get the row command argument which is always the File Id
        Dim courseFileId As Integer = CInt(e.CommandArgument.ToString)
        Select Case e.CommandName.ToLower
            Case "deletefile"
                Dim myCourseFile As CourseFilesInfo
                ' This is the same server-side check as for supplemental files, independent of the
                ' hidden button.
                If _myInfo.CourseHasStudents = False Then
                    myCourseFile = CourseFilesController.CourseFiles_SelectByID(courseFileId)
                    ' External URL entries have no file on this server, so only their record is
                    ' deleted.
                    If myCourseFile.IsExternalURL = False Then
                        ' We have a record, If this File is stored on the server, delete the physical file from our disk space
                        Dim sNetFilePath As String = myCourseFile.WebFileSystemPath & myCourseFile.WebFileSystemFileName
                        Dim fiNetFileToBeDeleted As FileInfo = New FileInfo(sNetFilePath)
                        If fiNetFileToBeDeleted.Exists = True Then
                            ' Delete this file
                            Try
                                fiNetFileToBeDeleted.Delete()
                            Catch ex As Exception
                                LogException("SysAdminManageCourseDetails", "Could NOT delete the file [" & sNetFilePath & "] while deleted a Course File for CourseID: " & _myInfo.CourseId.ToString, PortalSettings, UserId)
                            End Try
                        Else
                            LogException("SysAdminManageCourseDetails", "Could NOT delete the file [" & sNetFilePath & "] while deleted a Course File for CourseID: " & _myInfo.CourseId.ToString, PortalSettings, UserId)
                        End If
                    End If
                    ' Now Delete the actual record
                    Try
                        ' Delete Course File Record
                        CourseFilesController.CourseFiles_Delete(myCourseFile)
                    Catch ex As Exception
                        ' A failed record delete is logged but not shown to the user. The reload
                        ' below then still lists the record.
                        LogException("SysAdminManageCourseDetails", "Could NOT delete the Course File record for CourseID: " & _myInfo.CourseId.ToString, PortalSettings, UserId)
                    End Try
                    ' Now reload all existing course files to be safe
                    loadCourseFiles()
                Else
                    ' Students have already registered for this Course... 
                    ' no can do you can't delete a Course File if Students have already registered for this Course
                    ' This shouldn't ever happen since in this case the command button is hidden
                    ShowModuleMessage("Sorry, since Students have already registered for this Course  you can't delete a Course File.", utility.MessageType.IsWarning)
                End If
            Case "up"
                reorderCourseFiles(courseFileId, reorder.direction.up)
            Case "down"
                reorderCourseFiles(courseFileId, reorder.direction.down)
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same steps as reorderClassLinks: reorder in memory, save the full list, rebind,
    ''' then select the moved row by id. The selection must come after the rebind.
    ''' </summary>
    Private Sub reorderCourseFiles(ByVal courseFileId As Integer, ByVal direction As reorder.direction)
        ' REORDER COURSE FILE:
        ' First load all existing course Files into a List, then sort by current order
        Dim courseFileInfos As List(Of CourseFilesInfo) = CourseFilesController.CourseFiles_SelectBy_CourseID(_myInfo.CourseId)
        ' Now reorder according to courseFileInfos
        reorder.ReorderCourseFiles(courseFileInfos, courseFileId, direction)
        ' Submit new Course File Order
        CourseFilesController.CourseFiles_UpdateList(courseFileInfos)
        'Reload grid
        loadCourseFiles()
        ' Select Set to active file row
        gridViewHelper.selectGridViewRowByItemId(courseFileId, gvCourseFileList, "lblCourseFileID")
    End Sub
    ''' <summary>
    ''' Works as reorderCourseFiles does, for supplemental files. The label id passed for row
    ''' selection must match the id label in this grid's row template.
    ''' </summary>
    Private Sub reorderCourseSuppFiles(ByVal courseSuppFileId As Integer, ByVal direction As reorder.direction)
        ' REORDER COURSE SUPPLEMENTAL FILE:
        ' First load all existing course Supplemental Files into a List, then sort by current order
        Dim courseSuppFileInfos As List(Of CourseSuppFilesInfo) = CourseSuppFilesController.CourseSuppFiles_SelectBy_CourseID(_myInfo.CourseId)
        ' Now reorder according to courseSuppFileInfos
        reorder.ReorderCourseSuppFiles(courseSuppFileInfos, courseSuppFileId, direction)
        ' Submit new Course File Order
        CourseSuppFilesController.CourseSuppFiles_UpdateList(courseSuppFileInfos)
        'Reload grid
        loadCourseSuppFiles()
        ' Select Set to active file row
        gridViewHelper.selectGridViewRowByItemId(courseSuppFileId, gvCourseSuppFileList, "lblCourseSuppFileID")
    End Sub
    Protected Sub gvCourseFileList_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvCourseFileList.RowDataBound
        ' Format each row (populate buttons with proper and working images and set up the UpdatePanel)
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim myCourseFileInfo As CourseFilesInfo = DirectCast(e.Row.DataItem, CourseFilesInfo)

            'Populate Link or Document filepath
            Dim lnkCourseFile = DirectCast(e.Row.FindControl("lnkCourseFile"), HyperLink)
            ' External entries link straight to their stored URL. Local ones go through the
            ' portal's upload URL.
            If Not myCourseFileInfo.IsExternalURL Then
                lnkCourseFile.NavigateUrl = fileUploadHelper.GetUploadFileLinkPath(PortalId) & myCourseFileInfo.WebFileSystemFileName
            Else
                lnkCourseFile.NavigateUrl = myCourseFileInfo.ExternalURL
            End If

            ' Add alert messages before deleting a Course File
            Dim imgbtnCourseFileDelete As ImageButton = DirectCast(e.Row.FindControl("imgbtnCourseFileDelete"), ImageButton)
            ' HIDE command button if Students have already registered for this Course:
            If _myInfo.CourseHasStudents = False Then
                ' The same hide-or-confirm rule applies as in the supplemental grid. The title is
                ' shown in the confirm text so the user can see which file is meant.
                imgbtnCourseFileDelete.Attributes.Add("onclick", "javascript:return confirm('Are you sure you want to delete the Course File [" & myCourseFileInfo.FileTitle & "] ?')")
            Else
                ' Students have already registered for this Course... Hide the Delete command
                imgbtnCourseFileDelete.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' The request is refused here when students are registered, before AddNewQuestion repeats the
    ''' same check.
    ''' </summary>
    Protected Sub TestQuestionList1_AddTestQuestionRequest(sender As Object) Handles TestQuestionList1.AddTestQuestionRequest
        ' Trying to add a new Test Question
        If _myInfo.CourseHasStudents = False Then
            ' Add a new Question to this Course! 
            AddNewQuestion()
        Else
            ' Students have already registered for this Course... no can do you can't add more Quewstions if 
            ' Students have already registered for this Course !
            ShowModuleMessage("Sorry, since Students have already registered for this Course  you can't add a new Question.", utility.MessageType.IsWarning)
        End If

    End Sub

    ''' <summary>
    ''' The mode from TestQuestionList1 is passed on unchanged to the editor, together with the
    ''' course id and the student flag.
    ''' </summary>
    Protected Sub TestQuestionList1_EditTestQuestionRequest(sender As Object, questionUpdateMode As utility.QuestionUpdateMode, testQuestionId As Integer) Handles TestQuestionList1.EditTestQuestionRequest
        ' Trying to edit or delete a Test Question.

        If _myInfo.CourseHasStudents = False Then
            ' Hand Editing or Deleting a Test Question back to the Test Question Editor
            SetUserControlData(Page, New TestQuestionEditorData(UserControlKeyType.TestQuestionEditor _
                                                , UserControlKeyType.SysAdminManageCourseDetails _
                                                , _myInfo.CourseUpdateMode _
                                                , _myInfo.CourseId _
                                                , _myInfo.CourseHasStudents _
                                                , questionUpdateMode _
                                                , testQuestionId))
            Navigator.RedirectToUserControlByKey(UserControlKeyType.TestQuestionEditor)
        Else
            ' Students have already registered for this Course... no can do you can't edit a Quewstion if 
            ' Students have already registered for this Course
            ShowModuleMessage("Sorry, since Students have already registered for this Course  you can't edit a Question.", utility.MessageType.IsWarning)
        End If

    End Sub

    '
    ' Treview handling
    '
    Protected Sub tvQuestions_SelectedNodeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvQuestions.SelectedNodeChanged
        ' Launch the Test Question Editor or the Test Answer Editor depending on the Node selected
        ' If Question Node selected, then hand off control to the Test Question Editor 
        ' If Answer Node seelected, then hand off control to the Test Answer Editor

        ' First identify the value (not text) of the selected node
        ' id will always be in this format:
        ' q = Question, plus TestQuestionId, e.g. "q34"
        ' a = Answer,   plus TestAnswerId, e.g. "a12"
        Dim nodeValue As String = tvQuestions.SelectedNode.Value
        ' Node values are built in loadTreeQandA as one letter plus an id, such as "q34" or "a12",
        ' so stripping the first character leaves the id: "q34" gives 34. A value with any other
        ' first letter falls through the Select Case and nothing happens.
        Dim testQuestionId As Integer
        Dim testAnswerId As Integer

        ' identify the Question ID
        Select Case Left(nodeValue, 1).ToLower
            Case "q"
                ' This is a Question level node
                ' get TestQuestionId as a numeric value
                testQuestionId = Integer.Parse(Right(nodeValue, Len(nodeValue) - 1))

                ' Send Data to Test Question Editor 
                ' Question Update Mode = Edit
                SetUserControlData(Page, New TestQuestionEditorData(UserControlKeyType.TestQuestionEditor _
                                                    , UserControlKeyType.SysAdminManageCourseDetails _
                                                    , _myInfo.CourseUpdateMode _
                                                    , _myInfo.CourseId _
                                                    , _myInfo.CourseHasStudents _
                                                    , QuestionUpdateMode.edit _
                                                    , testQuestionId))
                Navigator.RedirectToUserControlByKey(UserControlKeyType.TestQuestionEditor)

            Case "a"
                ' This is an Answer Node
                ' get TestAnswerId as a numeric valur
                testAnswerId = Integer.Parse(Right(nodeValue, Len(nodeValue) - 1))
                ' get Parent Node Value (that hold the TestQuestionId) to get the TestQuestionId as a numeric value
                nodeValue = tvQuestions.SelectedNode.Parent.Value
                testQuestionId = Integer.Parse(Right(nodeValue, Len(nodeValue) - 1))

                ' Send Data to Test Answer Editor 
                SetUserControlData(Page, New TestAnswerEditorData(UserControlKeyType.TestAnswerEditor _
                                            , UserControlKeyType.SysAdminManageCourseDetails _
                                            , _myInfo.CourseUpdateMode _
                                            , _myInfo.CourseId _
                                            , _myInfo.CourseHasStudents _
                                            , QuestionUpdateMode.edit _
                                            , testQuestionId _
                                            , AnswerUpdateMode.edit _
                                            , testAnswerId))
                Navigator.RedirectToUserControlByKey(UserControlKeyType.TestAnswerEditor)

        End Select

    End Sub
    Protected Sub btnCourseList_Click(sender As Object, e As EventArgs) Handles btnCourseList.Click
        ' Show the Course List
        Navigator.RedirectToUserControlByKey(UserControlKeyType.SysAdminDashboard)
    End Sub

    '
    ' Question Edit Treeview filter functions
    '
    Protected Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        ' Return to whatever module lead to this module
        Navigator.RedirectToUserControlByKey(_myInfo.ReturnToUserControlKey)

    End Sub
    Protected Sub lnkbtnExpandAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkbtnExpandAll.Click
        tvQuestions.ExpandAll()
    End Sub
    Protected Sub lnkbtnCollapseAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkbtnCollapseAll.Click
        tvQuestions.CollapseAll()
    End Sub
    Protected Sub lnkbtnAddNewQuestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkbtnAddNewQuestion.Click
        ' Add a new Question to this Course! 
        AddNewQuestion()

    End Sub
    Private Sub AddNewQuestion()
        ' The redirect to the editor only happens when no students are registered.
        If _myInfo.CourseHasStudents = False Then
            ' Hand Add A Test Questions back to the Test Question Editor
            SetUserControlData(Page, New TestQuestionEditorData(UserControlKeyType.TestQuestionEditor _
                                               , UserControlKeyType.SysAdminManageCourseDetails _
                                               , _myInfo.CourseUpdateMode _
                                               , _myInfo.CourseId _
                                               , _myInfo.CourseHasStudents _
                                               , QuestionUpdateMode.add _
                                               , -1))
            ' The question id is -1 in add mode, as no question exists yet.
            Navigator.RedirectToUserControlByKey(UserControlKeyType.TestQuestionEditor)
        Else
            ' Students have already registered for this Course... no can do you can't add more Quewstions if 
            ' Students have already registered for this Course is_myInfo.CourseHasStudents = True
            ' This shouldn't ever happen since in this case the command button is hidden
            ShowModuleMessage("Sorry, since Students have already registered for this Course you can't add a new Question.", utility.MessageType.IsWarning)
        End If
    End Sub

    Protected Sub lnkbtnShowLegend_Click(sender As Object, e As EventArgs) Handles lnkbtnShowLegend.Click
        ' Toggle display of question tree nav legend
        If lnkbtnShowLegend.Text = CAPTION_HIDE_LEGEND Then
            ' We currently show the Legend, so switch to hide it 
            lnkbtnShowLegend.Text = CAPTION_SHOW_LEGEND
            pnlQuestionTreeLegend.Visible = False
        Else
            ' We current hidd the Legend, so show it!
            lnkbtnShowLegend.Text = CAPTION_HIDE_LEGEND
            pnlQuestionTreeLegend.Visible = True
        End If
    End Sub

    Protected Sub gvCourseFileList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles gvCourseFileList.SelectedIndexChanged

    End Sub

End Class
