' The fault log, the Parameters tab (login, grid, its file) and sampling, against SurfDevice stand-ins
' on 127.0.0.11 and 127.0.0.12.
Public Class FaultsParametersSamplingTests

    Private Const Surf1 As String = "Surf1" & vbTab & "127.0.0.11"

    ''' <summary>
    ''' Clicks Connect and waits, with 15 as the limit, until View Fault is enabled, which these
    ''' tests take as the link being up; on time-out the status bar text becomes the failure
    ''' message.
    ''' </summary>
    Private Shared Sub Connect(ByVal w As SURFControl.SURFMainWindow)
        w.btnConnect.PerformClick()
        Assert.True(Ui.WaitFor(Function() w.btnViewFault.Enabled, 15), w.StatusLabel.Text)
    End Sub

    ''' <summary>Edits the value cell of the row (typed text, a pick or a date), then leaves it.</summary>
    Private Shared Sub Edit(ByVal w As SURFControl.SURFMainWindow, ByVal row As Integer, ByVal change As Action(Of Control))
        Dim g = w.DataGridView1
        ' Column 2 holds the editable value and column 1 is another cell of the same row; the test
        ' fails with the row number if BeginEdit refuses the cell.
        g.CurrentCell = g(2, row)
        Assert.True(g.BeginEdit(True), "row " & row)
        change(g.EditingControl)
        ' Moving the current cell back to column 1 ends the edit, so the grid commits the text and
        ' the window's cell rules (clamping, Y/N, encoding) run before the caller checks the row.
        g.CurrentCell = g(1, row)
    End Sub

    ''' <summary>
    ''' Returns the non-empty CR-separated lines of a file the program wrote, with a leading byte
    ''' order mark dropped; a missing file gives an empty array instead of an exception, so polling
    ''' loops can call it before the file exists.
    ''' </summary>
    Private Shared Function Lines(ByVal file As String) As String()
        If Not IO.File.Exists(file) Then Return {}
        Return IO.File.ReadAllText(file).TrimStart(ChrW(&HFEFF)).Split({vbCr}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub ViewFaultsListsTheLogAndEraseFaultsEmptiesIt()
        Ui.Run(Sub()
                   Ui.NewWorkFolder(Surf1)
                   Ui.Messages.Clear()
                   Using dev As New Device("--udp", "127.0.0.11", "--faults", "3,17")
                       Dim w = Ui.MainWindow()
                       Try
                           Connect(w)
                           w.btnViewFault.PerformClick()
                           Assert.True(Ui.WaitFor(Function() Application.OpenForms.OfType(Of SURFControl.FaultLog)().Any(Function(f) f.Visible)))
                           ' The log grid has ten rows whatever the record count; only the first
                           ' two are filled, numbered from 1.
                           Dim rows = SURFControl.My.MyProject.Forms.FaultLog.DataGridView1.Rows
                           Assert.Equal(10, rows.Count)
                           Dim readings = {"41.5", "40.2", "42.8", "228", "229", "230", "396", "397", "398", "50.1", "58", "82", "13.8", "26", "12345", "1234:0"}
                           For Each r In {(0, "Low Oil Pressure"), (1, "Emergency Stop")}
                               Dim cells = rows(r.Item1).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.FormattedValue)).ToArray()
                               ' Every cell but the date (index 1) is compared: number, name, then
                               ' the readings.
                               Assert.Equal({CStr(r.Item1 + 1), r.Item2}.Concat(readings), cells.Where(Function(c, i) i <> 1))
                               ' The date cell shows UpdateScreen's text (d/M/yyyy H:mm) as it is.
                               Dim recorded = Date.ParseExact(cells(1), "d/M/yyyy H:mm", Globalization.CultureInfo.InvariantCulture)
                               ' The date is checked only to fall within the ten minutes before
                               ' now, since its exact value depends on when the test runs.
                               Assert.InRange(recorded, Date.Now.AddMinutes(-10), Date.Now)
                           Next
                           ' Rows 2 to 9 stay blank.
                           Assert.All(Enumerable.Range(2, 8), Sub(i) Assert.Equal("", CStr(rows(i).Cells(0).FormattedValue)))

                           SURFControl.My.MyProject.Forms.FaultLog.btnEraseFaults.PerformClick()
                           Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Faults Erased!") AndAlso w.btnViewFault.Enabled))
                           Assert.True(dev.Printed("fault log erased (2 record(s))"))
                           w.btnViewFault.PerformClick()
                           Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("No faults to display!")))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub LoginLevelsShowTheirRowsAndAWrongCodeOffersRetryAndCancel()
        Ui.Run(Sub()
                   Ui.NewWorkFolder(Surf1)
                   Ui.Messages.Clear()
                   Using dev As New Device("--udp", "127.0.0.11", "--codes", "321,777")
                       Dim w = Ui.MainWindow()
                       Dim g = w.DataGridView1
                       Try
                           Connect(w)
                           ' 494 is the fixed code, 777 the client code and 321 the user code.
                           For Each c In {("494", 1), ("777", 2), ("321", 3)}
                               ' Each good code switches to the Parameters tab and sets
                               ' PasswordType to its level, 1 to 3.
                               Ui.Login(w, c.Item1)
                               Assert.Same(w.ParamTab, w.MainTabs.SelectedTab)
                               Assert.Equal(c.Item2, CInt(w.PasswordType))
                               ' Factory settings and the client password row (69) for level 1, the hour
                               ' meter (175) and oil hour (181) rows for levels 1 and 2, outputs (50)
                               ' editable for levels 1 and 2.
                               Assert.Equal({c.Item2 = 1, c.Item2 = 1, c.Item2 < 3, c.Item2 < 3, c.Item2 = 3},
                                            {w.btnLoadFactorySettings.Visible, g.Rows(69).Visible, g.Rows(175).Visible, g.Rows(181).Visible, g(2, 50).ReadOnly})
                               ' Back to the Control tab, so the next login must open the
                               ' Parameters tab again.
                               w.MainTabs.SelectedTab = w.ControlTab
                           Next

                           Ui.Answer = DialogResult.Retry
                           Ui.Login(w, "123")
                           Dim f = SURFControl.My.MyProject.Forms.ParameterLogin
                           ' Only one message so far: the three good logins raised none.
                           Assert.Equal({"Wrong Password!"}, Ui.Messages)
                           Assert.True(f.Visible)
                           Assert.Equal("", f.PasswordTextBox.Text)
                           Assert.False(f.OK.Enabled)
                           ' With Cancel the second wrong code closes the form, leaves
                           ' PasswordType at 4 and does not open the Parameters tab.
                           Ui.Answer = DialogResult.Cancel
                           f.PasswordTextBox.Text = "124"
                           f.OK.PerformClick()
                           Assert.False(f.Visible)
                           Assert.Equal(4, CInt(w.PasswordType))
                           Assert.Same(w.ControlTab, w.MainTabs.SelectedTab)
                       Finally
                           ' Ui.Answer is shared by later tests, so it goes back to OK whatever
                           ' happened.
                           Ui.Answer = DialogResult.OK
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateParametersFactorySettingsAndResetOilHourReachTheSurf()
        Ui.Run(Sub()
                   Ui.NewWorkFolder(Surf1)
                   Using dev As New Device("--udp", "127.0.0.11")
                       Dim w = Ui.MainWindow()
                       Dim g = w.DataGridView1
                       Try
                           Connect(w)
                           Ui.Login(w, "494")
                           Assert.Equal({"5", "240", "100"}, {2, 16, 28}.Select(Function(r) CStr(g(2, r).Value)))
                           ' 300 is above row 16's range, so leaving the cell clamps it to 255;
                           ' Update then sends only that byte, and Preset_Values holds 255 once
                           ' the SURF has answered and Update is enabled again.
                           Edit(w, 16, Sub(c) c.Text = "300")
                           Assert.Equal("255", CStr(g(2, 16).Value))
                           w.btnUpdateParameter.PerformClick()
                           Assert.True(Ui.WaitFor(Function() dev.Printed("1 change(s): 16:240->255") AndAlso w.btnUpdateParameter.Enabled))
                           Assert.Equal(255, CInt(w.Preset_Values(16)))

                           w.btnLoadFactorySettings.PerformClick()
                           Assert.True(Ui.WaitFor(Function() dev.Printed("16:255->240") AndAlso w.btnUpdateParameter.Enabled))
                           ' Factory settings differ from the SURF's start values in Run Hour (62) and O6 (55).
                           Assert.Equal({"240", "150", "Cont-G2"}, {16, 62, 55}.Select(Function(r) CStr(g(2, r).Value)))

                           Assert.Equal("123", CStr(g(1, 181).Value))
                           Ui.ClickCell(g, 2, 181)
                           Assert.True(Ui.WaitFor(Function() CStr(g(1, 181).Value) = "0"))
                           Assert.True(dev.Printed("oil hours reset to 0"))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CellRulesClampShowNYAndEncodeWhatTheSurfReads()
        Ui.Run(Sub()
                   Ui.NewWorkFolder(Surf1)
                   ' Switched to month-first en-US so the date checks below prove the SURF's
                   ' day-first date is not read through the culture; the old culture is restored
                   ' in Finally.
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                   Using dev As New Device("--udp", "127.0.0.11")
                       Dim w = Ui.MainWindow()
                       Dim g = w.DataGridView1
                       Try
                           Connect(w)
                           Ui.Login(w, "494")
                           ' The phone number and site ID rows are shown for ES controllers only.
                           g.Rows(73).Visible = True
                           g.Rows(82).Visible = True
                           ' Backspace edits a value; a letter is refused.
                           g.CurrentCell = g(2, 16)
                           Assert.True(g.BeginEdit(True))
                           ' OnKeyPress is protected, so it is called through reflection on the
                           ' editing text box; Handled set to True means the key was refused.
                           Dim keyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           For Each k In {(ControlChars.Back, False), ("x"c, True)}
                               Dim press As New KeyPressEventArgs(k.Item1)
                               keyPress.Invoke(g.EditingControl, {press})
                               Assert.Equal(k.Item2, press.Handled)
                           Next
                           ' The stored kWh (12345) entered again is no change.
                           Edit(w, 177, Sub(e) e.Text = "12345")
                           Assert.False(w.ParametersToUpdate(166))
                           ' Each triple is row, typed text, shown value: row 2 raises 0 to 1, row
                           ' 35 lowers 9 to 5 and turns empty into Y, row 12 turns empty into N,
                           ' row 43 lowers 40 to 26, row 44 turns 3 into N, row 28 lowers 70000 to
                           ' 65530, while the hour meter, kWh, address, phone and site ID rows
                           ' keep what was typed.
                           For Each c In {(2, "0", "1"), (35, "9", "5"), (35, "", "Y"), (12, "", "N"), (43, "40", "26"), (44, "3", "N"),
                                          (28, "70000", "65530"), (175, "2000", "2000"), (177, "70000", "70000"),
                                          (89, "10.1.2.3", "10.1.2.3"), (73, "12345", "12345"), (82, "AB12", "AB12")}
                               Edit(w, c.Item1, Sub(e) e.Text = c.Item2)
                               Assert.Equal(c.Item3, CStr(g(2, c.Item1).Value))
                           Next
                           ' Sunday, Tuesday, then all days: bits 0, 2 and 7 of one byte.
                           For Each r In {116, 118, 115}
                               ' Index 1 of each row's combo box is the ticked item; all three
                               ' rows write into byte 115, expected below as &H85 = 1 + 4 + 128.
                               Edit(w, r, Sub(e) CType(e, ComboBox).SelectedIndex = 1)
                           Next
                           ' Row 103 takes the date and row 106 the time; together they fill the
                           ' six bytes from 103.
                           Edit(w, 103, Sub(e) CType(e, DateTimePicker).Value = New Date(2031, 5, 7))
                           Edit(w, 106, Sub(e) CType(e, DateTimePicker).Value = New Date(2031, 5, 7, 15, 42, 0))

                           ' Expected bytes in ModifiedParameters from each start index, each also
                           ' flagged in ParametersToUpdate; multi-byte values go high byte first:
                           ' 65530 is 255 * 256 + 250, the hour meter 2000 at byte 164 is 7 * 256
                           ' + 208, and the kWh 70000 at 166 is 1 * 65536 + 17 * 256 + 112. The
                           ' phone packs two digits a byte, &HA after the odd digit, filled with
                           ' 170 to nine bytes; the day byte at 103 carries bit 7.
                           Dim expected As New Dictionary(Of Integer, Integer()) From {
                               {2, {1}}, {35, {0}}, {12, {0}}, {43, {26}}, {44, {0}}, {28, {255, 250}},
                               {164, {7, 208}}, {166, {0, 1, 17, 112}}, {89, {10, 1, 2, 3}},
                               {73, {&H12, &H34, &H5A, 170, 170, 170, 170, 170, 170}}, {82, {11, 12, 1, 2, 10, 10}},
                               {115, {&H85}}, {103, {7 Or &H80, 5, 31, 3, 42, 1}}}
                           For Each p In expected
                               Dim at = p.Key
                               Assert.Equal(p.Value, Enumerable.Range(at, p.Value.Length).Select(Function(i) CInt(w.ModifiedParameters(i))))
                               Assert.All(Enumerable.Range(at, p.Value.Length), Sub(i) Assert.True(w.ParametersToUpdate(i), "byte " & i))
                           Next

                           ' After the SURF's answer its values come back: days, clock, hour meter and kWh as meant.
                           w.btnUpdateParameter.PerformClick()
                           ' Preset_Values is taken once and then polled, so the wait ends only if
                           ' the window fills this same array when the SURF answers.
                           Dim stored = w.Preset_Values
                           Assert.True(Ui.WaitFor(Function() stored(115) = &H85 AndAlso w.btnUpdateParameter.Enabled))
                           ' Read back, the day byte comes without bit 7 (7, not 135), and the
                           ' hour meter and kWh arrive low byte first, the reverse of what was
                           ' sent: 2000 comes back as 208 then 7, and 70000 as 112, 17, 1, 0.
                           Assert.Equal({7, 5, 31, 3, 1}, {103, 104, 105, 106, 108}.Select(Function(i) CInt(stored(i))))
                           Assert.Equal(2000, stored(164) + stored(165) * 256)
                           Assert.Equal(70000, stored(166) + stored(167) * 256 + (stored(168) + stored(169) * 256) * 65536)
                           ' The SURF's date reads day first in a month-first culture too, in the grid and on the Control tab.
                           Assert.Equal(New Date(2031, 5, 7), CDate(w.date1.Value).Date)
                           ' DateTimePicker2 on the Control tab is set later than the grid, so it
                           ' is waited for, with its value as the failure message.
                           Assert.True(Ui.WaitFor(Function() w.DateTimePicker2.Value.Date = New Date(2031, 5, 7)), w.DateTimePicker2.Value.ToString())
                       Finally
                           Threading.Thread.CurrentThread.CurrentCulture = culture
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedParameterFileLoadsBackAndOnlyTheEditedValueChanges()
        Ui.Run(Sub()
                   Dim folder = Ui.NewWorkFolder(Surf1)
                   Using dev As New Device("--udp", "127.0.0.11")
                       Dim w = Ui.MainWindow()
                       Dim file = Path.Combine(folder, "params.txt")
                       Try
                           Connect(w)
                           Ui.Login(w, "494")
                           w.SaveFileDialog1.FileName = file
                           Ui.WhenShown("DialogForm", Sub(f) Ui.ClickButton(f, "Save"))
                           w.SaveToolStrip.PerformClick()
                           ' One value a line, the hour meter (1234) and kWh (12345) high byte first.
                           Dim values = Lines(file)
                           ' 170 lines, one per parameter byte; the last six read 4 * 256 + 210 =
                           ' 1234 and 48 * 256 + 57 = 12345.
                           Assert.Equal(170, values.Length)
                           Assert.Equal({"5", "0", "5", "12"}, values.Take(4))
                           Assert.Equal({"4", "210", "0", "0", "48", "57"}, values.Skip(164))

                           ' Two values are changed and the file written back with the same CR
                           ' line ends.
                           values(16) = "230"
                           values(115) = "128"
                           IO.File.WriteAllText(file, String.Join(vbCr, values) & vbCr)
                           w.OpenFileDialog1.FileName = file
                           Ui.WhenShown("DialogForm", Sub(f) Ui.ClickButton(f, "Open"))
                           w.LoadToolStrip.PerformClick()
                           Assert.Equal("230", CStr(w.DataGridView1(2, 16).Value))
                           Assert.True(Enumerable.Range(0, 170).All(Function(i) w.ParametersToUpdate(i)))
                           ' Ready days: bit 7 of the loaded byte picks the row's item.
                           Assert.Equal(CType(w.DataGridView1(2, 115), DataGridViewComboBoxCell).Items(1), w.DataGridView1(2, 115).Value)
                           w.btnUpdateParameter.PerformClick()
                           Assert.True(Ui.WaitFor(Function() dev.Printed("parameters stored")))
                           Assert.True(dev.Printed("parameters stored, 2 change(s): 16:240->230 115:0->128;"))

                           ' Factory settings not yet sent (as while the SURF has not answered) are what a save writes.
                           Assert.True(Ui.WaitFor(Function() w.btnLoadFactorySettings.Enabled))
                           ' Stopping Timer1 keeps the factory settings from being sent, so the
                           ' save below writes the values still waiting in the grid: 240 for row
                           ' 16 and 150 for row 62.
                           w.Timer1.Enabled = False
                           w.btnLoadFactorySettings.PerformClick()
                           Ui.WhenShown("DialogForm", Sub(f) Ui.ClickButton(f, "Save"))
                           w.SaveToolStrip.PerformClick()
                           Assert.Equal({"240", "150"}, {16, 62}.Select(Function(i) Lines(file)(i)))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SamplingWritesAFilePerTickedSurfUntilStopped()
        Ui.Run(Sub()
                   Dim folder = Ui.NewWorkFolder(Surf1, "Surf2" & vbTab & "127.0.0.12")
                   Using dev As New Device("--udp", "127.0.0.11"), dev2 As New Device("--udp", "127.0.0.12")
                       Dim w = Ui.MainWindow()
                       Try
                           Ui.ConnectToAll(w)
                           ' CommunicationEstablished(1) is the second SURF's link; the wait
                           ' ensures both are up before sampling starts.
                           Assert.True(Ui.WaitFor(Function() w.btnSamplingOptions.Enabled AndAlso w.CommunicationEstablished(1), 15))
                           w.btnSamplingOptions.PerformClick()
                           Dim options = SURFControl.My.MyProject.Forms.SamplingOptions
                           ' CheckArray ticks the SURFs in record order.
                           options.CheckArray(0).Checked = True
                           options.CheckArray(1).Checked = True
                           ' A checkbox's TabIndex is its reading: 14 is FUEL LVL.
                           options.tabReadings.Controls.OfType(Of CheckBox)().First(Function(c) c.TabIndex = 14).Checked = False
                           ' The name is a base: each ticked SURF gets its own file, named with a
                           ' space, its alias and .xls.
                           options.txtFileName.Text = Path.Combine(folder, "run")
                           options.lstSamplingPeriod.Value = 1
                           options.btnOK.PerformClick()
                           w.btnStartSampling.PerformClick()

                           Dim file1 = Path.Combine(folder, "run Surf1.xls")
                           ' Header plus at least two rows shows sampling repeats at the period of
                           ' 1.
                           Assert.True(Ui.WaitFor(Function() Lines(file1).Length >= 3))
                           w.btnStopSampling.PerformClick()
                           Dim header = Lines(file1)(0)
                           Assert.StartsWith("Time" & vbTab & "G-V-RN" & vbTab, header)
                           ' Each header ends with a tab after the last column, and both files
                           ' share it.
                           Assert.EndsWith(vbTab & "U-Freq" & vbTab, header)
                           Assert.DoesNotContain("FUEL LVL", header)
                           Assert.Equal(header, Lines(Path.Combine(folder, "run Surf2.xls"))(0))
                           ' After Stop no new row may appear within 2.5, so WaitFor must return
                           ' False.
                           Dim rows = Lines(file1).Length
                           Assert.False(Ui.WaitFor(Function() Lines(file1).Length > rows, 2.5))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ASampledRowHoldsTheFramesReadingsInTheTickedColumns()
        Ui.Run(Sub()
                   Dim folder = Ui.NewWorkFolder(Surf1)
                   Using dev As New Device("--udp", "127.0.0.11")
                       Dim w = Ui.MainWindow()
                       Dim file = Path.Combine(folder, "log.xls")
                       Try
                           Connect(w)
                           w.btnManual.PerformClick()
                           ' The G-kW label reading 26 shows a reading frame has been taken before
                           ' sampling starts.
                           Assert.True(Ui.WaitFor(Function() w.lblGKW.Text = "26"))
                           ' What SamplingOptions sets: G-V-RS (3) and FUEL LVL (14) left out.
                           w.ReadingsToSample(3) = False
                           w.ReadingsToSample(14) = False
                           w.SurfsToSample(0) = True
                           w.FName(0) = file
                           w.Sampling_Rate = 1
                           w.btnStartSampling.PerformClick()
                           Assert.True(Ui.WaitFor(Function() Lines(file).Length >= 2))
                           w.btnStopSampling.PerformClick()
                           ' Expected header: Time, then every reading still ticked in order, each
                           ' followed by a tab.
                           Assert.Equal(("Time|G-V-RN|G-V-SN|G-V-TN|G-V-ST|G-V-TR|KWHr|G-Freq|I-R|I-S|I-T|KW|V-DC|RPM|PSI|HrMeter|FUEL RATE|Deg.C|OilHr|" &
                                         "U-V-RN|U-V-SN|U-V-TN|U-V-RS|U-V-ST|U-V-TR|U-Freq|").Replace("|", vbTab), Lines(file)(0))
                           ' The engine runs with the SURF in Manual; no ECU, so RPM and fuel rate show dashes.
                           Assert.Equal("228|229|230|397|398|12345|50.1|41.5|40.2|42.8|26|13.8|---|58|1234|---|82|123|230|231|232|398|399|400|50|".Replace("|", vbTab),
                                        Lines(file)(1).Substring(Lines(file)(1).IndexOf(vbTab) + 1))
                       Finally
                           Ui.CloseAll()
                       End Try
                   End Using
               End Sub)
    End Sub
End Class
