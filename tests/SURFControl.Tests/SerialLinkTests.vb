Imports System.Reflection
Imports System.Threading

' The serial links (USB, line modem, GSM modem) over a socat pty pair: COM4 in the working folder for the
' program, DEV for the device stand-in (or for the test itself playing the device).
Public Class SerialLinkTests

    ''' <summary>
    ''' A Plug and Play entry as the program reads it from PnPEntities.txt: name with port, tab,
    ''' device id carrying a SURF vendor id.
    ''' </summary>
    Private Const UsbSurf As String = "USB Serial Port (COM4)" & vbTab & "USB\VID_227C&PID_0001\1"

    Private Shared Function StartPtyPair() As Process
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=COM4 pty,raw,echo=0,link=DEV") With {.UseShellExecute = False})
        If Not Ui.WaitFor(Function() File.Exists("COM4") AndAlso File.Exists("DEV")) Then Throw New Exception("socat made no pty pair")
        Return socat
    End Function

    Private Shared Sub Finish(ByVal socat As Process, ByVal device As Device)
        Ui.CloseAll()
        If device IsNot Nothing Then device.Dispose()
        If Not socat.HasExited Then socat.Kill()
        socat.WaitForExit()
    End Sub

    Private Shared Function Ports(ByVal w As SURFControl.SURFMainWindow) As String()
        Return w.lstCOMPorts.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>Every text the status bar takes from now on.</summary>
    Private Shared Function StatusTexts(ByVal w As SURFControl.SURFMainWindow) As List(Of String)
        ' The handler stays attached for the window's life, so the list keeps growing; callers
        ' read it right after the awaited status.
        Dim seen As New List(Of String)
        AddHandler w.StatusLabel.TextChanged, Sub() seen.Add(w.StatusLabel.Text)
        Return seen
    End Function

    Private Shared Sub ConnectAndWait(ByVal w As SURFControl.SURFMainWindow, ByVal established As String)
        w.btnConnect.PerformClick()
        ' 30 allows for the modem steps before the link is up.
        Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = established, 30), w.StatusLabel.Text)
    End Sub

    <Fact>
    Public Sub UsbListsTheSurfPortConnectsAndCarriesControlAndFaults()
        Ui.Run(Sub()
                   Ui.NewWorkFolder()
                   ' The device list holds only the SURF's USB port, so the USB check lists COM4
                   ' alone.
                   File.WriteAllText("PnPEntities.txt", UsbSurf)
                   Dim socat = StartPtyPair()
                   Dim device As New Device("--serial", "DEV", "--faults", "5")
                   Dim w = Ui.MainWindow()
                   Try
                       w.btnUSBCheck.PerformClick()
                       Assert.Equal({"COM4"}, Ports(w))
                       w.btnConnect.PerformClick()
                       Assert.Equal("Listening On COM4 for device response...", w.StatusLabel.Text)
                       Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "USB Connection Established on COM4"), w.StatusLabel.Text)

                       w.btnManual.PerformClick()
                       Assert.True(Ui.WaitFor(Function() device.Printed("fc 36: mode Manual") AndAlso w.btnViewFault.Enabled), "Manual not answered")
                       w.btnViewFault.PerformClick()
                       Assert.True(Ui.WaitFor(Function() Application.OpenForms.OfType(Of SURFControl.FaultLog).Any()), "no fault log")
                       ' Column 2, after number and date, holds the fault name.
                       Assert.Equal("Low Fuel Level", Application.OpenForms.OfType(Of SURFControl.FaultLog).First().DataGridView1.Rows(0).Cells(2).Value)
                   Finally
                       Finish(socat, device)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub LineModemNeedsAPhoneNumberThenInitialisesDialsAndConnects()
        Ui.Run(Sub()
                   Ui.NewWorkFolder()
                   File.WriteAllText("PnPEntities.txt", UsbSurf)
                   Dim socat = StartPtyPair()
                   Dim device As New Device("--serial", "DEV", "--modem")
                   Dim w = Ui.MainWindow()
                   Try
                       w.btnLineModemCheck.PerformClick()
                       Assert.Equal({"COM4"}, Ports(w))
                       ' Connect is enabled only once the phone number has three characters: 12
                       ' leaves it off, 123 turns it on.
                       Assert.False(w.btnConnect.Enabled)
                       w.txtPhoneNbre.Text = "12"
                       Assert.False(w.btnConnect.Enabled)
                       w.txtPhoneNbre.Text = "123"
                       Assert.True(w.btnConnect.Enabled)

                       Dim seen = StatusTexts(w)
                       ConnectAndWait(w, "Line Modem Connection Established on COM4")
                       Assert.Equal({"Initializing Modem...", "Waiting for modem reply...", "Modem Initialized...", "Dialing Attempt 1 .", "Modem Connected.", "Line Modem Connection Established on COM4"}, seen)
                       Assert.True(device.Printed("modem: ATE0L0M1N0Q0V0X4&C1&D0+IPR=9600;+IFC=0,0: 0 OK"))
                       Assert.True(device.Printed("modem: dial 123, data mode"))
                   Finally
                       Finish(socat, device)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub GsmModemSendsTheGsmInitStringAndConnects()
        Ui.Run(Sub()
                   Ui.NewWorkFolder()
                   File.WriteAllText("PnPEntities.txt", UsbSurf)
                   Dim socat = StartPtyPair()
                   Dim device As New Device("--serial", "DEV", "--modem")
                   Dim w = Ui.MainWindow()
                   Try
                       w.btnGSMCheck.PerformClick()
                       w.txtPhoneNbre.Text = "0612345678"
                       ConnectAndWait(w, "GSM Modem Connection Established on COM4")
                       ' The GSM link sends its own init string, not the line modem's.
                       Assert.True(device.Printed("modem: ATE0Q0V0&C1&D0S0=0+CNMI=2,1;+CBST=0,0,1;+IPR=9600;+IFC=0,0;+CMGF=1;+CMEE=1: 0 OK"))
                       Assert.True(device.Printed("modem: dial 0612345678, data mode"))
                   Finally
                       Finish(socat, device)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectClosesThePortAndConnectWorksAgain()
        Ui.Run(Sub()
                   Ui.NewWorkFolder()
                   File.WriteAllText("PnPEntities.txt", UsbSurf)
                   Dim socat = StartPtyPair()
                   Dim device As Device = Nothing
                   Dim w = Ui.MainWindow()
                   Try
                       For Each link In {(w.btnUSBCheck, "--serial DEV", "USB Connection Established on COM4"),
                                         (w.btnLineModemCheck, "--serial DEV --modem", "Line Modem Connection Established on COM4")}
                           If device IsNot Nothing Then device.Dispose()
                           device = New Device(link.Item2)
                           link.Item1.PerformClick()
                           w.txtPhoneNbre.Text = "123"
                           ConnectAndWait(w, link.Item3)
                           w.MainTabs.SelectedTab = w.CommTab
                           ' Disconnect is clicked from the Communication tab; the port must
                           ' close, Connect come back and Disconnect go off, and a second Connect
                           ' must establish the same link again.
                           w.btnDisconnect.PerformClick()
                           Assert.True(Ui.WaitFor(Function() Not w.Serial_Port.IsOpen), "port still open")
                           Assert.Equal("SURF Disconnected", w.StatusLabel.Text)
                           Assert.True(w.btnConnect.Enabled)
                           Assert.False(w.btnDisconnect.Enabled)
                           ConnectAndWait(w, link.Item3)
                           w.MainTabs.SelectedTab = w.CommTab
                           w.btnDisconnect.PerformClick()
                           Assert.True(Ui.WaitFor(Function() Not w.Serial_Port.IsOpen), "port still open")
                       Next
                   Finally
                       Finish(socat, device)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub PortListFollowsTheDeviceListAndTheLinkType()
        Ui.Run(Sub()
                   Ui.NewWorkFolder()
                   File.WriteAllLines("PnPEntities.txt", {UsbSurf, "USB Serial Port (COM5)" & vbTab & "USB\VID_0167B&PID_0002\1",
                                                          "USB Serial Port (COM6)" & vbTab & "USB\VID_0403&PID_6001\A1", "Communications Port (COM1)" & vbTab & "ACPI\PNP0501\1"})
                   ' Empty files named COM3 and COM7 in the working folder are what the modem
                   ' lists show as ports; COM4 has none since no socat runs here.
                   File.WriteAllText("COM7", "")
                   File.WriteAllText("COM3", "")
                   Dim w = Ui.MainWindow()
                   Try
                       ' USB: only the SURF vendor ids, the first one shown.
                       w.btnUSBCheck.PerformClick()
                       ' Of the four entries only COM4 and COM5 pass the vendor id check; COM6 and
                       ' the ACPI COM1 are left out.
                       Assert.Equal({"COM4", "COM5"}, Ports(w))
                       Assert.Equal("COM4", w.lstCOMPorts.Text)
                       ' COM4 is listed but not there: Connect says so, and the ticks go on trying it.
                       w.lstCOMPorts.SelectedIndex = 0
                       w.btnConnect.PerformClick()
                       Assert.Equal("Error Opening Port. ", w.StatusLabel.Text)
                       ' Disconnect stops the repeated attempts on COM4.
                       w.btnDisconnect.PerformClick()
                       ' Modems: every port the system has.
                       w.btnLineModemCheck.PerformClick()
                       ' The modem lists come from the port files, in name order here, and ignore
                       ' the device list.
                       Assert.Equal({"COM3", "COM7"}, Ports(w))
                       w.btnGSMCheck.PerformClick()
                       Assert.Equal({"COM3", "COM7"}, Ports(w))

                       ' With no SURF vendor id and no port file, both lists are empty and the box
                       ' says so.
                       File.WriteAllText("PnPEntities.txt", "USB Serial Port (COM6)" & vbTab & "USB\VID_0403&PID_6001\A1")
                       File.Delete("COM3")
                       File.Delete("COM7")
                       For Each button In {w.btnUSBCheck, w.btnLineModemCheck}
                           button.PerformClick()
                           Assert.Empty(Ports(w))
                           Assert.Equal("No Ports Available", w.lstCOMPorts.Text)
                       Next
                   Finally
                       Ui.CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DataReceivedReadsTheHeaderThenTheRestOfTheFrame()
        Ui.Run(Sub()
                   Ui.NewWorkFolder()
                   File.WriteAllText("PnPEntities.txt", UsbSurf)
                   Dim socat = StartPtyPair()
                   Dim received As New List(Of Byte)
                   Dim line As New FileStream("DEV", FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                   Dim reader As New Thread(Sub()
                                                Dim one(0) As Byte
                                                Try
                                                    Dim input As New FileStream("DEV", FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
                                                    While input.Read(one, 0, 1) = 1
                                                        SyncLock received
                                                            received.Add(one(0))
                                                        End SyncLock
                                                    End While
                                                Catch ex As Exception
                                                End Try
                                            End Sub) With {.IsBackground = True}
                   reader.Start()
                   Dim w = Ui.MainWindow()
                   Try
                       w.btnUSBCheck.PerformClick()
                       w.btnConnect.PerformClick()
                       Assert.True(Ui.WaitFor(Function() received.Count >= 4), "no detection request")
                       ' SurfState builds its reply to the 4-byte detection request: a 265-byte
                       ' frame whose first 3 bytes are the header.
                       Dim frame As Byte() = New SurfDevice.SurfState(SurfDevice.Layout.Amf, Nothing, New List(Of Integer)).Handle(received.GetRange(0, 4).ToArray(), 4).Frames(0)
                       Assert.Equal(265, frame.Length)

                       ' Three bytes that cannot start a frame are dropped; the header sets the threshold to the rest.
                       line.Write(New Byte() {0, 0, 0, frame(0), frame(1), frame(2)}, 0, 6)
                       line.Flush()
                       ' 262 is 265 minus the 3 header bytes: the program waits for the rest of
                       ' the frame and still shows it is listening.
                       Assert.True(Ui.WaitFor(Function() w.Serial_Port.ReceivedBytesThreshold = 262 And Not w.frameComplete), "header not taken")
                       Assert.Equal("Listening On COM4 for device response...", w.StatusLabel.Text)

                       line.Write(frame, 3, 262)
                       line.Flush()
                       ' The frame is taken as the SURF's answer: the program goes on to poll it, and the
                       ' answer to that poll, in one piece, establishes the link.
                       Assert.True(Ui.WaitFor(Function() received.Count >= 8), "no poll after the frame")
                       ' After the frame the threshold goes back to 3, ready for the next header.
                       Assert.True(w.frameComplete)
                       Assert.Equal(3, w.Serial_Port.ReceivedBytesThreshold)
                       ' The whole frame in one write answers the poll.
                       line.Write(frame, 0, 265)
                       line.Flush()
                       Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "USB Connection Established on COM4"), w.StatusLabel.Text)
                   Finally
                       line.Dispose()
                       Finish(socat, Nothing)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ModemReplyCodesMoveTheModemStates()
        Ui.Run(Sub()
                   Ui.NewWorkFolder()
                   Dim socat = StartPtyPair()
                   Dim w = Ui.MainWindow()
                   ' ModemCommStatus is private, so it is set and read through reflection.
                   Dim state As FieldInfo = GetType(SURFControl.SURFMainWindow).GetField("ModemCommStatus", BindingFlags.NonPublic Or BindingFlags.Instance)
                   Try
                       w.Serial_Port.PortName = "COM4"
                       w.Serial_Port.Open()
                       ' The port is opened on COM4 directly with ConnectionType 3, without a
                       ' Connect click.
                       w.ConnectionType = 3
                       ' (state, reply digit, status text, next state): 2 init sent, 4 to dial, 5 dialled,
                       ' 6 on line, 9 +++ sent, 10 hanging up, 1 init again.
                       For Each c In {(2, "0"c, "Modem Initialized...", 4), (5, "1"c, "Modem Connected.", 6),
                                      (5, "3"c, "No Carrier.", 10), (5, "7"c, "Busy Tone.", 10), (5, "6"c, "No Dial Tone.", 10),
                                      (9, "0"c, Nothing, 10), (10, "0"c, Nothing, 4), (2, "4"c, "Error.", 1)}
                           ' Each case forces the state, feeds CheckMessage a one-digit reply
                           ' ended by CR, then checks the status text where one is given and the
                           ' new state; after dialling, replies 3, 7 and 6 all lead to hang-up
                           ' (10), and reply 4 to the init string goes back to 1.
                           state.SetValue(w, CByte(c.Item1))
                           w.CheckMessage(New Byte() {AscW(c.Item2), 13})
                           If c.Item3 IsNot Nothing Then Assert.Equal(c.Item3, w.StatusLabel.Text)
                           Assert.Equal(CByte(c.Item4), state.GetValue(w))
                       Next
                       ' ERROR on the init string moves on to the next GSM init string.
                       Assert.Equal(CByte(1), w.GSMInitStringIndex)
                   Finally
                       Finish(socat, Nothing)
                   End Try
               End Sub)
    End Sub
End Class
