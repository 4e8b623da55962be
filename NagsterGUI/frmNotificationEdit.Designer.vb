<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotificationEdit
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
    Me.txtName = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblNotificationNumber = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.rtbSQL = New System.Windows.Forms.RichTextBox()
    Me.btnSave = New System.Windows.Forms.Button()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.txtEmailOverride = New System.Windows.Forms.TextBox()
    Me.btnTestToTestEmail = New System.Windows.Forms.Button()
    Me.btnTestToHTML = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.dtExecutionTime = New System.Windows.Forms.DateTimePicker()
    Me.nudExecuteEvery = New System.Windows.Forms.NumericUpDown()
    Me.nudODBC = New System.Windows.Forms.NumericUpDown()
    Me.chkEnabled = New System.Windows.Forms.CheckBox()
    Me.btnExecuteSQL = New System.Windows.Forms.Button()
    Me.btnFormatSQL = New System.Windows.Forms.Button()
    CType(Me.nudExecuteEvery, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nudODBC, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'txtName
    '
    Me.txtName.Location = New System.Drawing.Point(371, 26)
    Me.txtName.Name = "txtName"
    Me.txtName.Size = New System.Drawing.Size(381, 20)
    Me.txtName.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(274, 29)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(91, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Notification Name"
    '
    'lblNotificationNumber
    '
    Me.lblNotificationNumber.AutoSize = True
    Me.lblNotificationNumber.Location = New System.Drawing.Point(19, 29)
    Me.lblNotificationNumber.Name = "lblNotificationNumber"
    Me.lblNotificationNumber.Size = New System.Drawing.Size(100, 13)
    Me.lblNotificationNumber.TabIndex = 2
    Me.lblNotificationNumber.Text = "Notification Number"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(19, 64)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(134, 13)
    Me.Label3.TabIndex = 5
    Me.Label3.Text = "ODBC Connection Number"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(285, 64)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(80, 13)
    Me.Label4.TabIndex = 6
    Me.Label4.Text = "Execution Time"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(522, 64)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(113, 13)
    Me.Label5.TabIndex = 8
    Me.Label5.Text = "Execute Every X Days"
    '
    'rtbSQL
    '
    Me.rtbSQL.AcceptsTab = True
    Me.rtbSQL.Location = New System.Drawing.Point(22, 137)
    Me.rtbSQL.Name = "rtbSQL"
    Me.rtbSQL.Size = New System.Drawing.Size(925, 468)
    Me.rtbSQL.TabIndex = 10
    Me.rtbSQL.Text = ""
    '
    'btnSave
    '
    Me.btnSave.Location = New System.Drawing.Point(31, 618)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(100, 33)
    Me.btnSave.TabIndex = 11
    Me.btnSave.Text = "Save Changes"
    Me.btnSave.UseVisualStyleBackColor = True
    '
    'btnClose
    '
    Me.btnClose.Location = New System.Drawing.Point(243, 618)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(100, 33)
    Me.btnClose.TabIndex = 12
    Me.btnClose.Text = "Close"
    Me.btnClose.UseVisualStyleBackColor = True
    '
    'txtEmailOverride
    '
    Me.txtEmailOverride.Location = New System.Drawing.Point(258, 696)
    Me.txtEmailOverride.Name = "txtEmailOverride"
    Me.txtEmailOverride.Size = New System.Drawing.Size(208, 20)
    Me.txtEmailOverride.TabIndex = 17
    '
    'btnTestToTestEmail
    '
    Me.btnTestToTestEmail.Location = New System.Drawing.Point(143, 694)
    Me.btnTestToTestEmail.Name = "btnTestToTestEmail"
    Me.btnTestToTestEmail.Size = New System.Drawing.Size(105, 23)
    Me.btnTestToTestEmail.TabIndex = 16
    Me.btnTestToTestEmail.Text = "Test Email"
    Me.btnTestToTestEmail.UseVisualStyleBackColor = True
    '
    'btnTestToHTML
    '
    Me.btnTestToHTML.Location = New System.Drawing.Point(31, 694)
    Me.btnTestToHTML.Name = "btnTestToHTML"
    Me.btnTestToHTML.Size = New System.Drawing.Size(105, 23)
    Me.btnTestToHTML.TabIndex = 15
    Me.btnTestToHTML.Text = "Test to HTML"
    Me.btnTestToHTML.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(29, 678)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(113, 13)
    Me.Label2.TabIndex = 14
    Me.Label2.Text = "Selected Notifications:"
    '
    'dtExecutionTime
    '
    Me.dtExecutionTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
    Me.dtExecutionTime.Location = New System.Drawing.Point(371, 60)
    Me.dtExecutionTime.Name = "dtExecutionTime"
    Me.dtExecutionTime.Size = New System.Drawing.Size(108, 20)
    Me.dtExecutionTime.TabIndex = 18
    '
    'nudExecuteEvery
    '
    Me.nudExecuteEvery.Location = New System.Drawing.Point(641, 62)
    Me.nudExecuteEvery.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
    Me.nudExecuteEvery.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.nudExecuteEvery.Name = "nudExecuteEvery"
    Me.nudExecuteEvery.Size = New System.Drawing.Size(95, 20)
    Me.nudExecuteEvery.TabIndex = 19
    Me.nudExecuteEvery.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'nudODBC
    '
    Me.nudODBC.Location = New System.Drawing.Point(159, 62)
    Me.nudODBC.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.nudODBC.Name = "nudODBC"
    Me.nudODBC.Size = New System.Drawing.Size(95, 20)
    Me.nudODBC.TabIndex = 20
    Me.nudODBC.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'chkEnabled
    '
    Me.chkEnabled.AutoSize = True
    Me.chkEnabled.Location = New System.Drawing.Point(797, 63)
    Me.chkEnabled.Name = "chkEnabled"
    Me.chkEnabled.Size = New System.Drawing.Size(65, 17)
    Me.chkEnabled.TabIndex = 21
    Me.chkEnabled.Text = "Enabled"
    Me.chkEnabled.UseVisualStyleBackColor = True
    '
    'btnExecuteSQL
    '
    Me.btnExecuteSQL.Location = New System.Drawing.Point(137, 618)
    Me.btnExecuteSQL.Name = "btnExecuteSQL"
    Me.btnExecuteSQL.Size = New System.Drawing.Size(100, 33)
    Me.btnExecuteSQL.TabIndex = 22
    Me.btnExecuteSQL.Text = "Execute SQL"
    Me.btnExecuteSQL.UseVisualStyleBackColor = True
    '
    'btnFormatSQL
    '
    Me.btnFormatSQL.Location = New System.Drawing.Point(22, 98)
    Me.btnFormatSQL.Name = "btnFormatSQL"
    Me.btnFormatSQL.Size = New System.Drawing.Size(109, 33)
    Me.btnFormatSQL.TabIndex = 23
    Me.btnFormatSQL.Text = "Format SQL"
    Me.btnFormatSQL.UseVisualStyleBackColor = True
    '
    'frmNotificationEdit
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(975, 734)
    Me.Controls.Add(Me.btnFormatSQL)
    Me.Controls.Add(Me.btnExecuteSQL)
    Me.Controls.Add(Me.chkEnabled)
    Me.Controls.Add(Me.nudODBC)
    Me.Controls.Add(Me.nudExecuteEvery)
    Me.Controls.Add(Me.dtExecutionTime)
    Me.Controls.Add(Me.txtEmailOverride)
    Me.Controls.Add(Me.btnTestToTestEmail)
    Me.Controls.Add(Me.btnTestToHTML)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.rtbSQL)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.lblNotificationNumber)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtName)
    Me.Name = "frmNotificationEdit"
    Me.Text = "Notification Edit"
    CType(Me.nudExecuteEvery, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nudODBC, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtName As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents lblNotificationNumber As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents rtbSQL As System.Windows.Forms.RichTextBox
  Friend WithEvents btnSave As System.Windows.Forms.Button
  Friend WithEvents btnClose As System.Windows.Forms.Button
  Friend WithEvents txtEmailOverride As System.Windows.Forms.TextBox
  Friend WithEvents btnTestToTestEmail As System.Windows.Forms.Button
  Friend WithEvents btnTestToHTML As System.Windows.Forms.Button
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents dtExecutionTime As System.Windows.Forms.DateTimePicker
  Friend WithEvents nudExecuteEvery As System.Windows.Forms.NumericUpDown
  Friend WithEvents nudODBC As System.Windows.Forms.NumericUpDown
  Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
  Friend WithEvents btnExecuteSQL As System.Windows.Forms.Button
  Friend WithEvents btnFormatSQL As System.Windows.Forms.Button
End Class
