Imports System.IO
Imports Aspose.Pdf
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>
''' The completion certificate of one course-student, sent to the browser as a PDF. StudentDashboard
''' links here from a passed course with PID, CourseStudentID and TabModuleId in the address; the texts
''' come from that tab module's certificate settings, and each view is recorded in CertViewHistory.
''' This is a plain page, not a module control: a module base of its own gives it DNN's current user
''' and portal settings.
''' </summary>
Partial Public Class certificatePage
    Inherits System.Web.UI.Page

    Protected WithEvents lblMessage As Global.System.Web.UI.WebControls.Label

    Private ReadOnly _dnn As New DotNetNuke.Entities.Modules.PortalModuleBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim portalId As Integer
        Dim courseStudentId As Integer
        Dim tabModuleId As Integer

        If Not (Integer.TryParse(Request.QueryString("PID"), portalId) _
                AndAlso Integer.TryParse(Request.QueryString("CourseStudentID"), courseStudentId) _
                AndAlso Integer.TryParse(Request.QueryString("TabModuleId"), tabModuleId)) Then
            showMessage("This certificate address is incomplete. Please open the certificate from your dashboard.")
            Exit Sub
        End If

        Dim userId As Integer = _dnn.UserId
        Try

            'only the student who took the course may see the certificate, and only for a passed course
            Dim courseStudent As CourseStudentsInfo = CourseStudentsController.CourseStudents_SelectByID(courseStudentId)
            Dim student As StudentsInfo = Nothing
            If courseStudent IsNot Nothing Then
                student = StudentsController.Students_SelectByID(courseStudent._StudentID)
            End If
            If student Is Nothing OrElse student._UserID <> userId Then
                showMessage("Sorry, this certificate is not available to you.")
                Exit Sub
            End If
            If Not settingsHelper.AllowCertificates(tabModuleId) Then
                showMessage("Certificates are not available.")
                Exit Sub
            End If
            If Not courseStudent.HasPassed Then
                showMessage("View and Print Certificate not available yet for this Course")
                Exit Sub
            End If

            Dim course As CoursesInfo = CoursesController.Courses_SelectByID(courseStudent._CourseID)
            Dim studentName As String = dnnHelper.GetDnnUserInfoByUserId(portalId, student._UserID).DisplayName

            Dim pdf1 As Pdf = buildCertificate(tabModuleId, studentName, course, courseStudent)

            'record this view of the certificate
            Dim viewInfo As New CertViewHistoryInfo
            viewInfo._CourseStudentID = courseStudent.CourseStudentID
            viewInfo.CreatedByUser = userId
            viewInfo.CreatedDate = DateTime.Now.ToString
            CertViewHistoryController.CertViewHistory_Insert(viewInfo)

            pdf1.Save("Certificate.pdf", SaveType.OpenInBrowser, Response)
            'the PDF is the whole response: nothing of the page markup may follow it
            Response.Flush()
            Response.SuppressContent = True
            Context.ApplicationInstance.CompleteRequest()
        Catch ex As Exception
            utility.LogException(ex, "building the certificate of CourseStudentID " & courseStudentId.ToString, _dnn.PortalSettings)
            showMessage(utility.PrepExceptionContextMsg("building your certificate"))
        End Try

    End Sub

    ''' <summary>
    ''' One landscape page, centred rows from top to bottom: title, introduction, student, course,
    ''' completion date, CEUs, educator credentials, the bottom spacing, signator and educator info.
    ''' </summary>
    Private Function buildCertificate(ByVal tabModuleId As Integer, ByVal studentName As String, ByVal course As CoursesInfo, ByVal courseStudent As CourseStudentsInfo) As Pdf

        Dim pdf1 As New Pdf
        Dim sec1 As Section = pdf1.Sections.Add()
        sec1.IsLandscape = True

        'the background image is uploaded on the Configuration screen and stored as a virtual path
        Dim bkgdImage As String = settingsHelper.CertBackgroundImage(tabModuleId)
        If bkgdImage <> String.Empty AndAlso File.Exists(Server.MapPath(bkgdImage)) Then
            sec1.BackgroundImageFile = Server.MapPath(bkgdImage)
        End If

        Dim tab1 As New Table
        sec1.Paragraphs.Add(tab1)

        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), settingsHelper.CertTitle(tabModuleId), 30, AlignmentType.Center)
        tab1.Rows.Add().FixedRowHeight = 24
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), settingsHelper.CourseCompletionIntro(tabModuleId), 14, AlignmentType.Center)
        tab1.Rows.Add().FixedRowHeight = 12
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), studentName, "Arial", 26, "#000000", AlignmentType.Center, True)
        tab1.Rows.Add().FixedRowHeight = 12
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), course.CourseName, 18, AlignmentType.Center)
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), "Course " & course.CourseIDNumber & ", completed " & utility.FormatStringDateTime(courseStudent.DateCompleted, "MMMM d, yyyy"), 12, AlignmentType.Center)
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), course.CEUs.ToString & " " & settingsHelper.CEUDescriptor(tabModuleId), 12, AlignmentType.Center)
        tab1.Rows.Add().FixedRowHeight = 12
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), settingsHelper.EducatorCredentials(tabModuleId), 10, AlignmentType.Center)

        'the space left above the signature
        tab1.Rows.Add().FixedRowHeight = settingsHelper.BottomSpacing(tabModuleId)

        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), "______________________________", 14, AlignmentType.Center)
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), settingsHelper.SignatorProfessionalName(tabModuleId), 14, AlignmentType.Center)
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), settingsHelper.SignatorTitle(tabModuleId), 11, AlignmentType.Center)
        tab1.Rows.Add().FixedRowHeight = 12
        asposePdfHelper.addTableRowCell(tab1.Rows.Add(), settingsHelper.EducatorInfo(tabModuleId), 9, AlignmentType.Center)

        Return pdf1

    End Function

    Private Sub showMessage(ByVal message As String)
        lblMessage.Text = Server.HtmlEncode(message)
    End Sub

End Class
