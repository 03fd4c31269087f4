' Stand-in for DotNetNuke: DotNetNuke.Services.Mail (the message is written as an .eml file into the
' folder named by the appSetting MailPickupFolder; nothing is sent over the network).
Imports System.Configuration
Imports System.Net.Mail
Imports System.Web.Hosting

Namespace DotNetNuke.Services.Mail

    Public Enum MailPriority
        Normal = 0
    End Enum

    Public Enum MailFormat
        Html = 1
    End Enum

    Public Class Mail

        ''' <summary>
        ''' Builds the message (addresses separated by ";" or ","; attachments by "|" or ";") and drops
        ''' it as an .eml file into the pickup folder (created when missing). The SMTP server and
        ''' credentials are taken but not used. Returns "" when written, else the error text.
        ''' </summary>
        Public Shared Function SendMail(mailFrom As String, mailTo As String, cc As String, bcc As String, priority As MailPriority, subject As String, bodyFormat As MailFormat, bodyEncoding As Text.Encoding, body As String, attachment As String, smtpServer As String, smtpAuthentication As String, smtpUsername As String, smtpPassword As String) As String
            Try
                Using msg As New MailMessage()
                    msg.From = New MailAddress(mailFrom)
                    AddAddresses(msg.To, mailTo)
                    AddAddresses(msg.CC, cc)
                    AddAddresses(msg.Bcc, bcc)
                    msg.Priority = Net.Mail.MailPriority.Normal
                    msg.Subject = If(subject, String.Empty)
                    msg.IsBodyHtml = (bodyFormat = MailFormat.Html)
                    msg.BodyEncoding = If(bodyEncoding, Text.Encoding.UTF8)
                    msg.SubjectEncoding = msg.BodyEncoding
                    msg.Body = If(body, String.Empty)
                    If Not String.IsNullOrEmpty(attachment) Then
                        For Each f As String In attachment.Split(New Char() {"|"c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                            msg.Attachments.Add(New Attachment(f.Trim()))
                        Next
                    End If
                    Using client As New SmtpClient()
                        client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                        client.PickupDirectoryLocation = PickupFolder()
                        client.Send(msg)
                    End Using
                End Using
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Private Shared Sub AddAddresses(list As MailAddressCollection, addresses As String)
            If String.IsNullOrEmpty(addresses) Then Return
            For Each a As String In addresses.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                If a.Trim().Length > 0 Then list.Add(New MailAddress(a.Trim()))
            Next
        End Sub

        ''' <summary>The appSetting MailPickupFolder (an absolute path, or "~/..." in the site); created when missing.</summary>
        Private Shared Function PickupFolder() As String
            Dim folder As String = ConfigurationManager.AppSettings("MailPickupFolder")
            If String.IsNullOrEmpty(folder) Then Throw New ConfigurationErrorsException("The appSetting MailPickupFolder is not set.")
            If folder.StartsWith("~") AndAlso HostingEnvironment.IsHosted Then folder = HostingEnvironment.MapPath(folder)
            IO.Directory.CreateDirectory(folder)
            Return folder
        End Function

    End Class

End Namespace
