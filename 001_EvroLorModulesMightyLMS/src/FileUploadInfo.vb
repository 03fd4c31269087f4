' Holds the details of one uploaded course or supplemental file. It is marked serializable, takes
' its extension from the file name, and parses the player size from text.
Imports System.IO

''' <summary>
''' Class representing a single uploaded course file
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class FileUploadInfo

    Public UploadType As fileUploadHelper.FileUploadType
    Public FileName As String
    Public FileExtension As String
    Public UploadedToPath As String
    Public UploadToFileName As String
    Public FileTitle As String
    Public FileDesc As String
    Public PlayerWidth As Integer
    Public PlayerHeight As Integer

    Sub New(ByVal uploadType As fileUploadHelper.FileUploadType, _
            ByVal fileName As String, _
            ByVal uploadedToPath As String, _
            ByVal uploadedToFileName As String, _
            ByVal fileTitle As String, _
            ByVal fileDesc As String, _
            ByVal playerWidth As String, _
            ByVal playerHeight As String)

        Me.UploadType = uploadType
        Me.FileName = fileName
        ' FileInfo is used here only to read the extension, which keeps its dot; for example,
        ' "intro.mp4" gives ".mp4".
        Dim f As New FileInfo(fileName)
        Me.FileExtension = f.Extension
        Me.UploadedToPath = uploadedToPath
        Me.UploadToFileName = uploadedToFileName
        Me.FileTitle = fileTitle
        Me.FileDesc = fileDesc
        ' Prefixing "0" lets a blank or whitespace-only size parse as 0, while "320" becomes
        ' "0320" and so 320. Non-numeric or negative text such as "-5" still throws
        ' FormatException.
        Me.PlayerWidth = Integer.Parse("0" + playerWidth.Trim)
        Me.PlayerHeight = Integer.Parse("0" + playerHeight.Trim)

    End Sub

End Class
