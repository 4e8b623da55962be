' Sends HTML email over SMTP using server settings held in shared fields. Setup must run first,
' because SendMailMessage reads the server, SSL flag, port, credentials and global BCC only from
' those fields. Because the state is shared, every caller in the process uses the same server and
' credentials, and the last Setup call wins.
Imports System.Net.Mail
Imports System.Net

Public Class MailHelper
    Public Shared m_EmailSMTPServer As String
    Public Shared m_EmailUseSSL As Boolean
    Public Shared m_EmailPort As Integer
    Public Shared m_EmailUserID As String
    Public Shared m_EmailPassword As String
    Public Shared m_BCC As String

    Public Shared Sub Setup(ByVal pEmailSMTPServer As String, ByVal pEmailUseSSL As Boolean, ByVal pEmailPort As Integer, ByVal pEmailUserID As String, ByVal pEmailPassword As String, ByVal pBCC As String)
        m_EmailSMTPServer = pEmailSMTPServer
        m_EmailUseSSL = pEmailUseSSL
        m_EmailPort = pEmailPort
        m_EmailUserID = pEmailUserID
        m_EmailPassword = pEmailPassword
        m_BCC = pBCC
    End Sub

    Public Shared Sub SendMailMessage(ByVal from As String, ByVal recepient As String, ByVal bcc As String, ByVal cc As String, ByVal subject As String, ByVal body As String)
        Dim Message As New System.Net.Mail.MailMessage()
        Message.From = New MailAddress(from)
        Message.To.Add(recepient)
        ' A BCC address is added only when the shared m_BCC set by Setup is non-empty.
        If Not m_BCC Is Nothing And Not m_BCC = String.Empty Then
            Message.Bcc.Add(m_BCC)
        End If

        If Not cc Is Nothing And Not cc = String.Empty Then
            Message.CC.Add(cc)
        End If
        Message.Subject = subject
        Message.Body = body
        ' The body is treated as HTML, so plain text passed in is rendered by the mail client as
        ' markup.
        Message.IsBodyHtml = True
        Message.Priority = MailPriority.Normal

        Dim smtp As New System.Net.Mail.SmtpClient(m_EmailSMTPServer)
        smtp.EnableSsl = m_EmailUseSSL
        smtp.Port = m_EmailPort

        Dim SMTPUserInfo As New System.Net.NetworkCredential(m_EmailUserID, m_EmailPassword)

        ' Default credentials are turned off so the user ID and password from Setup are used for
        ' authentication.
        smtp.UseDefaultCredentials = False
        smtp.Credentials = SMTPUserInfo

        ' Finally disposes the client and the message even when Send throws. The exception still
        ' reaches the caller.
        Try
            smtp.Send(Message)
        Finally
            smtp.Dispose()
            Message.Dispose()
        End Try

    End Sub

End Class
