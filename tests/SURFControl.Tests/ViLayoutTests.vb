' The second controller layout (SurfVersion 1, 194-byte frames) against the stand-in run with --layout vi.
Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Each test makes a working folder whose single record points at the device address, runs on Ui's
''' thread, and closes every form in Finally so the next test gets new default instances.
''' </summary>
Public Class ViLayoutTests

    ''' <summary>
    ''' Waits up to 30 seconds for an established link and an enabled View Fault button; a timeout
    ''' reports the status text then seen.
    ''' </summary>
    Private Shared Function Connect() As SURFControl.SURFMainWindow
        Dim w = Ui.MainWindow()
        w.btnConnect.PerformClick()
        Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text.StartsWith("Ethernet Connection Established") AndAlso w.btnViewFault.Enabled, 30), w.StatusLabel.Text)
        Return w
    End Function

    ''' <summary>
    ''' A selected Parameters tab is taken as the sign that the code was accepted.
    ''' </summary>
    Private Shared Sub LogIn(ByVal w As SURFControl.SURFMainWindow)
        Ui.Login(w, "494")
        Assert.True(Ui.WaitFor(Function() w.MainTabs.SelectedTab Is w.ParamTab))
    End Sub

    ''' <summary>Edits a value cell as a user does: a text, or a combo item by its index; then moves to another cell.</summary>
    Private Shared Sub Edit(ByVal g As DataGridView, ByVal row As Integer, ByVal value As Object)
        ' Column 2 holds the editable value; BeginEdit(True) must succeed for EditingControl to
        ' exist.
        g.CurrentCell = g.Rows(row).Cells(2)
        Assert.True(g.BeginEdit(True))
        ' An Integer picks a combo item by index and anything else is typed, so numbers meant as
        ' text are passed as strings.
        If TypeOf value Is Integer Then CType(g.EditingControl, ComboBox).SelectedIndex = CInt(value) Else g.EditingControl.Text = CStr(value)
        ' Moving the current cell commits the edit as a user leaving the cell would; every caller
        ' here edits a row other than 0.
        g.CurrentCell = g.Rows(0).Cells(2)
    End Sub

    <Fact>
    Public Sub ConnectDetectsTheLayoutHidesDateAndScheduleRowsAndShowsAN1ToAN4()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.21")
                   ' The device answers on the record's address with the vi layout; Using disposes
                   ' it only after Finally has closed the program's forms.
                   Using dev As New Device("--udp", "127.0.0.21", "--layout", "vi")
                       Try
                           Dim w = Connect()
                           ' SurfVersion 1 marks this layout, which hides the date label and
                           ' picker.
                           Assert.Equal(1, CInt(w.SurfVersion))
                           Assert.False(w.Label4.Visible)
                           Assert.False(w.DateTimePicker2.Visible)
                           LogIn(w)
                           Dim g = w.DataGridView1
                           ' U_PHC, date, hour, ready hour and minutes, stand-by, ready days, Sunday, weekly exercise, server name and IP
                           For Each hidden In {101, 103, 106, 109, 110, 112, 115, 116, 123, 137, 167}
                               Assert.False(g.Rows(hidden).Visible, "row " & hidden)
                           Next
                           ' The G_PHC row and the four analog-input rows AN1 to AN4 stay visible.
                           For Each shown In {102, 171, 172, 173, 174}
                               Assert.True(g.Rows(shown).Visible, "row " & shown)
                           Next
                           Assert.Equal("VDO", CStr(g.Rows(36).Cells(2).Value))    ' the VI oil pressure sensors
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ReadingsLampsStatusTextsAndModeButtons()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.21")
                   Using dev As New Device("--udp", "127.0.0.21", "--layout", "vi", "--faults", "17")
                       Try
                           Dim w = Connect()
                           ' Waits for the first readings; the labels, lamps and dials below are
                           ' then checked without further waiting.
                           Assert.True(Ui.WaitFor(Function() w.lblGStatus.Text = "Engine Fault: Emergency Stop"), w.lblGStatus.Text)
                           Assert.Equal("Utility Feeding Load", w.lblUStatus.Text)
                           Assert.Equal(Color.Red, w.O5Led.FillColor)          ' ALA
                           Assert.Equal(Color.LawnGreen, w.O3Led.FillColor)    ' C-U
                           Assert.Equal(230.0, w.spdU_Voltage.Speed)
                           Assert.Equal({"12345", "123", "1234:0"}, {w.lblKWHr.Text, w.lblOilHr.Text, w.lblHourMeter.Text})

                           ' Off comes first, and the test waits for both Not Ready and an enabled
                           ' Manual button before clicking Manual; each mode change travels to the
                           ' device and back, hence the 20-second waits.
                           w.btnOff.PerformClick()
                           Assert.True(Ui.WaitFor(Function() w.lblGStatus.Text = "Engine Not Ready" AndAlso w.btnManual.Enabled, 20), w.lblGStatus.Text)
                           w.btnManual.PerformClick()
                           Assert.True(Ui.WaitFor(Function() w.lblGStatus.Text = "Engine Feeding load", 20), w.lblGStatus.Text)
                           Assert.True(w.btnManual.Checked)
                           Assert.Equal(Color.LawnGreen, w.O4Led.FillColor)    ' C-G
                           Assert.Equal(Color.Red, w.O2Led.FillColor)          ' EVA
                           Assert.Equal(50.1, w.spdG_Freq.Speed)
                           Assert.Equal("1503", w.lblRPM.Text)
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewFaultsListsTheFaultsWithoutDateColumnThenEraseFaults()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.21")
                   ' Messages is shared by all tests, so it is cleared before the erase
                   ' confirmation is looked for.
                   Ui.Messages.Clear()
                   Using dev As New Device("--udp", "127.0.0.21", "--layout", "vi", "--faults", "3,17")
                       Try
                           Dim w = Connect()
                           w.btnViewFault.PerformClick()
                           Dim log = SURFControl.My.MyProject.Forms.FaultLog
                           Assert.True(Ui.WaitFor(Function() log.Visible, 20))
                           Dim rows = log.DataGridView1.Rows
                           ' The grid has ten rows with only two faults; rows past them stay
                           ' empty, as the null text in row 2 shows.
                           Assert.Equal(10, rows.Count)
                           Assert.Equal({"1", "Low Oil Pressure", "41.5", "228", "50.1", "12345"}, {0, 2, 3, 6, 12, 17}.Select(Function(c) CStr(rows(0).Cells(c).Value)))
                           Assert.Equal("Emergency Stop", CStr(rows(1).Cells(2).Value))
                           Assert.Null(rows(2).Cells(2).Value)
                           ' Column 1 is the date column, hidden for this layout.
                           Assert.False(log.DataGridView1.Columns(1).Visible)

                           ' Erasing is confirmed twice: by the message box, which Ui answers, and
                           ' by the device's count of erased records.
                           log.btnEraseFaults.PerformClick()
                           Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Faults Erased!"), 20))
                           Assert.True(dev.Printed("fault log erased (2 record(s))"))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ParameterEditsUpdateAndResetOilHourReachTheDeviceAndComeBackInTheGrid()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.21")
                   Using dev As New Device("--udp", "127.0.0.21", "--layout", "vi")
                       Try
                           Dim w = Connect()
                           LogIn(w)
                           ' Edits only change the pending parameters; nothing reaches the device
                           ' until Update Parameter is clicked.
                           Edit(w.DataGridView1, 2, "7")       ' STA
                           Edit(w.DataGridView1, 102, 1)       ' G_PHC: 1 Phase
                           Edit(w.DataGridView1, 171, 1)       ' AN1: Oil Pressure
                           Edit(w.DataGridView1, 172, 1)       ' AN2: Engine Temperature
                           Edit(w.DataGridView1, 175, "1300")  ' hour meter
                           w.btnUpdateParameter.PerformClick()
                           ' The four changes expected are byte 2 from 5 to 7, byte 101 from 0 to
                           ' 1, byte 102 from 0 to 33 (&H21, the AN1 and AN2 choices packed into
                           ' one byte) and the hour meter.
                           Assert.True(Ui.WaitFor(Function() dev.Printed("parameters stored, 4 change(s): 2:5->7 101:0->1 102:0->33 hour meter 1300"), 20))

                           ' A new program reads them back from the device.
                           Ui.CloseAll()
                           ' CloseAll dropped the default instances, so this is a new main window
                           ' whose grid holds only what the device returns.
                           w = Connect()
                           LogIn(w)
                           Dim g = w.DataGridView1
                           ' AN3 was never edited, so it still reads N/A.
                           Assert.Equal({"7", "1 Phase", "Oil Pressure", "Engine Temperature", "N/A", "1300"}, {2, 102, 171, 172, 173, 175}.Select(Function(r) CStr(g.Rows(r).Cells(2).Value)))
                           ' Column 1 of row 181 shows the oil hours, 123 before the reset.
                           Assert.Equal(123, CInt(g.Rows(181).Cells(1).Value))

                           g.CurrentCell = g.Rows(181).Cells(2)    ' Reset Oil Hour
                           ' A cell has no PerformClick, so the protected OnCellMouseClick is
                           ' invoked by reflection with a left click on column 2, as Ui.ClickCell
                           ' does.
                           GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellMouseEventArgs(2, 181, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
                           ' Passes only when the device has reset its count and the grid shows
                           ' the new value.
                           Assert.True(Ui.WaitFor(Function() dev.Printed("oil hours reset to 0") AndAlso CInt(g.Rows(181).Cells(1).Value) = 0, 20))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub LayoutIsDetectedByTheLengthOfTheFirstReply()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf2" & vbTab & "127.0.0.22")
                   ' The test itself acts as the controller, bound to the record's address on UDP
                   ' port 30303 where the program sends its requests.
                   Using surf As New UdpClient(New IPEndPoint(IPAddress.Parse("127.0.0.22"), 30303))
                       Try
                           Dim w = Ui.MainWindow()
                           ' Vi goes first, so the Amf pass also proves the program switches back
                           ' to the first layout after a disconnect.
                           For Each kind In {SurfDevice.Layout.Vi, SurfDevice.Layout.Amf}
                               w.btnConnect.PerformClick()
                               Dim program As IPEndPoint = Nothing
                               Assert.True(Ui.WaitFor(Function() surf.Available > 0))
                               ' Receive fills program with the sender's endpoint, so the reply
                               ' returns to whatever port the program used.
                               surf.Receive(program)
                               ' The reply carries no faults; its length alone must tell the
                               ' program which layout answered.
                               Dim reply = New SurfDevice.SurfState(kind, "127.0.0.22", New List(Of Integer)).BuildData(30, Date.Now)
                               surf.Send(reply, reply.Length, program)
                               Assert.True(Ui.WaitFor(Function() w.StatusLabel.Text = "Ethernet Connection Established with Surf2"), w.StatusLabel.Text)
                               Assert.Equal(If(kind.IsVi, 1, 0), CInt(w.SurfVersion))
                               Assert.Equal(kind.IsVi, w.DataGridView1.Rows(171).Visible)     ' AN1
                               Assert.Equal(Not kind.IsVi, w.DataGridView1.Rows(103).Visible) ' date
                               Assert.Equal(Not kind.IsVi, w.Label4.Visible)
                               w.MainTabs.SelectedTab = w.CommTab     ' Disconnect is on this tab
                               w.btnDisconnect.PerformClick()
                               ' Datagrams sent before Disconnect took effect are drained, so the
                               ' next pass waits only for the new connect request.
                               While surf.Available > 0
                                   surf.Receive(program)
                               End While
                           Next
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub AnalogInputsArePackedTwoToAByteAndAN1AN3AndAN2AN4ExcludeEachOther()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.21")
                   Using dev As New Device("--udp", "127.0.0.21", "--layout", "vi")
                       Try
                           Dim w = Connect()
                           LogIn(w)
                           Dim g = w.DataGridView1
                           ' Bytes 102 and 103 of the pending parameters hold AN1 to AN4, two
                           ' inputs to a byte.
                           Dim packed = Function() {w.ModifiedParameters(102), w.ModifiedParameters(103)}
                           Edit(g, 171, 1)
                           Edit(g, 172, 1)
                           ' AN1 item 1 appears as 1 in the low nibble of byte 102 and AN2 item 1
                           ' as 2 in its high nibble, giving &H21.
                           Assert.Equal(New Byte() {&H21, &H0}, packed())
                           Edit(g, 173, 1)                       ' AN3 on: AN1 off
                           ' AN3 takes the low nibble of byte 103 and clears AN1's, so byte 102
                           ' drops from &H21 to &H20.
                           Assert.Equal(New Byte() {&H20, &H1}, packed())
                           Assert.Equal("N/A", CStr(g.Rows(171).Cells(2).Value))
                           Edit(g, 174, 1)                       ' AN4 on: AN2 off
                           ' AN4 likewise takes the high nibble of byte 103 and clears AN2's, so
                           ' byte 102 becomes 0 and byte 103 &H21.
                           Assert.Equal(New Byte() {&H0, &H21}, packed())
                           Assert.Equal("N/A", CStr(g.Rows(172).Cells(2).Value))
                           Assert.True(w.ParametersToUpdate(102) AndAlso w.ParametersToUpdate(103))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TheFaultLogIsReadFromFramesThirtyNineFortyAndFortyOne()
        Ui.Run(Sub()
                   Ui.NewWorkFolder("Surf1" & vbTab & "127.0.0.21")
                   Using dev As New Device("--udp", "127.0.0.21", "--layout", "vi")
                       Try
                           Dim w = Connect()
                           ' Ten records of 44 bytes: the 5th spans frames 39 and 40, the 9th frames 40 and 41.
                           Dim request As Byte() = {39, 4, 0, 0}
                           SurfDevice.Crc.Seal(request)
                           ' Builds the frames a vi device returns for a fault-log request holding
                           ' ten faults, coded 2 to 11, without the network.
                           Dim frames = New SurfDevice.SurfState(SurfDevice.Layout.Vi, "127.0.0.21", Enumerable.Range(2, 10).ToList()).Handle(request, 4).Frames
                           Assert.Equal({39, 40, 41}, frames.Select(Function(f) CInt(f(0))))
                           For Each f In frames
                               ' Each frame is fed to the program's message handler as if it had
                               ' come over UDP.
                               w.CheckMessage(f)
                           Next
                           Assert.Equal(10, CInt(w.NbreOfFaults))
                           ' Each frame's 190 data bytes follow its first two, and three frames
                           ' give 570 bytes in frame order. The records fill the first 440: record
                           ' 5 (bytes 176 to 219) crosses the boundary at 190, and record 9 (352
                           ' to 395) the one at 380.
                           Assert.Equal(frames.SelectMany(Function(f) f.Skip(2).Take(190)), w.FaultData.Take(570))
                           Dim log = SURFControl.My.MyProject.Forms.FaultLog
                           Assert.True(Ui.WaitFor(Function() log.Visible, 20))
                           ' Row 8 is the ninth record, split across frames 40 and 41, so its
                           ' values prove the two halves were joined.
                           Assert.Equal({"Under Frequency", "41.5", "12345"}, {2, 3, 17}.Select(Function(c) CStr(log.DataGridView1.Rows(8).Cells(c).Value)))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

End Class
