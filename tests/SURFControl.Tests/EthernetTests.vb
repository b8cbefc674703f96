Imports SURFControl
Imports SurfDevice

Public Class EthernetTests

    ''' <summary>
    ''' Polls for the exact status text naming the SURF, with a limit of 20. On timeout it returns
    ''' False, so callers can assert on it with the label text as the message.
    ''' </summary>
    Private Shared Function Connected(ByVal w As SURFMainWindow, ByVal name As String) As Boolean
        Return Ui.WaitFor(Function() w.StatusLabel.Text = "Ethernet Connection Established with " & name, 20)
    End Function

    ''' <summary>
    ''' Each work-folder record is a name and an address separated by a tab. With a single record,
    ''' Connect has only one SURF to choose.
    ''' </summary>
    Private Shared Function ConnectToSurf1(ByVal address As String) As SURFMainWindow
        Ui.NewWorkFolder("Surf1" & vbTab & address)
        Dim w As SURFMainWindow = Ui.MainWindow()
        w.btnConnect.PerformClick()
        Assert.True(Connected(w, "Surf1"), w.StatusLabel.Text)
        Return w
    End Function

    <Fact>
    Public Sub ConnectShowsTheControlTabAndEnablesTheButtons()
        Ui.Run(Sub()
                   ' Device's constructor returns only after the device has printed its listening
                   ' line, so the window never connects before the device is ready. Using disposes
                   ' it after CloseAll has run in Finally.
                   Using dev As New Device("--udp", "127.0.0.1")
                       Try
                           Dim w = ConnectToSurf1("127.0.0.1")
                           Assert.Same(w.ControlTab, w.MainTabs.SelectedTab)
                           Assert.True(w.btnManual.Enabled AndAlso w.btnViewFault.Enabled AndAlso w.btnDisconnect.Enabled)
                           Assert.False(w.btnConnect.Enabled)
                           ' Auto is checked after the connection completes, so the test waits for
                           ' it rather than asserting at once.
                           Assert.True(Ui.WaitFor(Function() w.btnAuto.Checked))
                       Finally
                           ' Closing every window in Finally keeps a failed assertion from leaving
                           ' windows open for the next test.
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ReadingsFollowTheSurfAndTheScrollButtonsStepTheVoltages()
        Ui.Run(Sub()
                   Using dev As New Device("--udp", "127.0.0.1")
                       Try
                           Dim w = ConnectToSurf1("127.0.0.1")
                           w.btnManual.PerformClick()
                           ' Waiting for RPM "1503" shows a reply has been shown. The other labels
                           ' and gauges are then read without waiting, so they must already be
                           ' filled in by that time.
                           Assert.True(Ui.WaitFor(Function() w.lblRPM.Text = "1503"), w.lblRPM.Text)
                           Assert.Equal("12345", w.lblKWHr.Text)
                           Assert.Equal("123", w.lblOilHr.Text)
                           Assert.Equal("26", w.lblGKW.Text)
                           Assert.Equal(228.0, w.spdG_Voltage.Speed)
                           Assert.Equal(230.0, w.spdU_Voltage.Speed)
                           ' The third argument is xUnit's precision, so these doubles are
                           ' compared to one decimal place.
                           Assert.Equal(50.1, w.spdG_Freq.Speed, 1)
                           Assert.Equal(41.5, w.spdG_I_R.Speed, 1)
                           Assert.Equal(13.8, w.spdVDC.Speed, 1)
                           Assert.Equal(58.0, w.spdPSI.Speed)
                           Assert.Equal(82.0, w.spdDegC.Speed)
                           w.MainTabs.SelectedTab = w.ReadingsTab
                           ' The scroll buttons are only waited on once the Readings tab is
                           ' selected.
                           Assert.True(Ui.WaitFor(Function() w.btnGScroll.Enabled AndAlso w.btnUScroll.Enabled))
                           ' A click moves the G gauge to "G - SN" and its value from 228 to 229.
                           ' The U button below moves its gauge from 230 to 231 the same way.
                           w.btnGScroll.PerformClick()
                           Assert.Equal("G - SN", w.spdG_Voltage.ParameterName)
                           Assert.Equal(229.0, w.spdG_Voltage.Speed)
                           w.btnUScroll.PerformClick()
                           Assert.Equal("U - SN", w.spdU_Voltage.ParameterName)
                           Assert.Equal(231.0, w.spdU_Voltage.Speed)
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ModeButtonsAndTestModuleDriveTheSurf()
        Ui.Run(Sub()
                   Using dev As New Device("--udp", "127.0.0.1", "--test-seconds", "60")
                       Try
                           Dim w = ConnectToSurf1("127.0.0.1")
                           ' Each pair holds a button and the mode name the device prints. The
                           ' trailing comma in "mode X," keeps one name from matching a longer
                           ' line. Waiting for both the printed line and the checked button
                           ' confirms that the command reached the device and that the window
                           ' shows it.
                           For Each pair In {Tuple.Create(w.btnManual, "Manual"), Tuple.Create(w.btnMainsOnly, "Mains Only"), Tuple.Create(w.btnAuto, "Auto")}
                               Dim button As RadioButton = pair.Item1
                               button.PerformClick()
                               Assert.True(Ui.WaitFor(Function() dev.Printed("mode " & pair.Item2 & ",") AndAlso button.Checked), pair.Item2)
                           Next
                           ' "Engine Ready" is only awaited after Auto, the last mode in the loop,
                           ' has been acknowledged.
                           Assert.True(Ui.WaitFor(Function() w.lblGStatus.Text = "Engine Ready"), w.lblGStatus.Text)
                           w.btnOff.PerformClick()
                           Assert.True(Ui.WaitFor(Function() dev.Printed("mode Off,")))
                           ' The designer keeps Test Module hidden; its handler is what is checked here.
                           w.btnTestModule.Visible = True
                           ' The button is first made visible, then awaited until it is enabled,
                           ' after Off has been acknowledged.
                           Assert.True(Ui.WaitFor(Function() w.btnTestModule.Enabled))
                           w.btnTestModule.PerformClick()
                           ' On failure, the device's printed lines are shown, taken from
                           ' Device.ToString.
                           Assert.True(Ui.WaitFor(Function() w.lblRPM.Text = "1503"), dev.ToString())
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub
End Class

Public Class ManySurfTests

    <Fact>
    Public Sub ConnectToManySwitchesSurfsAndAsksAboutAFaultOnAnother()
        Ui.Run(Sub()
                   ' The two devices listen on different loopback addresses, so one window can
                   ' reach both. dev2 starts with "--faults" "17", and the test later expects an
                   ' Emergency Stop message from Surf2.
                   Using dev1 As New Device("--udp", "127.0.0.1"), dev2 As New Device("--udp", "127.0.0.2", "--faults", "17")
                       Try
                           Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.1", "Surf2" & vbTab & "127.0.0.2")
                           Dim w = Ui.MainWindow()
                           ' Messages is cleared so that only this test's message boxes are
                           ' searched. Answer No makes the fault prompt be declined.
                           Ui.Messages.Clear()
                           Ui.Answer = DialogResult.No
                           Ui.ConnectToAll(w)
                           Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "Ethernet Connection Established with Surf1", 20), w.StatusLabel.Text)
                           ' Both records appear in the connected list even though only Surf1 is
                           ' displayed.
                           Assert.Equal(2, w.lstConnectedSurfs.Items.Count)
                           Assert.True(Ui.WaitFor(Function() Ui.Messages.Exists(Function(m) m.StartsWith("The following fault occured on Surf2:") AndAlso m.Contains("Emergency Stop")), 20), String.Join("|", Ui.Messages))
                           w.MainTabs.SelectedTab = w.CommTab
                           ' Selecting the second entry switches the displayed SURF to Surf2, and
                           ' the status text follows.
                           w.lstConnectedSurfs.SelectedIndex = 1
                           Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "Ethernet Connection Established with Surf2", 20), w.StatusLabel.Text)
                           ' "fc 30" in dev2's output shows that a request was sent to Surf2 after
                           ' the switch.
                           Assert.True(dev2.Printed("fc 30"))
                           w.btnDisconnect.PerformClick()
                           ' Disconnect sets the status at once, so no wait is needed.
                           Assert.Equal("SURF Disconnected", w.StatusLabel.Text)
                           Assert.True(w.btnConnect.Enabled AndAlso w.btnConnectToMany.Enabled AndAlso Not w.btnDisconnect.Enabled)
                       Finally
                           ' Answer is restored to OK so later tests meet the default reply.
                           Ui.Answer = DialogResult.OK
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectThenConnectOrConnectToManyAgain()
        Ui.Run(Sub()
                   Using dev As New Device("--udp", "127.0.0.1")
                       Try
                           Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.1")
                           Dim w = Ui.MainWindow()
                           ' Two rounds show that Disconnect leaves the window able to connect
                           ' again. After each Disconnect, Connect and Add Record are enabled
                           ' while Disconnect and Manual are not.
                           For attempt As Integer = 1 To 2
                               w.btnConnect.PerformClick()
                               Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "Ethernet Connection Established with Surf1", 20), w.StatusLabel.Text)
                               w.MainTabs.SelectedTab = w.CommTab
                               w.btnDisconnect.PerformClick()
                               Assert.Equal("SURF Disconnected", w.StatusLabel.Text)
                               Assert.True(w.btnConnect.Enabled AndAlso w.btnAddRecord.Enabled AndAlso Not w.btnDisconnect.Enabled AndAlso Not w.btnManual.Enabled)
                           Next
                           ' Connect To Many after a Disconnect restarts Timer2, which steps the scrolling gauge every fourth 500 ms tick.
                           Ui.ConnectToAll(w)
                           Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "Ethernet Connection Established with Surf1", 20), w.StatusLabel.Text)
                           w.MainTabs.SelectedTab = w.ReadingsTab
                           Assert.True(Ui.WaitFor(Function() w.btnGScroll.Enabled))
                           w.btnGScroll.PerformClick()
                           Assert.Equal("G - SN", w.spdG_Voltage.ParameterName)
                           ' No further click follows, so the move from "G - SN" to "G - TN" can
                           ' only come from the timer.
                           Assert.True(Ui.WaitFor(Function() w.spdG_Voltage.ParameterName = "G - TN"), w.spdG_Voltage.ParameterName)
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub
    <Fact>
    Public Sub ConnectToManyWithNoSurfTickedLeavesTheTimerQuiet()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.1")
                   Dim w = Ui.MainWindow()
                   Try
                       ' No SURF ticked: Ethernet with none connected, and a tab change starts Timer1.
                       Ui.WhenShown(Of ConnectToMany)(Sub(d) d.btnConnect.PerformClick())
                       w.btnConnectToMany.PerformClick()
                       w.MainTabs.SelectedTab = w.ReadingsTab
                       Dim ticks As Integer = 0
                       ' Ticks are only counted from this point on. Two ticks within a limit of 5
                       ' show that Timer1 runs after the tab change, and Connect stays enabled
                       ' because nothing connected.
                       AddHandler w.Timer1.Tick, Sub() ticks += 1
                       Assert.True(Ui.WaitFor(Function() ticks >= 2, 5))
                       Assert.True(w.btnConnect.Enabled)
                   Finally
                       Ui.CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub RecordsByNameConnectAndOneThatCannotBeResolvedIsRefused()
        Ui.Run(Sub()
                   Using dev1 As New Device("--udp", "127.0.0.1"), dev2 As New Device("--udp", "127.0.0.2")
                       Try
                           ' Three records: Surf1 by the name "localhost", Surf2 by address, and
                           ' Bad under the .invalid domain, a name DNS never resolves.
                           Ui.NewWorkFolder("Surf1" & vbTab & "localhost", "Surf2" & vbTab & "127.0.0.2", "Bad" & vbTab & "nosuchhost.invalid")
                           Dim w = Ui.MainWindow()
                           w.lstRemoteIP.SelectedIndex = 2
                           w.btnConnect.PerformClick()
                           ' Connecting to Bad alone puts the host name in the status text. The
                           ' buttons are left as they are before a connection, so the user can try
                           ' again.
                           Assert.Contains("nosuchhost.invalid", w.StatusLabel.Text)
                           Assert.True(w.btnConnect.Enabled AndAlso w.btnConnectToMany.Enabled AndAlso Not w.btnDisconnect.Enabled)

                           ' Surf1 by name is displayed, Surf2 answers beside it, and Bad stays silent.
                           Ui.ConnectToAll(w)
                           ' CommunicationEstablished is indexed by record position, so 0 and 1
                           ' are Surf1 and Surf2, and 2 is Bad.
                           Assert.True(Ui.WaitFor(Function() w.CommunicationEstablished(0) AndAlso w.CommunicationEstablished(1), 20), w.StatusLabel.Text)
                           Assert.False(w.CommunicationEstablished(2))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub
End Class

Public Class ReplyRuleTests

    ''' <summary>Connected to a SURF, with polling stopped so that only the test's frames arrive.</summary>
    Private Shared Function QuietConnection() As SURFMainWindow
        Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.1")
        Dim w As SURFMainWindow = Ui.MainWindow()
        ' Through Connect To Many, so that the SURF is listed among the connected ones.
        Ui.ConnectToAll(w)
        Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "Ethernet Connection Established with Surf1", 20), w.StatusLabel.Text)
        ' Turning off Timer1 stops polling. The wait then lets any pending reply for unit 0
        ' settle, so only the frames passed to CheckMessage below change the readings.
        w.Timer1.Enabled = False
        Assert.True(Ui.WaitFor(Function() Not w.WaitingForReply(0), 5))
        Return w
    End Function

    ''' <summary>
    ''' Copies the first DataLength bytes of the last received frame, so every other field holds
    ''' real values. It sets the code at byte 0 and the RPM at its offset, then seals the CRC.
    ''' Callers that change more bytes pass sealed:=False and seal the frame themselves, so the CRC
    ''' covers their edits.
    ''' </summary>
    Private Shared Function Frame(ByVal w As SURFMainWindow, ByVal code As Byte, ByVal rpm As Byte, Optional ByVal sealed As Boolean = True) As Byte()
        Dim f As Byte() = w.Rec_Byte.Take(Layout.Amf.DataLength).ToArray()
        f(0) = code
        f(Layout.Amf.Rpm) = rpm
        If sealed Then Crc.Seal(f)
        Return f
    End Function

    <Fact>
    Public Sub DataRepliesNeedTheirCrcTheRequestedCodeAndTheRequestedMode()
        Ui.Run(Sub()
                   Using dev As New Device("--udp", "127.0.0.1")
                       Try
                           Dim w = QuietConnection()
                           ' An unsealed frame fails its CRC check, so RPM 77 is not taken.
                           w.CheckMessage(Frame(w, 30, 77, sealed:=False))
                           Assert.NotEqual(77, CInt(w.Rec_Byte(Layout.Amf.Rpm)))
                           w.CheckMessage(Frame(w, 30, 77))
                           Assert.Equal(77, CInt(w.Rec_Byte(Layout.Amf.Rpm)))
                           ' Code 31 differs from the code 30 accepted just before, so its RPM 78
                           ' is ignored and 77 remains.
                           w.CheckMessage(Frame(w, 31, 78))
                           Assert.Equal(77, CInt(w.Rec_Byte(Layout.Amf.Rpm)))

                           ' A Manual (36) request is answered with the mode byte at Manual (2) or refused.
                           w.CheckMessage(Frame(w, 30, 77))
                           ' Marks the last request sent as code 36, so the following replies are
                           ' judged against it.
                           w.ByteToSend_(0) = 36
                           Dim manual = Frame(w, 36, 80, sealed:=False)
                           manual(Layout.Amf.Mode) = 2
                           Crc.Seal(manual)
                           w.CheckMessage(manual)
                           Assert.Equal(80, CInt(w.Rec_Byte(Layout.Amf.Rpm)))
                           Dim wrongMode = Frame(w, 36, 79, sealed:=False)
                           wrongMode(Layout.Amf.Mode) = 3
                           Crc.Seal(wrongMode)
                           ' This frame's CRC and code are both right, but mode 3 is refused, so
                           ' RPM stays at 80 from the Manual reply.
                           w.CheckMessage(wrongMode)
                           Assert.Equal(80, CInt(w.Rec_Byte(Layout.Amf.Rpm)))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RepliesFromAnotherSurfMustHaveTheDataFrameLength()
        Ui.Run(Sub()
                   Using dev As New Device("--udp", "127.0.0.1")
                       Try
                           Dim w = QuietConnection()
                           ' The unit's index follows the frame, as ReceiveCallback appends it.
                           Dim good = Frame(w, 30, 91).Concat({CByte(0)}).ToArray()
                           Dim wrongLength = Frame(w, 30, 92, sealed:=False)
                           ' Bytes 1 and 2 are overwritten with 10 and 0, which this test treats
                           ' as a wrong frame length. The frame is then resealed, so only that
                           ' field is wrong.
                           wrongLength(1) = 10
                           wrongLength(2) = 0
                           Crc.Seal(wrongLength)
                           w.CheckHiddenUDPMessage(wrongLength.Concat({CByte(0)}).ToArray())
                           ' Rec_Bytex is read at row 0, the unit index appended to the frame.
                           ' Because the wrong-length reply is refused, RPM 92 never reaches that
                           ' row, while the good frame then sets it to 91.
                           Assert.NotEqual(92, CInt(w.Rec_Bytex(0, Layout.Amf.Rpm)))
                           w.CheckHiddenUDPMessage(good)
                           Assert.Equal(91, CInt(w.Rec_Bytex(0, Layout.Amf.Rpm)))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub
End Class
