' Refreshes every gauge, label, LED and status text on the main window from the latest bytes held
' in Rec_Byte, Preset_Values and FaultData, using per-version offset tables indexed by SurfVersion
' to find each value. The main window is a partial class, and UpdateScreen is its only member
' here. It runs through the sections in a fixed order: layout for the device type, generator
' readings, engine data, inputs and outputs, generator status, output role lookup, operating mode,
' generator LEDs, utility readings for AMF devices, the optional fault log, and finally button
' re-enabling. Several fields persist between passes and are compared with fresh values so a gauge
' is touched only when its reading changes. The scratch field temporary is reused by every
' section.
Imports System.IO.Ports
Imports System.Deployment.Application
Imports System.Security.Permissions

Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

#Region "Updating Display Area"
    ''' <summary>
    ''' Any early Exit Sub below skips every later section for that pass. That includes the fault
    ''' log and the EnableAllButtons call at the end, so the screen stays partly stale until a later
    ''' pass gets past the same guard.
    ''' </summary>
    Private Sub UpdateScreen()
        Dim Location As New Point
        Dim tempint As Integer
        Dim temp2int As Integer
        Dim n As Integer
        Dim shortint As Short
        Dim faultinfo() As String
        Dim i, k As Byte
        Dim TempByteArray() As Byte

        ' Every exception raised in the body is caught at the bottom and discarded. A failure in
        ' one section therefore ends the whole pass silently, leaving the remaining controls
        ' unchanged.
        Try
            'First check if the user selected a different SURF Version.  If so, re-arrange the equipment protection values so that they fit the new values.
            If DeviceType <> Rec_Byte(SurfTypeIndex(SurfVersion)) Then
                ' DeviceType keeps the last type byte that was seen. Because of this the panels,
                ' group positions and grid rows below are rebuilt only on the first pass after
                ' that byte changes, not on every refresh.
                DeviceType = Rec_Byte(SurfTypeIndex(SurfVersion))
                'Notice that the SurfVersion is not changed.  Changing this here would trigger a windows message that could bounce back on itself.
                If DeviceType = SURF_AST Or DeviceType = SURF_AST_ES Then
                    ' AST layout: the utility group and its status label are hidden. The engine,
                    ' load and generator groups move left to take their place. The MRT preset row
                    ' is relabelled as the generator off delay, and every utility-related preset
                    ' row is hidden.
                    pnlAST.Visible = True
                    pnlAMF.Visible = False
                    lblUStatus.Visible = False
                    btnMainsOnly.Text = "Standby"
                    grpUtility.Visible = False
                    Location.X = 271
                    Location.Y = 218
                    grpEngine.Location = Location
                    Location.X = 271
                    Location.Y = 3
                    grpGLoad.Location = Location
                    Location.X = 90
                    Location.Y = 3
                    grpGenerator.Location = Location
                    DataGridView1.Rows(DGV_PresetMRTD).Cells(0).Value = "OFF"
                    DataGridView1.Rows(DGV_PresetMRTD).Cells(1).Value = "Generator Off Delay"
                    DataGridView1.Rows(DGV_PresetXFRD).Visible = False
                    DataGridView1.Rows(DGV_PresetUOF).Visible = False
                    DataGridView1.Rows(DGV_PresetUOFD).Visible = False
                    DataGridView1.Rows(DGV_PresetUUF).Visible = False
                    DataGridView1.Rows(DGV_PresetUUFD).Visible = False
                    DataGridView1.Rows(DGV_PresetUOV).Visible = False
                    DataGridView1.Rows(DGV_PresetUOVD).Visible = False
                    DataGridView1.Rows(DGV_PresetUUV).Visible = False
                    DataGridView1.Rows(DGV_PresetUUVD).Visible = False
                    DataGridView1.Rows(DGV_PresetU_PHC).Visible = False
                Else
                    ' AMF layout: restores the utility group and the original positions. The U_PHC
                    ' row is shown again only for the SurfAMF version. Under any other version
                    ' that row keeps whatever visibility it already had.
                    pnlAST.Visible = False
                    pnlAMF.Visible = True
                    lblUStatus.Visible = True
                    btnMainsOnly.Text = "Mains Only"
                    grpUtility.Visible = True
                    Location.X = 181
                    Location.Y = 218
                    grpEngine.Location = Location
                    Location.X = 181
                    Location.Y = 3
                    grpGLoad.Location = Location
                    Location.X = 672
                    Location.Y = 3
                    grpGenerator.Location = Location
                    DataGridView1.Rows(DGV_PresetMRTD).Cells(0).Value = "MRT"
                    DataGridView1.Rows(DGV_PresetMRTD).Cells(1).Value = "Mains Restoration Delay"
                    DataGridView1.Rows(DGV_PresetXFRD).Visible = True
                    DataGridView1.Rows(DGV_PresetUOF).Visible = True
                    DataGridView1.Rows(DGV_PresetUOFD).Visible = True
                    DataGridView1.Rows(DGV_PresetUUF).Visible = True
                    DataGridView1.Rows(DGV_PresetUUFD).Visible = True
                    DataGridView1.Rows(DGV_PresetUOV).Visible = True
                    DataGridView1.Rows(DGV_PresetUOVD).Visible = True
                    DataGridView1.Rows(DGV_PresetUUV).Visible = True
                    DataGridView1.Rows(DGV_PresetUUVD).Visible = True
                    If SurfVersion = SurfVersionCode.SurfAMF Then
                        DataGridView1.Rows(DGV_PresetU_PHC).Visible = True
                    End If
                End If
            End If
            'continue with normal operations here:
            '------------------Display Generator RN Voltage------------------

            temporary = Rec_Byte(G_V_RN(SurfVersion) + 2 * GVoltageSelection + 1) * 256 + Rec_Byte(G_V_RN(SurfVersion) + 2 * GVoltageSelection)
            ' Each phase voltage is a 16-bit little-endian word at G_V_RN plus 2 ×
            ' GVoltageSelection. For example, with selection 1 and bytes 44 (low) and 1 (high),
            ' the value is 1×256+44 = 300. The gauge is reset only when the chosen phase or the
            ' value differs from the cached pair.
            If GVoltage_Pointer <> GVoltageSelection Or temporary <> GPrevious_Voltage Then                 'If we changed the display, set the new display speed to the current Generator Voltage
                GPrevious_Voltage = CInt(temporary)
                GVoltage_Pointer = GVoltageSelection
                spdG_Voltage.Speed = CDbl(GPrevious_Voltage)
                ' Selections 0–2 are phase-to-neutral and use the configured over/under-voltage
                ' bytes as alarm limits. Selections 3–5 are line-to-line and get fixed limits of 0
                ' and 500 instead.
                If GVoltage_Pointer > 2 Then
                    Me.spdG_Voltage.OverValue = 500
                    Me.spdG_Voltage.UnderValue = 0
                Else
                    spdG_Voltage.OverValue = Rec_Byte(GeneratorOverVoltIndex(SurfVersion))
                    spdG_Voltage.UnderValue = Rec_Byte(GeneratorUnderVoltIndex(SurfVersion))
                End If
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
                End Select
            End If
            '-------------------Display Generator Frequency---------------------
            spdG_Freq.OverValue = Rec_Byte(GeneratorOverFreqIndex(SurfVersion))
            ' The frequency limits are rewritten on every pass, even when the reading itself is
            ' unchanged.
            spdG_Freq.UnderValue = Rec_Byte(GeneratorUnderFreqIndex(SurfVersion))

            ' Frequency is a little-endian word in tenths: a low byte 88 and high byte 2 give
            ' 600/10 = 60.0. Any result above 100 or below 0 ends the whole pass here.
            temporary = (Rec_Byte(G_Freq_Index(SurfVersion) + 1) * 256 + Rec_Byte(G_Freq_Index(SurfVersion))) / 10
            If temporary > 100 Or temporary < 0 Then Exit Sub
            If temporary <> GPrevious_Frequency Then
                GPrevious_Frequency = temporary
                spdG_Freq.Speed = temporary
            End If

            '-------------------Display Generator Current---------------------
            tempint = (Preset_Values(PresetCT(SurfVersion)) * 256 + Preset_Values(PresetCT(SurfVersion) + 1))                      'Note that we had to use Tempint instead of tempdbl because of the 100% value in the tempdbl variable. Rounding the value would for instance transform 4.444 to 4.444444444
            ' The CT rating is read big-endian (high byte first) from Preset_Values, unlike the
            ' little-endian Rec_Byte words. The overload alarm point is that rating scaled by the
            ' overload percentage byte, then stored as an Integer.
            temp2int = Rec_Byte(GeneratorOverLoadIndex(SurfVersion)) * tempint / 100                       'The CT is transferred without the decimal point. 2500 represents 25.00
            ' The unit choice depends on the alarm point, not the rating. With rating 500 and
            ' overload 110, temp2int is 550, so the gauges stay in amps (max 500, alarm 550). With
            ' rating 2500 and overload 110, temp2int is 2750, so the gauges switch to KA (max 2.5,
            ' alarm 2.75).
            If temp2int < 1000 Then                                                         'When we dont get to 10Amps, use the Amps instead of KAmps
                ' A zero CT rating would give a zero-width gauge, so 100 is used as the maximum
                ' instead.
                If tempint = 0 Then
                    spdG_I_R.MaxValue = 100
                    spdG_I_S.MaxValue = 100
                    spdG_I_T.MaxValue = 100
                Else
                    spdG_I_R.MaxValue = CDbl(tempint)
                    spdG_I_S.MaxValue = CDbl(tempint)
                    spdG_I_T.MaxValue = CDbl(tempint)
                End If
                spdG_I_R.OverValue = temp2int
                spdG_I_S.OverValue = temp2int
                spdG_I_T.OverValue = temp2int
                spdG_I_R.UnitValue = "A"
                spdG_I_S.UnitValue = "A"
                spdG_I_T.UnitValue = "A"
            Else
                spdG_I_R.MaxValue = Math.Round(tempint / 1000, 2)
                spdG_I_S.MaxValue = Math.Round(tempint / 1000, 2)
                spdG_I_T.MaxValue = Math.Round(tempint / 1000, 2)
                spdG_I_R.OverValue = Math.Round(temp2int / 1000, 2)
                spdG_I_S.OverValue = Math.Round(temp2int / 1000, 2)
                spdG_I_T.OverValue = Math.Round(temp2int / 1000, 2)
                spdG_I_R.UnitValue = "KA"
                spdG_I_S.UnitValue = "KA"
                spdG_I_T.UnitValue = "KA"
            End If

            ' Each phase current is a 32-bit little-endian value, 4 bytes apart, starting at
            ' CurrentRIndex. Phase 0 is R, 1 is S and 2 is T. The same temp2int < 1000 test as
            ' above picks the scaling, so the needle units always match the labels just set.
            For n = 0 To 2
                temporary = (Rec_Byte(CurrentRIndex(SurfVersion) + 4 * n + 3) * 256 ^ 3 + Rec_Byte(CurrentRIndex(SurfVersion) + 4 * n + 2) * 256 ^ 2 + Rec_Byte(CurrentRIndex(SurfVersion) + 4 * n + 1) * 256 + Rec_Byte(CurrentRIndex(SurfVersion) + 4 * n))
                If temp2int < 1000 Then
                    ' In amp mode the raw value is in tenths: a raw value of 12345 shows 1234.5 A.
                    ' In KA mode the same raw value is divided by 10000 and rounded to 2 decimals,
                    ' giving 1.23 KA.
                    temporary = Math.Round(temporary / 10, 2)
                    ' Previous_Current keeps the last value written for each phase, so a gauge's
                    ' Speed is assigned only when its reading changes.
                    If temporary <> Previous_Current(n) Then
                        Previous_Current(n) = temporary
                        If n = 0 Then spdG_I_R.Speed = Previous_Current(n)
                        If n = 1 Then spdG_I_S.Speed = Previous_Current(n)
                        If n = 2 Then spdG_I_T.Speed = Previous_Current(n)
                    End If
                Else
                    temporary = Math.Round(temporary / 10000, 2)
                    If temporary <> Previous_Current(n) Then
                        Previous_Current(n) = temporary
                        If n = 0 Then spdG_I_R.Speed = Previous_Current(n)
                        If n = 1 Then spdG_I_S.Speed = Previous_Current(n)
                        If n = 2 Then spdG_I_T.Speed = Previous_Current(n)
                    End If
                End If
            Next n
            '-------------------Display Battery DC Voltage---------------------
            spdVDC.OverValue = Rec_Byte(HiBatVoltIndex(SurfVersion))
            ' Battery voltage uses the same tenths encoding and the same 0–100 guard as frequency.
            ' A value outside that range also ends the whole pass.
            spdVDC.UnderValue = Rec_Byte(LoBatVoltIndex(SurfVersion))
            temporary = (Rec_Byte(DCVoltIndex(SurfVersion) + 1) * 256 + Rec_Byte(DCVoltIndex(SurfVersion))) / 10
            If temporary > 100 Or temporary < 0 Then Exit Sub
            If temporary <> Previous_VDC Then
                Previous_VDC = temporary
                spdVDC.Speed = temporary
            End If

            '-------------------Display Genset KW Value---------------------
            temporary = Rec_Byte(PKwIndex(SurfVersion)) + Rec_Byte(PKwIndex(SurfVersion) + 1) * 256
            ' Power is a signed 16-bit word. Raw 65000 becomes -(65536-65000) = -536, which lets
            ' reverse power show as a negative number. Any magnitude above 9999 ends the pass
            ' before the label changes.
            If temporary >= 32768 Then temporary = -(65536 - temporary)
            If Math.Abs(temporary) > 9999 Then Exit Sub
            lblGKW.Text = CType(temporary, String)

            '-------------------Display Genset Oil Pressure---------------------
            If Rec_Byte(PresetValueIndex(SurfVersion) + PresetLOA(SurfVersion)) <> 0 Then
                ' A non-zero low-oil-pressure preset becomes the gauge's under-alarm. Zero means
                ' no preset, so the under-alarm is cleared to 0.
                spdPSI.UnderValue = Rec_Byte(PresetValueIndex(SurfVersion) + PresetLOA(SurfVersion))
            Else
                spdPSI.UnderValue = 0
            End If
            temporary = CDbl(Rec_Byte(OilPressureIndex(SurfVersion)))
            spdPSI.Speed = temporary

            '-------------------Display Genset KW Hour Value---------------------
            temporary = (Rec_Byte(KWHrIndex1(SurfVersion) + 1) * 256 + Rec_Byte(KWHrIndex1(SurfVersion))) * 256 ^ 2 + (Rec_Byte(KWHrIndex0(SurfVersion)) + Rec_Byte(KWHrIndex0(SurfVersion) + 1) * 256)
            ' Energy is two little-endian 16-bit words: the high word is at KWHrIndex1 and the low
            ' word at KWHrIndex0. A high word of 1 and a low word of 5 give 65536+5 = 65541.
            lblKWHr.Text = CType(temporary, String)

            '-------------------Display Genset OilHr Value---------------------
            temporary = Rec_Byte(OilHrIndex(SurfVersion) + 1) * 256 + Rec_Byte(OilHrIndex(SurfVersion))
            ' The oil-hour counter is a plain little-endian 16-bit word with no scaling.
            lblOilHr.Text = CType(temporary, String)

            '-------------------Display Genset Temp Value---------------------
            If Rec_Byte(PresetValueIndex(SurfVersion) + PresetHTA(SurfVersion)) <> 0 Then
                ' A non-zero high-temperature preset becomes the temperature gauge's over-alarm.
                ' Otherwise 300 is used.
                spdDegC.OverValue = Rec_Byte(PresetValueIndex(SurfVersion) + PresetHTA(SurfVersion))
            Else
                spdDegC.OverValue = 300
            End If
            ' The ECU byte chooses where engine data comes from. With no ECU, speed, hours and
            ' temperature come from the controller's own bytes, and the fuel fields are hidden.
            If Rec_Byte(ECUIndex(SurfVersion)) = NoECU Then
                Label27.Visible = False
                Label36.Visible = False
                ' Without an ECU, RPM is derived from the raw frequency word times 3. A raw value
                ' of 600 (60.0 Hz) shows 1800.
                lblRPM.Text = CType((Rec_Byte(G_Freq_Index(SurfVersion) + 1) * 256 + Rec_Byte(G_Freq_Index(SurfVersion))) * 3, String)
                lblFuellvl.Visible = False
                lblFuellvl.Text = "------"
                lblFuelRate.Visible = False
                lblFuelRate.Text = "---"
                temporary = Rec_Byte(HrmeterIndex(SurfVersion)) + Rec_Byte(HrmeterIndex(SurfVersion) + 1) * 256
                ' The hour meter shows the hours word, then a colon, then the seconds word
                ' integer-divided by 640. Hours 12 and seconds 3200 display as "12:5".
                lblHourMeter.Text = CType(temporary, String) & ":" & CType((Rec_Byte(NbreOfSecondsIndex(SurfVersion)) + Rec_Byte(NbreOfSecondsIndex(SurfVersion) + 1) * 256) \ 640, String)
                If Rec_Byte(EngineTempIndex(SurfVersion)) < 0 Then
                    spdDegC.MinValue = -40
                    spdDegC.MaxValue = 210
                Else
                    spdDegC.MinValue = 0
                    spdDegC.MaxValue = 125
                End If
                ' Without an ECU the temperature byte goes to the gauge unshifted, unlike the ECU
                ' branch below.
                spdDegC.Speed = CDbl(Rec_Byte(EngineTempIndex(SurfVersion)))
            Else
                'Update Engine RPM
                Label27.Visible = True
                Label36.Visible = True
                ' The ECU branch reads RPM, fuel level, run hours, fuel rate and temperature from
                ' ECU-sourced bytes. An all-ones value in any of these fields means the reading is
                ' unavailable, and a dash placeholder is shown.
                temporary = Rec_Byte(RPMIndex(SurfVersion)) + Rec_Byte(RPMIndex(SurfVersion) + 1) * 256
                ' 65535 is the all-ones value of the 16-bit RPM word.
                If (temporary = 65535) Then
                    lblRPM.Text = "---"
                Else
                    lblRPM.Text = CType(temporary, String)
                End If
                'Update Fuel Level in liters:
                lblFuellvl.Visible = True
                ' Fuel level is two little-endian words, high word at LitersHiIndex and low word
                ' at LitersLoIndex. It is treated as unavailable when all 32 bits are set, which
                ' gives 4294967295.
                temporary = (Rec_Byte(LitersHiIndex(SurfVersion)) + Rec_Byte(LitersHiIndex(SurfVersion) + 1) * 256) * 256 ^ 2 + Rec_Byte(LitersLoIndex(SurfVersion)) + Rec_Byte(LitersLoIndex(SurfVersion) + 1) * 256
                If (temporary = 4294967295) Then
                    lblFuellvl.Text = "------"
                Else
                    lblFuellvl.Text = CType(temporary, String)
                End If

                'Update Engine runtime
                temporary = (Rec_Byte(CANHrMeterHiIndex(SurfVersion)) + Rec_Byte(CANHrMeterHiIndex(SurfVersion) + 1) * 256) * 256 ^ 2 + Rec_Byte(CANHrMeterLoIndex(SurfVersion)) + Rec_Byte(CANHrMeterLoIndex(SurfVersion) + 1) * 256
                ' Run hours use the same two-word layout and the same 32-bit all-ones test as fuel
                ' level.
                If (temporary = 4294967295) Then
                    lblHourMeter.Text = "------"
                Else
                    ' The value after the colon is the minutes byte integer-divided by 10. For
                    ' example, 47 shows as 4.
                    lblHourMeter.Text = CType(temporary, String) & ":" & CType(Rec_Byte(CANMinutesIndex(SurfVersion)) \ 10, String)
                End If
                lblFuelRate.Visible = True
                'Update Fuel consumption rate
                temporary = (Rec_Byte(LiterPerHrIndex(SurfVersion)) + Rec_Byte(LiterPerHrIndex(SurfVersion) + 1) * 256) / 10
                ' 6553.5 is the all-ones word 65535 after the division by 10, so it marks an
                ' unavailable fuel rate.
                If (temporary = 6553.5) Then
                    lblFuelRate.Text = "------"
                Else
                    lblFuelRate.Text = CType(temporary, String)
                End If
                'Update the ENGINE TEMP (not the same ENGINE_TEMP used by REM to protect shutdown:
                temporary = Rec_Byte(EngineTempIndex(SurfVersion)) - 40
                ' ECU temperature is stored with a 40-degree offset. Raw 30 becomes -10, which
                ' switches the gauge to the -40..210 range. Raw 120 becomes 80, which keeps the
                ' 0..125 range.
                If temporary < 0 Then
                    spdDegC.MinValue = -40
                    spdDegC.MaxValue = 210
                Else
                    spdDegC.MinValue = 0
                    spdDegC.MaxValue = 125
                End If
                spdDegC.Speed = temporary
            End If

            '-------------------Display Digital Input names---------------------
            I1.Text = InputLabels(Rec_Byte(InputNamesIndex(SurfVersion)))
            ' Each input name byte is an index into InputLabels. Five consecutive bytes name
            ' inputs I1 to I5.
            I2.Text = InputLabels(Rec_Byte(InputNamesIndex(SurfVersion) + 1))
            I3.Text = InputLabels(Rec_Byte(InputNamesIndex(SurfVersion) + 2))
            I4.Text = InputLabels(Rec_Byte(InputNamesIndex(SurfVersion) + 3))
            I5.Text = InputLabels(Rec_Byte(InputNamesIndex(SurfVersion) + 4))

            '-------------------Display LCL Coolant Type ---------------------
            LCLType.Text = LCLLabels(Rec_Byte(CoolantTypeIndex(SurfVersion)))
            ' The coolant-level and remote-contact type bytes index their own label tables. The
            ' same bytes also set the LED polarity below.
            RCType.Text = RCLabels(Rec_Byte(RemoteTypeIndex(SurfVersion)))

            '-------------------Display Status for the different inputs---------------------
            temporary = Rec_Byte(InputsIndex(SurfVersion)) Mod (128)
            ' The inputs byte is read bit by bit, starting from bit 6 (bit 7 is dropped by Mod
            ' 128). Each Mod removes the bit just tested, so each divide-by-power-of-two check
            ' sees only that bit. Bit 6 is coolant level, bits 5 to 1 are I5 down to I1, and bit 0
            ' is remote start. For example, 69 sets bits 6, 2 and 0.
            If temporary / 64 >= 1 Then
                ' When the coolant type is 1, the LED logic is inverted. A set bit then shows dark
                ' red and a clear bit shows bright red.
                If Rec_Byte(CoolantTypeIndex(SurfVersion)) = 1 Then '1 = NC - Normally Closed
                    LCLLed.FillColor = Color.Red
                Else
                    LCLLed.FillColor = Color.DarkRed
                End If
            Else
                If Rec_Byte(CoolantTypeIndex(SurfVersion)) = 1 Then '1 = NC - Normally Closed
                    LCLLed.FillColor = Color.DarkRed
                Else
                    LCLLed.FillColor = Color.Red
                End If
            End If
            temporary = temporary Mod (64)
            If temporary / 32 >= 1 Then
                I5Led.FillColor = Color.Red
            Else
                I5Led.FillColor = Color.DarkRed
            End If
            temporary = temporary Mod (32)
            If temporary / 16 >= 1 Then
                I4Led.FillColor = Color.Red
            Else
                I4Led.FillColor = Color.DarkRed
            End If
            temporary = temporary Mod (16)
            If temporary / 8 >= 1 Then
                I3Led.FillColor = Color.Red
            Else
                I3Led.FillColor = Color.DarkRed
            End If
            temporary = temporary Mod (8)
            If temporary / 4 >= 1 Then
                I2Led.FillColor = Color.Red
            Else
                I2Led.FillColor = Color.DarkRed
            End If
            temporary = temporary Mod (4)
            If temporary / 2 >= 1 Then
                I1Led.FillColor = Color.Red
            Else
                I1Led.FillColor = Color.DarkRed
            End If
            ' Bit 0 is the remote contact. Its LED is bright green when the bit matches a type-0
            ' contact being set, and the logic is reversed for any other type value.
            temporary = temporary Mod (2)
            If temporary >= 1 Then
                If Rec_Byte(RemoteTypeIndex(SurfVersion)) = 0 Then       'NO = Normally open, NC = Normally Closed; SURF version 0007 and higher
                    RCLed.FillColor = Color.LawnGreen
                Else
                    RCLed.FillColor = Color.DarkGreen
                End If
            Else
                If Rec_Byte(RemoteTypeIndex(SurfVersion)) = 0 Then       'NO = Normally open, NC = Normally Closed; SURF version 0007 and higher
                    RCLed.FillColor = Color.DarkGreen
                Else
                    RCLed.FillColor = Color.LawnGreen
                End If
            End If

            '-------------------Display Digital Output names---------------------
            O1.Text = OutputLabels(Rec_Byte(OutputNamesIndex(SurfVersion)))
            ' The six output name bytes index OutputLabels. The same name codes are scanned again
            ' further down to find which output drives each relay function.
            O2.Text = OutputLabels(Rec_Byte(OutputNamesIndex(SurfVersion) + 1))
            O3.Text = OutputLabels(Rec_Byte(OutputNamesIndex(SurfVersion) + 2))
            O4.Text = OutputLabels(Rec_Byte(OutputNamesIndex(SurfVersion) + 3))
            O5.Text = OutputLabels(Rec_Byte(OutputNamesIndex(SurfVersion) + 4))
            O6.Text = OutputLabels(Rec_Byte(OutputNamesIndex(SurfVersion) + 5))                 'Can be used as a generic label not linked to any function.

            '-------------------Display event Status for the different outputs---------------------
            temporary = Rec_Byte(OutputsIndex(SurfVersion))
            ' The bit layout of the outputs byte differs by version. For SurfAMF, bits 5 to 0 map
            ' to O6 down to O1, with O3 and O4 shown in green.
            If SurfVersion = SurfVersionCode.SurfAMF Then
                ' The byte is not reduced first, so any value from 32 upward lights O6, including
                ' values where only bit 6 or 7 is set.
                If temporary / 32 >= 1 Then
                    O6Led.FillColor = Color.Red
                Else
                    O6Led.FillColor = Color.DarkRed
                End If
                temporary = temporary Mod (32)
                If temporary / 16 >= 1 Then
                    O5Led.FillColor = Color.Red
                Else
                    O5Led.FillColor = Color.DarkRed
                End If
                temporary = temporary Mod (16)
                If temporary / 8 >= 1 Then
                    O4Led.FillColor = Color.LawnGreen
                Else
                    O4Led.FillColor = Color.DarkGreen
                End If
                temporary = temporary Mod (8)
                If temporary / 4 >= 1 Then
                    O3Led.FillColor = Color.LawnGreen
                Else
                    O3Led.FillColor = Color.DarkGreen
                End If
                temporary = temporary Mod (4)
                If temporary / 2 >= 1 Then
                    O2Led.FillColor = Color.Red
                Else
                    O2Led.FillColor = Color.DarkRed
                End If
                temporary = temporary Mod (2)
                If temporary >= 1 Then
                    O1Led.FillColor = Color.Red
                Else
                    O1Led.FillColor = Color.DarkRed
                End If
                ' On SurfAMF the running flag comes from the status code: 4, 5 and 31–34 count as
                ' running, and every other code counts as stopped.
                If Rec_Byte(GenStatusIndex(SurfVersion)) = 4 Or Rec_Byte(GenStatusIndex(SurfVersion)) = 5 Or (Rec_Byte(GenStatusIndex(SurfVersion)) >= 31 And Rec_Byte(GenStatusIndex(SurfVersion)) <= 34) Then
                    engine_running = True
                Else
                    engine_running = False
                End If
                ' The date string is built as day/month/(year + 2000) hour:minute, with hour =
                ' AmPm * 12 + hour Mod 12, so hour 12 with AmPm 0 gives 0. It is parsed as
                ' day/month in any culture, and any parse failure shows the local time instead.
                Try
                    DateTimePicker2.Value = Date.ParseExact(Preset_Values(PresetDate(SurfVersion)).ToString & "/" & Preset_Values(PresetMonth(SurfVersion)).ToString & "/" & (Preset_Values(PresetYear(SurfVersion)) + 2000).ToString & " " & (Preset_Values(PresetAmPm(SurfVersion)) * 12 + (Preset_Values(PresetHour(SurfVersion)) Mod (12))).ToString & ":" & Preset_Values(PresetMinutes(SurfVersion)).ToString & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    DateTimePicker2.Value = System.DateTime.Now
                End Try
                ' The status label text comes from the Generator_Status table, indexed by version
                ' and raw status code.
                lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion)))
            ElseIf SurfVersion = SurfVersionCode.SurfVI Then
                ' SurfVI bit layout: bit 7 is O6 and bit 6 is O5. Bit 5 is discarded, and bit 4 is
                ' the engine-running flag. Bit 3 is O2, bit 2 is O1, bit 1 is O3 and bit 0 is O4.
                If temporary / 128 >= 1 Then
                    O6Led.FillColor = Color.Red
                Else
                    O6Led.FillColor = Color.DarkRed
                End If
                temporary = temporary Mod (128)
                If temporary / 64 >= 1 Then
                    O5Led.FillColor = Color.Red
                Else
                    O5Led.FillColor = Color.DarkRed
                End If
                temporary = temporary Mod (64)
                ' The second Mod removes bit 5 without testing it, so bit 5 has no effect on the
                ' display.
                temporary = temporary Mod (32)
                If temporary / 16 >= 1 Then
                    engine_running = True
                Else
                    engine_running = False
                End If
                temporary = temporary Mod (16)
                If temporary / 8 >= 1 Then
                    O2Led.FillColor = Color.Red
                Else
                    O2Led.FillColor = Color.DarkRed
                End If
                temporary = temporary Mod (8)
                If temporary / 4 >= 1 Then
                    O1Led.FillColor = Color.Red
                Else
                    O1Led.FillColor = Color.DarkRed
                End If
                temporary = temporary Mod (4)
                If temporary / 2 >= 1 Then
                    O3Led.FillColor = Color.LawnGreen
                Else
                    O3Led.FillColor = Color.DarkGreen
                End If
                temporary = temporary Mod (2)
                If temporary >= 1 Then
                    O4Led.FillColor = Color.LawnGreen
                Else
                    O4Led.FillColor = Color.DarkGreen
                End If

                ' Maps an output number (0 for O1 through 5 for O6) to its bit in the SurfVI
                ' outputs byte, matching the LED decoding above. For example, output 0 is mask 4
                ' (bit 2) and output 5 is mask 128.
                TempByteArray = New Byte() {4, 8, 2, 1, 64, 128}

                ' An error code of 2 or more takes priority. The status text is followed by the
                ' error description, and the other status checks are skipped.
                If Rec_Byte(ErrorcodeIndex(SurfVersion)) >= 2 Then
                    lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion))) & ": " & ErrorCodeDescription(Rec_Byte(ErrorcodeIndex(SurfVersion)))
                    WarmingInProgress = False

                ElseIf Rec_Byte(GenStatusIndex(SurfVersion)) = 2 Then

                    If engine_running Then                                              'The engine is running so the Cool Down sequence is in progress
                        If CutOffOutputIndex <> 6 Then                                  'Check if we use a Cut_Off output
                            ' When the assigned cut-off output's bit is set, the status shows text
                            ' 11; otherwise it shows text 12. CutOffOutputIndex still holds the
                            ' value found on the previous pass, because it is only recomputed
                            ' after this block.
                            If ((Rec_Byte(OutputsIndex(SurfVersion)) And TempByteArray(CutOffOutputIndex)) = TempByteArray(CutOffOutputIndex)) Then
                                lblGStatus.Text = Generator_Status(SurfVersion, 11)
                            Else
                                lblGStatus.Text = Generator_Status(SurfVersion, 12)
                            End If
                        Else
                            lblGStatus.Text = Generator_Status(SurfVersion, 12)
                        End If
                    Else
                        ' VB evaluates And before Or here. Remote start counts as active when
                        ' input bit 0 is 1 with a type-0 contact, or 0 with a type-1 contact. If
                        ' remote start is not active, text 13 replaces the plain stopped status.
                        If Not ((Rec_Byte(InputsIndex(SurfVersion)) And 1) = 1 And Rec_Byte(RemoteTypeIndex(SurfVersion)) = 0 Or (Rec_Byte(InputsIndex(SurfVersion)) And 1) = 0 And Rec_Byte(RemoteTypeIndex(SurfVersion)) = 1) Then
                            lblGStatus.Text = Generator_Status(SurfVersion, 13)
                        Else
                            lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion)))
                        End If
                    End If
                    WarmingInProgress = False
                ElseIf Rec_Byte(GenStatusIndex(SurfVersion)) = 6 Then
                    ' Anomaly codes 1–3 replace status 6 with texts 14–16. Any other non-zero
                    ' anomaly value leaves the label as it was on the previous pass.
                    If Rec_Byte(GeneratorAnomaly(SurfVersion)) = 0 Then
                        lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion)))
                    ElseIf Rec_Byte(GeneratorAnomaly(SurfVersion)) = 1 Then
                        lblGStatus.Text = Generator_Status(SurfVersion, 14)
                    ElseIf Rec_Byte(GeneratorAnomaly(SurfVersion)) = 2 Then
                        lblGStatus.Text = Generator_Status(SurfVersion, 15)
                    ElseIf Rec_Byte(GeneratorAnomaly(SurfVersion)) = 3 Then
                        lblGStatus.Text = Generator_Status(SurfVersion, 16)
                    End If
                    WarmingInProgress = False
                ElseIf Rec_Byte(GenStatusIndex(SurfVersion)) = 7 Then
                    ' Status 7 only sets WarmingInProgress to False once warming has finished and
                    ' the utility contact output is clear. In every other status 7 case the flag
                    ' keeps its earlier value.
                    If warming_cnt >= Rec_Byte(PresetValueIndex(SurfVersion) + 6) Then    'Check if we finished warming...
                        If ContUOutputIndex <> 6 Then                           'Check if we use a Cont_Utility
                            If ((Rec_Byte(OutputsIndex(SurfVersion)) And (TempByteArray(ContUOutputIndex) Or TempByteArray(ContUOutputIndex))) = 0) Then        'And the mains are set to be starting to take on the load by setting    UOVD
                                WarmingInProgress = False
                                lblGStatus.Text = Generator_Status(SurfVersion, 17)
                            Else
                                lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion)))
                            End If
                        Else
                            lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion)))
                        End If
                    Else
                        lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion)))
                    End If
                Else
                    WarmingInProgress = False
                    lblGStatus.Text = Generator_Status(SurfVersion, Rec_Byte(GenStatusIndex(SurfVersion)))
                End If
            End If
            CutOffOutputIndex = 6                                                       'default value: outputs not used for a function already. The code using this variable tells if we should check if the output is In use to see if we should check the relay state, avoiding displaying various messages for NO or NC-based relays
            ContUOutputIndex = 6                                                        'default value: outputs not used for a function already. The code using this variable tells if we should check if the output is In use to see if we should check the relay state, avoiding displaying various messages for NO or NC-based relays
            ContGOutputIndex = 6                                                        'default value: outputs not used for a function already. The code using this variable tells if we should check if the output is In use to see if we should check the relay state, avoiding displaying various messages for NO or NC-based relays
            ' Scans the six output name codes to find which output carries each relay role: code 7
            ' is the fuel cut-off, 4 is the utility contact and 5 is the generator contact. If two
            ' outputs share a code, the higher output number wins. These results are only used by
            ' the status logic on the next pass.
            For n = 0 To 5
                If Rec_Byte(OutputNamesIndex(SurfVersion) + n) = 7 Then
                    CutOffOutputIndex = CByte(n)                                        'Indentify which Output number is used for the Fuel Cut off relay if used
                ElseIf Rec_Byte(OutputNamesIndex(SurfVersion) + n) = 4 Then             'Indentify which Output number is used for the Cont U relay if used
                    ContUOutputIndex = CByte(n)
                ElseIf Rec_Byte(OutputNamesIndex(SurfVersion) + n) = 5 Then             'Indentify which Output number is used for the Cont G relay if used
                    ContGOutputIndex = CByte(n)
                End If
            Next
            ' Mains-only mode is accepted whatever the button state, and the button is checked
            ' only if it is enabled. Auto and manual are accepted only while their button is
            ' enabled; otherwise OperatingMode keeps its previous value.
            If Rec_Byte(ModeIndex(SurfVersion)) = MainsOnlyMode Then
                OperatingMode = MainsOnlyMode
                If btnMainsOnly.Enabled Then btnMainsOnly.Checked = True
            ElseIf Rec_Byte(ModeIndex(SurfVersion)) = AutoMode And btnAuto.Enabled Then
                OperatingMode = AutoMode
                If btnAuto.Enabled Then btnAuto.Checked = True
            ElseIf Rec_Byte(ModeIndex(SurfVersion)) = ManualMode And btnManual.Enabled Then
                OperatingMode = ManualMode
                If btnManual.Enabled Then btnManual.Checked = True
            End If

            '---------   Detect status of generator or if start is inhibited, then Light the LED accordingly -------------
            Select Case Rec_Byte(GenStatusIndex(SurfVersion))
                ' Each case sets the generator LED and generator contact colours for the controls
                ' of the active device type. Status codes not listed leave both LEDs and the blink
                ' flag unchanged.
                Case 0, 1, 2, 6, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 35, 39, 40, 41, 42, 43, 44      'Successful Stop State or Anomaly or no Status available
                    If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                        AMFGLed.FillColor = Color.DarkRed
                        AMFCont_G.FillColor = Color.DarkGreen
                    Else
                        ASTGLed.FillColor = Color.DarkRed
                        ASTCont_G.FillColor = Color.DarkGreen
                    End If
                    GeneratorLedBlink = False
                ' Start-inhibit codes leave the generator LED colour unchanged and set the blink
                ' flag instead.
                Case 3, 27, 28                              'Start Inhibition   '27 :Low Coolant Level Temperature had reached a threshold for a time that requires us to inhibit start. Not fault logged.
                    If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                        AMFCont_G.FillColor = Color.DarkGreen
                    Else
                        ASTCont_G.FillColor = Color.DarkGreen
                    End If
                    GeneratorLedBlink = True
                Case 4                                      'Failed to stop
                    If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                        AMFGLed.FillColor = Color.Red
                        AMFCont_G.FillColor = Color.DarkGreen
                    Else
                        ASTGLed.FillColor = Color.Red
                        ASTCont_G.FillColor = Color.DarkGreen
                    End If
                    GeneratorLedBlink = False
                Case 36, 37, 38
                    If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                        AMFCont_G.FillColor = Color.DarkGreen
                    Else
                        ASTCont_G.FillColor = Color.DarkGreen
                    End If
                    GeneratorLedBlink = True
                Case 31                                                             'During Fuel Cut_off Delay
                    If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                        AMFGLed.FillColor = Color.Red
                        AMFCont_G.FillColor = Color.DarkGreen
                    Else
                        ASTGLed.FillColor = Color.Red
                        ASTCont_G.FillColor = Color.DarkGreen
                    End If
                    GeneratorLedBlink = False
                ' Only these codes show the generator contact as closed (bright green). Every
                ' other listed case shows it as open (dark green).
                Case 5, 32, 33
                    If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                        AMFGLed.FillColor = Color.Red
                        AMFCont_G.FillColor = Color.LawnGreen
                    Else
                        ASTGLed.FillColor = Color.Red
                        ASTCont_G.FillColor = Color.LawnGreen
                    End If
                    GeneratorLedBlink = False
                Case 34                                 'Cool Down Sequence Aborted because the Remote Start state returned to ON (94)
                    If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                        AMFGLed.FillColor = Color.Red
                        AMFCont_G.FillColor = Color.DarkGreen
                    Else
                        ASTGLed.FillColor = Color.Red
                        ASTCont_G.FillColor = Color.DarkGreen
                    End If
                    GeneratorLedBlink = False
            End Select
            '---------   Detect status of UTILITY or ENGINE or if start is inhibited, then Light the LED accordingly -------------
            If DeviceType = SURF_AMF Or DeviceType = SURF_AMF_ES Then
                '------------------Display Utility RN Voltage------------------
                temporary = Rec_Byte(U_V_RN(SurfVersion) + 2 * UVoltageSelection + 1) * 256 + Rec_Byte(U_V_RN(SurfVersion) + 2 * UVoltageSelection)
                ' The utility voltage and frequency reuse the generator's word layouts, phase
                ' selection and caching. The only differences are the utility offsets and their
                ' own cached fields.
                If UVoltage_Pointer <> UVoltageSelection Or temporary <> UPrevious_Voltage Then     'If we changed the display, set the new display speed to the current UTILITY Voltage
                    UPrevious_Voltage = CInt(temporary)
                    UVoltage_Pointer = UVoltageSelection
                    spdU_Voltage.Speed = CDbl(UPrevious_Voltage)
                    ' Utility line-to-line selections get the same fixed 0..500 limits as the
                    ' generator gauge.
                    If UVoltage_Pointer > 2 Then
                        Me.spdU_Voltage.OverValue = 500
                        Me.spdU_Voltage.UnderValue = 0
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
                    End Select
                End If
                '-------------------Display Utility Frequency---------------------
                spdU_Freq.OverValue = Rec_Byte(UtilityOverFreqIndex(SurfVersion))
                spdU_Freq.UnderValue = Rec_Byte(UtilityUnderFreqIndex(SurfVersion))
                temporary = (Rec_Byte(U_Freq_Index(SurfVersion) + 1) * 256 + Rec_Byte(U_Freq_Index(SurfVersion))) / 10
                ' An out-of-range utility frequency also ends the pass. That skips the utility
                ' status, the fault log and button re-enabling.
                If temporary > 100 Or temporary < 0 Then Exit Sub
                If temporary <> UPrevious_Frequency Then
                    UPrevious_Frequency = temporary
                    spdU_Freq.Speed = temporary
                End If
                ' The label is set from the raw status first. Case 2 below may then replace it
                ' with an anomaly-adjusted entry.
                lblUStatus.Text = Utility_Status(Rec_Byte(UtilityStatusIndex(SurfVersion)))
                Select Case Rec_Byte(UtilityStatusIndex(SurfVersion))
                    Case 2  'Up and running
                        Cont_U.FillColor = Color.DarkGreen                                                              'Show Main Contact closed when Utility starts working
                        ' A raw frequency word of zero is treated the same as "no anomaly", so
                        ' with no utility voltage present the LED stays steady dark red.
                        If Rec_Byte(UtilityAnomaly(SurfVersion)) = 0 Or Rec_Byte(U_Freq_Index(SurfVersion) + 1) * 256 + Rec_Byte(U_Freq_Index(SurfVersion)) = 0 Then     'No anomaly detected
                            UtilityLed.FillColor = Color.DarkRed
                            UtilityLedBlink = False
                        Else
                            UtilityLedBlink = True                                                                  'Blink the RED utility LED
                            ' The anomaly code is added to the status code to pick a later
                            ' Utility_Status entry. For example, status 2 with anomaly 3 shows
                            ' entry 5.
                            lblUStatus.Text = Utility_Status(Rec_Byte(UtilityStatusIndex(SurfVersion)) + Rec_Byte(UtilityAnomaly(SurfVersion)))        'Add the offset to show the anomaly code instead
                        End If
                    Case 7 'PRD NotReady - Light RED Utility LED, Turn off Cont_U
                        UtilityLed.FillColor = Color.Red
                        Cont_U.FillColor = Color.DarkGreen                                                              'Show Main Contact closed when Utility starts working
                        UtilityLedBlink = False
                    Case 8 'PRD Anomaly - Light RED Utility LED, Turn off Cont_U
                        UtilityLed.FillColor = Color.Red
                        Cont_U.FillColor = Color.LawnGreen                                                              'Show Main Contact open when Utility starts working
                        UtilityLedBlink = False
                    Case 21 'Inhibition (Stopped)
                        Cont_U.FillColor = Color.DarkGreen                                                              'Show Main Contact closed when Utility starts working
                        ' Unlike case 2, an anomaly here changes neither the LED colour nor the
                        ' blink flag, so they keep their previous state.
                        If Rec_Byte(UtilityAnomaly(SurfVersion)) = 0 Or Rec_Byte(U_Freq_Index(SurfVersion) + 1) * 256 + Rec_Byte(U_Freq_Index(SurfVersion)) = 0 Then     'No anomaly detected
                            UtilityLed.FillColor = Color.DarkRed
                            UtilityLedBlink = False
                        End If
                    Case 22 'PRD NotReady - Light RED Utility LED, Turn off Cont_U Inhibition (Running)
                        UtilityLed.FillColor = Color.Red
                        Cont_U.FillColor = Color.LawnGreen                                                              'Show Main Contact open when Utility starts working
                        UtilityLedBlink = False
                    Case 23, 24, 25
                        Cont_U.FillColor = Color.DarkGreen                                                              'Show Main Contact closed when Utility starts working
                        UtilityLedBlink = True

                    Case 26, 29, 30
                        UtilityLed.FillColor = Color.Red
                        Cont_U.FillColor = Color.DarkGreen
                        UtilityLedBlink = False
                End Select
            End If
            ' OpenFaultLogWindow is a one-shot request. It is cleared first, so the grid is
            ' rebuilt once per request even if the build fails partway.
            If OpenFaultLogWindow Then

                OpenFaultLogWindow = False
                ' With zero faults, only a message box is shown and the fault window is not
                ' opened.
                If Not (NbreOfFaults = 0) Then
                    FaultLog.DataGridView1.Rows.Clear()
                    FaultLog.DataGridView1.ReadOnly = True      'Prevent changing the information that appears in the Fault log
                    ' Holds one grid row of 19 cells (0 to 18). The same array is refilled and
                    ' passed to Rows.Insert for every fault.
                    ReDim faultinfo(18)
                    ' The two versions store fault records differently. SurfAMF uses records
                    ' FaultsPacketBytesNbre bytes apart with little-endian words. SurfVI uses
                    ' 44-byte records with big-endian words.
                    If SurfVersion = SurfVersionCode.SurfAMF Then
                        For i = 0 To NbreOfFaults - 1
                            faultinfo(0) = CStr(i + 1)
                            ' The timestamp follows the same rules as the clock above: day, month,
                            ' year+2000, and hour = AmPm×12 + hour Mod 12. The minute uses the
                            ' "##,00" format, so 5 prints as "05".
                            faultinfo(1) = FaultData(FaultsPacketBytesNbre * i + 48).ToString & "/" & FaultData(FaultsPacketBytesNbre * i + 50).ToString & "/" & (FaultData(FaultsPacketBytesNbre * i + 52) + 2000).ToString & " " & (FaultData(FaultsPacketBytesNbre * i + 58) * 12 + (FaultData(FaultsPacketBytesNbre * i + 54) Mod 12)).ToString & ":" & FaultData(FaultsPacketBytesNbre * i + 56).ToString("##,00")
                            ' The error code is a little-endian word at offsets 0–1 of the record
                            ' and is used as an index into ErrorCodeDescription.
                            faultinfo(2) = ErrorCodeDescription(FaultData(FaultsPacketBytesNbre * i + 1) * 256 + FaultData(FaultsPacketBytesNbre * i))
                            ' These 32-bit values put the high word first, with each word
                            ' little-endian, and are shown in tenths. If bytes 14–17 are 0, 0, 16,
                            ' 39, the value is 39×256+16 = 10000, shown as 1000.
                            faultinfo(3) = CStr(Math.Round((FaultData(FaultsPacketBytesNbre * i + 15) * 256 ^ 3 + FaultData(FaultsPacketBytesNbre * i + 14) * 256 ^ 2 + FaultData(FaultsPacketBytesNbre * i + 17) * 256 + FaultData(FaultsPacketBytesNbre * i + 16)) / 10, 1))
                            faultinfo(4) = CStr(Math.Round((FaultData(FaultsPacketBytesNbre * i + 19) * 256 ^ 3 + FaultData(FaultsPacketBytesNbre * i + 18) * 256 ^ 2 + FaultData(FaultsPacketBytesNbre * i + 21) * 256 + FaultData(FaultsPacketBytesNbre * i + 20)) / 10, 1))
                            faultinfo(5) = CStr(Math.Round((FaultData(FaultsPacketBytesNbre * i + 23) * 256 ^ 3 + FaultData(FaultsPacketBytesNbre * i + 22) * 256 ^ 2 + FaultData(FaultsPacketBytesNbre * i + 25) * 256 + FaultData(FaultsPacketBytesNbre * i + 24)) / 10, 1))
                            ' Columns 6 to 11 are plain little-endian words, taken from record
                            ' offsets 2–3 up to 12–13.
                            faultinfo(6) = CStr(FaultData(FaultsPacketBytesNbre * i + 3) * 256 + FaultData(FaultsPacketBytesNbre * i + 2))
                            faultinfo(7) = CStr(FaultData(FaultsPacketBytesNbre * i + 5) * 256 + FaultData(FaultsPacketBytesNbre * i + 4))
                            faultinfo(8) = CStr(FaultData(FaultsPacketBytesNbre * i + 7) * 256 + FaultData(FaultsPacketBytesNbre * i + 6))
                            faultinfo(9) = CStr(FaultData(FaultsPacketBytesNbre * i + 9) * 256 + FaultData(FaultsPacketBytesNbre * i + 8))
                            faultinfo(10) = CStr(FaultData(FaultsPacketBytesNbre * i + 11) * 256 + FaultData(FaultsPacketBytesNbre * i + 10))
                            faultinfo(11) = CStr(FaultData(FaultsPacketBytesNbre * i + 13) * 256 + FaultData(FaultsPacketBytesNbre * i + 12))
                            ' Offsets 26–27 hold a value in tenths, rounded to one decimal place.
                            faultinfo(12) = CStr(Math.Round((FaultData(FaultsPacketBytesNbre * i + 27) * 256 + FaultData(FaultsPacketBytesNbre * i + 26)) / 10, 1))
                            faultinfo(13) = CStr(FaultData(FaultsPacketBytesNbre * i + 29) * 256 + FaultData(FaultsPacketBytesNbre * i + 28))
                            ' The word at offsets 46–47 acts as a source flag. When it is
                            ' non-zero, the temperature is shifted by 40 and the run-time uses the
                            ' 32-bit hours format, the same as the ECU branch of the live display.
                            shortint = CShort(FaultData(FaultsPacketBytesNbre * i + 47) * 256 + FaultData(FaultsPacketBytesNbre * i + 46))
                            If shortint = 0 Then
                                faultinfo(14) = CStr(FaultData(FaultsPacketBytesNbre * i + 31) * 256 + FaultData(FaultsPacketBytesNbre * i + 30))
                            Else
                                faultinfo(14) = CStr(FaultData(FaultsPacketBytesNbre * i + 31) * 256 + FaultData(FaultsPacketBytesNbre * i + 30) - 40)
                            End If
                            faultinfo(15) = CStr(Math.Round((FaultData(FaultsPacketBytesNbre * i + 45) * 256 + FaultData(FaultsPacketBytesNbre * i + 44)) / 10, 1))
                            ' Offsets 32–33 are a signed 16-bit value, converted the same way as
                            ' the live power reading.
                            If (FaultData(FaultsPacketBytesNbre * i + 33) * 256 + FaultData(FaultsPacketBytesNbre * i + 32)) >= 32768 Then
                                faultinfo(16) = CStr(-(65536 - (FaultData(FaultsPacketBytesNbre * i + 33) * 256 + FaultData(FaultsPacketBytesNbre * i + 32))))
                            Else
                                faultinfo(16) = CStr(FaultData(FaultsPacketBytesNbre * i + 33) * 256 + FaultData(FaultsPacketBytesNbre * i + 32))
                            End If
                            ' The 32-bit value at offsets 40–43 uses the same word order as
                            ' columns 3 to 5, but it is not scaled.
                            faultinfo(17) = CStr(FaultData(FaultsPacketBytesNbre * i + 41) * 256 ^ 3 + FaultData(FaultsPacketBytesNbre * i + 40) * 256 ^ 2 + FaultData(FaultsPacketBytesNbre * i + 43) * 256 + FaultData(FaultsPacketBytesNbre * i + 42))
                            If shortint = 0 Then
                                faultinfo(18) = CStr(FaultData(FaultsPacketBytesNbre * i + 35) * 256 + FaultData(FaultsPacketBytesNbre * i + 34)) & ":" & CStr((FaultData(FaultsPacketBytesNbre * i + 39) * 256 + FaultData(FaultsPacketBytesNbre * i + 38)) \ 640)   'Convert the seconds counted into a value similar to what is shown on the MP screen: Hrs:Ten thousands of hrs
                            Else
                                ' The hours are two words, with offsets 36–37 as the high word and
                                ' 34–35 as the low word. The same all-ones 32-bit value used for
                                ' the live hour meter marks them unavailable.
                                temporary = (FaultData(FaultsPacketBytesNbre * i + 37) * 256 + FaultData(FaultsPacketBytesNbre * i + 36)) * 65536.0 + (FaultData(FaultsPacketBytesNbre * i + 35) * 256 + FaultData(FaultsPacketBytesNbre * i + 34))
                                If (temporary = 4294967295) Then
                                    faultinfo(18) = "------"
                                Else
                                    faultinfo(18) = CStr(temporary) & ":" & CStr((FaultData(FaultsPacketBytesNbre * i + 39) * 256 + FaultData(FaultsPacketBytesNbre * i + 38)) \ 10)   'Convert the seconds counted into a value similar to what is shown on the MP screen: Hrs:Tens of hrs
                                End If
                            End If
                            FaultLog.DataGridView1.Rows.Insert(CInt(i), faultinfo)
                        Next
                        FaultLog.DataGridView1.Columns(1).Visible = True
                    ElseIf SurfVersion = SurfVersionCode.SurfVI Then   'SurfVersion = 1
                        ' SurfVI records are 44 bytes each, with every word big-endian. Column 1
                        ' (the date) is never filled for this version and is hidden below.
                        For i = 0 To NbreOfFaults - 1
                            faultinfo(0) = CStr(i + 1)
                            ' SurfVI stores the error code as a single byte at offset 0, not as a
                            ' word.
                            faultinfo(2) = ErrorCodeDescription(FaultData(44 * i))
                            ' These 32-bit values are read fully big-endian from offsets 13–16,
                            ' 17–20 and 21–24, and are shown in tenths.
                            faultinfo(3) = CStr(Math.Round((FaultData(44 * i + 13) * 256 ^ 3 + FaultData(44 * i + 14) * 256 ^ 2 + FaultData(44 * i + 15) * 256 + FaultData(44 * i + 16)) / 10, 1))
                            faultinfo(4) = CStr(Math.Round((FaultData(44 * i + 17) * 256 ^ 3 + FaultData(44 * i + 18) * 256 ^ 2 + FaultData(44 * i + 19) * 256 + FaultData(44 * i + 20)) / 10, 1))
                            faultinfo(5) = CStr(Math.Round((FaultData(44 * i + 21) * 256 ^ 3 + FaultData(44 * i + 22) * 256 ^ 2 + FaultData(44 * i + 23) * 256 + FaultData(44 * i + 24)) / 10, 1))
                            ' Columns 6 to 11 are big-endian words starting at offset 1. For
                            ' example, bytes 1 and 44 give 300.
                            faultinfo(6) = CStr(FaultData(44 * i + 1) * 256 + FaultData(44 * i + 2))
                            faultinfo(7) = CStr(FaultData(44 * i + 3) * 256 + FaultData(44 * i + 4))
                            faultinfo(8) = CStr(FaultData(44 * i + 5) * 256 + FaultData(44 * i + 6))
                            faultinfo(9) = CStr(FaultData(44 * i + 7) * 256 + FaultData(44 * i + 8))
                            faultinfo(10) = CStr(FaultData(44 * i + 9) * 256 + FaultData(44 * i + 10))
                            faultinfo(11) = CStr(FaultData(44 * i + 11) * 256 + FaultData(44 * i + 12))
                            faultinfo(12) = CStr(Math.Round((FaultData(44 * i + 25) * 256 + FaultData(44 * i + 26)) / 10, 1))
                            ' Coolant data is a single byte at offset 27. The temperature is a
                            ' single byte at offset 28, shifted by 40 when the flag byte at offset
                            ' 43 is non-zero.
                            faultinfo(13) = CStr(FaultData(44 * i + 27))
                            ' The flag byte at offset 43 plays the same role here as the flag word
                            ' does for SurfAMF.
                            If FaultData(44 * i + 43) = 0 Then
                                faultinfo(14) = CStr(FaultData(44 * i + 28))
                            Else
                                faultinfo(14) = CStr(FaultData(44 * i + 28) - 40)
                            End If
                            faultinfo(15) = CStr(Math.Round((FaultData(44 * i + 41) * 256 + FaultData(44 * i + 42)) / 10, 1))
                            ' Offsets 29–30 are read as a signed big-endian 16-bit value.
                            If (FaultData(44 * i + 29) * 256 + FaultData(44 * i + 30)) >= 32768 Then
                                faultinfo(16) = CStr(-(65536 - (FaultData(44 * i + 29) * 256 + FaultData(44 * i + 30))))
                            Else
                                faultinfo(16) = CStr(FaultData(44 * i + 29) * 256 + FaultData(44 * i + 30))
                            End If
                            faultinfo(17) = CStr(FaultData(44 * i + 37) * 256 ^ 3 + FaultData(44 * i + 38) * 256 ^ 2 + FaultData(44 * i + 39) * 256 + FaultData(44 * i + 40))
                            If FaultData(44 * i + 43) = 0 Then
                                faultinfo(18) = CStr(FaultData(44 * i + 31) * 256 + FaultData(44 * i + 32)) & ":" & CStr((FaultData(44 * i + 35) * 256 + FaultData(44 * i + 36)) \ 640)   'Convert the seconds counted into a value similar to what is shown on the MP screen: Hrs:Ten thousands of hrs
                            Else
                                ' Offsets 31–32 form the high word and 33–34 the low word. Offsets
                                ' 35–36 give the value after the colon in both formats.
                                temporary = (FaultData(44 * i + 31) * 256 + FaultData(44 * i + 32)) * 65536.0 + (FaultData(44 * i + 33) * 256 + FaultData(44 * i + 34))
                                If (temporary = 4294967295) Then
                                    faultinfo(18) = "------"
                                Else
                                    faultinfo(18) = CStr(temporary) & ":" & CStr((FaultData(44 * i + 35) * 256 + FaultData(44 * i + 36)) \ 10)   'Convert the seconds counted into a value similar to what is shown on the MP screen: Hrs:Tens of hrs
                                End If
                            End If
                            FaultLog.DataGridView1.Rows.Insert(CInt(i), faultinfo)
                        Next
                        ' The date column is hidden because SurfVI rows leave it empty.
                        FaultLog.DataGridView1.Columns(1).Visible = False
                    End If
                    ' Blank rows pad the grid to at least ten rows. When there are ten or more
                    ' faults, this loop does not run.
                    For k = NbreOfFaults To 9
                        FaultLog.DataGridView1.Rows.Insert(CInt(k), "")
                    Next
                    ' The fault window is shown only after the whole grid has been filled.
                    FaultLog.Show()
                Else
                    MsgBox("No faults to display!     ", MsgBoxStyle.Information, "Fault Log")
                End If
            End If
            ' Row striping is reapplied on every pass, but only while the parameter tab is the one
            ' shown.
            If MainTabs.SelectedTab.Name = "ParamTab" Then
                AlternateRowColor()                                                 'Assign a background color of LightBlue to all even rows
            End If
            ' Buttons are re-enabled only when nothing is in flight: no reply pending on slot 0,
            ' no queued send, no failed update, and no fault request. The fault-request condition
            ' is waived for SurfVI.
            If Not WaitingForReply(0) And Not RequestToSend And Not UpdatingFailed And (Not requestingFaults Or SurfVersion = SurfVersionCode.SurfVI) Then
                EnableAllButtons()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region
End Class
