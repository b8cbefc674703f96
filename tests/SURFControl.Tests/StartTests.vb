''' <summary>
''' Checks the main window's start-up state against the records file in a fresh working folder. Two
''' tab-separated records fill the list, select the first (name and address shown joined by a space)
''' and enable Connect with no connection reported; an empty file leaves "No Records" and Connect
''' disabled.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub RecordsFileFillsTheListAndEnablesConnect()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.1", "Surf2" & vbTab & "127.0.0.2")
                   Dim w = Ui.MainWindow()
                   Try
                       Assert.Equal(2, w.lstRemoteIP.Items.Count)
                       Assert.Equal("Surf1 127.0.0.1", w.lstRemoteIP.Text)
                       Assert.True(w.btnConnect.Enabled)
                       Assert.Same(w.CommTab, w.MainTabs.SelectedTab)
                       Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "No Connection."), w.StatusLabel.Text)
                   Finally
                       Ui.CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub EmptyRecordsFileGivesNoRecordsAndNoConnect()
        Ui.Run(Sub()
                   ' With no arguments the ParamArray is empty rather than Nothing, so an empty
                   ' EthernetRecords.xls is still written.
                   Ui.NewWorkFolder()
                   Dim w = Ui.MainWindow()
                   Try
                       Assert.Equal(0, w.lstRemoteIP.Items.Count)
                       Assert.Equal("No Records", w.lstRemoteIP.Text)
                       Assert.False(w.btnConnect.Enabled)
                   Finally
                       Ui.CloseAll()
                   End Try
               End Sub)
    End Sub
End Class
