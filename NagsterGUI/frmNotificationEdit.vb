' Edits one notification entry of NagsterGUIMain.MyXMLNotifications, using form controls seeded
' from Notification and NotificationNum before the form loads. Control change events set
' m_DataDirty, and closing and testing check that flag. SaveNotification validates the fields,
' copies them back into the notifications array, rewrites the current file and reloads the main
' list. The test buttons save first, then start the external NAGSTER.EXE on that file without
' waiting for it.
Imports PoorMansTSqlFormatterLib
Public Class frmNotificationEdit
  Public Notification As XMLNotifications.StructNotification
  Public NotificationNum As Integer

  Dim m_DataDirty As Boolean
  Private Sub frmNotificationEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    lblNotificationNumber.Text = "Notification Number: " & NotificationNum
    txtName.Text = Notification.Name
    nudODBC.Maximum = UBound(NagsterGUIMain.MyXMLNotifications.ODBCconnectionString) + 1
    nudODBC.Text = Notification.ODBCDBNum
    dtExecutionTime.Text = Notification.ExecuteTime1
    nudExecuteEvery.Text = Notification.ExecuteEveryXDays
    If Notification.SQL Is Nothing Then
      rtbSQL.Clear()
      rtbSQL.Text = ""
    Else
      rtbSQL.Text = Notification.SQL
    End If

    chkEnabled.Checked = Notification.Enabled

    ' Setting the controls above fires their change handlers, so the flag is cleared only after
    ' all of them are loaded.
    m_DataDirty = False
    ' The override address is not part of the notification, and its handler leaves the dirty flag
    ' alone.
    txtEmailOverride.Text = My.Settings.EmailAddressOverride
  End Sub

  Private Function SaveNotification() As Boolean
    Dim FieldOK As Boolean = True
    ' Both checks always run, so an empty name and empty SQL show two message boxes before
    ' returning False.
    If (txtName.Text = "") Then
      MsgBox("You must name your notification.")
      FieldOK = False
    End If
    If (rtbSQL.Text = "") Then
      MsgBox("Your notification must have SQL.")
      FieldOK = False
    End If
    If (FieldOK = True) Then
      Notification.Name = txtName.Text

      Notification.ODBCDBNum = nudODBC.Text
      Notification.ExecuteTime1 = dtExecutionTime.Text
      Notification.ExecuteEveryXDays = nudExecuteEvery.Text
      Notification.SQL = rtbSQL.Text
      Notification.Enabled = chkEnabled.Checked

      ' NotificationNum is 1-based, so notification 4 goes to slot 3.
      NagsterGUIMain.MyXMLNotifications.Notifications(NotificationNum - 1) = Notification
      NagsterGUIMain.MyXMLNotifications.WriteNotifications(NagsterGUIMain.m_CurrentFile)
      ' The main list is rebuilt from the file just written, so it shows the saved values.
      NagsterGUIMain.LoadNotifications(NagsterGUIMain.m_CurrentFile)
      m_DataDirty = False
    End If
    Return FieldOK
  End Function
  Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
    SaveNotification()
  End Sub

  Private Sub txtName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtName.TextChanged
    m_DataDirty = True
  End Sub

  Private Sub nudODBC_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudODBC.ValueChanged
    m_DataDirty = True
  End Sub

  Private Sub chkEnabled_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEnabled.CheckedChanged
    m_DataDirty = True
  End Sub

  Private Sub dtExecutionTime_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtExecutionTime.ValueChanged
    m_DataDirty = True
  End Sub

  Private Sub nudExecuteEvery_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudExecuteEvery.ValueChanged
    m_DataDirty = True
  End Sub

  Private Sub rtbSQL_TextChanged(sender As System.Object, e As System.EventArgs) Handles rtbSQL.TextChanged
    m_DataDirty = True
  End Sub

  Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
    Me.Close()

  End Sub

  ''' <summary>
  ''' The close continues unless e.Cancel is set, which happens when the user answers Cancel or when
  ''' saving fails validation.
  ''' </summary>
  Private Sub frmNotificationEdit_FormClosing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    Dim result As DialogResult = DialogResult.None
    If (m_DataDirty) Then
      result = MessageBox.Show("You have changed the notification.  Would you like to Save?", "Save Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
      If result = Windows.Forms.DialogResult.Yes Then
        ' A failed validation keeps the form open with the edits.
        e.Cancel = Not SaveNotification()
      ElseIf result = Windows.Forms.DialogResult.No Then
        e.Cancel = False
      ElseIf result = Windows.Forms.DialogResult.Cancel Then
        e.Cancel = True
      End If
    End If
  End Sub

  Private Sub btnTestToHTML_Click(sender As System.Object, e As System.EventArgs) Handles btnTestToHTML.Click
    If (m_DataDirty) Then
      Dim result As DialogResult = MessageBox.Show("You have changed the notification and you have to save before you can test it.  Would you like to Save?", "Save Changes", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
      ' OK does nothing here and falls through to the save below.
      If (result = Windows.Forms.DialogResult.OK) Then
      ElseIf (result = Windows.Forms.DialogResult.Cancel) Then
        Return
      End If
    End If
    ' The save runs on every path that reaches it, even with no edits, so the file is written
    ' before the external program reads it.
    SaveNotification()

    Dim testCommand As String

    ' The file path is quoted so spaces survive; for file C:\a b.xml and notification 4 this gives
    ' "...\NAGSTER.EXE "C:\a b.xml" HTML 4".
    testCommand = NagsterGUIMain.m_AppPath & "\NAGSTER.EXE """ & NagsterGUIMain.m_CurrentFile & """ HTML " & NotificationNum

    ' False means the call returns at once without waiting for the program to finish.
    Shell(testCommand, AppWinStyle.NormalFocus, False)

  End Sub

  Private Sub btnTestToTestEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnTestToTestEmail.Click
    If (m_DataDirty) Then
      Dim result As DialogResult = MessageBox.Show("You have changed the notification and you have to save before you can test it.  Would you like to Save?", "Save Changes", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
      If (result = Windows.Forms.DialogResult.OK) Then
      ElseIf (result = Windows.Forms.DialogResult.Cancel) Then
        Return
      End If
    End If
    SaveNotification()
    Dim testCommand As String

    ' The override address goes unquoted between the mode word and the notification number.
    testCommand = NagsterGUIMain.m_AppPath & "\Nagster.EXE """ & NagsterGUIMain.m_CurrentFile & """ EMAILOVERRIDE " & txtEmailOverride.Text & " " & NotificationNum

    Shell(testCommand, AppWinStyle.NormalFocus, False)

  End Sub

  Private Sub txtEmailOverride_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtEmailOverride.TextChanged
    ' Stores every keystroke in the setting that Load reads back into this box.
    My.Settings.EmailAddressOverride = txtEmailOverride.Text
  End Sub

  Private Sub btnExecuteSQL_Click(sender As System.Object, e As System.EventArgs) Handles btnExecuteSQL.Click
    RunSQL.SQL = rtbSQL.Text
    ' Uses the connection currently chosen on the form, which may not be saved yet.
    RunSQL.m_ODBCConnectionString = NagsterGUIMain.MyXMLNotifications.ODBCconnectionString(nudODBC.Value - 1)
    RunSQL.ShowDialog()
    ' Assigns only when the dialog changed the SQL, so reopening with no edit does not fire
    ' TextChanged and mark the form dirty.
    If (rtbSQL.Text <> RunSQL.SQL) Then
      rtbSQL.Text = RunSQL.SQL
    End If
  End Sub

  Private Sub btnFormatSQL_Click(sender As System.Object, e As System.EventArgs) Handles btnFormatSQL.Click
    ' Late-bound Object variables mean the method names below are resolved only at run time.
    Dim tokenizer As Object = New PoorMansTSqlFormatterLib.Tokenizers.TSqlStandardTokenizer()
    Dim parser As Object = New PoorMansTSqlFormatterLib.Parsers.TSqlStandardParser()
    Dim formatter As Object = New PoorMansTSqlFormatterLib.Formatters.TSqlStandardFormatter()


    ' The text is tokenized, parsed into a tree, then formatted. Replacing the text marks the form
    ' dirty through rtbSQL_TextChanged.
    Dim tokens As Object = tokenizer.TokenizeSQL(rtbSQL.Text)
    Dim sqlTree As Object = parser.ParseSQL(tokens)
    rtbSQL.Text = formatter.FormatSQLTree(sqlTree)

  End Sub
End Class
