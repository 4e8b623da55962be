Imports System.Reflection
Imports NagsterGUI

''' <summary>
''' Answers, in order, the modal dialogs that a GUI job opens (the program's forms, message boxes,
''' file dialogs): each answer gets the next one once it shows, and Texts keeps what each said. A
''' dialog with no answer left, or an answer that fails, is closed and fails the test in Check.
''' </summary>
Public Class DialogAnswers
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly Handled As New HashSet(Of Form)
    Private Failure As String
    Public ReadOnly Texts As New List(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray pAnswers() As Action(Of Form))
        For Each answer As Action(Of Form) In pAnswers
            Answers.Enqueue(answer)
        Next
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Handled.RemoveWhere(Function(f) Not f.Visible)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If dialog.Modal AndAlso dialog.Visible AndAlso Handled.Add(dialog) Then
                Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Texts.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
                Dim answer As Action(Of Form) = If(Answers.Count = 0, Sub(d) Throw New Exception("unexpected dialog: " & Texts.Last()), Answers.Dequeue())
                ' Answered from the dialog's own queue, outside this tick, so that this timer goes on
                ' ticking while the answer opens further dialogs.
                dialog.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             answer(dialog)
                                                         Catch ex As Exception
                                                             Failure = If(Failure, ex.ToString())
                                                             dialog.Close()
                                                         End Try
                                                     End Sub))
                Return
            End If
        Next
    End Sub

    ''' <summary>Stops answering; fails when an answer failed, a dialog had none, or one is left.</summary>
    Public Sub Check()
        Application.DoEvents()
        Ticker.Stop()
        Assert.True(Failure Is Nothing, Failure)
        Assert.True(Answers.Count = 0, Answers.Count & " dialog(s) did not show")
    End Sub
End Class

Public Module GuiRuns
    Public ReadOnly DataFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Nagster")

    ''' <summary>Runs a GUI test on a thread of its own, as the program's UI thread, and rethrows its failure.</summary>
    Public Sub OnGuiThread(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               Try
                                                   body()
                                               Catch ex As Exception
                                                   failure = ex
                                               Finally
                                                   ' Forms left to the finalizer crash Mono's WinForms, so this
                                                   ' thread's default instances are disposed on it.
                                                   Dim forms As Object = NagsterGUI.My.MyProject.Forms
                                                   For Each instance As FieldInfo In forms.GetType().GetFields(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(f) GetType(Form).IsAssignableFrom(f.FieldType)).OrderBy(Function(f) f.FieldType Is GetType(NagsterGUIMain))
                                                       Dim form As Form = CType(instance.GetValue(forms), Form)
                                                       If form IsNot Nothing Then form.Dispose()
                                                   Next
                                               End Try
                                           End Sub) With {.IsBackground = True}
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        Assert.True(thread.Join(180000), "the GUI test hung")
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Function Press(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    Public Sub ContinueEvaluation(ByVal dialog As Form)
        Dim licence As frmLicense = CType(dialog, frmLicense)
        licence.cbLicense.Checked = True
        licence.btnEvaluation.PerformClick()
    End Sub

    ''' <summary>Answers a file dialog with the path, as a user types it and presses Open or Save.</summary>
    Public Function ChooseFile(ByVal file As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim fileDialog As Object = Field(dialog, "owner")
                   CType(Field(fileDialog, "fileNameComboBox"), ComboBox).Text = file
                   CType(Field(fileDialog, "openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    Private Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = target.GetType()
        Dim found As FieldInfo = type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        Do While found Is Nothing
            type = type.BaseType
            found = type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        Loop
        Return found.GetValue(target)
    End Function

    ''' <summary>Starts the main window as the program does: the License dialog first, then the last file (none: the samples).</summary>
    Public Function StartMain(Optional ByVal answers As DialogAnswers = Nothing, Optional ByVal lastFile As String = "") As NagsterGUIMain
        NagsterGUI.My.Settings.LastFileOpened = lastFile
        answers = If(answers, New DialogAnswers(AddressOf ContinueEvaluation))
        Dim main As NagsterGUIMain = NagsterGUI.My.MyProject.Forms.NagsterGUIMain
        main.Show()
        answers.Check()
        Return main
    End Function

    ''' <summary>A notifications file over the sample database, in a folder of its own.</summary>
    Public Function GuiFile(ByVal ParamArray notifications() As NagsterConsole.XMLNotifications.StructNotification) As String
        Return NotificationsFile(TestFolder(), False, notifications)
    End Function

    ''' <summary>Waits up to 30 s for a file that another process writes to hold the text.</summary>
    Public Function WaitForText(ByVal file As String, ByVal text As String) As String
        For attempt As Integer = 1 To 150
            If IO.File.Exists(file) AndAlso IO.File.ReadAllText(file).Contains(text) Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function
End Module
