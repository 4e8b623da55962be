<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RunSQL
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
        Me.rtbSQL = New System.Windows.Forms.RichTextBox()
        Me.lvResultData = New System.Windows.Forms.ListView()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.lblODBCConnection = New System.Windows.Forms.Label()
        Me.btnFormatSQL = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rtbSQL
        '
        Me.rtbSQL.AcceptsTab = True
        Me.rtbSQL.Location = New System.Drawing.Point(12, 50)
        Me.rtbSQL.Name = "rtbSQL"
        Me.rtbSQL.Size = New System.Drawing.Size(925, 214)
        Me.rtbSQL.TabIndex = 11
        Me.rtbSQL.Text = ""
        '
        'lvResultData
        '
        Me.lvResultData.FullRowSelect = True
        Me.lvResultData.Location = New System.Drawing.Point(12, 287)
        Me.lvResultData.Name = "lvResultData"
        Me.lvResultData.Size = New System.Drawing.Size(925, 292)
        Me.lvResultData.TabIndex = 12
        Me.lvResultData.UseCompatibleStateImageBehavior = False
        Me.lvResultData.View = System.Windows.Forms.View.Details
        '
        'lblResults
        '
        Me.lblResults.Location = New System.Drawing.Point(12, 595)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(925, 105)
        Me.lblResults.TabIndex = 13
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(103, 11)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(81, 33)
        Me.btnExecute.TabIndex = 14
        Me.btnExecute.Text = "Execute"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'lblODBCConnection
        '
        Me.lblODBCConnection.Location = New System.Drawing.Point(260, 9)
        Me.lblODBCConnection.Name = "lblODBCConnection"
        Me.lblODBCConnection.Size = New System.Drawing.Size(677, 38)
        Me.lblODBCConnection.TabIndex = 15
        '
        'btnFormatSQL
        '
        Me.btnFormatSQL.Location = New System.Drawing.Point(12, 11)
        Me.btnFormatSQL.Name = "btnFormatSQL"
        Me.btnFormatSQL.Size = New System.Drawing.Size(85, 33)
        Me.btnFormatSQL.TabIndex = 24
        Me.btnFormatSQL.Text = "Format SQL"
        Me.btnFormatSQL.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(214, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "ODBC:"
        '
        'RunSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(952, 720)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnFormatSQL)
        Me.Controls.Add(Me.lblODBCConnection)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.lvResultData)
        Me.Controls.Add(Me.rtbSQL)
        Me.Name = "RunSQL"
        Me.Text = "Run SQL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbSQL As System.Windows.Forms.RichTextBox
    Friend WithEvents lvResultData As System.Windows.Forms.ListView
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents lblODBCConnection As System.Windows.Forms.Label
    Friend WithEvents btnFormatSQL As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
