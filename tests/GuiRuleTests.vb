Imports NagsterGUI

''' <summary>
''' The GUI's own rules: list row numbers map back to array entries on edit and delete, and a dialog
''' just filled from its entry counts as unchanged.
''' </summary>
Public Class GuiRuleTests

    <Fact>
    Public Sub RowNumbersMapToTheirEntriesAndAFreshDialogHasNoUnsavedChanges()
        OnGuiThread(Sub()
                        Dim file As String = GuiFile(Notification("A", "SELECT 1", True), Notification("B", "SELECT 2", True))
                        Dim main As NagsterGUIMain = StartMain()
                        main.LoadNotifications(file)
                        Dim shown As New List(Of String)
                        ' Closing either dialog unchanged must not ask to save: an unexpected prompt fails Check.
                        Dim answers As New DialogAnswers(
                            Sub(f)
                                shown.Add(CType(f, frmNotificationEdit).txtName.Text & " " & CType(f, frmNotificationEdit).lblNotificationNumber.Text)
                                f.Close()
                            End Sub,
                            Sub(f)
                                shown.Add(CType(f, frmODBCEdit).txtODBCString.Text)
                                f.Close()
                            End Sub)
                        main.lvNotifications.Items(1).Selected = True
                        main.btnEditNotification.PerformClick()
                        main.lvODBC.Items(0).Selected = True
                        main.btnEditODBC.PerformClick()
                        answers.Check()
                        Assert.Equal({"B Notification Number: 2", SampleODBC}, shown)

                        main.lvNotifications.Items(1).Selected = False
                        main.lvNotifications.Items(0).Selected = True
                        answers = New DialogAnswers(Press(DialogResult.Yes))
                        main.btnDeleteNotification.PerformClick()
                        answers.Check()
                        Assert.Equal({"B"}, main.MyXMLNotifications.Notifications.Select(Function(n) n.Name))
                        Assert.Equal("B", main.lvNotifications.Items(0).SubItems(2).Text)
                        main.Close()
                    End Sub)
    End Sub
End Class
