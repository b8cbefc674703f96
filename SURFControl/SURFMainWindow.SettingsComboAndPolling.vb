' Keeps the settings grid consistent with the option picked in the combo box and drives the timed
' polling of SURF units over serial, modem or UDP links. combo2_SelectedIndexChanged looks at the
' grid row that is current, shows or hides the rows that depend on it, toggles which value cells
' are read-only, and then recolours the rows. Timer1_Tick is a small state machine. On an
' established link it sends a queued request or the default normal-data frame, then counts ticks
' until a reply comes, resends, and drops the link after five waits in a row time out. Without a
' link it sends a four-byte detection frame. Over Ethernet it also pings every other connected
' unit. The two parts share class-level state such as WaitingForReply, RequestTimeOut,
' CommunicationEstablished, ExpectedMessageLength and frameComplete.
Imports System.IO.Ports
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branches on which grid row is current, not on the combo itself, so the same combo serves
    ''' every list-type setting. Index values that no branch checks leave visibility unchanged.
    ''' AlternateRowColor runs at the end on every path, so the row banding always follows the
    ''' visible set that results.
    ''' </summary>
    Private Sub combo2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ready hour row: index 0 shows the minutes and stand-by rows and loads the stored preset
        ' date and time into readytime; index 1 hides those rows.
        If DataGridView1.CurrentCell.RowIndex = DGV_PresetReadyHour Then
            If combo2.SelectedIndex = 0 Then
                '    'If declare preheater available day:
                DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = True
                DataGridView1.Rows(DGV_PresetStandByHour).Visible = True
                ' The DateTimePicker is local and is only used to hold the parsed value before it
                ' is copied to readytime.
                Dim Cell As New DateTimePicker
                Try
                    ' The hour is ReadyAmPm * 12, so it can only be 0 or 12. For example, date 5,
                    ' month 3, year 24, AmPm 1 and minutes 30 give "5/3/2024 12:30:00", read as
                    ' day/month whatever the culture.
                    Cell.Value = Date.ParseExact(Preset_Values(PresetDate(SurfVersion)).ToString & "/" & Preset_Values(PresetMonth(SurfVersion)).ToString & "/" & (Preset_Values(PresetYear(SurfVersion)) + 2000).ToString & " " & (Preset_Values(PresetReadyAmPm(SurfVersion)) * 12).ToString & ":" & Preset_Values(PresetReadyMinutes(SurfVersion)).ToString & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)

                Catch ex As Exception
                    ' ParseExact throws on any string that does not form a real date, for example
                    ' day 31 with month 2 or minutes above 59, so those presets open at the
                    ' current time.
                    Cell.Value = DateTime.Now
                End Try
                readytime.Value = Cell.Value
            ElseIf combo2.SelectedIndex = 1 Then
                DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = False
                DataGridView1.Rows(DGV_PresetStandByHour).Visible = False
            End If
        ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetReadyDays Then
            ' Ready days row: index 1 hides all seven weekday rows and index 0 shows them again.
            If combo2.SelectedIndex = 1 Then
                DataGridView1.Rows(DGV_PresetReadySunday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyMonday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyTuesday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyWednesday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyThursday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyFriday).Visible = False
                DataGridView1.Rows(DGV_PresetReadySaturday).Visible = False
            ElseIf combo2.SelectedIndex = 0 Then
                DataGridView1.Rows(DGV_PresetReadySunday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyMonday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyTuesday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyWednesday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyThursday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyFriday).Visible = True
                DataGridView1.Rows(DGV_PresetReadySaturday).Visible = True
            End If
        ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetDHCP Then
            ' DHCP row: index 1 hides the three static address rows; every other index shows them.
            If combo2.SelectedIndex = 1 Then
                DataGridView1.Rows(DGV_PresetIPAddr).Visible = False
                DataGridView1.Rows(DGV_PresetSubnetMask).Visible = False
                DataGridView1.Rows(DGV_PresetGateway).Visible = False
            Else
                DataGridView1.Rows(DGV_PresetIPAddr).Visible = True
                DataGridView1.Rows(DGV_PresetSubnetMask).Visible = True
                DataGridView1.Rows(DGV_PresetGateway).Visible = True
            End If
        ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetModemType Then
            ' Only the one index that GSMComboboxIndex gives for the current SurfVersion shows the
            ' phone number row.
            If combo2.SelectedIndex = GSMComboboxIndex(SurfVersion) Then 'If the selected GSM Provider is S2S or CellOne or Rogers or Bell
                DataGridView1.Rows(DGV_PresetPhoneNb).Visible = True
            Else
                DataGridView1.Rows(DGV_PresetPhoneNb).Visible = False
            End If
        ElseIf DataGridView1.CurrentCell.RowIndex >= DGV_PresetO1 And DataGridView1.CurrentCell.RowIndex <= DGV_PresetO1 + 5 Then 'If the selected row was one of the six plug0 to plug5 (plug1 is index 1 because plug0 = preheater, because of outputs drawing purpose)
            If combo2.SelectedIndex = 1 Then 'if the output function is preheater, then show the preheating output row (index row = 1)
                DataGridView1.Rows(DGV_PresetPRH).Visible = True
            ElseIf combo2.SelectedIndex = 7 Then
                DataGridView1.Rows(DGV_PresetCuttOffD).Visible = True
            ElseIf combo2.SelectedIndex = 10 Then
                DataGridView1.Rows(DGV_PresetDON).Visible = True
                DataGridView1.Rows(DGV_PresetDOD).Visible = True
                DataGridView1.Rows(DGV_PresetDOF).Visible = True
            Else 'if the output function is not preheater, then hide the preheating output row (index row = 1)
                ' These counters are class fields, so they are cleared before each recount to keep
                ' earlier calls from adding to the result.
                preheatOutput = 0
                cutOffOutput = 0
                dummyLoadOutput = 0
                Dim i As Integer
                For i = 0 To 5
                    Dim OutputFunction As Object
                    ' The row being edited is skipped because its stored value still holds the old
                    ' function, which would keep the row visible after the function was removed.
                    If i <> DataGridView1.CurrentCell.RowIndex - DGV_PresetO1 Then 'if the selected row is not one of the six outputs (otherwise you will not be able to remove an output in preheating mode)
                        ' An edit not yet saved (flagged in ParametersToUpdate) wins over the
                        ' stored preset, so changes already made to other outputs are counted as
                        ' they now stand.
                        If ParametersToUpdate(PresetO1(SurfVersion) + i) = True Then
                            OutputFunction = ModifiedParameters(PresetO1(SurfVersion) + i)
                        Else
                            OutputFunction = Preset_Values(PresetO1(SurfVersion) + i) 'reading the memorysaved to check if an output is a preheater, so if no output is declared: preheater the preheatOutput will be = 0
                        End If
                        ' Codes 1, 7 and 10 are the same values the combo indices above are tested
                        ' for: preheater, cut-off and dummy-load rows.
                        If OutputFunction = 1 Then
                            preheatOutput = preheatOutput + 1
                        ElseIf OutputFunction = 7 Then
                            cutOffOutput = cutOffOutput + 1
                        ElseIf OutputFunction = 10 Then
                            dummyLoadOutput = dummyLoadOutput + 1
                        End If
                    End If
                Next
                If preheatOutput > 0 Then
                    DataGridView1.Rows(DGV_PresetPRH).Visible = True
                Else
                    DataGridView1.Rows(DGV_PresetPRH).Visible = False
                End If
                If cutOffOutput > 0 Then
                    DataGridView1.Rows(DGV_PresetCuttOffD).Visible = True
                Else
                    DataGridView1.Rows(DGV_PresetCuttOffD).Visible = False
                End If
                If dummyLoadOutput > 0 Then
                    DataGridView1.Rows(DGV_PresetDON).Visible = True
                    DataGridView1.Rows(DGV_PresetDOD).Visible = True
                    DataGridView1.Rows(DGV_PresetDOF).Visible = True
                Else
                    DataGridView1.Rows(DGV_PresetDON).Visible = False
                    DataGridView1.Rows(DGV_PresetDOD).Visible = False
                    DataGridView1.Rows(DGV_PresetDOF).Visible = False
                End If
            End If
        ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetECU Then 'If the selected row was ECU Upgrade mode
            ' ECU row. Index 0 locks the APP, IDL and SPD cells and unlocks OPS, ETS and
            ' HourMeter. Any other index locks OPS, ETS and HourMeter. Index 2 also shows APP, IDL
            ' and SPD, and makes them and ECU editable only for PasswordType 1 or 2.
            If combo2.SelectedIndex <> 0 Then 'Not OK
                If combo2.SelectedIndex = 2 Then 'EXP mode
                    DataGridView1.Rows(DGV_PresetAPP).Visible = True
                    DataGridView1.Rows(DGV_PresetIDL).Visible = True
                    DataGridView1.Rows(DGV_PresetSPD).Visible = True 'Rebooting
                    If (PasswordType = 1) Or (PasswordType = 2) Then
                        DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = False 'ECU OPS
                        DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = False 'ECU APP
                        DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = False 'ECU IDL
                        DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = False 'Rebooting
                    Else
                        DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = True 'ECU OPS
                        DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = True 'ECU APP
                        DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True 'ECU IDL
                        DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True 'Rebooting
                    End If

                ElseIf combo2.SelectedIndex <> 2 Then 'OPS Mode
                    ' In this branch the index is neither 0 nor 2, for example 1, so the extra ECU
                    ' rows are hidden and locked.
                    DataGridView1.Rows(DGV_PresetAPP).Visible = False
                    DataGridView1.Rows(DGV_PresetIDL).Visible = False
                    DataGridView1.Rows(DGV_PresetSPD).Visible = False 'Rebooting
                    DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = True 'ECU APP
                    DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True 'ECU IDL
                    DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True 'Rebooting
                End If
                DataGridView1.Rows(DGV_PresetOPS).Cells(2).ReadOnly = True 'OPS OPS
                DataGridView1.Rows(DGV_PresetETS).Cells(2).ReadOnly = True 'BL CK TRAP
                DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = True 'HourMeter Correction
            Else 'HOT ->OPS -> OK
                DataGridView1.Rows(DGV_PresetAPP).Visible = False
                DataGridView1.Rows(DGV_PresetIDL).Visible = False
                DataGridView1.Rows(DGV_PresetSPD).Visible = False 'Rebooting
                DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = True 'ECU APP
                DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True 'ECU IDL
                DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True 'Rebooting
                DataGridView1.Rows(DGV_PresetOPS).Cells(2).ReadOnly = False 'OPS OPS
                DataGridView1.Rows(DGV_PresetETS).Cells(2).ReadOnly = False 'BL CK TRAP
                DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = False 'HourMeter Correction
            End If
            ' This runs after both branches, so it overrides the read-only settings above for
            ' every PasswordType except 3. Example: PasswordType 0 with index 2. The branch locks
            ' ECU, APP, IDL and SPD, then this block reopens ECU, IDL and SPD, so only APP stays
            ' locked.
            If PasswordType <> 3 Then
                DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = False 'HOT OK or EXP mode
                DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = False
                DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = False 'Rebooting
            End If
        End If
        AlternateRowColor()
    End Sub

    ''' <summary>
    ''' Each tick has three parts. It serves the active unit when the link is established, or tries
    ''' to detect it when the link is not, and over Ethernet it then pings every other connected
    ''' unit. Timeouts are counted in ticks, so their length depends on Timer1.Interval (150 or 1000
    ''' ms).
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim j As Integer
        Dim i As Integer
        If CommunicationEstablished(ActiveUDPPort) = True Then
            ' warming_cnt counts ticks, not a fixed time, because the interval changes between 150
            ' and 1000 ms.
            If WarmingInProgress = True Then
                warming_cnt = warming_cnt + 1
            End If
            ' No reply is pending, so the next frame is built in ByteToSend_. Its byte 1 always
            ' holds the frame length that Write and Send use as the byte count.
            If WaitingForReply(ActiveUDPPort) = False Then 'no reply was expected
                RetryCnt = 0
                ' With no queued request the screen is refreshed and the fixed four-byte
                ' normal-data frame is loaded (byte 1 = 4).
                If RequestToSend = False Then
                    UpdateScreen()
                    ByteToSend_(0) = NormalDataFC
                    ByteToSend_(1) = &H4
                    ByteToSend_(2) = &HD3
                    ByteToSend_(3) = &H9
                Else
                    ' For a fault view on SurfAMF, byte 2 is overwritten with NbreOfFaults, so the
                    ' CRC over bytes 0 to 2 is computed again and stored in bytes 3 and 4. The
                    ' copy below includes those two bytes only when ByteToSend(1) is at least 5.
                    If (ByteToSend(0) = ViewErrorFC) And SurfVersion = SurfVersionCode.SurfAMF Then
                        ByteToSend(2) = NbreOfFaults
                        ' CRCHi and CRCLo are set to &HFF before bytes 0, 1 and 2 are fed to
                        ' CRCGeneration in order, and the values left in them are taken as the two
                        ' CRC bytes.
                        CRCHi = &HFF
                        CRCLo = &HFF
                        CRCGeneration(ByteToSend(0))
                        CRCGeneration(ByteToSend(1))
                        CRCGeneration(ByteToSend(2))
                        ByteToSend(3) = CRCHi
                        ByteToSend(4) = CRCLo
                    End If
                    ' Exactly ByteToSend(1) bytes are copied; for a five-byte frame that is
                    ' indices 0 to 4. Clearing RequestToSend means the queued request goes out
                    ' only once.
                    For j = 0 To ByteToSend(1) - 1
                        ByteToSend_(j) = ByteToSend(j)
                    Next
                    RequestToSend = False
                End If
                ' The reply length is chosen from the frame just built: the fault-view length for
                ' a SurfAMF fault request, otherwise the normal-data length for the current
                ' SurfVersion.
                If ((ByteToSend_(0) = ViewErrorFC) And SurfVersion = SurfVersionCode.SurfAMF) Then
                    ExpectedResponseLength = ViewFaultsBytes
                Else
                    ExpectedResponseLength = NormalDataBytes(SurfVersion)
                End If
                ' Disabling and re-enabling restarts the count with the new interval. Fault views
                ' poll every 150 ms and all other frames every 1000 ms.
                Timer1.Enabled = False 'reset the timer
                If ByteToSend_(0) = ViewErrorFC Then Timer1.Interval = 150 Else Timer1.Interval = 1000
                Timer1.Enabled = True
            Else 'reply was expected:
                ' A failed update ends the wait without counting a timeout, so the send section
                ' below starts a new request in this same tick.
                If UpdatingFailed Then
                    UpdatingFailed = False
                    WaitingForReply(ActiveUDPPort) = False
                Else
                    ' While a TestModuleFC frame is outstanding no timeout is counted, so this
                    ' tick never ends that wait.
                    If ByteToSend_(0) <> TestModuleFC Then 'no reply was expected from the ECU 
                        RequestTimeOut(ActiveUDPPort) = RequestTimeOut(ActiveUDPPort) + 1
                        ' Modem links (types 2 and 3) allow 20 unanswered ticks,
                        ' the others 10. The counter is compared for an exact value, so it must be
                        ' reset to 0 whenever a wait starts.
                        If (((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) And (RequestTimeOut(ActiveUDPPort) = 20)) Or (Not ((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) And (RequestTimeOut(ActiveUDPPort) = 10)) Then '2 second then time out (GSM Modem)
                            ' WaitingForReply is cleared before the send section below, so the
                            ' frame still in ByteToSend_ is resent in this same tick and RetryCnt
                            ' is not reset at the next tick. Five timeouts in a row therefore drop
                            ' the link: about 5 × 10 s on a direct link at 1000 ms, or 5 × 20 s
                            ' over a modem.
                            RequestTimeOut(ActiveUDPPort) = 0
                            WaitingForReply(ActiveUDPPort) = False
                            frameComplete = True
                            RetryCnt = RetryCnt + 1
                            ' The link is marked down and WaitingForSerialDetection is cleared, so
                            ' on a direct link the next tick goes to the detection branch.
                            If RetryCnt = 5 Then
                                RetryCnt = 0
                                WaitingForSerialDetection = False
                                CommunicationEstablished(ActiveUDPPort) = False
                                If ((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) Then
                                    ' Modem links are handed to Timer2 at 50 ms with a
                                    ' 2-byte receive threshold, and Timer1 is stopped here.
                                    ModemCommStatus = ModemEscapeToCommandMode
                                    Serial_Port.ReceivedBytesThreshold = 2
                                    ExpectedMessageLength = 2
                                    Timer1.Enabled = False
                                    Timer2.Enabled = False
                                    Timer2.Interval = 50
                                    Timer2.Enabled = True
                                End If
                                ' Exit Sub skips both the send and the monitoring of other units
                                ' on this tick.
                                StatusLabel.Text = "Re-establishing Connection"
                                DisableAllButtons()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
            ' The serial path is used for USB, RS232, or a modem that is already in online data
            ' mode. A modem in any other state sends nothing from here.
            If (ConnectionType = USB) Or (ConnectionType = RS232) Or (((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) And (ModemCommStatus = ModemOnlineDataMode)) Then
                ' The port is opened only when BackgroundWorker1 is idle. The write-failure paths
                ' below start that worker, and while it is busy this tick neither opens nor writes
                ' the port.
                If Serial_Port.IsOpen = False And BackgroundWorker1.IsBusy = False Then
                    Try
                        Serial_Port.Open()
                        Serial_Port.DiscardInBuffer()
                        Serial_Port.DiscardOutBuffer()
                    Catch ex As Exception
                        DisableAllButtons()
                        StatusLabel.Text = "Error Opening Port. Please Wait..."
                        Exit Sub
                    End Try
                End If
                ' Starting a wait resets RequestTimeOut to 0, which the exact-value timeout test
                ' needs. A threshold of 3 makes the port raise DataReceived only once at least
                ' three bytes are buffered.
                If WaitingForReply(ActiveUDPPort) = False Then
                    WaitingForReply(ActiveUDPPort) = True
                    RequestTimeOut(ActiveUDPPort) = 0
                    Serial_Port.ReceivedBytesThreshold = 3
                    frameComplete = True
                    ExpectedMessageLength = ExpectedResponseLength
                    ' If the worker is busy the wait is still started without anything being
                    ' written, so it simply times out like an unanswered request.
                    If BackgroundWorker1.IsBusy = False Then
                        Try
                            Serial_Port.DiscardInBuffer()                ' Clear the port buffer
                            Serial_Port.Write(ByteToSend_, 0, ByteToSend_(1))
                        Catch ex As Exception
                            ' A write failure leaves WaitingForReply set and hands the port to
                            ' BackgroundWorker1.
                            BackgroundWorker1.RunWorkerAsync()
                            DisableAllButtons()
                            StatusLabel.Text = "Surf Disconnected. Please Wait..."
                            Exit Sub
                        End Try
                    End If
                End If
            ElseIf ConnectionType = Ethernet Then 'If its AMF100mobile with UDP connection, send to active Surf:
                ' Ethernet follows the same wait rules. The stored address is first parsed as a
                ' literal IP; if that fails it is looked up by DNS and the first address returned
                ' is used. Units are always addressed on UDP port 30303.
                If WaitingForReply(ActiveUDPPort) = False Then
                    WaitingForReply(ActiveUDPPort) = True
                    RequestTimeOut(ActiveUDPPort) = 0
                    ExpectedMessageLength = ExpectedResponseLength
                    'Send the message to the ECU (ByteToSend):
                    Try
                        RemoteEndpoint = New IPEndPoint(IPAddress.Parse(SURFIPs(ConnectedSurfIndices(ActiveUDPPort))), 30303)
                    Catch ex As Exception
                        Try
                            Dim HostInf As IPHostEntry = Dns.GetHostEntry(SURFIPs(ConnectedSurfIndices(ActiveUDPPort)))
                            RemoteEndpoint = New IPEndPoint(HostInf.AddressList(0), 30303)
                        Catch NotResolved As Exception
                            ' A name that cannot be resolved: nothing is sent, so the unit counts as silent.
                            StatusLabel.Text = NotResolved.Message
                            RemoteEndpoint = Nothing
                        End Try
                    End Try
                    Try
                        ' A send failure is only shown on the status bar. The wait stays set, so
                        ' it ends through the normal timeout count.
                        If RemoteEndpoint IsNot Nothing Then UDP_Port.Send(ByteToSend_, ByteToSend_(1), RemoteEndpoint)
                    Catch ex As Exception
                        StatusLabel.Text = ex.Message
                    End Try
                End If
            End If
        Else 'communication is not established
            ' Detection always runs at 1000 ms, whatever interval the last poll used.
            Timer1.Interval = 1000
            If ((ConnectionType = USB) Or (ConnectionType = RS232) Or (((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) And (ModemCommStatus = ModemOnlineDataMode))) Then
                ' Serial detection sends the four-byte OtherSurfByteToSend frame once and then
                ' counts ticks. Starting from 0, the flag clears on the fifth tick after the send
                ' and the frame goes out on the next one, so roughly one frame every 5 s.
                If WaitingForSerialDetection = False Then
                    If Serial_Port.IsOpen = False And BackgroundWorker1.IsBusy = False Then
                        Try
                            Serial_Port.Open()
                            Serial_Port.DiscardInBuffer()
                            Serial_Port.DiscardOutBuffer()
                        Catch ex As Exception
                            DisableAllButtons()
                            StatusLabel.Text = "Error Opening Port. Please Wait..."
                            Exit Sub
                        End Try
                    End If
                    'Send Broadcast request:
                    ExpectedMessageLength = ExpectedResponseLength
                    ' The same three-byte threshold as a normal poll, so a detection reply raises
                    ' DataReceived in the same way.
                    Serial_Port.ReceivedBytesThreshold = 3
                    If BackgroundWorker1.IsBusy = False Then
                        Try
                            Serial_Port.DiscardInBuffer()                ' Clear the port buffer
                            Serial_Port.Write(OtherSurfByteToSend, 0, 4)
                        Catch ex As Exception
                            BackgroundWorker1.RunWorkerAsync()
                            DisableAllButtons()
                            StatusLabel.Text = "Surf Not Connected. Please Wait..."
                            Exit Sub
                        End Try
                    End If
                    ' The flag is set even when the busy worker stopped the write, so the attempt
                    ' is counted and retried after the usual tick count.
                    WaitingForSerialDetection = True
                Else
                    RequestTimeOut(ActiveUDPPort) = RequestTimeOut(ActiveUDPPort) + 1
                    If RequestTimeOut(ActiveUDPPort) > 3 Then
                        RequestTimeOut(ActiveUDPPort) = 0
                        WaitingForSerialDetection = False
                    End If
                End If
            ElseIf ConnectionType = Ethernet Then 'If its AMF100mobile with UDP connection, send Broadcast ping message every 1 second
                ' The normal-data frame and its reply length are loaded so the expected lengths
                ' match the normal poll. Only the four-byte detection frame is sent here.
                If WaitingForSerialDetection = False Then
                    ByteToSend_(0) = NormalDataFC
                    ByteToSend_(1) = &H4
                    ByteToSend_(2) = &HD3
                    ByteToSend_(3) = &H9
                    ExpectedResponseLength = NormalDataBytes(SurfVersion)
                    ExpectedMessageLength = ExpectedResponseLength
                    Try
                        RemoteEndpoint = New IPEndPoint(IPAddress.Parse(SURFIPs(ConnectedSurfIndices(ActiveUDPPort))), 30303)
                    Catch ex As Exception
                        Try
                            Dim HostInf As IPHostEntry = Dns.GetHostEntry(SURFIPs(ConnectedSurfIndices(ActiveUDPPort)))
                            RemoteEndpoint = New IPEndPoint(HostInf.AddressList(0), 30303)
                        Catch NotResolved As Exception
                            ' A name that cannot be resolved: nothing is sent, so the unit counts as silent.
                            StatusLabel.Text = NotResolved.Message
                            RemoteEndpoint = Nothing
                        End Try
                    End Try
                    Try
                        If RemoteEndpoint IsNot Nothing Then UDP_Port.Send(OtherSurfByteToSend, 4, RemoteEndpoint)
                        ' Set only after a successful send (or none, for a name that cannot be
                        ' resolved), so a failed send is retried on the next tick.
                        WaitingForSerialDetection = True
                    Catch ex As Exception
                        StatusLabel.Text = ex.Message
                    End Try
                Else
                    ' Over Ethernet the counter must pass 10. From 0 that is the eleventh tick
                    ' after the send, and the next tick sends again, so roughly one ping every 12
                    ' s.
                    RequestTimeOut(ActiveUDPPort) = RequestTimeOut(ActiveUDPPort) + 1
                    If RequestTimeOut(ActiveUDPPort) > 10 Then
                        RequestTimeOut(ActiveUDPPort) = 0
                        WaitingForSerialDetection = False
                    End If
                End If
            End If
        End If
        'Monitoring the other Surfs:
        If ConnectionType = Ethernet Then 'AMF100mobile
            ' The loop variable is an Integer, so with NbreOfConnectedSurf = 0 the bound is -1
            ' and the loop does not run.
            For i = 0 To NbreOfConnectedSurf - 1
                ' The active unit was handled above; every other connected unit is polled
                ' independently with its own WaitingForReply and RequestTimeOut slots.
                If i <> ActiveUDPPort Then
                    ' A unit that is up gets a ping whenever it is not already waiting. After more
                    ' than 10 ticks without its wait being cleared, it is marked down.
                    If CommunicationEstablished(i) = True Then
                        If WaitingForReply(i) = False Then
                            Try
                                RemoteEndpoint = New IPEndPoint(IPAddress.Parse(SURFIPs(ConnectedSurfIndices(i))), 30303)
                            Catch ex As Exception
                                Try
                                    Dim HostInf As IPHostEntry = Dns.GetHostEntry(SURFIPs(ConnectedSurfIndices(i)))
                                    RemoteEndpoint = New IPEndPoint(HostInf.AddressList(0), 30303)
                                Catch NotResolved As Exception
                                    ' A name that cannot be resolved: nothing is sent, so the unit counts as silent.
                                    StatusLabel.Text = NotResolved.Message
                                    RemoteEndpoint = Nothing
                                End Try
                            End Try
                            Try
                                If RemoteEndpoint IsNot Nothing Then UDP_Port.Send(OtherSurfByteToSend, 4, RemoteEndpoint)
                                ' The wait is set even when the endpoint could not be resolved, so
                                ' such a unit goes through the timeout and ends up marked down.
                                WaitingForReply(i) = True
                            Catch ex As Exception
                                StatusLabel.Text = ex.Message
                            End Try
                        Else
                            RequestTimeOut(i) = RequestTimeOut(i) + 1
                            If RequestTimeOut(i) > 10 Then
                                RequestTimeOut(i) = 0
                                WaitingForReply(i) = False
                                CommunicationEstablished(i) = False
                            End If
                        End If
                    Else
                        ' A unit that is down is pinged only when its counter is 0. The counter
                        ' runs 1 to 11 and wraps back to 0, so a ping goes out once every 11
                        ' ticks, and each wrap shows a reconnect message.
                        If RequestTimeOut(i) = 0 Then
                            Try
                                RemoteEndpoint = New IPEndPoint(IPAddress.Parse(SURFIPs(ConnectedSurfIndices(i))), 30303)
                            Catch ex As Exception
                                Try
                                    Dim HostInf As IPHostEntry = Dns.GetHostEntry(SURFIPs(ConnectedSurfIndices(i)))
                                    RemoteEndpoint = New IPEndPoint(HostInf.AddressList(0), 30303)
                                Catch NotResolved As Exception
                                    ' A name that cannot be resolved: nothing is sent, so the unit counts as silent.
                                    StatusLabel.Text = NotResolved.Message
                                    RemoteEndpoint = Nothing
                                End Try
                            End Try
                            Try
                                If RemoteEndpoint IsNot Nothing Then UDP_Port.Send(OtherSurfByteToSend, 4, RemoteEndpoint)
                            Catch ex As Exception
                                StatusLabel.Text = ex.Message
                            End Try
                        End If
                        RequestTimeOut(i) = RequestTimeOut(i) + 1
                        If RequestTimeOut(i) > 10 Then
                            RequestTimeOut(i) = 0
                            WaitingForReply(i) = False
                            ' The message names the unit through the same ConnectedSurfIndices
                            ' mapping used for its address.
                            OtherSurfStatus.Text = "Reconnecting with " & SURFNames(ConnectedSurfIndices(i))
                        End If
                    End If
                End If
            Next
        End If
    End Sub

End Class
