''' <summary>
''' Sends one HTML email through the DotNetNuke mail service. Field initializers read the host SMTP
''' server, authentication mode, user name and password from the host settings when an instance is
''' created, so those values are fixed for the life of that instance. Callers set the address,
''' subject, body and attachment properties and then call SendEmail. SendEmail wraps Body in a
''' fixed-width table inside a full HTML document and passes it, together with the host SMTP values,
''' to Mail.SendMail.
''' </summary>
Public Class sendMailHelper

    ''' <summary>
    ''' Declared before the SMTP fields because VB runs field initializers in declaration order, and
    ''' those fields index this dictionary.
    ''' </summary>
    Private hostSettings As System.Collections.Generic.Dictionary(Of String, String) = DotNetNuke.Entities.Controllers.HostController.Instance.GetSettingsDictionary()

    ''' <summary>
    ''' If the host settings lack this key, the dictionary indexer throws KeyNotFoundException while
    ''' the object is being constructed.
    ''' </summary>
    Private smtpServer As String = Convert.ToString(hostSettings("SMTPServer"))
    Private smtpAuthentication As String = Convert.ToString(hostSettings("SMTPAuthentication"))
    Private smtpUsername As String = Convert.ToString(hostSettings("SMTPUsername"))
    Private smtpPassword As String = Convert.ToString(hostSettings("SMTPPassword"))

    Dim _fromEmail As String
    Public Property FromEmail() As String
        Get
            Return _fromEmail
        End Get
        Set(value As String)
            _fromEmail = value
        End Set
    End Property

    Dim _toEmail As String
    Public Property ToEmail() As String
        Get
            Return _toEmail
        End Get
        Set(value As String)
            _toEmail = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so an unset CC, BCC or attachment still
    ''' passes a string to SendMail.
    ''' </summary>
    Dim _ccEmail As String = ""
    Public Property CCEmail() As String
        Get
            Return _ccEmail
        End Get
        Set(value As String)
            _ccEmail = value
        End Set
    End Property

    Dim _bccEmail As String = ""
    Public Property BCCEmail() As String
        Get
            Return _bccEmail
        End Get
        Set(value As String)
            _bccEmail = value
        End Set
    End Property

    Dim _subject As String
    Public Property Subject() As String
        Get
            Return _subject
        End Get
        Set(value As String)
            _subject = value
        End Set
    End Property

    Dim _body As String
    Public Property Body() As String
        Get
            Return _body
        End Get
        Set(value As String)
            _body = value
        End Set
    End Property

    Dim _attachment As String = ""
    Public Property Attachment() As String
        Get
            Return _attachment
        End Get
        Set(value As String)
            _attachment = value
        End Set
    End Property

    Public Sub SendEmail()
        Dim bodyTable As String = "" 'used to store initial body table text
        bodyTable += "<table width=625>" 'begin body table creation
        bodyTable += "<tr>"

        ' Body is inserted as is, so any HTML markup it contains renders as markup inside the
        ' table cell.
        bodyTable += "<td>" + Body + "</td>"
        bodyTable += "</tr>"
        bodyTable += "</table>"

        'used to modify body variable and send the entire message to subscribers
        Dim htmlStart As String = ""
        htmlStart += "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">"
        htmlStart += "<HTML><HEAD><TITLE></TITLE>"
        htmlStart += "<META http-equiv=Content-Type content=""text/html; charset=utf-8"">"
        htmlStart += "</HEAD><BODY>"
        Dim htmlEnd As String = "</BODY></HTML>"
        ' Body is overwritten with the wrapped document, so calling SendEmail twice on the same
        ' instance nests a second document inside the first.
        Body = htmlStart + bodyTable + htmlEnd
        'send email
        DotNetNuke.Services.Mail.Mail.SendMail(FromEmail, ToEmail, CCEmail, BCCEmail, DotNetNuke.Services.Mail.MailPriority.Normal, Subject, DotNetNuke.Services.Mail.MailFormat.Html, System.Text.Encoding.UTF8, Body, Attachment, smtpServer, smtpAuthentication, smtpUsername, smtpPassword)
    End Sub

End Class
