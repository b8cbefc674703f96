' Handles the main window's sampling, voltage-scroll and parameter buttons for one or more
' connected units. Starting sampling writes a tab-separated header to each selected unit's log
' file and then starts Timer3 at the chosen rate, and stopping only disables that timer. The G and
' U scroll buttons step through six two-byte voltage readings taken from Rec_Byte and show the
' chosen one on a gauge. The parameter update and factory reset handlers build a frame in
' ByteToSend, close it with a CRC and raise RequestToSend. The load and save handlers move
' parameter values between text files and ModifiedParameters/ParametersToUpdate, which the update
' handler reads when it builds its frame.
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disables start and options and enables stop while logging runs; StopSampling_Click reverses
    ''' these same three button states.
    ''' </summary>
    Private Sub StartSampling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSampling.Click, StartToolStrip.Click
        Dim text As String
        Dim Index As Byte

        btnStartSampling.Enabled = False
        btnSamplingOptions.Enabled = False
        btnStopSampling.Enabled = True

        ' For device types 1 and 3, readings 20 to 26 are never logged, whatever the
        ' sampling options chose.
        If DeviceType = SURF_AST Or DeviceType = SURF_AST_ES Then
            For Index = 20 To 26
                ReadingsToSample(Index) = False
            Next
        End If

        ' With readings 0 and 3 selected, the header is Time, tab, name 0, tab, name 3, tab, then
        ' a carriage return, so each header line ends with a trailing tab.
        text = "Time" + ControlChars.Tab

        ' The header names only readings 0 to 26, in index order, so the logged columns
        ' should follow the same order.
        For Index = 0 To 26
            If ReadingsToSample(Index) Then text = text + ReadingNames(Index) + ControlChars.Tab
        Next
        text += ControlChars.Cr

        ' Only indices below NbreOfConnectedSurf are checked; WriteAllText with append False
        ' replaces any earlier content of each selected file, so every start begins a new log.
        For Index = 0 To NbreOfConnectedSurf - 1
            If SurfsToSample(Index) Then
                My.Computer.FileSystem.WriteAllText(FName(Index), text, False)
            End If
        Next

        ' Sampling_Rate is in seconds and Interval in milliseconds, so a rate of 5 gives 5000; the
        ' Windows Forms timer rejects intervals below 1, so the rate must be at least 1.
        Timer3.Interval = Sampling_Rate * 1000
        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Restores the three buttons and stops Timer3; the log files are left as they were written.
    ''' </summary>
    Private Sub StopSampling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopSampling.Click, StopToolStrip.Click
        btnStartSampling.Enabled = True
        btnSamplingOptions.Enabled = True
        btnStopSampling.Enabled = False
        Timer3.Enabled = False
    End Sub

    ''' <summary>
    ''' Each click toggles scrolling; only the click that turns it on resets Timer2_Counter_1 and
    ''' advances the selection, while the click that turns it off changes nothing else.
    ''' </summary>
    Private Sub btnGScroll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGScroll.Click
        G_V_Scrolling = Not G_V_Scrolling

        If G_V_Scrolling Then

            Timer2_Counter_1 = 0

            ' When this preset equals 1 the selection is pinned to 0 (G - RN); otherwise it cycles
            ' 0 to 5 and wraps, so 5 becomes 0.
            If Preset_Values(PresetG_PHC(SurfVersion)) = 1 Then
                GVoltageSelection = 0
            Else
                GVoltageSelection = (GVoltageSelection + 1) Mod 6
            End If

            ' Each reading is two bytes, low byte first, starting at G_V_RN; for selection 2 the
            ' low byte is at G_V_RN+4 and the high byte at G_V_RN+5, so bytes 44 and 1 give
            ' 1*256+44 = 300.
            temporary = (Rec_Byte(G_V_RN(SurfVersion) + 2 * GVoltageSelection + 1) * 256 + Rec_Byte(G_V_RN(SurfVersion) + 2 * GVoltageSelection))

            ' The gauge is rewritten only when the selection or the value differs from what it
            ' last showed; GPrevious_Voltage and GVoltage_Pointer hold that last-shown state.
            If GVoltage_Pointer <> GVoltageSelection Or temporary <> GPrevious_Voltage Then
                GPrevious_Voltage = temporary
                GVoltage_Pointer = GVoltageSelection

                spdG_Voltage.Speed = GPrevious_Voltage
                ' Selections 0 to 2 take their over and under limits from the device's generator
                ' limit bytes; selections 3 to 5 get a fixed band of 0 to 500 instead.
                If GVoltage_Pointer <= 2 Then
                    spdG_Voltage.OverValue = Rec_Byte(GeneratorOverVoltIndex(SurfVersion))
                    spdG_Voltage.UnderValue = Rec_Byte(GeneratorUnderVoltIndex(SurfVersion))
                Else
                    spdG_Voltage.OverValue = 500
                    spdG_Voltage.UnderValue = 0
                End If
                Select Case GVoltage_Pointer
                    Case 0 : spdG_Voltage.ParameterName = "G - RN"
                    Case 1 : spdG_Voltage.ParameterName = "G - SN"
                    Case 2 : spdG_Voltage.ParameterName = "G - TN"
                    Case 3 : spdG_Voltage.ParameterName = "G - RS"
                    Case 4 : spdG_Voltage.ParameterName = "G - ST"
                    Case 5 : spdG_Voltage.ParameterName = "G - TR"
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like btnGScroll_Click but for the U gauge, with its own toggle, counter, selection and
    ''' last-shown state.
    ''' </summary>
    Private Sub btnUScroll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUScroll.Click
        U_V_Scrolling = Not U_V_Scrolling

        If U_V_Scrolling Then

            Timer2_Counter_2 = 0

            ' Unlike the G side, the selection is pinned to 0 only when the preset is 1 and the
            ' version is SurfAMF; for other versions it always cycles.
            If Preset_Values(PresetU_PHC(SurfVersion)) = 1 And SurfVersion = SurfVersionCode.SurfAMF Then
                UVoltageSelection = 0
            Else
                UVoltageSelection = (UVoltageSelection + 1) Mod 6
            End If

            temporary = (Rec_Byte(U_V_RN(SurfVersion) + 2 * UVoltageSelection + 1) * 256 + Rec_Byte(U_V_RN(SurfVersion) + 2 * UVoltageSelection))

            If UVoltage_Pointer <> UVoltageSelection Or temporary <> UPrevious_Voltage Then
                UPrevious_Voltage = temporary
                UVoltage_Pointer = UVoltageSelection

                spdU_Voltage.Speed = UPrevious_Voltage
                If UVoltage_Pointer <= 2 Then
                    spdU_Voltage.OverValue = Rec_Byte(UtilityOverVoltIndex(SurfVersion))
                    spdU_Voltage.UnderValue = Rec_Byte(UtilityUnderVoltIndex(SurfVersion))
                Else
                    spdU_Voltage.OverValue = 500
                    spdU_Voltage.UnderValue = 0
                End If
                Select Case UVoltage_Pointer
                    Case 0 : spdU_Voltage.ParameterName = "U - RN"
                    Case 1 : spdU_Voltage.ParameterName = "U - SN"
                    Case 2 : spdU_Voltage.ParameterName = "U - TN"
                    Case 3 : spdU_Voltage.ParameterName = "U - RS"
                    Case 4 : spdU_Voltage.ParameterName = "U - ST"
                    Case 5 : spdU_Voltage.ParameterName = "U - TR"
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a set-parameters frame: function code, SetParametersBytes, ParamMaxBytes parameter
    ''' bytes at index+2, then CRC high and low. With ParamMaxBytes of 100 the parameters fill 2 to
    ''' 101 and the CRC lands at 102 and 103. The handler only raises RequestToSend and does not
    ''' transmit.
    ''' </summary>
    Private Sub UpdateParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateParameter.Click
        Dim temp1 As Integer

        DisableAllButtons()

        ByteToSend(0) = SetParamFC
        ByteToSend(1) = SetParametersBytes(SurfVersion)

        ' The CRC accumulator is seeded with FF FF and fed every byte in send order, so
        ' CRCGeneration must see both header bytes first and then each parameter byte exactly
        ' once.
        CRCHi = &HFF
        CRCLo = &HFF

        CRCGeneration(ByteToSend(0))
        CRCGeneration(ByteToSend(1))

        For temp1 = 0 To ParamMaxBytes(SurfVersion) - 1
            ' A flagged parameter is sent as its edited byte, unchanged. Unflagged ones come from
            ' Preset_Values, except that the two hour-meter bytes are swapped and the four kWh
            ' bytes are reversed. For example, if PresetKWHr is 40, positions 40 to 43 receive
            ' Preset_Values 43, 42, 41 and 40.
            If ParametersToUpdate(temp1) Then
                ByteToSend(temp1 + 2) = ModifiedParameters(temp1)
            ElseIf (temp1 = PresetHourMeter(SurfVersion)) Then
                ByteToSend(temp1 + 2) = Preset_Values(PresetHourMeter(SurfVersion) + 1)
            ElseIf (temp1 = PresetHourMeter(SurfVersion) + 1) Then
                ByteToSend(temp1 + 2) = Preset_Values(PresetHourMeter(SurfVersion))
            ElseIf (temp1 = PresetKWHr(SurfVersion)) Then
                ByteToSend(temp1 + 2) = Preset_Values(PresetKWHr(SurfVersion) + 3)
            ElseIf (temp1 = PresetKWHr(SurfVersion) + 1) Then
                ByteToSend(temp1 + 2) = Preset_Values(PresetKWHr(SurfVersion) + 2)
            ElseIf (temp1 = PresetKWHr(SurfVersion) + 2) Then
                ByteToSend(temp1 + 2) = Preset_Values(PresetKWHr(SurfVersion) + 1)
            ElseIf (temp1 = PresetKWHr(SurfVersion) + 3) Then
                ByteToSend(temp1 + 2) = Preset_Values(PresetKWHr(SurfVersion))
            Else
                ByteToSend(temp1 + 2) = Preset_Values(temp1)
            End If
            CRCGeneration(ByteToSend(temp1 + 2))
        Next

        ' The CRC follows the last parameter byte, high byte first, which makes the frame
        ' ParamMaxBytes+4 bytes long.
        ByteToSend(ParamMaxBytes(SurfVersion) + 2) = CRCHi
        ByteToSend(ParamMaxBytes(SurfVersion) + 3) = CRCLo

        RequestToSend = True
    End Sub

    ''' <summary>
    ''' Sends a fixed factory parameter set instead of the current values. Bytes 2 to 103 are the
    ''' same for every version, and only SurfAMF and SurfVI add further bytes, up to 171 and 111
    ''' respectively.
    ''' </summary>
    Private Sub FactorySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFactorySettings.Click
        Dim MemoryCounter As Integer

        DisableAllButtons()

        ' The accumulator is seeded here but fed only in the loop below, after every byte has been
        ' written.
        CRCHi = &HFF
        CRCLo = &HFF
        ByteToSend(0) = SetParamFC
        ByteToSend(1) = SetParametersBytes(SurfVersion)
        ByteToSend(2) = 5
        ByteToSend(3) = 0
        ByteToSend(4) = 5
        ByteToSend(5) = 12
        ByteToSend(6) = 3
        ByteToSend(7) = 15
        ByteToSend(8) = 10
        ByteToSend(9) = 10
        ByteToSend(10) = 0
        ByteToSend(11) = 30
        ByteToSend(12) = 10
        ByteToSend(13) = 15
        ByteToSend(14) = 55
        ByteToSend(15) = 2
        ByteToSend(16) = 45
        ByteToSend(17) = 5
        ByteToSend(18) = 240
        ByteToSend(19) = 3
        ByteToSend(20) = 200
        ByteToSend(21) = 5
        ByteToSend(22) = 55
        ByteToSend(23) = 2
        ByteToSend(24) = 45
        ByteToSend(25) = 5
        ByteToSend(26) = 240
        ByteToSend(27) = 3
        ByteToSend(28) = 200
        ByteToSend(29) = 5
        ByteToSend(30) = 0
        ByteToSend(31) = 100
        ByteToSend(32) = 90
        ByteToSend(33) = 10
        ByteToSend(34) = 10
        ByteToSend(35) = 30
        ByteToSend(36) = 17
        ByteToSend(37) = 1
        ByteToSend(38) = 0
        ByteToSend(39) = 0
        ByteToSend(40) = 0
        ByteToSend(41) = 0
        ByteToSend(42) = 0
        ByteToSend(43) = 0
        ByteToSend(44) = 1
        ByteToSend(45) = 10
        ByteToSend(46) = 10
        ByteToSend(47) = 30
        ByteToSend(48) = 3
        ByteToSend(49) = 8
        ByteToSend(50) = 2
        ByteToSend(51) = 1
        ByteToSend(52) = 2
        ByteToSend(53) = 3
        ByteToSend(54) = 4
        ByteToSend(55) = 5
        ByteToSend(56) = 6
        ByteToSend(57) = 9
        ByteToSend(58) = 0
        ByteToSend(59) = 1
        ByteToSend(60) = 2
        ByteToSend(61) = 3
        ByteToSend(62) = 4
        ByteToSend(63) = 6
        ByteToSend(64) = 150
        ByteToSend(65) = 0
        ByteToSend(66) = 50
        ByteToSend(67) = 0
        ByteToSend(68) = 0
        ByteToSend(69) = 0
        ByteToSend(70) = 0
        ByteToSend(71) = 0
        ByteToSend(72) = 0
        ByteToSend(73) = 0
        ByteToSend(74) = 0
        ByteToSend(75) = 0
        ByteToSend(76) = 0
        ByteToSend(77) = 0
        ByteToSend(78) = 0
        ByteToSend(79) = 0
        ByteToSend(80) = 0
        ByteToSend(81) = 0
        ByteToSend(82) = 0
        ByteToSend(83) = 0
        ByteToSend(84) = 34
        ByteToSend(85) = 34
        ByteToSend(86) = 34
        ByteToSend(87) = 34
        ByteToSend(88) = 34
        ByteToSend(89) = 34
        ByteToSend(90) = 0
        ByteToSend(91) = 192
        ByteToSend(92) = 168
        ByteToSend(93) = 0
        ByteToSend(94) = 21
        ByteToSend(95) = 255
        ByteToSend(96) = 255
        ByteToSend(97) = 255
        ByteToSend(98) = 0
        ByteToSend(99) = 192
        ByteToSend(100) = 168
        ByteToSend(101) = 0
        ByteToSend(102) = 1
        ByteToSend(103) = 0
        ' Which tail gets filled depends on SurfVersion; the CRC loop below reads up to index
        ' ParamMaxBytes+1 for the current version.
        If SurfVersion = SurfVersionCode.SurfAMF Then
            ByteToSend(104) = 0
            ByteToSend(105) = 0
            ByteToSend(106) = 0
            ByteToSend(107) = 0
            ByteToSend(108) = 0
            ByteToSend(109) = 0
            ByteToSend(110) = 0
            ByteToSend(111) = 13
            ByteToSend(112) = 0
            ByteToSend(113) = 0
            ByteToSend(114) = 0
            ByteToSend(115) = 0
            ByteToSend(116) = 0
            ByteToSend(117) = 255
            ByteToSend(118) = 0
            ByteToSend(119) = 0
            ByteToSend(120) = 0
            ByteToSend(121) = 0
            ByteToSend(122) = 0
            ByteToSend(123) = 0
            ByteToSend(124) = 0
            ByteToSend(125) = 0
            ByteToSend(126) = 0
            ByteToSend(127) = 0
            ByteToSend(128) = 0
            ByteToSend(129) = 0
            ByteToSend(130) = 0
            ByteToSend(131) = 0
            ByteToSend(132) = 33
            ByteToSend(133) = 33
            ByteToSend(134) = 33
            ByteToSend(135) = 59
            ByteToSend(136) = 29
            ByteToSend(137) = 11
            ByteToSend(138) = 29
            ByteToSend(139) = 13
            ByteToSend(140) = 25
            ByteToSend(141) = 24
            ByteToSend(142) = 30
            ByteToSend(143) = 28
            ByteToSend(144) = 25
            ByteToSend(145) = 22
            ByteToSend(146) = 22
            ByteToSend(147) = 15
            ByteToSend(148) = 28
            ByteToSend(149) = 29
            ByteToSend(150) = 59
            ByteToSend(151) = 13
            ByteToSend(152) = 25
            ByteToSend(153) = 23
            ByteToSend(154) = 60
            ByteToSend(155) = 60
            ByteToSend(156) = 60
            ByteToSend(157) = 60
            ByteToSend(158) = 60
            ByteToSend(159) = 60
            ByteToSend(160) = 60
            ByteToSend(161) = 60
            ByteToSend(162) = 69
            ByteToSend(163) = 167
            ByteToSend(164) = 158
            ByteToSend(165) = 129
            ByteToSend(166) = 0
            ByteToSend(167) = 0
            ByteToSend(168) = 0
            ByteToSend(169) = 0
            ByteToSend(170) = 0
            ByteToSend(171) = 0
        ElseIf SurfVersion = SurfVersionCode.SurfVI Then
            ByteToSend(104) = 33
            ByteToSend(105) = 0
            ByteToSend(106) = 0
            ByteToSend(107) = 0
            ByteToSend(108) = 0
            ByteToSend(109) = 0
            ByteToSend(110) = 0
            ByteToSend(111) = 0
        End If
        ' The CRC is computed only after every byte is filled, over indices 0 to ParamMaxBytes+1,
        ' which are the header plus all parameters. Every parameter is then flagged, with its
        ' factory byte in ModifiedParameters, so later saves and updates use that byte.
        For MemoryCounter = 0 To ParamMaxBytes(SurfVersion) + 1
            CRCGeneration(ByteToSend(MemoryCounter))
            ' In a single-line If, the statements after the colon are also conditional, so only
            ' parameter indices are flagged and copied; parameter i takes ByteToSend(i+2), which
            ' skips the two header bytes.
            If (MemoryCounter < ParamMaxBytes(SurfVersion)) Then ParametersToUpdate(MemoryCounter) = True : ModifiedParameters(MemoryCounter) = ByteToSend(MemoryCounter + 2)
        Next
        ' The CRC goes just after the last byte fed to it, high byte first, as in
        ' UpdateParameters_Click.
        ByteToSend(ParamMaxBytes(SurfVersion) + 2) = CRCHi
        ByteToSend(ParamMaxBytes(SurfVersion) + 3) = CRCLo

        RequestToSend = True

    End Sub

    ''' <summary>
    ''' Reads a file of space-separated values into ModifiedParameters in file order and, for each
    ''' index, sets whether that value will be sent, based on PasswordType.
    ''' </summary>
    Private Sub btnLoadParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadParameters.Click, LoadToolStrip.Click
        Dim memcounter As Byte
        Dim ArrayDelimeter() As String = {" "}
        Dim ParameterFILE As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim CurrentRow() As String
        Dim CurrentWord As String

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ParameterFILE = My.Computer.FileSystem.OpenTextFieldParser(OpenFileDialog1.FileName)
            ParameterFILE.Delimiters = ArrayDelimeter
            ' memcounter is a running index over every word in the file, not a per-row index, so
            ' one value per line and several values per line load the same way.
            memcounter = 0
            While Not ParameterFILE.EndOfData
                CurrentRow = ParameterFILE.ReadFields()
                For Each CurrentWord In CurrentRow
                    ModifiedParameters(memcounter) = CurrentWord
                    ' PasswordType 2 flags every index except the inclusive range PresetClientPass
                    ' to PresetSurfMode; those indices then fall back to Preset_Values in
                    ' UpdateParameters_Click.
                    If PasswordType = 2 Then
                        If ((memcounter < PresetClientPass(SurfVersion)) Or (memcounter > PresetSurfMode(SurfVersion))) Then
                            ParametersToUpdate(memcounter) = True
                        Else
                            ParametersToUpdate(memcounter) = False
                        End If
                    ElseIf PasswordType = 3 Then
                        ' PasswordType 3 flags only indices below PresetO1, strictly between
                        ' PresetI5 and PresetECU, strictly between PresetSPD and PresetClientPass,
                        ' or strictly between PresetSurfMode and PresetHourMeter. The bounds
                        ' themselves, and every index from PresetHourMeter up, are left unflagged.
                        If (((memcounter < PresetO1(SurfVersion)) Or ((memcounter > PresetI5(SurfVersion)) And (memcounter < PresetECU(SurfVersion)))) _
                            Or ((memcounter > PresetSPD(SurfVersion)) And (memcounter < PresetClientPass(SurfVersion)))) _
                            Or ((memcounter > PresetSurfMode(SurfVersion)) And (memcounter < PresetHourMeter(SurfVersion))) Then
                            ParametersToUpdate(memcounter) = True
                        Else
                            ParametersToUpdate(memcounter) = False
                        End If
                    Else
                        ' Any other PasswordType flags every loaded value.
                        ParametersToUpdate(memcounter) = True
                    End If
                    memcounter += 1
                Next
            End While
            ParameterFILE.Close()
            ' Runs only after the file is closed, once every loaded value and flag is in place.
            DisplayLoadedParametersInTable()
        End If
    End Sub

    ''' <summary>
    ''' Writes ParamMaxBytes values, one per line ended by a carriage return, choosing each one
    ''' exactly as UpdateParameters_Click chooses the byte to send, so the hour-meter and kWh bytes
    ''' are written in their swapped order. Loading such a file with a PasswordType other than 2 or
    ''' 3 flags every value, so an update then sends them in this saved order without swapping them
    ''' again.
    ''' </summary>
    Private Sub btnSaveParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveParameters.Click, SaveToolStrip.Click
        Dim ParameterTEXT As String = ""
        Dim memcounter As Integer

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For memcounter = 0 To ParamMaxBytes(SurfVersion) - 1
                If ParametersToUpdate(memcounter) Then
                    ParameterTEXT = ModifiedParameters(memcounter) & ControlChars.Cr
                ElseIf (memcounter = PresetHourMeter(SurfVersion)) Then
                    ParameterTEXT = Preset_Values(PresetHourMeter(SurfVersion) + 1) & ControlChars.Cr
                ElseIf (memcounter = PresetHourMeter(SurfVersion) + 1) Then
                    ParameterTEXT = Preset_Values(PresetHourMeter(SurfVersion)) & ControlChars.Cr
                ElseIf (memcounter = PresetKWHr(SurfVersion)) Then
                    ParameterTEXT = Preset_Values(PresetKWHr(SurfVersion) + 3) & ControlChars.Cr
                ElseIf (memcounter = PresetKWHr(SurfVersion) + 1) Then
                    ParameterTEXT = Preset_Values(PresetKWHr(SurfVersion) + 2) & ControlChars.Cr
                ElseIf (memcounter = PresetKWHr(SurfVersion) + 2) Then
                    ParameterTEXT = Preset_Values(PresetKWHr(SurfVersion) + 1) & ControlChars.Cr
                ElseIf (memcounter = PresetKWHr(SurfVersion) + 3) Then
                    ParameterTEXT = Preset_Values(PresetKWHr(SurfVersion)) & ControlChars.Cr
                Else
                    ParameterTEXT = Preset_Values(memcounter) & ControlChars.Cr
                End If
                ' The first value overwrites the chosen file and the rest are appended, so an
                ' existing file is replaced rather than extended.
                If memcounter = 0 Then
                    My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, ParameterTEXT, False)
                Else
                    My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, ParameterTEXT, True)
                End If
            Next
        End If
    End Sub

End Class
