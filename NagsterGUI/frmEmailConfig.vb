''' <summary>
''' Reads the saved email settings into the text boxes when the form opens and shows a help file
''' from the application folder. On save, the box contents go back into the same XMLNotifications
''' object that was read at load, which is then written out before the form closes.
''' </summary>
Public Class frmEmailConfig

    Dim myXMLNotification As New XMLNotifications

    Private Sub frmEmailConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        myXMLNotification.ReadEmailConfig()

        txtSMTPServer.Text = myXMLNotification.m_EmailConfig.SMTPServer
        txtUseSSL.Text = myXMLNotification.m_EmailConfig.UseSSL
        txtPort.Text = myXMLNotification.m_EmailConfig.Port
        txtUserName.Text = myXMLNotification.m_EmailConfig.UserID
        txtPassword.Text = myXMLNotification.m_EmailConfig.Password
        txtBCC.Text = myXMLNotification.m_EmailConfig.BCC

        ' If the help file is missing or can't be read, only a message box appears, and the
        ' already-filled fields stay usable.
        Try
            rtbEmailHelp.LoadFile(NagsterGUIMain.m_AppPath + "\emailconfighelp.rtf")
        Catch exp As Exception
            MsgBox(exp.Message)
        End Try

    End Sub

    Private Sub btnSaveChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveChanges.Click
        myXMLNotification.m_EmailConfig.SMTPServer = txtSMTPServer.Text
        myXMLNotification.m_EmailConfig.UseSSL = txtUseSSL.Text
        myXMLNotification.m_EmailConfig.Port = txtPort.Text
        myXMLNotification.m_EmailConfig.UserID = txtUserName.Text
        myXMLNotification.m_EmailConfig.Password = txtPassword.Text
        myXMLNotification.m_EmailConfig.BCC = txtBCC.Text
        myXMLNotification.WriteEmailConfig()
        Me.Close()
    End Sub

End Class
