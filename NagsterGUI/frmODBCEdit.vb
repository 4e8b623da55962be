' Edits one ODBC connection string from the main form's notification data, chosen by a 1-based
' number. Saving writes the string into NagsterGUIMain.MyXMLNotifications, writes the
' notifications file, and reloads it in the main form. A dirty flag tracks unsaved edits so that
' closing can offer to save. The test button only opens and closes a connection with the text as
' typed.
Imports System.ComponentModel
Imports System.Data.Odbc
Public Class frmODBCEdit

    Public ODBC As String
    Public ODBCNum As Integer

    Private m_DataDirty As Boolean

    Private Sub frmODBCEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblODBCNumber.Text = "ODBC Number: " & ODBCNum
        txtODBCString.Text = ODBC

        ' Setting txtODBCString.Text above fires TextChanged, which marks the form dirty, so the
        ' flag is cleared afterward.
        m_DataDirty = False
    End Sub

    Private Sub SaveODBC()
        ODBC = txtODBCString.Text
        ' ODBCNum is 1-based, so ODBC number 1 is stored at index 0.
        NagsterGUIMain.MyXMLNotifications.ODBCconnectionString(ODBCNum - 1) = ODBC
        NagsterGUIMain.MyXMLNotifications.WriteNotifications(NagsterGUIMain.m_CurrentFile)
        NagsterGUIMain.LoadNotifications(NagsterGUIMain.m_CurrentFile)
        m_DataDirty = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveODBC()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtODBCString_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtODBCString.TextChanged
        m_DataDirty = True
    End Sub

    ''' <summary>
    ''' Yes saves and lets the close go ahead, No closes without saving, and Cancel keeps the form
    ''' open. A clean form closes without asking.
    ''' </summary>
    Private Sub frmODBCEdit_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim result As DialogResult = DialogResult.None

        If m_DataDirty Then
            ' ask the user  whether to save any changes 
            result = MessageBox.Show("You have changed the notification.  Would you like to Save?", "Save Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If result = DialogResult.Yes Then
                ' save their data and close
                SaveODBC()

            ElseIf result = DialogResult.No Then
                ' not save their data and close
                e.Cancel = False

            ElseIf result = DialogResult.Cancel Then
                ' do not close
                e.Cancel = True

            End If
        End If
    End Sub

   
    ''' <summary>
    ''' This tests the unsaved text in the box and does not change the stored string or the dirty
    ''' flag.
    ''' </summary>
    Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim conn As OdbcConnection = New OdbcConnection(txtODBCString.Text)
            conn.Open()
            conn.Close()
            Cursor.Current = Cursors.Default
            MsgBox("Success!  Able to open and close connection.")
        Catch ex As Exception
            MsgBox(ex.Message)
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
