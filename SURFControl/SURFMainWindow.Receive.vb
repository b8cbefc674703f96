Partial Public Class SURFMainWindow
    Inherits Form

#Region "            SERIAL MESSAGE EVENT HANDLER                                                          "

#Region " 1) ROUTINE THAT READS INPUT SERIAL LINK DATA (from the EventArgs structure)  "
    ''' <summary>
    ''' Description: This handles the data received event of the serial port 
    ''' We gather data until end of frame then use a delegate
    ''' to process the message.
    ''' This event handler runs on a different thread than the user interface.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Serial_Port_DataReceived(ByVal sender As System.Object, _
                                        ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles _
                                    Serial_Port.DataReceived

        ' We get here if data is received on the serial port.
        If Serial_Port.IsOpen Then
            ' should always be true 
            ' read the serial port 

            If e.EventType <> IO.Ports.SerialData.Eof Then

                ' And binds tighter than Or, so USB always takes this framed path, while a line or
                ' GSM modem takes it only once it is in online data mode. Every other case falls
                ' through to the single fixed-length read further down.
                If (ConnectionType = USB Or ((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) And ModemCommStatus = ModemOnlineDataMode) Then


                    Dim TempBufferIndex As Integer
                    Dim Bufferindex As Integer

                    ' Frames arrive in two phases driven by ReceivedBytesThreshold: first the
                    ' 3-byte header (function code plus a two-byte length), then the rest of the
                    ' frame. Buffer is sized to whichever threshold is current.
                    Buffer = New Byte(Serial_Port.ReceivedBytesThreshold - 1) {}
                    Serial_Port.Read(Buffer, 0, Serial_Port.ReceivedBytesThreshold)

                    ' frameComplete True means no frame is in progress, so these bytes are treated
                    ' as a new header.
                    If frameComplete Then
                        ' A first byte outside the NormalDataFC to ViewErrorFC2 range cannot start
                        ' a frame. The threshold stays at 3, so the next 3 bytes are tried as a
                        ' header instead.
                        If Not (((Buffer(0) >= NormalDataFC) And (Buffer(0) <= ViewErrorFC2))) Then
                            UpdatingFailedAtFrameStart = UpdatingFailed
                            Serial_Port.ReceivedBytesThreshold = 3
                            Exit Sub
                        End If

                        ' A new header after a lost message restarts ByteCount from zero.
                        If MessageWasLost Then
                            MessageWasLost = False
                            ByteCount = 0
                        End If

                        ' The header is kept in TempBuffer(0..2), and the body is appended after
                        ' it once the second phase arrives.
                        For TempBufferIndex = 0 To 2
                            TempBuffer(TempBufferIndex) = Buffer(TempBufferIndex)
                        Next

                        ' The length is little-endian. For example, byte 1 = 16 and byte 2 = 1
                        ' give 16 + 1 * 256 = 272.
                        mLength = TempBuffer(1) + TempBuffer(2) * 256

                        ' For data codes below ViewErrorFC, two lengths are tried in turn. The
                        ' full 16-bit length is compared with NormalDataBytes(0), then the low
                        ' byte alone with NormalDataBytes(1). If neither matches, TempBuffer keeps
                        ' its previous size.
                        If (TempBuffer(0) >= NormalDataFC And TempBuffer(0) < ViewErrorFC) Then
                            If (mLength = NormalDataBytes(0)) Then
                                ReDim Preserve TempBuffer(mLength - 1)
                            ElseIf (TempBuffer(1) = NormalDataBytes(1)) Then
                                ReDim Preserve TempBuffer(TempBuffer(1) - 1)
                            End If
                        ElseIf (TempBuffer(0) >= ViewErrorFC And TempBuffer(0) <= ViewErrorFC2 And SurfVersion = SurfVersionCode.SurfVI) Then
                            ReDim Preserve TempBuffer(NormalDataBytes(1) - 1)
                        Else
                            ' For any other code only byte 1 gives the length. A length of 3 or
                            ' less leaves no body past the header, so the frame is dropped and the
                            ' handler waits for a new header.
                            If TempBuffer(1) <= 3 Then
                                UpdatingFailedAtFrameStart = UpdatingFailed
                                Serial_Port.ReceivedBytesThreshold = 3
                                Exit Sub
                            End If
                            ReDim Preserve TempBuffer(TempBuffer(1) - 1)
                        End If

                        ' This switches to the body phase. The threshold becomes the bytes still
                        ' missing; for example, a 40-byte TempBuffer gives a threshold of 37.
                        frameComplete = False
                        Serial_Port.ReceivedBytesThreshold = TempBuffer.Length - 3
                    Else
                        ' The body lands right after the 3 header bytes, so TempBuffer ends up
                        ' holding the whole frame.
                        For Bufferindex = 0 To Buffer.Length - 1
                            TempBuffer(Bufferindex + 3) = Buffer(Bufferindex)
                        Next
                        frameComplete = True
                        ' Anything left in the driver after a full frame is flushed, and the
                        ' threshold returns to 3, so the next read starts on a header.
                        Serial_Port.DiscardInBuffer()
                        Serial_Port.ReceivedBytesThreshold = 3

                        ' BeginInvoke queues CheckMessage on the UI thread and returns at once,
                        ' because this handler runs on the serial port's thread and CheckMessage
                        ' touches controls.
                        Me.BeginInvoke(New DetectMessageDelegate(AddressOf CheckMessage), New Object() {TempBuffer})
                    End If

                Else

                    ' Raw reads of ExpectedMessageLength bytes are used for RS232 and for modems
                    ' in command mode. While a modem is initialising, ExpectedMessageLength is set
                    ' to 1 elsewhere in this class, so each event reads a single byte.
                    Serial_Port.Read(TempBuffer, 0, ExpectedMessageLength)
                    Me.BeginInvoke(New DetectMessageDelegate(AddressOf CheckMessage), New Object() {TempBuffer})

                End If

            End If
        Else

            ' Do something here if the port is closed...              
            TempBuffer(0) = 0
        End If

    End Sub
#End Region

#Region " 2) ROUTINE THAT PROCESSES THE SERIAL LINK DATA       "
    ''' <summary>
    ''' Runs on the UI thread for every serial or UDP reply. On the first reply after detection it
    ''' learns the unit version and reshapes the UI. For data links it then checks the frame shape
    ''' and CRC, checks the echoed values, and stores readings or fault data. For modems in command
    ''' mode it instead drives the modem state machine from the modem's replies.
    ''' </summary>
    Public Sub CheckMessage(ByVal Message() As Byte)

        ' The first reply after detection is used only to identify the unit version from its
        ' length bytes. The SurfVI test comes first, so a frame matching both tests is taken as
        ' SurfVI.
        If WaitingForSerialDetection Then

            WaitingForSerialDetection = False

            ' The link counts as established before the version is known. If neither length test
            ' matches, SurfVersion keeps its previous value.
            CommunicationEstablished(ActiveUDPPort) = True

            ' SurfVI shows the four AN rows and hides the date, schedule and server rows. It also
            ' repopulates three combo cells with its own choices.
            If Message.Length > 2 AndAlso Message(1) = NormalDataBytes(1) Then
                SurfVersion = SurfVersionCode.SurfVI
                'Disable date/time
                Label4.Visible = False
                DateTimePicker2.Visible = False

                DataGridView1.Rows(DGV_Preset_AN1).Visible = True
                DataGridView1.Rows(DGV_Preset_AN2).Visible = True
                DataGridView1.Rows(DGV_Preset_AN3).Visible = True
                DataGridView1.Rows(DGV_Preset_AN4).Visible = True

                DataGridView1.Rows(DGV_PresetU_PHC).Visible = False
                DataGridView1.Rows(DGV_PresetDate).Visible = False

                DataGridView1.Rows(DGV_PresetHour).Visible = False

                DataGridView1.Rows(DGV_PresetReadyHour).Visible = False
                DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = False
                DataGridView1.Rows(DGV_PresetStandByHour).Visible = False

                DataGridView1.Rows(DGV_PresetReadyDays).Visible = False
                DataGridView1.Rows(DGV_PresetReadySunday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyMonday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyTuesday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyWednesday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyThursday).Visible = False
                DataGridView1.Rows(DGV_PresetReadyFriday).Visible = False
                DataGridView1.Rows(DGV_PresetReadySaturday).Visible = False
                DataGridView1.Rows(DGV_PresetWeeklyExercise).Visible = False

                DataGridView1.Rows(DGV_PresetServerName).Visible = False
                DataGridView1.Rows(DGV_PresetServerIp).Visible = False

                ' Each combo Value is blanked before its Items are replaced, so the cell never
                ' holds a choice that belongs to the old list.
                ComboCell1.Value = ""
                ComboCell1.Items.Clear()
                ComboCell1.Items.AddRange(New Object() {"VDO", "VDO-1", "Echlin", "Murphy"})

                ComboCell2.Value = ""
                ComboCell2.Items.Clear()
                ComboCell2.Items.AddRange(New Object() {"VDO-1", "VDO-2", "Murphy"})

                ComboCell18.Value = ""
                ComboCell18.Items.Clear()
                ComboCell18.Items.AddRange(New Object() {"No", "Line Modem", "GSM Modem"})

            ElseIf (Message.Length > 2 AndAlso Message(1) + Message(2) * 256 = NormalDataBytes(0)) Then
                SurfVersion = SurfVersionCode.SurfAMF

                Label4.Visible = True
                DateTimePicker2.Visible = True

                DataGridView1.Rows(DGV_Preset_AN1).Visible = False
                DataGridView1.Rows(DGV_Preset_AN2).Visible = False
                DataGridView1.Rows(DGV_Preset_AN3).Visible = False
                DataGridView1.Rows(DGV_Preset_AN4).Visible = False

                DataGridView1.Rows(DGV_PresetU_PHC).Visible = True
                DataGridView1.Rows(DGV_PresetDate).Visible = True

                DataGridView1.Rows(DGV_PresetHour).Visible = True

                DataGridView1.Rows(DGV_PresetReadyHour).Visible = True
                DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = True
                DataGridView1.Rows(DGV_PresetStandByHour).Visible = True

                DataGridView1.Rows(DGV_PresetReadyDays).Visible = True
                DataGridView1.Rows(DGV_PresetReadySunday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyMonday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyTuesday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyWednesday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyThursday).Visible = True
                DataGridView1.Rows(DGV_PresetReadyFriday).Visible = True
                DataGridView1.Rows(DGV_PresetReadySaturday).Visible = True
                DataGridView1.Rows(DGV_PresetWeeklyExercise).Visible = True

                DataGridView1.Rows(DGV_PresetServerName).Visible = True
                DataGridView1.Rows(DGV_PresetServerIp).Visible = True

                ComboCell1.Value = ""
                ComboCell1.Items.Clear()
                ComboCell1.Items.AddRange(New Object() {"VDO-10b", "VDO-5b", "Murphy"})

                ComboCell2.Value = ""
                ComboCell2.Items.Clear()
                ComboCell2.Items.AddRange(New Object() {"VDO-1", "VDO-2", "Murphy", "PT100"})

                ComboCell18.Value = ""
                ComboCell18.Items.Clear()
                ComboCell18.Items.AddRange(New Object() {"No", "GSM Modem"})

            End If
            ' SurfVersion serves directly as the index into NormalDataBytes, so both expected
            ' lengths follow the detected version.
            ExpectedResponseLength = NormalDataBytes(SurfVersion)
            ExpectedMessageLength = ExpectedResponseLength
            ' The view moves to the control tab unless the Readings tab is already open.
            If MainTabs.SelectedTab.Text <> "Readings" Then
                MainTabs.SelectedTab = ControlTab
            End If
            EnableAllButtons()

        ElseIf (CommunicationEstablished(ActiveUDPPort) And MainTabs.TabCount = 1) Then

            EnableAllButtons()

        End If

        ' Ethernet, USB and RS232 replies are always handled here, but modem replies only in
        ' online data mode. Otherwise the text is treated as a modem response further down.
        If ConnectionType = Ethernet Or ConnectionType = USB Or ConnectionType = RS232 Or ((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) And ModemCommStatus = ModemOnlineDataMode Then
            ' The AMF end-of-faults reply is a short 5-byte frame, so both expected lengths drop
            ' to 5 before the checks below run.
            If (Message.Length > 0 AndAlso Message(0) = NoFaultsFC And SurfVersion = SurfVersionCode.SurfAMF) Then
                ExpectedMessageLength = 5
                ExpectedResponseLength = 5
            End If

            ' A reply is rejected if it is too short, which OrElse checks first so no index runs
            ' past the end. For SurfAMF it is also rejected when its code is neither the code just
            ' sent nor NoFaultsFC. For SurfVI it must be normal data with a matching length,
            ' ViewErrorFC or ViewErrorFC1, or ViewErrorFC2 with byte 1 of at most 10.
            If Message.Length < ExpectedMessageLength OrElse (((Message(0) <> ByteToSend_(0) And Message(0) <> NoFaultsFC) And SurfVersion = SurfVersionCode.SurfAMF) Or _
                ((Not ((Message(0) = NormalDataFC) And (Message(1) = ExpectedMessageLength)) And (Message(0) <> ViewErrorFC) And (Message(0) <> ViewErrorFC1) And Not ((Message(0) = ViewErrorFC2) And (Message(1) <= 10))) And SurfVersion = SurfVersionCode.SurfVI)) Then
                ' Rejection ends the wait and marks the update as failed. On serial links the
                ' input is flushed so the next frame starts clean.
                WaitingForReply(ActiveUDPPort) = False
                UpdatingFailed = True
                If ConnectionType <> Ethernet Then
                    Serial_Port.DiscardInBuffer()
                End If
            Else
                ' The CRC is seeded FF/FF and fed every byte except the last two, which must hold
                ' CRC high then low. For example, a 10-byte frame feeds bytes 0 to 7 and compares
                ' against bytes 8 and 9.
                CRCHi = &HFF
                CRCLo = &HFF
                Dim nInd As Integer

                For nInd = 0 To ExpectedMessageLength - 3
                    CRCGeneration(Message(nInd))
                Next

                If CRCHi = Message(ExpectedMessageLength - 2) And CRCLo = Message(ExpectedMessageLength - 1) Then
                    ' A reply with a good CRC proves the link, so the dial retry count restarts.
                    NbreOfDialAttempts = 0

                    If ConnectionType = USB Then
                        StatusLabel.Text = "USB Connection Established on " & lstCOMPorts.SelectedItem
                    ElseIf ConnectionType = RS232 Then
                        StatusLabel.Text = "RS232 Connection Established on " & lstCOMPorts.SelectedItem
                    ElseIf ConnectionType = LineModem Then
                        StatusLabel.Text = "Line Modem Connection Established on " & lstCOMPorts.SelectedItem
                    ElseIf ConnectionType = GSMModem Then
                        StatusLabel.Text = "GSM Modem Connection Established on " & lstCOMPorts.SelectedItem
                    ElseIf ConnectionType = Ethernet Then
                        StatusLabel.Text = "Ethernet Connection Established with " & SURFNames(ConnectedSurfIndices(ActiveUDPPort))
                    End If

                    ' After a parameter write, the reply carries the unit's stored values, and
                    ' each flagged parameter is compared with the byte that was sent. Any mismatch
                    ' marks the update as failed and stops processing.
                    If Message(0) = SetParamFC Then 'Surf values sent
                        'Check if the values being sent were the values in the Preset_values()

                        For ParamIndex As Integer = 0 To PresetHourMeter(SurfVersion) - 1
                            ' This comparison runs only on SurfAMF and only for indices strictly
                            ' between PresetAmPm and PresetDate.
                            If ParametersToUpdate(ParamIndex) And (ByteToSend_(ParamIndex + 2) <> Message(PresetValueIndex(SurfVersion) + ParamIndex) And (ParamIndex < PresetDate(SurfVersion) And ParamIndex > PresetAmPm(SurfVersion)) And SurfVersion = SurfVersionCode.SurfAMF) Then
                                UpdatingFailed = True
                                Exit Sub
                            End If
                        Next
                        ' The hour meter is sent with its bytes swapped relative to the reply. The
                        ' first sent byte is matched against HrmeterIndex+1, and the second
                        ' against HrmeterIndex.
                        If ParametersToUpdate(PresetHourMeter(SurfVersion)) And (ByteToSend_(PresetHourMeter(SurfVersion) + 2) <> Message(HrmeterIndex(SurfVersion) + 1) Or ByteToSend_(PresetHourMeter(SurfVersion) + 3) <> Message(HrmeterIndex(SurfVersion))) Then
                            UpdatingFailed = True
                            Exit Sub
                        End If
                        For ParamIndex As Integer = PresetKWHr(SurfVersion) To PresetKWHr(SurfVersion) + 3
                            ' The four kWh bytes are matched walking backward from
                            ' PresetValueIndex-1. For example, with PresetValueIndex 50 and
                            ' PresetKWHr 80, parameters 80 to 83 compare with reply bytes 49, 48,
                            ' 47 and 46.
                            If ParametersToUpdate(ParamIndex) And ByteToSend_(ParamIndex + 2) <> Message((PresetValueIndex(SurfVersion) - ParamIndex) + (PresetKWHr(SurfVersion) - 1)) Then
                                UpdatingFailed = True
                                Exit Sub
                            End If
                        Next

                    ElseIf Message(0) = ResetOilHrFC Then  'reset oil hr
                        ' An oil-hour reset is confirmed only when both counter bytes read back as
                        ' zero.
                        If Message(OilHrIndex(SurfVersion)) <> 0 Or Message(OilHrIndex(SurfVersion) + 1) <> 0 Then
                            UpdatingFailed = True
                            Exit Sub
                        End If

                    ElseIf Message(0) = ChangeModeFC Then 'Reset fault
                        ' A fault-reset reply fails when the status byte is 1 and the error code
                        ' is anything other than 17.
                        If Message(GenStatusIndex(SurfVersion)) = 1 And Message(ErrorcodeIndex(SurfVersion)) <> 17 Then
                            UpdatingFailed = True
                            Exit Sub
                        End If

                    ElseIf Message(0) = 38 Or Message(0) = 36 Or Message(0) = 37 Then
                        ' For codes 36 to 38, the mode byte must equal the code minus ChangeModeFC
                        ' plus 1, so consecutive codes map to consecutive mode values.
                        If Message(ModeIndex(SurfVersion)) <> Message(0) - ChangeModeFC + 1 Then
                            UpdatingFailed = True
                            Exit Sub
                        End If

                    ElseIf Message(0) = ViewErrorFC And Message(2) <> NbreOfFaults And SurfVersion = SurfVersionCode.SurfAMF Then
                        UpdatingFailed = True
                        Exit Sub
                    Else
                        ' Only replies that pass the check for their code reach this line and
                        ' clear UpdatingFailed. The early Exit Sub lines leave it True and leave
                        ' WaitingForReply set.
                        UpdatingFailed = False
                    End If

                Else
                    ' On a CRC mismatch the frame is ignored without touching any flag; on serial
                    ' links the input is also flushed.
                    If ConnectionType <> Ethernet Then
                        Serial_Port.DiscardInBuffer()
                    End If
                    Exit Sub
                End If

                ' From here the reply is trusted and its contents are used.
                If (UpdatingFailed = False) Then

                    ' The disconnect path runs when a serial link reports OffMode or follows a
                    ' test-module command. It is skipped for fault frames on AMF and never runs
                    ' over Ethernet.
                    If (((Message(0) <> ViewErrorFC) And (Message(0) <> NoFaultsFC) And (SurfVersion = SurfVersionCode.SurfAMF)) Or SurfVersion = SurfVersionCode.SurfVI) AndAlso (Message(ModeIndex(SurfVersion)) = OffMode Or ByteToSend_(0) = TestModuleFC) AndAlso ((ConnectionType = USB) Or (ConnectionType = RS232) Or ((ConnectionType = LineModem) Or (ConnectionType = GSMModem)) And ModemCommStatus = ModemOnlineDataMode) Then
                        ' The link is torn down and detection restarts from scratch.
                        RetryCnt = 0
                        StatusLabel.Text = "SURF Disconnected" 'More info can later be parsed for the status of the SURF
                        DisableAllButtons()
                        Timer1.Enabled = False
                        CommunicationEstablished(ActiveUDPPort) = False
                        WaitingForSerialDetection = False

                        If ConnectionType = LineModem Or ConnectionType = GSMModem Then
                            ' For modems, initialisation restarts through Timer2 after 50 ms. A
                            ' threshold and length of 1 make the modem's text replies arrive one
                            ' byte per event.
                            ModemCommStatus = StartModemInitialization
                            Serial_Port.ReceivedBytesThreshold = 1
                            ExpectedMessageLength = 1
                            Timer2.Enabled = False
                            Timer2.Interval = 50
                            Timer2.Enabled = True

                        Else
                            ' For direct serial links, Timer1 retries after 5 seconds.
                            Timer1.Interval = 5000
                            Timer1.Enabled = True

                        End If

                        ' RunWorkerAsync throws if the worker is already busy, hence the IsBusy
                        ' check.
                        If BackgroundWorker1.IsBusy <> True Then
                            BackgroundWorker1.RunWorkerAsync()
                        End If

                    End If

                    ' Reading frames (AMF frames other than fault replies, and SurfVI normal data)
                    ' are copied into Rec_Byte, which the display code reads from.
                    If (Message(0) <> ViewErrorFC) And (Message(0) <> NoFaultsFC) And (SurfVersion = SurfVersionCode.SurfAMF) Or ((Message(0) = NormalDataFC) And (SurfVersion = SurfVersionCode.SurfVI)) Then
                        'Stores the message to be evaluated in the processor array
                        For ArrayIndex As Integer = 0 To ExpectedMessageLength - 1
                            Rec_Byte(ArrayIndex) = Message(ArrayIndex)
                        Next

                        ' Status 6 starts the warming countdown once. Start_Warming keeps later
                        ' frames with the same status from resetting warming_cnt, and any other
                        ' status cancels the countdown.
                        If Rec_Byte(GenStatusIndex(SurfVersion)) = 6 Then
                            If Start_Warming = False Then  'Start the warming countdown 
                                Start_Warming = True
                                WarmingInProgress = True
                                warming_cnt = 0
                            End If
                        Else
                            WarmingInProgress = False
                            Start_Warming = False
                            warming_cnt = 0
                        End If

                        ' Presets are refreshed from the reply only after a write or oil reset, or
                        ' when the Parameters tab is not open. This keeps periodic readings from
                        ' overwriting values while that tab is shown.
                        If (ByteToSend_(0) = SetParamFC Or ByteToSend_(0) = ResetOilHrFC Or (MainTabs.SelectedTab.Text <> "Parameters")) Then

                            ' Surf 1 and The Surf Amf have a different pre value and hour meter location 

                            For PresetIndex As Integer = 0 To PresetHourMeter(SurfVersion) - 1
                                ' The plain presets come from a contiguous block at
                                ' PresetValueIndex. Clearing each flag drops any pending edit for
                                ' that parameter.
                                Preset_Values(PresetIndex) = Rec_Byte(PresetIndex + PresetValueIndex(SurfVersion))   'Stores the parameter values in a global matrix, then the values are extracted when displaying the parameters

                                ParametersToUpdate(PresetIndex) = False
                            Next
                            For PresetIndex As Integer = PresetHourMeter(SurfVersion) To PresetHourMeter(SurfVersion) + 1
                                ' The two hour-meter bytes are copied in reply order from
                                ' HrmeterIndex.
                                Preset_Values(PresetIndex) = Rec_Byte(PresetIndex + HrmeterIndex(SurfVersion) - PresetHourMeter(SurfVersion)) 'Stores the parameter values in a global matrix, then the values are extracted when displaying the parameters
                                ParametersToUpdate(PresetIndex) = False

                            Next
                            For PresetIndex As Integer = PresetKWHr(SurfVersion) To PresetKWHr(SurfVersion) + 3
                                ' The four kWh bytes are copied in order from KWHrIndex0.
                                Preset_Values(PresetIndex) = Rec_Byte(PresetIndex + KWHrIndex0(SurfVersion) - PresetKWHr(SurfVersion))   'Stores the parameter values in a global matrix, then the values are extracted when displaying the parameters
                                ParametersToUpdate(PresetIndex) = False
                            Next
                            If MainTabs.SelectedTab.Text = "Parameters" Then

                                ' The table is redrawn only if the user can see it.
                                ParameterUpdateInTable()

                            End If

                        End If

                        If ByteToSend_(0) = EraseErrorsFC Then

                            ' MsgBox is modal, so it holds up the UI thread, and any replies
                            ' queued behind it, until it is closed.
                            MsgBox("Faults Erased!      ", MsgBoxStyle.Information, "Fault Log")

                        End If
                        ' Clearing the wait lets the next command be sent.
                        WaitingForReply(ActiveUDPPort) = False

                    ElseIf Message(0) = ViewErrorFC Then 'Faults sent 
                        If (SurfVersion = SurfVersionCode.SurfAMF) Then
                            ' AMF fault pages are appended at NbreOfFaults times
                            ' FaultsPacketBytesNbre. Each page contributes its bytes 3 to
                            ' length-3, which is length-5 bytes (for example, 15 bytes from a
                            ' 20-byte frame), and a page that would run past FaultData fails the
                            ' request.
                            If NbreOfFaults * FaultsPacketBytesNbre + ExpectedMessageLength - 5 <= FaultData.Length Then
                                For ArrayIndex As Integer = 0 To ExpectedMessageLength - 6
                                    FaultData(ArrayIndex + NbreOfFaults * FaultsPacketBytesNbre) = Message(ArrayIndex + 3)
                                Next
                                NbreOfFaults = NbreOfFaults + 1
                                WaitingForReply(ActiveUDPPort) = False
                                ' RequestToSend asks for the next page, and the cycle repeats
                                ' until a NoFaultsFC reply arrives.
                                RequestToSend = True
                            Else
                                UpdatingFailed = True
                                WaitingForReply(ActiveUDPPort) = False
                            End If
                        ElseIf (SurfVersion = SurfVersionCode.SurfVI) Then
                            ' The three SurfVI fault frames fill FaultData back to back. With a
                            ' 30-byte frame, ViewErrorFC fills 0 to 25, ViewErrorFC1 fills 26 to
                            ' 51, and ViewErrorFC2 starts at 52.
                            For i As Integer = 2 To ExpectedMessageLength - 3
                                FaultData(i - 2) = Message(i)
                            Next
                        End If
                    ElseIf Message(0) = ViewErrorFC1 And SurfVersion = SurfVersionCode.SurfVI Then ' Faults sent of Surf with Ver Code 1
                        For i As Integer = 2 To ExpectedMessageLength - 3
                            FaultData(ExpectedMessageLength + i - 6) = Message(i) ' This faults data is not used , we just want to get data
                        Next
                    ElseIf Message(0) = ViewErrorFC2 And SurfVersion = SurfVersionCode.SurfVI Then 'Resets and faults sent of Surf with Ver Code 1
                        ' Byte 1 of the last SurfVI fault frame gives the fault count. That frame
                        ' ends the exchange and asks for the fault log window.
                        NbreOfFaults = Message(1)
                        For i As Integer = 2 To ExpectedMessageLength - 3
                            FaultData(ExpectedMessageLength * 2 + i - 10) = Message(i)
                        Next
                        OpenFaultLogWindow = True
                        WaitingForReply(ActiveUDPPort) = False
                    ElseIf Message(0) = NoFaultsFC And SurfVersion = SurfVersionCode.SurfAMF Then 'If Fault list readings are complete
                        ' The AMF end-of-list reply stops the page requests and asks for the fault
                        ' log window.
                        requestingFaults = False
                        OpenFaultLogWindow = True
                        WaitingForReply(ActiveUDPPort) = False
                    End If
                End If
            End If
        ElseIf (ConnectionType = LineModem Or ConnectionType = GSMModem) And ModemCommStatus >= ModemInitSent Then
            'this might be a modem message...

            If ((Message(0) = OK) And (Message(1) = CarriageReturn)) Then 'accept Char(48) & Chr(13) as response

                ' An OK reply moves the modem state machine forward: after init it goes to
                ' dialing, after the escape to on-hook, and after going on-hook it goes either to
                ' idle or to redialing.
                If ModemCommStatus = ModemInitSent Then
                    ModemCommStatus = ModemDialingNbre
                    NbreOfDialAttempts = 0
                    StatusLabel.Text = "Modem Initialized..."
                ElseIf ModemCommStatus = ModemGoesOnHook Then
                    ' A hang-up the user asked for returns the UI to its unconnected state.
                    ' Otherwise the call was dropped, so polling stops and the number is redialed
                    ' after 30 seconds.
                    If ModemDisconnecting Then  'Disconnect modem in the UI

                        ModemCommStatus = ModemIdle
                        ModemDisconnecting = False

                        btnConnect.Enabled = True
                        txtPhoneNbre.Enabled = True
                        lstCOMPorts.Enabled = True

                        Timer2.Enabled = False
                        Timer2.Interval = 500
                        Timer2.Enabled = True

                        ConnectionType = NoConnection
                        ' The worker is started here without the IsBusy check used elsewhere in
                        ' this method.
                        BackgroundWorker1.RunWorkerAsync()
                    Else  'Disconnect modem (the controllers connection to the surf)
                        Timer1.Enabled = False
                        ModemCommStatus = ModemDialingNbre
                        Timer2.Enabled = False
                        Timer2.Interval = 30000
                        Timer2.Enabled = True
                    End If
                ElseIf ModemCommStatus = ModemEscapeToCommandModeSent Then
                    ' Once the modem confirms the escape, the state moves on to hanging up.
                    ModemCommStatus = ModemGoesOnHook

                End If

            ElseIf ((Message(0) = Connect) And ModemCommStatus = ModemNbreDialed) Then
                ' CONNECT after dialing switches to framed data reads with a 3-byte header
                ' threshold and normal-frame lengths.
                ModemCommStatus = ModemOnlineDataMode
                WaitingForSerialDetection = False
                ' CommunicationEstablished stays False until a reply proves the unit is there.
                CommunicationEstablished(ActiveUDPPort) = False
                Serial_Port.ReceivedBytesThreshold = 3

                ExpectedResponseLength = NormalDataBytes(SurfVersion)
                ExpectedMessageLength = ExpectedResponseLength


                Timer2.Enabled = False
                Timer2.Interval = 500
                Timer2.Enabled = True

                StatusLabel.Text = "Modem Connected."

                ' Timer1 starts polling the unit.
                Timer1.Enabled = True

            Else
                If (Message(0) = Nocarrier) And Message(1) = CarriageReturn Then
                    StatusLabel.Text = "No Carrier."

                ElseIf (Message(0) = BusyTone) And Message(1) = CarriageReturn Then
                    StatusLabel.Text = "Busy Tone."

                ElseIf (Message(0) = NoDialTone) And Message(1) = CarriageReturn Then
                    StatusLabel.Text = "No Dial Tone."

                ElseIf (Message(0) = ErrorReply And Message(1) = CarriageReturn) Then
                    StatusLabel.Text = "Error."

                End If

                ' Any other reply counts as a failure, and the input is flushed before retrying.
                Serial_Port.DiscardInBuffer() 'Empty the buffer and try again

                ' A failed dial hangs up first.
                If ModemCommStatus = ModemNbreDialed Then
                    ModemCommStatus = ModemGoesOnHook

                ElseIf ModemCommStatus = ModemInitSent Then
                    ' A failed init retries with the next of three init strings, wrapping from 2
                    ' back to 0, after 50 ms.
                    ModemCommStatus = StartModemInitialization
                    GSMInitStringIndex = CByte((GSMInitStringIndex + 1) Mod 3)
                    Timer2.Enabled = False
                    Timer2.Interval = 50
                    Timer2.Enabled = True

                ElseIf ModemCommStatus = ModemEscapeToCommandModeSent Then

                    ' If the escape gets no OK, it is retried after 5 seconds.
                    Timer2.Enabled = False
                    Timer2.Interval = 5000
                    Timer2.Enabled = True

                    ModemCommStatus = ModemEscapeToCommandMode

                End If
            End If

        ElseIf (ConnectionType = LineModem Or ConnectionType = GSMModem) And ModemCommStatus < ModemInitSent Then
            ' Data before the init command is sent can only be the modem's echo.
            ModemEchoEnabled = True
        End If

    End Sub

#End Region

#Region " 3) ROUTINE THAT READS INPUT SERIAL LINK DATA FOR ETHERNET                                   "

    ''' <summary>
    ''' Completes one pending UDP receive on a background thread. The datagram is routed by sender
    ''' address: the active unit's replies go to CheckMessage, and every other connected unit's to
    ''' CheckHiddenUDPMessage. The receive is then re-armed, so exactly one receive is pending at a
    ''' time.
    ''' </summary>
    Public Sub ReceiveCallback(ByVal ar As IAsyncResult)

        Dim ep As System.Net.IPEndPoint = Nothing
        ' This buffer is replaced by whatever EndReceive returns, so its size does not limit the
        ' datagram.
        Dim receiveBytes(ExpectedMessageLength - 1) As Byte
        Dim ConnIndex As Byte

        ' In bootloader mode the port is closed and no new receive is started.
        If ConnectionType = ConnNumber.Bootloader Then
            UDP_Port.Close()
        Else

            Try
                receiveBytes = UDP_Port.EndReceive(ar, ep)
            Catch ex As ObjectDisposedException
                Exit Sub ' Disconnect closed the port under this pending receive.
            Catch ex As System.Net.Sockets.SocketException When ex.SocketErrorCode = System.Net.Sockets.SocketError.Interrupted
                Exit Sub ' The same, as Mono reports it.
            Catch ex As System.Net.Sockets.SocketException When ex.SocketErrorCode = System.Net.Sockets.SocketError.ConnectionReset
                ' An unreachable unit's answer to an earlier send: nothing was received, so listen on.
                UDP_Port.BeginReceive(AddressOf ReceiveCallback, Nothing)
                Exit Sub
            End Try

            ' Each connected unit's address is worked out again for every datagram. A literal IP
            ' is parsed, and a host name is resolved through DNS to its first address.
            For ConnIndex = 0 To NbreOfConnectedSurf - 1
                Dim Surf_Ip As System.Net.IPAddress
                Try

                    Surf_Ip = System.Net.IPAddress.Parse(SURFIPs(ConnectedSurfIndices(ConnIndex)))
                Catch ex As Exception

                    Try
                        Dim host As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(SURFIPs(ConnectedSurfIndices(ConnIndex)))

                        Surf_Ip = host.AddressList(0)
                    Catch NotResolved As Exception
                        Continue For ' A name that cannot be resolved matches no sender.
                    End Try

                End Try

                ' The shared Equals compares the IPAddress values, not the references.
                If ConnIndex = ActiveUDPPort And (Equals(ep.Address, Surf_Ip)) Then
                    Me.BeginInvoke(New DetectMessageDelegate(AddressOf CheckMessage), New Object() {receiveBytes})
                ElseIf Equals(ep.Address, Surf_Ip) Then
                    ' The extra last byte carries the connection index. A short datagram leaves
                    ' zeros, and a long one is cut off; for example, with a length of 10, a 7-byte
                    ' datagram fills 0 to 6, leaves 7 to 9 at zero and puts the index at 10.
                    Dim TestBytes As Byte() = New Byte(ExpectedMessageLength) {}
                    Array.Copy(receiveBytes, TestBytes, Math.Min(receiveBytes.Length, ExpectedMessageLength))
                    TestBytes(ExpectedMessageLength) = ConnIndex

                    Me.BeginInvoke(New HiddenUdpDelegate(AddressOf CheckHiddenUDPMessage), New Object() {TestBytes})
                End If
            Next

            Try
                ' Re-arming after routing keeps exactly one receive pending on the port.
                UDP_Port.BeginReceive(AddressOf ReceiveCallback, Nothing)
            Catch ex As ObjectDisposedException
                ' Disconnect closed the port while this reply was handled: nothing more to receive.
            End Try

        End If

    End Sub
#End Region

#End Region

End Class
