' This form is the editor for a notification file. It keeps the file's notifications and
' connection strings in one shared XMLNotifications object, shows them in two list views, and
' passes single entries to edit dialogs or runs an external executable against them. On load it
' works out the startup and per-user data folders, checks for a license file, then loads either
' the last opened file or a sample file. LoadNotifications is the one path that rebuilds both
' lists and records the current file. List rows are numbered from 1 in their first column, and
' every edit and delete handler maps that number back to array index number minus one, so the
' lists must stay in the same order as the arrays.
Imports System.IO
Imports NagsterGUI.XMLNotifications
Imports PoorMansTSqlFormatterLib.Tokenizers
Imports System.Data.SqlClient

Public Class NagsterGUIMain

    ''' <summary>
    ''' Shared data behind both list views. Its Notifications and ODBCconnectionString arrays are
    ''' indexed by a row's first-column number minus one.
    ''' </summary>
    Public MyXMLNotifications As New XMLNotifications
    ''' <summary>
    ''' Path of the loaded or newly named file. It is set only on a successful load or by New, and
    ''' is used by saves, deletes and every command line built here.
    ''' </summary>
    Public m_CurrentFile As String
    Public m_AppPath As String
    Public m_DataPath As String

    ''' <summary>
    ''' Empty means no license and ends the program at load. "Evaluation" limits the notification
    ''' list to two rows. Any other value is shown as the licensee's name.
    ''' </summary>
    Public m_Licencee As String = ""

    'License Handling Functionality
    Dim m_LicenseStreamReader As StreamReader
    ''' <summary>
    ''' Appended to the product-name line of the license file before the key is checked, so a key
    ''' validates only for this product string.
    ''' </summary>
    Const MyProductName As String = "NagsterV1.0" 'Identifies this project.  This allows us to create different licenses for other products we might make.

    'Check for Valid License File
    '-----------------------------------
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'First find out where we are running from for File Handling.

        m_AppPath = System.IO.Path.GetFullPath(Application.StartupPath)

        ' Restores the saved override address. Setting Text raises TextChanged, which writes the
        ' same value back to settings.
        txtEmailOverride.Text = My.Settings.EmailAddressOverride

        ' Must be set before the license check, because LicenseFoundAndValidated looks for the
        ' license file in this folder.
        m_DataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Nagster"

        ' Without a validated license file, the license dialog is shown. Afterwards m_Licencee
        ' decides whether the program continues, runs in evaluation mode, or is licensed.
        If Me.LicenseFoundAndValidated = False Then
            'Call License Handler to see if we have a valid license and setup m_Licencee variable.
            frmLicense.ShowDialog()
            ' End stops the application at once, so no file is loaded.
            If Me.m_Licencee = "" Then
                End
            ElseIf m_Licencee = "Evaluation" Then
                ' Evaluation mode only changes the captions here; the real limit is applied in
                ' LoadNotifications.
                Me.Text = Me.Text + "  - Unlicensed"
                Me.lblLicense.Text = "This is an evaluation version of the softare which will have limited functionality."
            End If
        Else
            lblLicense.Text = "This product is licensed to: " + m_Licencee
            Me.Text = Me.Text + "  - Licensed"
        End If

        ' On first run no file has been remembered, so the sample file in the data folder is used.
        ' If it fails to load, LoadNotifications opens it in Notepad.
        If My.Settings.LastFileOpened = "" Then
            Call LoadNotifications(m_DataPath & "\NagsterNotificationSamples.XML")
        Else
            Call LoadNotifications(My.Settings.LastFileOpened)
        End If


    End Sub


    ''' <summary>
    ''' Reads three lines from the license file in order: user name, product name, key. Returns True
    ''' only when IsKeyValid accepts them. If the file is missing, it returns False and m_Licencee
    ''' is left as it was.
    ''' </summary>
    Public Function LicenseFoundAndValidated() As Boolean

        Dim lLine As String
        Dim lKeyCode As String
        Dim lProdName As String

        LicenseFoundAndValidated = False

        ' OpenLicenseFile leaves its reader in m_LicenseStreamReader, and both branches below must
        ' close it.
        If OpenLicenseFile(m_DataPath + "\Nagster.lic") Then
            lLine = m_LicenseStreamReader.ReadLine 'User Name
            lProdName = m_LicenseStreamReader.ReadLine 'Product Name
            lKeyCode = m_LicenseStreamReader.ReadLine 'Key
            If IsKeyValid(lKeyCode, lLine, lProdName) Then
                LicenseFoundAndValidated = True
                m_LicenseStreamReader.Close()
            Else
                m_LicenseStreamReader.Close()
                ' An invalid license file is closed before it is deleted, so the license dialog
                ' appears again on the next start.
                File.Delete(m_DataPath + "\Nagster.lic")
            End If
            ' The user-name line is copied to m_Licencee whether or not the key validated.
            m_Licencee = lLine
        End If

    End Function


    ''' <summary>
    ''' Removes dashes from the key, base-32 decodes it into a binary string, and turns that into
    ''' hex. It then checks the hex against the user name and the product line joined with
    ''' MyProductName. For example, a product line of "Pro" is checked as "ProNagsterV1.0".
    ''' </summary>
    Private Function IsKeyValid(ByVal KeyCode As Object, ByRef UserName As Object, ByRef ProdName As String) As Boolean

        Dim lBinKey As String
        Dim lHexKey As String
        Dim lRetVal As Boolean

        'Set default return value
        IsKeyValid = False

        'Safely validate the key

        'First convert the key (a base-32 string) to the original [big-endian] binary string format
        lBinKey = Base32Dec(RemoveDashes(KeyCode))

        'Convert the binary key to hex
        lHexKey = BinStrToHexStr(lBinKey)

        'Validate key
        lRetVal = ValidateKeyCode(lHexKey, UserName, ProdName & MyProductName)


        'Return the result
        IsKeyValid = lRetVal

    End Function

    'Now for File handling
    '===========================================================================================================
    Public Function OpenLicenseFile(ByVal pLogFile As String) As Boolean
        '****** Init Variables ******
        'NONE
        '----------------------------

        OpenLicenseFile = False

        ' If the file is missing, no reader is created and False is returned, so the caller must
        ' not touch the reader.
        If File.Exists(pLogFile) = True Then
            m_LicenseStreamReader = New StreamReader(pLogFile)
            OpenLicenseFile = True
        End If

    End Function
    '===========================================================================================================

    Public Sub ClearMainScreen()
        lvNotifications.Items.Clear()
        lvODBC.Items.Clear()
    End Sub


    ''' <summary>
    ''' Loads a notification file and rebuilds both lists from the shared arrays. On success this
    ''' file becomes the current file and the remembered last file. On failure the current file is
    ''' reloaded and the failed file opens in Notepad.
    ''' </summary>
    Public Sub LoadNotifications(ByVal pFile As String)

        Dim lList As ListViewItem
        Dim lstrArrayOutput(2) As String
        Dim i As Integer
        Dim CurrentNotification As XMLNotifications.StructNotification

        If MyXMLNotifications.LoadXMLSettings(pFile) Then 'you can specify a full path and have it load a different location otherwise it will take it form the current dir.

            i = 0
            m_CurrentFile = pFile
            lblCurrentFileName.Text = "Current File: " & pFile
            ' Remembered so that Main_Load can reopen this file on the next start.
            My.Settings.LastFileOpened = pFile

            'load list view 
            lvNotifications.ShowItemToolTips = True
            lvNotifications.View = View.Details
            ' Columns and items are cleared first because this runs on every reload, including
            ' after deletes and Save As.
            lvNotifications.Columns.Clear() 'remove columns
            lvNotifications.Columns.Add("Notification Number", 120)
            lvNotifications.Columns.Add("ODBC Number Used", 120)
            lvNotifications.Columns.Add("Notification Name", 520)
            lvNotifications.Items.Clear()


            For Each CurrentNotification In MyXMLNotifications.Notifications
                i = i + 1
                ' i counts rows from 1. In evaluation mode the loop stops when the third
                ' notification is reached, so only the first two are listed. For example, with
                ' five notifications, rows 1 and 2 are shown, the message appears once, and
                ' nothing more is added.
                If m_Licencee = "Evaluation" And i = 3 Then
                    'Evaluation mode can only edit/View 2 notifications.
                    MsgBox("The evaluation version only allows 2 notifications.")
                    Exit For
                End If
                ' The row number is the 1-based position in the Notifications array. Edit and
                ' delete depend on this when they subtract one.
                lstrArrayOutput(0) = i
                lstrArrayOutput(1) = CurrentNotification.ODBCDBNum
                If CurrentNotification.Enabled Then
                    lstrArrayOutput(2) = CurrentNotification.Name
                Else
                    ' Disabled entries stay in the list, so numbering still matches the array, but
                    ' they get a prefix and a grey background.
                    lstrArrayOutput(2) = "DISABLED - " & CurrentNotification.Name
                End If

                lList = New ListViewItem(lstrArrayOutput)
                If CurrentNotification.Enabled = False Then
                    lList.BackColor = Color.LightGray
                End If
                lvNotifications.Items.Add(lList)
            Next

            i = 0
            ' The same array is resized to two slots for the connection-string list's two columns.
            ReDim lstrArrayOutput(1)
            lvODBC.ShowItemToolTips = True
            lvODBC.View = View.Details
            lvODBC.Columns.Clear() 'remove columns
            lvODBC.Columns.Add("ODBC String Number", 120)
            lvODBC.Columns.Add("ODBC String", 720)
            lvODBC.Items.Clear()

            Dim CurrentODBC As String
            ' Connection strings are numbered from 1 in the same way, and no evaluation limit
            ' applies to them.
            For Each CurrentODBC In MyXMLNotifications.ODBCconnectionString
                i = i + 1
                lstrArrayOutput(0) = i
                lstrArrayOutput(1) = CurrentODBC

                lList = New ListViewItem(lstrArrayOutput)
                lvODBC.Items.Add(lList)
            Next

            ' The list was rebuilt with nothing selected, so the selected numbers used by the run
            ' buttons are cleared as well.
            lblSelectedNotifications.Text = ""

        Else
            ' If the file fails to load, the current file is loaded again, so the data behind the
            ' unchanged lists is its own, and the failed file opens in Notepad for inspection.
            If m_CurrentFile <> "" Then MyXMLNotifications.LoadXMLSettings(m_CurrentFile)
            ' The path is wrapped in quotes so that a path containing spaces reaches Notepad as
            ' one argument.
            System.Diagnostics.Process.Start("notepad", """" & pFile & """")
        End If
    End Sub

    Private Sub lvNotifications_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvNotifications.DoubleClick
        EditMultipleNotifications()
    End Sub

    Private Sub lvNotifications_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvNotifications.SelectedIndexChanged
        Dim i As Object
        Dim NotificationList As String = ""

        ' Builds a space-led list of the selected rows' numbers. For example, selecting rows 1 and
        ' 3 gives " 1 3".
        For Each i In lvNotifications.SelectedItems
            NotificationList = NotificationList + " " + i.subitems(0).text
        Next
        lblSelectedNotifications.Text = NotificationList

        ' Shows the command line for running the selection: the quoted executable path, the quoted
        ' current file, then the numbers, e.g. "...\Nagster.exe" "C:\n.xml" 1 3.
        txtConsoleExecutionString.Text = """" + m_AppPath + "\Nagster.exe"" """ & m_CurrentFile & """" & NotificationList
    End Sub

    Private Sub btnTestToHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestToHTML.Click
        Dim lParams As String

        ' The HTML word between the file and the selected numbers selects the test-to-HTML mode of
        ' the external program.
        lParams = m_AppPath + "\NAGSTER.EXE " & """" & m_CurrentFile & """" & " HTML " & lblSelectedNotifications.Text

        Shell(lParams, AppWinStyle.NormalFocus, False)
    End Sub

    Private Sub btnTestToTestEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestToTestEmail.Click
        Dim lParams As String

        ' EMAILOVERRIDE is followed by the override address and then the selected numbers, so the
        ' address must be a single word.
        lParams = m_AppPath + "\Nagster.EXE " & """" & m_CurrentFile & """" & " EMAILOVERRIDE " & txtEmailOverride.Text & " " & lblSelectedNotifications.Text

        Shell(lParams, AppWinStyle.NormalFocus, False)
    End Sub

    Private Sub txtEmailOverride_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailOverride.TextChanged
        ' Saved to settings on every change so that the address is restored at the next load.
        My.Settings.EmailAddressOverride = txtEmailOverride.Text
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim lFileNameWithPath As String

        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.InitialDirectory = m_DataPath
        openFileDialog1.Filter = "xml files (*.xml)|*.xml;*.XML"
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Try

                lFileNameWithPath = openFileDialog1.FileName

                Call LoadNotifications(lFileNameWithPath)

            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes the shared data back to the current file without reloading the lists.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call MyXMLNotifications.WriteNotifications(m_CurrentFile)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub btnAddNotification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNotification.Click
        ' Grows the array by one and passes the new last element to the edit dialog. For example,
        ' with four notifications UBound becomes 4 and the dialog shows number 5. The lists are
        ' not rebuilt here.
        ReDim Preserve MyXMLNotifications.Notifications(UBound(MyXMLNotifications.Notifications) + 1)

        frmNotificationEdit.NotificationNum = UBound(MyXMLNotifications.Notifications) + 1
        frmNotificationEdit.Notification = MyXMLNotifications.Notifications(UBound(MyXMLNotifications.Notifications))

        frmNotificationEdit.ShowDialog()
    End Sub

    Private Sub btnEditNotification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditNotification.Click
        Call EditMultipleNotifications()
    End Sub

    ''' <summary>
    ''' Opens the edit dialog once for each selected row, one after another. Each row's number minus
    ''' one picks the array element; for example, row "3" edits Notifications(2).
    ''' </summary>
    Public Sub EditMultipleNotifications()
        Dim iNotifications As Object

        'For Each Notifications in Listview Object...
        For Each iNotifications In lvNotifications.SelectedItems
            frmNotificationEdit.NotificationNum = iNotifications.subitems(0).text
            frmNotificationEdit.Notification = MyXMLNotifications.Notifications(CInt(iNotifications.subitems(0).text) - 1)
            'Show Form
            frmNotificationEdit.ShowDialog()

        Next
    End Sub

    Private Sub btnDeleteNotification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteNotification.Click
        Dim Result As DialogResult
        Dim iNotifications As Object


        ' Only Yes deletes anything; No leaves the data and the file unchanged.
        Result = MessageBox.Show("Are you want to delete the selected notifications?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If Result = Windows.Forms.DialogResult.Yes Then
            'Mark the section as Deleted.  This will compress the data the next time we save.
            For Each iNotifications In lvNotifications.SelectedItems
                ' Blanking the name and SQL marks an entry as deleted, and the file is then
                ' written and reloaded so the list shows what was saved.
                MyXMLNotifications.Notifications(CInt(iNotifications.subitems(0).text) - 1).Name = ""
                MyXMLNotifications.Notifications(CInt(iNotifications.subitems(0).text) - 1).SQL = ""
            Next
            MyXMLNotifications.WriteNotifications(m_CurrentFile)
            LoadNotifications(m_CurrentFile)
        ElseIf Result = Windows.Forms.DialogResult.No Then

        End If
    End Sub

    Private Sub btnEditODBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditODBC.Click
        Call EditMultipleODBC()
    End Sub

    ''' <summary>
    ''' Same flow as EditMultipleNotifications, but for connection strings: row number minus one
    ''' picks the array entry passed to the dialog.
    ''' </summary>
    Public Sub EditMultipleODBC()
        Dim iProfiles As Object

        'For Each Notifications in Listview Object...
        For Each iProfiles In lvODBC.SelectedItems
            frmODBCEdit.ODBCNum = iProfiles.subitems(0).text
            frmODBCEdit.ODBC = MyXMLNotifications.ODBCconnectionString(CInt(iProfiles.subitems(0).text) - 1)
            'Show Form
            frmODBCEdit.ShowDialog()

        Next
    End Sub

    Private Sub btnAddODBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddODBC.Click
        ' Same pattern as adding a notification: the array grows by one and the new last slot,
        ' numbered UBound + 1, goes to the dialog.
        ReDim Preserve MyXMLNotifications.ODBCconnectionString(UBound(MyXMLNotifications.ODBCconnectionString) + 1)

        frmODBCEdit.ODBCNum = UBound(MyXMLNotifications.ODBCconnectionString) + 1
        frmODBCEdit.ODBC = MyXMLNotifications.ODBCconnectionString(UBound(MyXMLNotifications.ODBCconnectionString))

        frmODBCEdit.ShowDialog()
    End Sub

    Private Sub btnDeleteODBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteODBC.Click
        Dim Result As DialogResult
        Dim iProfiles As Object

        Result = MessageBox.Show("Are you want to delete the selected ODBC Strings?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If Result = Windows.Forms.DialogResult.Yes Then
            'Mark the section as Deleted.  This will compress the data the next time we save.
            For Each iProfiles In lvODBC.SelectedItems
                ' An empty string marks the connection string as deleted before the file is
                ' written and reloaded.
                MyXMLNotifications.ODBCconnectionString(CInt(iProfiles.subitems(0).text) - 1) = ""
            Next
            MyXMLNotifications.WriteNotifications(m_CurrentFile)
            LoadNotifications(m_CurrentFile)
        ElseIf Result = Windows.Forms.DialogResult.No Then

        End If
    End Sub

    Private Sub lvODBC_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvODBC.DoubleClick
        EditMultipleODBC()
    End Sub

    Private Sub NagsterHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NagsterHelpToolStripMenuItem.Click
        Dim lPath As String

        lPath = m_AppPath + "\Nagster.pdf "

        OpenWithShell(lPath)
    End Sub

    Private Sub NagsterGUIHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NagsterGUIHelpToolStripMenuItem.Click
        Dim lPath As String

        lPath = m_AppPath + "\Nagster GUI.pdf "

        OpenWithShell(lPath)
    End Sub

    Private Sub btnEmailConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailConfig.Click
        frmEmailConfig.ShowDialog()

    End Sub

    ''' <summary>
    ''' Writes the data under the chosen name, then reloads it, so the new file becomes the current
    ''' and remembered file.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim lFileNameWithPath As String

        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.InitialDirectory = m_DataPath
        saveFileDialog1.Filter = "xml files (*.xml)|*.xml;*.XML"
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            Try

                lFileNameWithPath = saveFileDialog1.FileName

                Call MyXMLNotifications.WriteNotifications(lFileNameWithPath)
                Call LoadNotifications(lFileNameWithPath)

            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnExecuteNotification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecuteNotification.Click
        Dim Result As DialogResult
        Dim lParams As String

        Result = MessageBox.Show("This action will send live emails for this notification.  Are you sure you want to send actual emails?", "Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

        If Result = Windows.Forms.DialogResult.OK Then

            ' No mode word is passed, so the external program runs normally; that is why the
            ' confirmation warns that real emails will be sent.
            lParams = m_AppPath + "\NAGSTER.EXE """ & m_CurrentFile & """  " & lblSelectedNotifications.Text
            'Actual Mode
            Shell(lParams, AppWinStyle.NormalFocus, False)


        ElseIf Result = Windows.Forms.DialogResult.Cancel Then

        End If

    End Sub

    Private Sub EmailNagsterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailNagsterToolStripMenuItem.Click
        Dim lstrEmailto As String
        ' The subject line is what separates a support request from the license request below.
        lstrEmailto = "mailto:helpdesk@mail.example?subject=Nagster Support"
        OpenWithShell(lstrEmailto)
    End Sub

    Private Sub NagsterLicensingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NagsterLicensingToolStripMenuItem.Click
        Dim lstrEmailto As String
        lstrEmailto = "mailto:helpdesk@mail.example?subject=Nagster License"
        OpenWithShell(lstrEmailto)
    End Sub


    Private Sub btnOpenLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLog.Click
        ' Opens the log file kept in the per-user data folder.
        System.Diagnostics.Process.Start("notepad", """" & m_DataPath + "\Nagster.log" & """")
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only sets the new path as current and empties the lists and the shared data. Nothing is
    ''' written until a later save.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Dim lFileNameWithPath As String

        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.InitialDirectory = m_DataPath
        saveFileDialog1.Filter = "xml files (*.xml)|*.xml;*.XML"
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            Try

                lFileNameWithPath = saveFileDialog1.FileName
                m_CurrentFile = lFileNameWithPath
                lblCurrentFileName.text = "Current File: " & lFileNameWithPath
                Call ClearMainScreen()
                'Empty Screens
                Call MyXMLNotifications.ClearData()
                msgbox("File is not actually created until you save a valid ODBC or Notification.  Please Add one now.")
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            End Try
        End If
    End Sub
End Class
