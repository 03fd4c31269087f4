' Builds paths for a portal's course-file upload folder and gives files GUID-based names.
' GetUploadFilePath maps "~/Portals/{portalId}/eLearningCourseFiles/" to disk and can create it;
' GetUploadFileLinkPath returns the same folder as an app-relative URL, for example
' "~/Portals/3/eLearningCourseFiles/". CloneUploadedFile copies a stored file to a fresh GUID name
' in the same folder.
Imports System
Imports System.IO

''' <summary>
''' Logic code for CourseFiles table
''' </summary>
''' <remarks></remarks>
Public Class fileUploadHelper

    Public Const UPLOAD_FOLDER_NAME As String = "eLearningCourseFiles"

    Public Enum FileUploadType As Integer
        CourseFile
        SupplementalFile
    End Enum

    Public Shared Function GetUploadFilePath(ByVal page As System.Web.UI.Page, ByVal portalId As Integer) As String

        ' This overload never creates the folder; it only maps the path.
        Return GetUploadFilePath(page, portalId, False)

    End Function

    Public Shared Function GetUploadFileLinkPath(ByVal portalId As Integer) As String

        Return "~/Portals/" + portalId.ToString + "/" + UPLOAD_FOLDER_NAME + "/"

    End Function

    Public Shared Function GetUploadFilePath(ByVal page As System.Web.UI.Page, ByVal portalId As Integer, ByVal createIfNotFound As Boolean) As String

        Dim Path As String = page.Server.MapPath("~/Portals/" + portalId.ToString + "/" + UPLOAD_FOLDER_NAME + "/")
        ' The folder is created only when the caller asks and it does not already exist.
        If (createIfNotFound AndAlso Not System.IO.Directory.Exists(Path)) Then

            System.IO.Directory.CreateDirectory(Path)

        End If
        Return Path

    End Function

    Public Shared Function GetNewUploadFileName(ByVal fileExt As String) As String

        ' fileExt must include its dot, such as ".pdf", because it is appended directly after the
        ' GUID.
        Return System.Guid.NewGuid.ToString + fileExt

    End Function

    Public Shared Function CloneUploadedFile(ByVal path As String, ByVal filename As String) As FileInfo

        Try
            ' The path and name are joined by plain concatenation, so the path must end with a
            ' separator.
            Dim pathAndName As String = path + filename
            Dim f As FileInfo = New FileInfo(pathAndName)
            Dim newFileName As String = path + GetNewUploadFileName(f.Extension)
            ' File.Copy does not overwrite, so it would throw if the target existed; the fresh
            ' GUID name avoids such clashes.
            System.IO.File.Copy(pathAndName, newFileName)
            Return New FileInfo(newFileName)
        Catch ex As Exception
            ' The message includes the full source path, and the original exception is kept as
            ' InnerException.
            Throw New Exception("Unable to Clone the file " + path + filename + " because: " + ex.Message, ex)
        End Try

    End Function

End Class
