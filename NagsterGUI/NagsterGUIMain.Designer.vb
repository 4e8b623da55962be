<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NagsterGUIMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NagsterHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NagsterGUIHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailNagsterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NagsterLicensingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblCurrentFileName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSelectedNotifications = New System.Windows.Forms.Label()
        Me.lvNotifications = New System.Windows.Forms.ListView()
        Me.btnTestToHTML = New System.Windows.Forms.Button()
        Me.btnTestToTestEmail = New System.Windows.Forms.Button()
        Me.txtEmailOverride = New System.Windows.Forms.TextBox()
        Me.lvODBC = New System.Windows.Forms.ListView()
        Me.btnAddODBC = New System.Windows.Forms.Button()
        Me.btnEditODBC = New System.Windows.Forms.Button()
        Me.btnDeleteODBC = New System.Windows.Forms.Button()
        Me.btnDeleteNotification = New System.Windows.Forms.Button()
        Me.btnEditNotification = New System.Windows.Forms.Button()
        Me.btnAddNotification = New System.Windows.Forms.Button()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.btnEmailConfig = New System.Windows.Forms.Button()
        Me.txtConsoleExecutionString = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnExecuteNotification = New System.Windows.Forms.Button()
        Me.btnOpenLog = New System.Windows.Forms.Button()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(908, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.NewToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(35, 20)
        Me.ToolStripMenuItem1.Text = "File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NagsterHelpToolStripMenuItem, Me.NagsterGUIHelpToolStripMenuItem, Me.EmailNagsterToolStripMenuItem, Me.NagsterLicensingToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'NagsterHelpToolStripMenuItem
        '
        Me.NagsterHelpToolStripMenuItem.Name = "NagsterHelpToolStripMenuItem"
        Me.NagsterHelpToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.NagsterHelpToolStripMenuItem.Text = "Nagster Console Help"
        '
        'NagsterGUIHelpToolStripMenuItem
        '
        Me.NagsterGUIHelpToolStripMenuItem.Name = "NagsterGUIHelpToolStripMenuItem"
        Me.NagsterGUIHelpToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.NagsterGUIHelpToolStripMenuItem.Text = "Nagster GUI Help"
        '
        'EmailNagsterToolStripMenuItem
        '
        Me.EmailNagsterToolStripMenuItem.Name = "EmailNagsterToolStripMenuItem"
        Me.EmailNagsterToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.EmailNagsterToolStripMenuItem.Text = "Nagster Support"
        '
        'NagsterLicensingToolStripMenuItem
        '
        Me.NagsterLicensingToolStripMenuItem.Name = "NagsterLicensingToolStripMenuItem"
        Me.NagsterLicensingToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.NagsterLicensingToolStripMenuItem.Text = "Nagster Licensing"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'lblCurrentFileName
        '
        Me.lblCurrentFileName.AutoSize = True
        Me.lblCurrentFileName.Location = New System.Drawing.Point(30, 40)
        Me.lblCurrentFileName.Name = "lblCurrentFileName"
        Me.lblCurrentFileName.Size = New System.Drawing.Size(66, 13)
        Me.lblCurrentFileName.TabIndex = 2
        Me.lblCurrentFileName.Text = "Current File: "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 262)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Notifications"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "ODBC Connections"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 597)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Selected Notifications:"
        '
        'lblSelectedNotifications
        '
        Me.lblSelectedNotifications.AutoSize = True
        Me.lblSelectedNotifications.Location = New System.Drawing.Point(149, 597)
        Me.lblSelectedNotifications.Name = "lblSelectedNotifications"
        Me.lblSelectedNotifications.Size = New System.Drawing.Size(13, 13)
        Me.lblSelectedNotifications.TabIndex = 9
        Me.lblSelectedNotifications.Text = "1"
        '
        'lvNotifications
        '
        Me.lvNotifications.FullRowSelect = True
        Me.lvNotifications.Location = New System.Drawing.Point(33, 278)
        Me.lvNotifications.Name = "lvNotifications"
        Me.lvNotifications.Size = New System.Drawing.Size(842, 266)
        Me.lvNotifications.TabIndex = 10
        Me.lvNotifications.UseCompatibleStateImageBehavior = False
        Me.lvNotifications.View = System.Windows.Forms.View.Details
        '
        'btnTestToHTML
        '
        Me.btnTestToHTML.Location = New System.Drawing.Point(32, 613)
        Me.btnTestToHTML.Name = "btnTestToHTML"
        Me.btnTestToHTML.Size = New System.Drawing.Size(105, 23)
        Me.btnTestToHTML.TabIndex = 11
        Me.btnTestToHTML.Text = "Test to HTML"
        Me.btnTestToHTML.UseVisualStyleBackColor = True
        '
        'btnTestToTestEmail
        '
        Me.btnTestToTestEmail.Location = New System.Drawing.Point(144, 613)
        Me.btnTestToTestEmail.Name = "btnTestToTestEmail"
        Me.btnTestToTestEmail.Size = New System.Drawing.Size(105, 23)
        Me.btnTestToTestEmail.TabIndex = 12
        Me.btnTestToTestEmail.Text = "Test Email"
        Me.btnTestToTestEmail.UseVisualStyleBackColor = True
        '
        'txtEmailOverride
        '
        Me.txtEmailOverride.Location = New System.Drawing.Point(259, 615)
        Me.txtEmailOverride.Name = "txtEmailOverride"
        Me.txtEmailOverride.Size = New System.Drawing.Size(208, 20)
        Me.txtEmailOverride.TabIndex = 13
        '
        'lvODBC
        '
        Me.lvODBC.FullRowSelect = True
        Me.lvODBC.Location = New System.Drawing.Point(33, 85)
        Me.lvODBC.MultiSelect = False
        Me.lvODBC.Name = "lvODBC"
        Me.lvODBC.Size = New System.Drawing.Size(842, 128)
        Me.lvODBC.TabIndex = 14
        Me.lvODBC.UseCompatibleStateImageBehavior = False
        '
        'btnAddODBC
        '
        Me.btnAddODBC.Location = New System.Drawing.Point(33, 220)
        Me.btnAddODBC.Name = "btnAddODBC"
        Me.btnAddODBC.Size = New System.Drawing.Size(49, 23)
        Me.btnAddODBC.TabIndex = 15
        Me.btnAddODBC.Text = "Add"
        Me.btnAddODBC.UseVisualStyleBackColor = True
        '
        'btnEditODBC
        '
        Me.btnEditODBC.Location = New System.Drawing.Point(88, 220)
        Me.btnEditODBC.Name = "btnEditODBC"
        Me.btnEditODBC.Size = New System.Drawing.Size(49, 23)
        Me.btnEditODBC.TabIndex = 16
        Me.btnEditODBC.Text = "Edit"
        Me.btnEditODBC.UseVisualStyleBackColor = True
        '
        'btnDeleteODBC
        '
        Me.btnDeleteODBC.Location = New System.Drawing.Point(143, 220)
        Me.btnDeleteODBC.Name = "btnDeleteODBC"
        Me.btnDeleteODBC.Size = New System.Drawing.Size(49, 23)
        Me.btnDeleteODBC.TabIndex = 17
        Me.btnDeleteODBC.Text = "Delete"
        Me.btnDeleteODBC.UseVisualStyleBackColor = True
        '
        'btnDeleteNotification
        '
        Me.btnDeleteNotification.Location = New System.Drawing.Point(143, 550)
        Me.btnDeleteNotification.Name = "btnDeleteNotification"
        Me.btnDeleteNotification.Size = New System.Drawing.Size(49, 23)
        Me.btnDeleteNotification.TabIndex = 20
        Me.btnDeleteNotification.Text = "Delete"
        Me.btnDeleteNotification.UseVisualStyleBackColor = True
        '
        'btnEditNotification
        '
        Me.btnEditNotification.Location = New System.Drawing.Point(88, 550)
        Me.btnEditNotification.Name = "btnEditNotification"
        Me.btnEditNotification.Size = New System.Drawing.Size(49, 23)
        Me.btnEditNotification.TabIndex = 19
        Me.btnEditNotification.Text = "Edit"
        Me.btnEditNotification.UseVisualStyleBackColor = True
        '
        'btnAddNotification
        '
        Me.btnAddNotification.Location = New System.Drawing.Point(33, 550)
        Me.btnAddNotification.Name = "btnAddNotification"
        Me.btnAddNotification.Size = New System.Drawing.Size(49, 23)
        Me.btnAddNotification.TabIndex = 18
        Me.btnAddNotification.Text = "Add"
        Me.btnAddNotification.UseVisualStyleBackColor = True
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Location = New System.Drawing.Point(326, 68)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(213, 13)
        Me.lblLicense.TabIndex = 21
        Me.lblLicense.Text = "Evaluation License with limited functionality."
        '
        'btnEmailConfig
        '
        Me.btnEmailConfig.Location = New System.Drawing.Point(572, 612)
        Me.btnEmailConfig.Name = "btnEmailConfig"
        Me.btnEmailConfig.Size = New System.Drawing.Size(155, 23)
        Me.btnEmailConfig.TabIndex = 22
        Me.btnEmailConfig.Text = "Email Account Configuration"
        Me.btnEmailConfig.UseVisualStyleBackColor = True
        '
        'txtConsoleExecutionString
        '
        Me.txtConsoleExecutionString.Location = New System.Drawing.Point(282, 651)
        Me.txtConsoleExecutionString.Multiline = True
        Me.txtConsoleExecutionString.Name = "txtConsoleExecutionString"
        Me.txtConsoleExecutionString.ReadOnly = True
        Me.txtConsoleExecutionString.Size = New System.Drawing.Size(592, 43)
        Me.txtConsoleExecutionString.TabIndex = 23
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(148, 677)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Console Execution String:"
        '
        'btnExecuteNotification
        '
        Me.btnExecuteNotification.Location = New System.Drawing.Point(32, 672)
        Me.btnExecuteNotification.Name = "btnExecuteNotification"
        Me.btnExecuteNotification.Size = New System.Drawing.Size(111, 23)
        Me.btnExecuteNotification.TabIndex = 25
        Me.btnExecuteNotification.Text = "Execute Notification"
        Me.btnExecuteNotification.UseVisualStyleBackColor = True
        '
        'btnOpenLog
        '
        Me.btnOpenLog.Location = New System.Drawing.Point(733, 612)
        Me.btnOpenLog.Name = "btnOpenLog"
        Me.btnOpenLog.Size = New System.Drawing.Size(142, 23)
        Me.btnOpenLog.TabIndex = 26
        Me.btnOpenLog.Text = "Open Log File"
        Me.btnOpenLog.UseVisualStyleBackColor = True
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'NagsterGUIMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(908, 707)
        Me.Controls.Add(Me.btnOpenLog)
        Me.Controls.Add(Me.btnExecuteNotification)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtConsoleExecutionString)
        Me.Controls.Add(Me.btnEmailConfig)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.btnDeleteNotification)
        Me.Controls.Add(Me.btnEditNotification)
        Me.Controls.Add(Me.btnAddNotification)
        Me.Controls.Add(Me.btnDeleteODBC)
        Me.Controls.Add(Me.btnEditODBC)
        Me.Controls.Add(Me.btnAddODBC)
        Me.Controls.Add(Me.lvODBC)
        Me.Controls.Add(Me.txtEmailOverride)
        Me.Controls.Add(Me.btnTestToTestEmail)
        Me.Controls.Add(Me.btnTestToHTML)
        Me.Controls.Add(Me.lvNotifications)
        Me.Controls.Add(Me.lblSelectedNotifications)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCurrentFileName)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "NagsterGUIMain"
        Me.Text = "Nagster"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCurrentFileName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedNotifications As System.Windows.Forms.Label
    Friend WithEvents lvNotifications As System.Windows.Forms.ListView
    Friend WithEvents btnTestToHTML As System.Windows.Forms.Button
    Friend WithEvents btnTestToTestEmail As System.Windows.Forms.Button
    Friend WithEvents txtEmailOverride As System.Windows.Forms.TextBox
    Friend WithEvents lvODBC As System.Windows.Forms.ListView
    Friend WithEvents btnAddODBC As System.Windows.Forms.Button
    Friend WithEvents btnEditODBC As System.Windows.Forms.Button
    Friend WithEvents btnDeleteODBC As System.Windows.Forms.Button
    Friend WithEvents btnDeleteNotification As System.Windows.Forms.Button
    Friend WithEvents btnEditNotification As System.Windows.Forms.Button
    Friend WithEvents btnAddNotification As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NagsterHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NagsterGUIHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents btnEmailConfig As System.Windows.Forms.Button
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtConsoleExecutionString As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnExecuteNotification As System.Windows.Forms.Button
    Friend WithEvents EmailNagsterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NagsterLicensingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOpenLog As System.Windows.Forms.Button
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
