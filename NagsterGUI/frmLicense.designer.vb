<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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
		Me.rtLicense = New System.Windows.Forms.RichTextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.btnRegister = New System.Windows.Forms.Button()
		Me.btnEvaluation = New System.Windows.Forms.Button()
		Me.UName = New System.Windows.Forms.TextBox()
		Me.SerNo = New System.Windows.Forms.TextBox()
		Me.LKey = New System.Windows.Forms.TextBox()
		Me.cbLicense = New System.Windows.Forms.CheckBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'rtLicense
		'
		Me.rtLicense.Location = New System.Drawing.Point(59, 125)
		Me.rtLicense.Name = "rtLicense"
		Me.rtLicense.ReadOnly = True
		Me.rtLicense.Size = New System.Drawing.Size(493, 379)
		Me.rtLicense.TabIndex = 24
		Me.rtLicense.Text = ""
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(20, 41)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(50, 13)
		Me.Label1.TabIndex = 41
		Me.Label1.Text = "Licensee"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(20, 65)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(76, 13)
		Me.Label2.TabIndex = 42
		Me.Label2.Text = "Serial Number:"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(20, 93)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(53, 13)
		Me.Label3.TabIndex = 43
		Me.Label3.Text = "Key Code"
		'
		'btnRegister
		'
		Me.btnRegister.Enabled = False
		Me.btnRegister.Location = New System.Drawing.Point(481, 31)
		Me.btnRegister.Name = "btnRegister"
		Me.btnRegister.Size = New System.Drawing.Size(111, 23)
		Me.btnRegister.TabIndex = 44
		Me.btnRegister.Text = "Register"
		Me.btnRegister.UseVisualStyleBackColor = True
		'
		'btnEvaluation
		'
		Me.btnEvaluation.Enabled = False
		Me.btnEvaluation.Location = New System.Drawing.Point(481, 59)
		Me.btnEvaluation.Name = "btnEvaluation"
		Me.btnEvaluation.Size = New System.Drawing.Size(111, 23)
		Me.btnEvaluation.TabIndex = 45
		Me.btnEvaluation.Text = "Continue Evaluation"
		Me.btnEvaluation.UseVisualStyleBackColor = True
		'
		'UName
		'
		Me.UName.AcceptsReturn = True
		Me.UName.BackColor = System.Drawing.SystemColors.Window
		Me.UName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.UName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.UName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.UName.Location = New System.Drawing.Point(98, 36)
		Me.UName.MaxLength = 0
		Me.UName.Name = "UName"
		Me.UName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.UName.Size = New System.Drawing.Size(185, 20)
		Me.UName.TabIndex = 46
		'
		'SerNo
		'
		Me.SerNo.AcceptsReturn = True
		Me.SerNo.BackColor = System.Drawing.SystemColors.Window
		Me.SerNo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.SerNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SerNo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SerNo.Location = New System.Drawing.Point(98, 62)
		Me.SerNo.MaxLength = 0
		Me.SerNo.Name = "SerNo"
		Me.SerNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SerNo.Size = New System.Drawing.Size(185, 20)
		Me.SerNo.TabIndex = 47
		'
		'LKey
		'
		Me.LKey.AcceptsReturn = True
		Me.LKey.BackColor = System.Drawing.SystemColors.Window
		Me.LKey.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.LKey.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LKey.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LKey.Location = New System.Drawing.Point(98, 88)
		Me.LKey.MaxLength = 0
		Me.LKey.Name = "LKey"
		Me.LKey.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LKey.Size = New System.Drawing.Size(321, 22)
		Me.LKey.TabIndex = 48
		Me.LKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'cbLicense
		'
		Me.cbLicense.AutoSize = True
		Me.cbLicense.Location = New System.Drawing.Point(375, 50)
		Me.cbLicense.Name = "cbLicense"
		Me.cbLicense.Size = New System.Drawing.Size(100, 17)
		Me.cbLicense.TabIndex = 49
		Me.cbLicense.Text = "Accept License"
		Me.cbLicense.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(125, 9)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(388, 13)
		Me.Label4.TabIndex = 50
		Me.Label4.Text = "For Licensing and Registration information please email licensing@mail.example."
		'
		'frmLicense
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(628, 516)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.cbLicense)
		Me.Controls.Add(Me.UName)
		Me.Controls.Add(Me.SerNo)
		Me.Controls.Add(Me.LKey)
		Me.Controls.Add(Me.btnEvaluation)
		Me.Controls.Add(Me.btnRegister)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.rtLicense)
		Me.Name = "frmLicense"
		Me.Text = "License"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents rtLicense As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnEvaluation As System.Windows.Forms.Button
    Public WithEvents UName As System.Windows.Forms.TextBox
    Public WithEvents SerNo As System.Windows.Forms.TextBox
    Public WithEvents LKey As System.Windows.Forms.TextBox
    Friend WithEvents cbLicense As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
