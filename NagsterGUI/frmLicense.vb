' Shows the license text and lets the user either register with a name, serial number and key, or
' continue in evaluation mode, recording the outcome in NagsterGUIMain.m_Licencee before closing.
' Registration turns the key into hex and passes it to KeyCode.ValidateKeyCode. Only a valid key
' causes the entered values to be appended to Nagster.lic under the data path.
Imports System.IO

Public Class frmLicense
    ''' <summary>
    ''' Set by OpenFile and closed by WriteLicenseFile, so each write reopens the file.
    ''' </summary>
    Dim m_StreamWriter As StreamWriter
    Private Const MyProductName As String = "NagsterV1.0"

    Private Sub frmLicense_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        rtLicense.LoadFile(NagsterGUIMain.m_AppPath + "\license.txt", RichTextBoxStreamType.PlainText)

    End Sub

    Private Sub btnRegister_Click(sender As System.Object, e As System.EventArgs) Handles btnRegister.Click
        Dim lsLicKey As String
        Dim lsSerNo As String
        Dim lsUName As String
        Dim lbResult As Boolean

        ' Trimming stops stray leading or trailing spaces from failing validation.
        lsUName = Trim(UName.Text)
        lsSerNo = Trim(SerNo.Text)
        lsLicKey = Trim(LKey.Text)

        lbResult = IsKeyValid(lsLicKey, lsUName, lsSerNo)

        If lbResult Then
            NagsterGUIMain.m_Licencee = lsUName
            MessageBox.Show("Your key has been validated.")
            ' Writes three lines in order: name, serial, key, each appended to any existing
            ' content.
            WriteLicenseFile(lsUName)
            WriteLicenseFile(lsSerNo)
            WriteLicenseFile(lsLicKey)
            Me.Close()
        Else
            MessageBox.Show("Your key is incorrect.  Please be sure you enter all information exactly as instructed.")
        End If
    End Sub

    Sub OpenFile(ByVal pLogFile As String)
        If Not File.Exists(pLogFile) Then
            Dim objFileStream As FileStream = File.Create(pLogFile)
            objFileStream.Close()
        End If

        m_StreamWriter = File.AppendText(pLogFile)
        m_StreamWriter.AutoFlush = True
    End Sub

    Sub WriteLicenseFile(ByVal lsMessageToWrite As String)
        OpenFile(NagsterGUIMain.m_DataPath + "\Nagster.lic")
        m_StreamWriter.WriteLine(lsMessageToWrite)
        m_StreamWriter.Close()
    End Sub

    ''' <summary>
    ''' The serial arrives as ProdName and is joined with the product constant, so serial "123" is
    ''' checked as "123NagsterV1.0".
    ''' </summary>
    Private Function IsKeyValid(ByVal KeyCode As String, ByRef UserName As String, ByRef ProdName As String) As Boolean
        Dim lbResult As Boolean = False
        Dim strTemp As String
        Dim hex As String

        'remove the dashes before decoding
        strTemp = StrFuncs.Base32Dec(StrFuncs.RemoveDashes(KeyCode))
        'Convert to hex for SHA1
        hex = StrFuncs.BinStrToHexStr(strTemp)

        'Now, does the key work?
        lbResult = Global.NagsterGUI.KeyCode.ValidateKeyCode(hex, UserName, ProdName + MyProductName)

        IsKeyValid = lbResult
    End Function

    Private Sub btnEvaluation_Click(sender As System.Object, e As System.EventArgs) Handles btnEvaluation.Click
        NagsterGUIMain.m_Licencee = "Evaluation"
        Me.Close()

    End Sub

    Private Sub cbLicense_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbLicense.CheckedChanged
        ' Both buttons are enabled only while the checkbox is ticked.
        btnRegister.Enabled = cbLicense.Checked
        btnEvaluation.Enabled = cbLicense.Checked
    End Sub
End Class
