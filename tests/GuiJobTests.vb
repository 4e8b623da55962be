Imports NagsterGUI

''' <summary>
''' The GUI jobs, each through the program's own forms as it joins them (default instances,
''' NagsterGUIMain first), every run an evaluation run.
''' </summary>
Public Class GuiJobTests

    ''' <summary>
    ''' Drives the start-up licence step. The frmLicense handler records the licence text and the
    ''' Register button's state, ticks acceptance, types a key that must be refused, clicks Register
    ''' and then Evaluation. The single Press(OK) answers the refusal message, which is why
    ''' Texts(1), the second dialog's text, holds it.
    ''' </summary>
    <Fact>
    Public Sub LicenceDialogRefusesAWrongKeyAndContinuesAsEvaluation()
        OnGuiThread(Sub()
                        ' Starts empty so the Contains check fails if the handler never ran.
                        Dim licenceText As String = ""
                        ' Starts True so the later False check proves the handler actually read
                        ' the button.
                        Dim registerEnabledBeforeAccept As Boolean = True
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                Dim dialog As frmLicense = CType(f, frmLicense)
                                licenceText = dialog.rtLicense.Text
                                ' Read before the checkbox is ticked: Register stays disabled
                                ' until the licence is accepted.
                                registerEnabledBeforeAccept = dialog.btnRegister.Enabled
                                dialog.cbLicense.Checked = True
                                dialog.UName.Text = "Jane Doe"
                                dialog.SerNo.Text = "12345"
                                dialog.LKey.Text = "0123-4567-89AB-CDEF-GHJK-LMNP-RSTV"
                                ' The refusal message raised here is the dialog answered by
                                ' Press(OK).
                                dialog.btnRegister.PerformClick()
                                ' After the refusal, Evaluation ends the dialog and start-up
                                ' carries on unlicensed.
                                dialog.btnEvaluation.PerformClick()
                            End Sub,
                            Press(DialogResult.OK))
                        ' The licence dialog appears during start-up, so the answers must be
                        ' handed to StartMain rather than set up afterwards.
                        Dim main As NagsterGUIMain = StartMain(answers)
                        Assert.Contains("EVALUATION LICENSE", licenceText)
                        Assert.False(registerEnabledBeforeAccept)
                        Assert.Equal("Your key is incorrect.  Please be sure you enter all information exactly as instructed.", answers.Texts(1))
                        ' A refused key must leave no licence file behind.
                        Assert.False(File.Exists(Path.Combine(DataFolder, "Nagster.lic")))
                        Assert.Equal("Nagster  - Unlicensed", main.Text)
                        Assert.Equal("This is an evaluation version of the softare which will have limited functionality.", main.lblLicense.Text)
                        main.Close()
                    End Sub)
    End Sub

    ''' <summary>
    ''' Checks that the samples load at start, that the evaluation cap keeps the list to two rows
    ''' while the data keeps every entry, and that a file that fails to load goes to Notepad and
    ''' leaves the previous file in place.
    ''' </summary>
    <Fact>
    Public Sub OpensTheSamplesThenAChosenFileCutToTwoRowsAndABrokenFileInNotepad()
        OnGuiThread(Sub()
                        Dim main As NagsterGUIMain = StartMain()
                        Assert.Equal("Current File: " & main.m_DataPath & "\NagsterNotificationSamples.XML", main.lblCurrentFileName.Text)
                        Assert.Equal(1, main.lvODBC.Items.Count)
                        ' Items(1) is the second sample, a disabled one. A disabled notification
                        ' is shown with a "DISABLED - " prefix and a light grey row.
                        Assert.Equal("DISABLED - Tasks due this week", main.lvNotifications.Items(1).SubItems(2).Text)
                        Assert.Equal(Drawing.Color.LightGray, main.lvNotifications.Items(1).BackColor)

                        ' Three notifications with the middle one disabled. The third exceeds the
                        ' evaluation cap of two, and the disabled one tests the prefix on a chosen
                        ' file.
                        Dim file As String = GuiFile(Notification("A", "SELECT 1", True), Notification("B", "SELECT 2", False), Notification("C", "SELECT 3", True))
                        ' ChooseFile answers the open-file dialog, and Press(OK) answers the
                        ' evaluation-limit message that follows.
                        Dim answers As New DialogAnswers(ChooseFile(file), Press(DialogResult.OK))
                        main.OpenToolStripMenuItem.PerformClick()
                        answers.Check()
                        Assert.Equal("The evaluation version only allows 2 notifications.", answers.Texts(1))
                        ' Only A and B are listed, with B prefixed as disabled. C is cut from the
                        ' list alone, as the next check shows the loaded data still holds all
                        ' three.
                        Assert.Equal({"A", "DISABLED - B"}, main.lvNotifications.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                        Assert.Equal(3, main.MyXMLNotifications.Notifications.Length)

                        Dim broken As String = Path.Combine(TestFolder(), "broken.XML")
                        ' The root element is never closed, so loading this file fails.
                        IO.File.WriteAllText(broken, "<NagsterNotifications><ODBCdb>x</ODBCdb><NotificationName>Broken</NotificationName>")
                        main.LoadNotifications(broken)
                        ' The failed load is handed to Notepad; WaitForText waits until the open
                        ' log mentions the file.
                        Assert.Contains("notepad: " & broken, WaitForText(OpenLog, broken))
                        ' The failed load changes nothing: rows and label still belong to the
                        ' chosen file.
                        Assert.Equal(2, main.lvNotifications.Items.Count)
                        Assert.Equal("Current File: " & file, main.lblCurrentFileName.Text)
                        ' The data behind the lists is still the chosen file's.
                        Assert.Equal({"A", "B", "C"}, main.MyXMLNotifications.Notifications.Select(Function(n) n.Name))
                        ' The connection strings also still come from the chosen file.
                        Assert.Equal(SampleODBC, main.MyXMLNotifications.ODBCconnectionString(0))
                        main.Close()

                        ' At the next start the last file opened comes back.
                        main = StartMain(New DialogAnswers(AddressOf ContinueEvaluation, Press(DialogResult.OK)), NagsterGUI.My.Settings.LastFileOpened)
                        ' The restart received LastFileOpened and answered the licence dialog
                        ' again with ContinueEvaluation and an OK. The label shows the chosen file
                        ' rather than the broken one, so the failed load did not replace the
                        ' remembered file.
                        Assert.Equal("Current File: " & file, main.lblCurrentFileName.Text)
                        main.Close()
                    End Sub)
    End Sub

    ''' <summary>
    ''' One connection string is added through frmODBCEdit and tested. It is then edited to a wrong
    ''' password and saved on close, and finally deleted; each step is checked both in the list and
    ''' in the file on disk.
    ''' </summary>
    <Fact>
    Public Sub OdbcStringsAreAddedTestedEditedAndDeletedInTheFile()
        OnGuiThread(Sub()
                        ' The file starts with one connection string, so a successful add makes
                        ' two rows.
                        Dim file As String = GuiFile(Notification("n", "SELECT 1", True))
                        Dim main As NagsterGUIMain = StartMain()
                        main.LoadNotifications(file)
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                Dim dialog As frmODBCEdit = CType(f, frmODBCEdit)
                                dialog.txtODBCString.Text = SampleODBC & "Added=1;"
                                ' Save comes before Test so the added entry is in the file even
                                ' though Test's message box comes next; Press(OK) answers that
                                ' success message.
                                dialog.btnSave.PerformClick()
                                dialog.btnTest.PerformClick()
                                dialog.btnClose.PerformClick()
                            End Sub,
                            Press(DialogResult.OK))
                        main.btnAddODBC.PerformClick()
                        answers.Check()
                        Assert.Equal("Success!  Able to open and close connection.", answers.Texts(1))
                        Assert.Equal(2, main.lvODBC.Items.Count)
                        Assert.Contains("Added=1;", IO.File.ReadAllText(file))

                        ' Items(1) is the entry just added, so editing replaces it.
                        main.lvODBC.Items(1).Selected = True
                        answers = New DialogAnswers(
                            Sub(f)
                                Dim dialog As frmODBCEdit = CType(f, frmODBCEdit)
                                dialog.txtODBCString.Text = SampleODBC.Replace("Pwd=nagster", "Pwd=wrong")
                                dialog.btnTest.PerformClick()
                                ' Closing with an unsaved change asks whether to save. The answers
                                ' run in order: OK for the failed-test message, then Yes for the
                                ' save prompt.
                                dialog.Close()
                            End Sub,
                            Press(DialogResult.OK), Press(DialogResult.Yes))
                        main.btnEditODBC.PerformClick()
                        answers.Check()
                        Assert.Contains("password authentication failed", answers.Texts(1))
                        Assert.Contains("Pwd=wrong", IO.File.ReadAllText(file))
                        ' The edited text was built from SampleODBC without the suffix, so the old
                        ' entry's text is gone rather than kept beside the new one.
                        Assert.DoesNotContain("Added=1;", IO.File.ReadAllText(file))

                        main.lvODBC.Items(1).Selected = True
                        ' Yes confirms the deletion prompt.
                        answers = New DialogAnswers(Press(DialogResult.Yes))
                        main.btnDeleteODBC.PerformClick()
                        answers.Check()
                        Assert.DoesNotContain("Pwd=wrong", IO.File.ReadAllText(file))
                        Assert.Equal(1, main.lvODBC.Items.Count)
                        main.Close()
                    End Sub)
    End Sub

    ''' <summary>
    ''' A notification is added after the empty-form checks, edited through every answer to the
    ''' unsaved-changes prompt, and then deleted, with the file checked after each step.
    ''' </summary>
    <Fact>
    Public Sub NotificationsAreAddedEditedAndDeletedInTheFile()
        OnGuiThread(Sub()
                        Dim file As String = GuiFile(Notification("First", "SELECT 1", True))
                        Dim main As NagsterGUIMain = StartMain()
                        main.LoadNotifications(file)
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                Dim dialog As frmNotificationEdit = CType(f, frmNotificationEdit)
                                ' Saving the blank form raises two messages in turn, no name and
                                ' then no SQL, answered by the two Press(OK). The second Save
                                ' succeeds without a prompt.
                                dialog.btnSave.PerformClick()
                                dialog.txtName.Text = "Second"
                                dialog.rtbSQL.Text = "SELECT 2"
                                dialog.btnSave.PerformClick()
                                dialog.btnClose.PerformClick()
                            End Sub,
                            Press(DialogResult.OK), Press(DialogResult.OK))
                        main.btnAddNotification.PerformClick()
                        answers.Check()
                        ' Skip(1) drops the edit dialog's own entry, leaving only the message-box
                        ' texts in the order shown.
                        Assert.Equal({"You must name your notification.", "Your notification must have SQL."}, answers.Texts.Skip(1))
                        Assert.Equal(2, main.lvNotifications.Items.Count)
                        Assert.Contains("<NotificationName>Second</NotificationName>", IO.File.ReadAllText(file))

                        ' Closing with unsaved changes: Yes with no name stays, Cancel stays, Yes saves.
                        Dim stayedUnsaved, stayed As Boolean
                        main.lvNotifications.Items(1).Selected = True
                        answers = New DialogAnswers(
                            Sub(f)
                                ' Answers in order: Yes to save gives the missing-name message
                                ' (OK) and the dialog stays open; the second Close gets Cancel and
                                ' stays open; the third Close gets Yes and saves the new name.
                                CType(f, frmNotificationEdit).txtName.Text = ""
                                f.Close()
                                ' Visible is read straight after Close: True means the close was
                                ' refused.
                                stayedUnsaved = f.Visible
                                CType(f, frmNotificationEdit).txtName.Text = "Second edited"
                                f.Close()
                                stayed = f.Visible
                                f.Close()
                            End Sub,
                            Press(DialogResult.Yes), Press(DialogResult.OK), Press(DialogResult.Cancel), Press(DialogResult.Yes))
                        main.btnEditNotification.PerformClick()
                        answers.Check()
                        ' Texts(2) is the message shown after the first Yes: index 0 is the dialog
                        ' and index 1 the save prompt.
                        Assert.Equal("You must name your notification.", answers.Texts(2))
                        Assert.True(stayedUnsaved)
                        Assert.True(stayed)
                        Assert.Contains("<NotificationName>Second edited</NotificationName>", IO.File.ReadAllText(file))

                        main.lvNotifications.Items(1).Selected = True
                        answers = New DialogAnswers(Press(DialogResult.Yes))
                        main.btnDeleteNotification.PerformClick()
                        answers.Check()
                        ' "Second edited" also contains "Second", so this check covers both names
                        ' that were ever saved.
                        Assert.DoesNotContain("Second", IO.File.ReadAllText(file))
                        Assert.Equal(1, main.lvNotifications.Items.Count)
                        main.Close()
                    End Sub)
    End Sub

    ''' <summary>
    ''' Execute SQL in the notification dialog opens RunSQL, which the second handler drives. The
    ''' first handler resumes only after RunSQL closes and then closes its own dialog. The final No
    ''' answers the last prompt in the sequence.
    ''' </summary>
    <Fact>
    Public Sub RunSqlShowsTheRowsTimeAndCountAndNamesAMissingColumn()
        OnGuiThread(Sub()
                        Dim main As NagsterGUIMain = StartMain()
                        main.LoadNotifications(GuiFile(Notification("Overdue", TaskSql("s"), True)))
                        main.lvNotifications.Items(0).Selected = True
                        Dim results As New List(Of String)
                        Dim rows As Integer
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                CType(f, frmNotificationEdit).btnExecuteSQL.PerformClick()
                                f.Close()
                            End Sub,
                            Sub(f)
                                Dim run As RunSQL = CType(f, RunSQL)
                                run.btnExecute.PerformClick()
                                results.Add(run.lblResults.Text)
                                rows = run.lvResultData.Items.Count
                                ' Dropping the Email_CC column from the otherwise working query
                                ' trips the required-column check.
                                run.rtbSQL.Text = TaskSql("s").Replace("manager_email AS Email_CC, ", "")
                                run.btnExecute.PerformClick()
                                results.Add(run.lblResults.Text)
                                run.Close()
                            End Sub,
                            Press(DialogResult.No))
                        main.btnEditNotification.PerformClick()
                        answers.Check()
                        ' The time varies, so it is matched as digits. Note the two spaces after
                        ' "Executed". A passing text would be "Executed  SQL in 12 milliseconds: 5
                        ' - row(s) retrieved.".
                        Assert.Matches("^Executed  SQL in \d+ milliseconds: \s*5 - row\(s\) retrieved\.$", results(0))
                        Assert.Equal(5, rows)
                        Assert.Contains("One of the required column names was not found: 'Email_CC'.", results(1))
                        main.Close()
                    End Sub)
    End Sub

    ''' <summary>
    ''' The same one-line query is formatted in the notification dialog and again in the RunSQL
    ''' window opened from it. Both results must match one expected layout.
    ''' </summary>
    <Fact>
    Public Sub FormatSqlLaysOutTheQueryInBothWindows()
        OnGuiThread(Sub()
                        Const oneLine As String = "select task, due_date from tasks where status = 'open' order by due_date"
                        ' Joined with LF only; the comparison strips CR from the results, so CR LF
                        ' and LF line ends both pass.
                        Dim formatted As String = String.Join(vbLf, "SELECT task,", "    due_date", "FROM tasks", "WHERE status = 'open'", "ORDER BY due_date")
                        Dim main As NagsterGUIMain = StartMain()
                        main.LoadNotifications(GuiFile(Notification("Overdue", TaskSql("s"), True)))
                        main.lvNotifications.Items(0).Selected = True
                        Dim results As New List(Of String)
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                Dim dialog As frmNotificationEdit = CType(f, frmNotificationEdit)
                                dialog.rtbSQL.Text = oneLine
                                dialog.btnFormatSQL.PerformClick()
                                results.Add(dialog.rtbSQL.Text)
                                dialog.btnExecuteSQL.PerformClick()
                                ' The changed SQL makes closing prompt to save, which the last
                                ' answer declines with No.
                                dialog.Close()
                            End Sub,
                            Sub(f)
                                Dim run As RunSQL = CType(f, RunSQL)
                                run.rtbSQL.Text = oneLine
                                run.btnFormatSQL.PerformClick()
                                ' RunSQL is read through its SQL property rather than the text
                                ' box.
                                results.Add(run.SQL)
                                run.Close()
                            End Sub,
                            Press(DialogResult.No))
                        main.btnEditNotification.PerformClick()
                        answers.Check()
                        Assert.Equal({formatted, formatted}, results.Select(Function(r) r.Replace(vbCr, "")))
                        main.Close()
                    End Sub)
    End Sub

    ''' <summary>
    ''' Reads what the email configuration dialog shows, saves a new BCC, and checks that the
    ''' console program's reader sees the change.
    ''' </summary>
    <Fact>
    Public Sub EmailConfigurationShowsHelpAndValuesAndSavesThem()
        OnGuiThread(Sub()
                        Dim config As String = Path.Combine(DataFolder, "NagsterEmailConfig.xml")
                        ' The dialog writes the shared config file in DataFolder, so its text is
                        ' kept here and written back in Finally, even when an assertion fails.
                        Dim before As String = IO.File.ReadAllText(config)
                        Dim shown As New List(Of String)
                        Dim main As NagsterGUIMain = StartMain()
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                Dim dialog As frmEmailConfig = CType(f, frmEmailConfig)
                                ' Captured inside the handler because the dialog is gone once Save
                                ' has been clicked.
                                shown.AddRange({dialog.rtbEmailHelp.Text, dialog.txtSMTPServer.Text, dialog.txtPort.Text, dialog.txtUseSSL.Text})
                                dialog.txtBCC.Text = "copy@localhost"
                                ' No Close follows, so this Save click is what ends the dialog.
                                dialog.btnSaveChanges.PerformClick()
                            End Sub)
                        main.btnEmailConfig.PerformClick()
                        answers.Check()
                        main.Close()
                        Try
                            Assert.Contains("SMTP Server:", shown(0))
                            Assert.Equal({"localhost", "2525", "False"}, shown.Skip(1))
                            ' Nagster.exe reads the saved file with the same class.
                            Dim read As New NagsterConsole.XMLNotifications
                            ' Reads the config back through the console program's class rather
                            ' than from the form.
                            read.ReadEmailConfig()
                            Assert.Equal("copy@localhost", read.m_EmailConfig.BCC)
                            Assert.Equal(2525, read.m_EmailConfig.Port)
                        Finally
                            IO.File.WriteAllText(config, before)
                        End Try
                    End Sub)
    End Sub

    ''' <summary>
    ''' With one selected notification, checks the console command line, then the HTML test output,
    ''' the override test email, the real Execute run and the dialog's own Test Email.
    ''' </summary>
    <Fact>
    Public Sub TestAndExecuteStartNagsterWithTheSelectedNotifications()
        OnGuiThread(Sub()
                        ' Marker() gives the subject that picks out this run's mails and files
                        ' among others.
                        Dim subject As String = Marker()
                        Dim file As String = GuiFile(Notification(subject, TaskSql(subject), True, "23:59:59"))
                        Dim main As NagsterGUIMain = StartMain()
                        main.LoadNotifications(file)
                        main.lvNotifications.Items(0).Selected = True
                        ' Row 0 is notification 1, shown with a leading space.
                        Assert.Equal(" 1", main.lblSelectedNotifications.Text)
                        ' The command line is the quoted program path, the quoted file path and
                        ' then the selected numbers. For a single row 0 it ends in the file path
                        ' followed by " 1".
                        Assert.Equal("""" & main.m_AppPath & "\Nagster.exe"" """ & file & """ 1", main.txtConsoleExecutionString.Text)

                        main.btnTestToHTML.PerformClick()
                        ' The HTML output is named from the file path plus the notification
                        ' number, here file & "1.htm".
                        Assert.Contains("<p>To: bob@localhost</p>", WaitForText(file & "1.htm", "bob@localhost"))

                        main.txtEmailOverride.Text = "override-" & subject & "@localhost"
                        ' Typing in the override box writes the setting immediately.
                        Assert.Equal(main.txtEmailOverride.Text, NagsterGUI.My.Settings.EmailAddressOverride)
                        main.btnTestToTestEmail.PerformClick()
                        ' Test Email sends three mails, all to the override address and all with
                        ' "Test: " before the subject.
                        Dim sent As List(Of String) = Mails("To: override-" & subject, 3)
                        Assert.Equal(3, sent.Count)
                        Assert.All(sent, Sub(m) Assert.Contains("Subject: Test: " & subject, m))

                        Dim answers As New DialogAnswers(Press(DialogResult.OK))
                        main.btnExecuteNotification.PerformClick()
                        answers.Check()
                        ' vbLf makes the subject line end there, which leaves out the "Test: "
                        ' mails. Exactly one real mail goes to the notification's own recipient,
                        ' not to the override.
                        Assert.Single(Mails("Subject: " & subject & vbLf, 3).Where(Function(m) m.Contains("To: alice@localhost")))

                        ' The notification dialog's Test Email saves, then does the same for that notification.
                        answers = New DialogAnswers(
                            Sub(f)
                                Dim dialog As frmNotificationEdit = CType(f, frmNotificationEdit)
                                dialog.txtEmailOverride.Text = "dialog-" & subject & "@localhost"
                                ' Test Email here first saves the dialog, so the Close that
                                ' follows raises no save prompt.
                                dialog.btnTestToTestEmail.PerformClick()
                                dialog.Close()
                            End Sub)
                        main.btnEditNotification.PerformClick()
                        answers.Check()
                        Assert.Equal(3, Mails("To: dialog-" & subject, 3).Count)
                        main.Close()
                    End Sub)
    End Sub

    ''' <summary>
    ''' New must not write a file until the first save. The ODBC add is that save, and Save As then
    ''' writes a second copy and becomes the current file.
    ''' </summary>
    <Fact>
    Public Sub NewFileIsWrittenOnTheFirstSaveAndSaveAsWritesACopy()
        OnGuiThread(Sub()
                        Dim folder As String = TestFolder()
                        Dim created As String = Path.Combine(folder, "new.XML"), copy As String = Path.Combine(folder, "copy.XML")
                        Dim main As NagsterGUIMain = StartMain()
                        ' Answers in order: the target file for New, an OK for the message after
                        ' it, the ODBC dialog, and the target for Save As.
                        Dim answers As New DialogAnswers(ChooseFile(created), Press(DialogResult.OK),
                            Sub(f)
                                Dim dialog As frmODBCEdit = CType(f, frmODBCEdit)
                                dialog.txtODBCString.Text = SampleODBC
                                dialog.btnSave.PerformClick()
                                dialog.btnClose.PerformClick()
                            End Sub,
                            ChooseFile(copy))
                        main.NewToolStripMenuItem.PerformClick()
                        ' Right after New the file does not exist yet and the list is empty.
                        Assert.False(IO.File.Exists(created))
                        Assert.Equal(0, main.lvODBC.Items.Count)
                        main.btnAddODBC.PerformClick()
                        Assert.Equal(1, main.lvODBC.Items.Count)
                        main.SaveAsToolStripMenuItem.PerformClick()
                        answers.Check()
                        Assert.Equal("Current File: " & copy, main.lblCurrentFileName.Text)
                        ' Both files must load with the console program's class and hold only the
                        ' one connection string.
                        For Each written As String In {created, copy}
                            Dim read As New NagsterConsole.XMLNotifications
                            Assert.True(read.LoadXMLSettings(written))
                            Assert.Equal({SampleODBC}, read.ODBCconnectionString)
                        Next
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub OpenLogFileShowsTheLogInNotepad()
        OnGuiThread(Sub()
                        ' Appending nothing creates the log if it is missing and leaves an
                        ' existing log unchanged.
                        IO.File.AppendAllText(Path.Combine(DataFolder, "Nagster.log"), "")
                        Dim main As NagsterGUIMain = StartMain()
                        main.btnOpenLog.PerformClick()
                        Assert.Contains("notepad: " & Path.Combine(DataFolder, "Nagster.log"), WaitForText(OpenLog, "Nagster.log"))
                        main.Close()
                    End Sub)
    End Sub

    <Fact>
    Public Sub HelpMenuOpensBothHelpFilesTheMailLinksAndAbout()
        OnGuiThread(Sub()
                        Dim main As NagsterGUIMain = StartMain()
                        main.NagsterHelpToolStripMenuItem.PerformClick()
                        main.NagsterGUIHelpToolStripMenuItem.PerformClick()
                        main.EmailNagsterToolStripMenuItem.PerformClick()
                        main.NagsterLicensingToolStripMenuItem.PerformClick()
                        ' The open log records each target the menu items open, one per line.
                        Dim opened As String = IO.File.ReadAllText(OpenLog)
                        ' vbLf checks that the path ends exactly there; the help files are joined
                        ' to m_AppPath with a forward slash.
                        Assert.Contains("opened " & main.m_AppPath & "/Nagster.pdf" & vbLf, opened)
                        Assert.Contains("opened " & main.m_AppPath & "/Nagster GUI.pdf" & vbLf, opened)
                        Assert.Contains("opened mailto:helpdesk@mail.example?subject=Nagster Support", opened)
                        Assert.Contains("opened mailto:helpdesk@mail.example?subject=Nagster License", opened)

                        Dim about As String = ""
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                ' Read before OK, because OK closes the About box.
                                about = CType(f, AboutBox1).LabelCopyright.Text
                                CType(f, AboutBox1).OKButton.PerformClick()
                            End Sub)
                        main.AboutToolStripMenuItem.PerformClick()
                        answers.Check()
                        Assert.Equal("Copyright 2012 Example Vendor", about)
                        main.Close()
                    End Sub)
    End Sub
End Class
