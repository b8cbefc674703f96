Public Class RecordsAndMenusTests

    ''' <summary>
    ''' The two records every test here starts with, in the file's alias-tab-address form.
    ''' </summary>
    Private Shared ReadOnly Records() As String = {"Surf1" & vbTab & "127.0.0.1", "Surf2" & vbTab & "127.0.0.2"}

    ''' <summary>
    ''' Reads the records file from the current folder, where the work folder puts it, dropping a
    ''' leading byte order mark before exact comparison.
    ''' </summary>
    Private Shared Function RecordsFile() As String
        Return File.ReadAllText("EthernetRecords.xls").TrimStart(ChrW(&HFEFF))
    End Function

    <Fact>
    Public Sub AddRecordThenDeleteRecord()
        Ui.Run(Sub()
                   Ui.NewWorkFolder(Records)
                   Ui.Messages.Clear()
                   ' Yes answers the delete confirmation; it is set back to OK in Finally since
                   ' later tests share it.
                   Ui.Answer = DialogResult.Yes
                   Dim w = Ui.MainWindow()
                   Try
                       w.btnAddRecord.PerformClick()
                       Dim add = SURFControl.My.MyProject.Forms.AddRecordsForm
                       add.txtSurfAlias.Text = "Surf3"
                       add.txtNewIP.Text = "127.0.0.3"
                       add.btnAddRecord.PerformClick()
                       Assert.Equal("Add Successful!", add.strpStatus.Text)
                       Assert.Equal("Surf1" & vbTab & "127.0.0.1" & vbLf & "Surf2" & vbTab & "127.0.0.2" & vbLf & "Surf3" & vbTab & "127.0.0.3" & vbLf, RecordsFile())
                       ' The added entry shows alias and address with one space, unlike the
                       ' two-space entries listed after a delete.
                       Assert.Equal("Surf3 127.0.0.3", w.lstRemoteIP.Items(2))

                       w.lstRemoteIP.SelectedIndex = 1
                       w.btnDeleteRecord.PerformClick()
                       ' The confirmation is the only message; no message follows the delete
                       ' itself.
                       Assert.Equal({"Are you sure you want to delete 'Surf2 127.0.0.2' ?"}, Ui.Messages)
                       Assert.Equal("Surf1" & vbTab & "127.0.0.1" & vbLf & "Surf3" & vbTab & "127.0.0.3" & vbLf, RecordsFile())
                       Assert.Equal({"Surf1  127.0.0.1", "Surf3  127.0.0.3"}, w.lstRemoteIP.Items.Cast(Of String)())
                   Finally
                       Ui.Answer = DialogResult.OK
                       Ui.CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub AddRefusesAnEmptyFieldAndAnExistingAliasOrAddress()
        Ui.Run(Sub()
                   Ui.NewWorkFolder(Records)
                   Dim w = Ui.MainWindow()
                   Try
                       w.btnAddRecord.PerformClick()
                       Dim add = SURFControl.My.MyProject.Forms.AddRecordsForm
                       ' Empty address, taken alias, taken address: each gets its own status text
                       ' and nothing is written.
                       For Each entry In {({"Surf3", ""}, "Add Failed: a field was left empty."),
                                          ({"Surf1", "127.0.0.3"}, "Add Failed: Record already available."),
                                          ({"Surf3", "127.0.0.2"}, "Add Failed: Record already available.")}
                           add.txtSurfAlias.Text = entry.Item1(0)
                           add.txtNewIP.Text = entry.Item1(1)
                           add.btnAddRecord.PerformClick()
                           Assert.Equal(entry.Item2, add.strpStatus.Text)
                       Next
                       Assert.Equal(String.Join("", Records.Select(Function(r) r & vbLf)), RecordsFile())
                       Assert.Equal(2, w.lstRemoteIP.Items.Count)
                   Finally
                       Ui.CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub EditViewAndWindowsMenus()
        Ui.Run(Sub()
                   Ui.NewWorkFolder(Records)
                   Dim w = Ui.MainWindow()
                   Try
                       w.btnLineModemCheck.PerformClick()
                       ' Cut, Copy and Paste act on the window's active control, so the phone box
                       ' is made active, with the line modem link chosen beforehand.
                       w.ActiveControl = w.txtPhoneNbre
                       w.txtPhoneNbre.Text = "5551234"
                       w.CutMenuItem.PerformClick()
                       Assert.Equal("", w.txtPhoneNbre.Text)
                       w.PasteMenuItem.PerformClick()
                       Assert.Equal("5551234", w.txtPhoneNbre.Text)
                       w.txtPhoneNbre.Text = "777"
                       w.CopyMenuItem.PerformClick()
                       w.txtPhoneNbre.Text = "7778"
                       w.PasteMenuItem.PerformClick()
                       Assert.Equal("777", w.txtPhoneNbre.Text)
                       ' Copying or cutting an empty text leaves the clipboard as it was.
                       w.txtPhoneNbre.Text = ""
                       w.CopyMenuItem.PerformClick()
                       w.CutMenuItem.PerformClick()
                       w.PasteMenuItem.PerformClick()
                       Assert.Equal("777", w.txtPhoneNbre.Text)

                       ' Both items toggle: one click hides the status strip and the calendar
                       ' picker, a second shows them again.
                       w.StatusBar.PerformClick()
                       w.CalenderToolStripMenuItem.PerformClick()
                       Assert.False(w.StatusStrip.Visible)
                       Assert.False(w.DateTimePicker1.Visible)
                       w.StatusBar.PerformClick()
                       w.CalenderToolStripMenuItem.PerformClick()
                       Assert.True(w.StatusStrip.Visible)
                       Assert.True(w.DateTimePicker1.Visible)

                       ' Status and data collection both lead to the Control tab.
                       For Each item In {(w.ShowSurfStatus, w.ControlTab), (w.ShowGenReading, w.ReadingsTab),
                                         (w.ShowDataCollection, w.ControlTab), (w.ShowCommunication, w.CommTab)}
                           item.Item1.PerformClick()
                           Assert.Same(item.Item2, w.MainTabs.SelectedTab)
                       Next
                       ' Parameters needs a login first: the tab stays and ParameterLogin opens.
                       w.ShowParameters.PerformClick()
                       Assert.Same(w.CommTab, w.MainTabs.SelectedTab)
                       Assert.True(Ui.WaitFor(Function() Application.OpenForms.OfType(Of SURFControl.ParameterLogin)().Any(Function(f) f.Visible)))
                   Finally
                       Ui.CloseAll()
                   End Try
               End Sub)
    End Sub
End Class
