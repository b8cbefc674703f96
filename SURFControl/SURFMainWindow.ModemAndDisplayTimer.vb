' Refreshes the display and drives a modem dialogue from one repeating timer. On each tick it
' updates the clock, may start a device search, blinks the generator and utility LEDs, and every
' fourth tick moves the generator and utility voltage gauges to the next of six readings taken
' from Rec_Byte. It then acts on ModemCommStatus: it sends the init string one character per tick,
' waits for a reply, dials, escapes to command mode, or hangs up. Each state resets Timer2's
' interval, which becomes that state's timeout. If a tick lands while the state is still a waiting
' state, the wait has run out and the code moves on.
Imports System.Threading
Imports System.Management
Imports System.IO.Ports


Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every tick runs the same fixed order of work: display updates first, then one step of the
    ''' modem state. Modem states change the tick interval, so the blink and scroll rates speed up
    ''' or slow down with them.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        DateTimePicker1.Value = Date.Now
        ' The automatic device search runs only when there is no connection, no COM port is
        ' listed, and Ethernet is not checked.
        If (ConnectionType) = NoConnection Then
            StatusLabel.Text = "No Connection."
            If (lstCOMPorts.Text = "No Ports Available" And btnEthernetCheck.Checked = False) Then
                FindSurfDevice()

            End If
        End If

        ' Each tick swaps Red and DarkRed, so one blink cycle takes two ticks. Any colour other
        ' than Red goes to Red first.
        If GeneratorLedBlink Then
            If DeviceType = SURF_AMF Then
                If AMFGLed.FillColor = Color.Red Then
                    AMFGLed.FillColor = Color.DarkRed
                Else
                    AMFGLed.FillColor = Color.Red
                End If
            Else
                If ASTGLed.FillColor = Color.Red Then
                    ASTGLed.FillColor = Color.DarkRed
                Else
                    ASTGLed.FillColor = Color.Red
                End If
            End If
        End If

        If UtilityLedBlink Then
            If UtilityLed.FillColor = Color.Red Then
                UtilityLed.FillColor = Color.DarkRed
            Else
                UtilityLed.FillColor = Color.Red
            End If
        End If

        ' This counter divides the tick rate by four. It counts 1, 2, 3, 4 and resets at 4, so the
        ' gauge steps once per four ticks.
        Timer2_Counter_1 += 1
        If Timer2_Counter_1 = 4 Then
            Timer2_Counter_1 = 0
            If G_V_Scrolling Then
                ' A preset value of 1 holds the gauge on selection 0. Any other value cycles 0 to
                ' 5 and wraps, so 5 goes to 0.
                If Preset_Values(PresetG_PHC(SurfVersion)) = 1 Then
                    GVoltageSelection = 0
                Else
                    GVoltageSelection = (GVoltageSelection + 1) Mod 6
                End If
                'calculate generator voltage value
                temporary = Rec_Byte(G_V_RN(SurfVersion) + 2 * GVoltageSelection + 1) * 256 + Rec_Byte(G_V_RN(SurfVersion) + 2 * GVoltageSelection)

                ' Each reading is two bytes, low byte first, starting at G_V_RN(SurfVersion) and
                ' spaced two bytes per selection. For example, selection 3 reads the high byte at
                ' base+7 and the low byte at base+6; high 1 and low 8 give 264. The gauge is only
                ' rewritten when the selection or the value has changed.
                If GVoltage_Pointer <> GVoltageSelection Or temporary <> GPrevious_Voltage Then

                    GPrevious_Voltage = temporary
                    GVoltage_Pointer = GVoltageSelection ' Now, it is the same

                    spdG_Voltage.Speed = GPrevious_Voltage
                    'set generator threshold values
                    If GVoltage_Pointer > 2 Then
                        ' Selections 3 to 5 use a fixed range of 0 to 500. Selections 0 to 2 take
                        ' their over and under limits from the received bytes.
                        spdG_Voltage.OverValue = 500
                        spdG_Voltage.UnderValue = 0
                    Else
                        spdG_Voltage.OverValue = Rec_Byte(GeneratorOverVoltIndex(SurfVersion))
                        spdG_Voltage.UnderValue = Rec_Byte(GeneratorUnderVoltIndex(SurfVersion))
                    End If

                    ' The Mod 6 above keeps the pointer between 0 and 5, so Case Else is never
                    ' reached.
                    Select Case GVoltage_Pointer
                        Case 0
                            spdG_Voltage.ParameterName = "G - RN"
                        Case 1
                            spdG_Voltage.ParameterName = "G - SN"
                        Case 2
                            spdG_Voltage.ParameterName = "G - TN"
                        Case 3
                            spdG_Voltage.ParameterName = "G - RS"
                        Case 4
                            spdG_Voltage.ParameterName = "G - ST"
                        Case 5
                            spdG_Voltage.ParameterName = "G - TR"
                        Case Else
                    End Select
                End If

            End If
        End If

        Timer2_Counter_2 += 1
        If Timer2_Counter_2 = 4 Then
            Timer2_Counter_2 = 0
            If U_V_Scrolling Then
                ' Unlike the generator side, the utility gauge is held on selection 0 only when
                ' SurfVersion is SurfAMF. Otherwise it keeps cycling even when the preset is 1.
                If Preset_Values(PresetU_PHC(SurfVersion)) = 1 And SurfVersion = SurfVersionCode.SurfAMF Then
                    UVoltageSelection = 0
                Else
                    UVoltageSelection = (UVoltageSelection + 1) Mod 6
                End If
                'calculate utility voltage value
                temporary = Rec_Byte(U_V_RN(SurfVersion) + 2 * UVoltageSelection + 1) * 256 + Rec_Byte(U_V_RN(SurfVersion) + 2 * UVoltageSelection)

                ' The utility gauge follows the same rule as the generator one: it is updated only
                ' on a change of selection or value, using two bytes per selection with the low
                ' byte first.
                If UVoltage_Pointer <> UVoltageSelection Or temporary <> UPrevious_Voltage Then

                    UPrevious_Voltage = temporary
                    UVoltage_Pointer = UVoltageSelection ' Now, it is the same

                    spdU_Voltage.Speed = UPrevious_Voltage
                    'set utility threshold values
                    If UVoltage_Pointer > 2 Then
                        spdU_Voltage.OverValue = 500
                        spdU_Voltage.UnderValue = 0
                    Else
                        spdU_Voltage.OverValue = Rec_Byte(UtilityOverVoltIndex(SurfVersion))
                        spdU_Voltage.UnderValue = Rec_Byte(UtilityUnderVoltIndex(SurfVersion))
                    End If

                    Select Case UVoltage_Pointer
                        Case 0
                            spdU_Voltage.ParameterName = "U - RN"
                        Case 1
                            spdU_Voltage.ParameterName = "U - SN"
                        Case 2
                            spdU_Voltage.ParameterName = "U - TN"
                        Case 3
                            spdU_Voltage.ParameterName = "U - RS"
                        Case 4
                            spdU_Voltage.ParameterName = "U - ST"
                        Case 5
                            spdU_Voltage.ParameterName = "U - TR"
                        Case Else
                    End Select
                End If

            End If
        End If

        ' ByteIndex is incremented before it is used, which fits Mid's 1-based positions. The port
        ' is opened here only if it is closed and the worker is idle, and a failed open ends the
        ' tick.
        If ModemCommStatus = StartModemInitialization Then
            ByteIndex += 1
            If (Serial_Port.IsOpen = False And BackgroundWorker1.IsBusy = False) Then
                Try
                    Serial_Port.Open()
                    Serial_Port.DiscardInBuffer()
                    Serial_Port.DiscardOutBuffer()
                Catch ex As Exception
                    DisableAllButtons()
                    StatusLabel.Text = "Error Opening Port. "
                    Exit Sub
                End Try
            End If

            ' Each character is written with a threshold of one byte, so a single echoed byte
            ' triggers the receive side.
            If ByteIndex <= NbreOfInitBytes Then
                ExpectedMessageLength = 1
                Serial_Port.ReceivedBytesThreshold = 1
                If BackgroundWorker1.IsBusy = False Then
                    Try
                        Serial_Port.DiscardInBuffer()
                        If ConnectionType = LineModem Then
                            Serial_Port.Write(Mid(LineModemInitialisingString, ByteIndex, 1), 0, 1)
                        Else
                            Serial_Port.Write(Mid(arrayOfGSMInitString(GSMInitStringIndex), ByteIndex, 1), 0, 1)
                        End If

                    Catch ex As Exception
                        DisableAllButtons()
                        StatusLabel.Text = "Error Writing to Modem. Please Wait... "
                        Exit Sub
                    End Try
                End If
            ElseIf ByteIndex = NbreOfInitBytes + 1 Then
                ' After the last character, a carriage return is sent. Without echo, the state
                ' switches straight to waiting. With echo, one more tick at NbreOfInitBytes+2
                ' makes that switch. For example, with 3 init bytes, ticks 1 to 3 send characters,
                ' tick 4 sends CR, and with echo tick 5 starts the wait.
                If Not ModemEchoEnabled Then
                    ExpectedMessageLength = 2
                    Serial_Port.ReceivedBytesThreshold = 2
                    ModemCommStatus = ModemInitSent
                    ByteIndex = 0
                    StatusLabel.Text = "Waiting for modem reply..."
                    ' Enabled is turned off and back on around the interval change. This restarts
                    ' the countdown, so the whole 5000 ms wait counts from this point.
                    Timer2.Enabled = False
                    Timer2.Interval = 5000
                    Timer2.Enabled = True
                End If
                ' The carriage return is still written on this tick even though the state has just
                ' changed to ModemInitSent.
                If BackgroundWorker1.IsBusy = False Then
                    Try
                        Serial_Port.DiscardInBuffer()
                        Serial_Port.Write(Chr(CarriageReturn))
                    Catch ex As Exception
                        DisableAllButtons()
                        StatusLabel.Text = "Error Writing to Modem. Please Wait... "
                    End Try
                End If
            ElseIf ByteIndex = NbreOfInitBytes + 2 Then
                If ModemEchoEnabled Then
                    ModemEchoEnabled = False
                    ExpectedMessageLength = 2
                    Serial_Port.ReceivedBytesThreshold = 2
                    ModemCommStatus = ModemInitSent
                    ByteIndex = 0
                    StatusLabel.Text = "Waiting for modem reply..."
                    Timer2.Enabled = False
                    Timer2.Interval = 5000
                    Timer2.Enabled = True
                End If
            End If

        ElseIf ModemCommStatus = ModemInitSent Then
            ' Reaching this point means five seconds passed with no reply moving the state on.
            ' Initialisation starts again from the first character, now at 50 ms per tick.
            ByteIndex = 0
            ModemCommStatus = StartModemInitialization
            ExpectedMessageLength = 1
            Serial_Port.ReceivedBytesThreshold = 1
            StatusLabel.Text = "Initialization Failed. Sending Initialization Again..."
            Timer2.Enabled = False
            Timer2.Interval = 50
            Timer2.Enabled = True

        ElseIf ModemCommStatus = ModemDialingNbre Then
            ' The counter is incremented before the check. Entries 1 to 4 each send a dial
            ' command, and the fifth entry gives up.
            NbreOfDialAttempts += 1
            StatusLabel.Text = "Dialing Attempt " & CStr(NbreOfDialAttempts) & " ."
            If NbreOfDialAttempts < 5 Then
                ' After dialing, the state becomes ModemNbreDialed with a 2000 ms timer. This
                ' method has no branch for that state, so further ticks leave the modem alone.
                ModemCommStatus = ModemNbreDialed
                ExpectedMessageLength = 2
                Serial_Port.ReceivedBytesThreshold = 2
                Timer2.Enabled = False
                Timer2.Interval = 2000
                Timer2.Enabled = True
                ' The dial command is DialString, then the typed number, then a carriage return.
                Dim Command As String = DialString & txtPhoneNbre.Text & Chr(CarriageReturn)
                If BackgroundWorker1.IsBusy = False Then
                    Try
                        Serial_Port.DiscardInBuffer()
                        Serial_Port.Write(Command)
                    Catch ex As Exception
                        DisableAllButtons()
                        StatusLabel.Text = "Error Writing to Modem. Please Wait... "
                    End Try
                End If
            Else
                ' Giving up returns the modem to idle, re-enables the connection controls, and
                ' starts the background worker if it is not already running.
                ModemCommStatus = ModemIdle
                ModemDisconnecting = False
                btnConnect.Enabled = True
                txtPhoneNbre.Enabled = True
                lstCOMPorts.Enabled = True
                StatusLabel.Text = "Maximum Number of Dials Reached. Try Again Later."
                If BackgroundWorker1.IsBusy = False Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
            End If

        ElseIf ModemCommStatus = ModemGoesOnHook Then
            ' The state stays ModemGoesOnHook here, so the hang-up command is sent again every
            ' 2000 ms until the state changes.
            ExpectedMessageLength = 2
            Serial_Port.ReceivedBytesThreshold = 2
            Timer2.Enabled = False
            Timer2.Interval = 2000
            Timer2.Enabled = True
            If BackgroundWorker1.IsBusy = False Then
                Try
                    Serial_Port.DiscardInBuffer()
                    Serial_Port.Write(GoesOnHook & Chr(CarriageReturn))
                Catch ex As Exception
                    DisableAllButtons()
                    StatusLabel.Text = "Error Writing to Modem. Please Wait... "
                End Try
            End If
        ElseIf ModemCommStatus = ModemEscapeToCommandMode Then
            ' Timer1 is stopped and the escape sequence is sent with no carriage return. The code
            ' then waits 5000 ms for a reply.
            ModemCommStatus = ModemEscapeToCommandModeSent
            ExpectedMessageLength = 2
            Serial_Port.ReceivedBytesThreshold = 2
            Timer1.Enabled = False
            Timer2.Enabled = False
            Timer2.Interval = 5000
            Timer2.Enabled = True
            If BackgroundWorker1.IsBusy = False Then
                Try
                    Serial_Port.DiscardInBuffer()
                    Serial_Port.Write(OnLineCommandMode)
                Catch ex As Exception
                    ' This catch can only run when the worker was idle, since the write is inside
                    ' the IsBusy check, so starting the worker here cannot overlap a running job.
                    BackgroundWorker1.RunWorkerAsync()
                    DisableAllButtons()
                    StatusLabel.Text = "Error Writing to Modem. Please Wait... "
                End Try
            End If
        ElseIf ModemCommStatus = ModemEscapeToCommandModeSent Then
            ' When the escape wait runs out, the next step is a hang-up attempt 2000 ms later,
            ' whether or not a reply came.
            ModemCommStatus = ModemGoesOnHook
            Timer2.Enabled = False
            Timer2.Interval = 2000
            Timer2.Enabled = True
        End If

    End Sub
End Class
