' Copies stored parameter bytes into column 2 of DataGridView1 in one pass, from index 0 up to
' PresetKWHr. Most values come from ModifiedParameters, and the paired analog bytes for SurfVI
' come from Preset_Values. Each index is matched to a decoding rule: a combo-box item index, a raw
' number, a Y/N flag, a two- or four-byte number with the high byte first, nibble-packed phone
' digits, character codes, a dotted address, or date and time fields sent to separate pickers.
' Branches that decode several bytes move the loop index past those bytes so they are not decoded
' again. Some values also change which rows are visible or editable, and each such branch then
' calls AlternateRowColor. Many cells are written only when the decoded value differs from the one
' shown.
Partial Public Class SURFMainWindow
    Inherits Form

    ''' <summary>
    ''' DataGridView1 must already hold a row for each index up to PresetKWHr and for every DGV_ row
    ''' named below. Column 2 of each row read through Items must be a DataGridViewComboBoxCell, or
    ''' the CType casts throw. For most parameters the grid row number equals the parameter index,
    ''' so those rows are addressed with LV_Index directly.
    ''' </summary>
    Private Sub DisplayLoadedParametersInTable()
        Dim i, temp_int, Index As Integer
        Dim LV_Index As Byte
        Dim tempstr As String

        ' LV_Index is a Byte, so every index reached here fits 0 to 255. The end value is read
        ' once. Branches that decode several bytes add the extra count to LV_Index themselves, and
        ' Next then adds one. For example, a two-byte field at index 40 makes the next pass start
        ' at 42.
        For LV_Index = 0 To PresetKWHr(SurfVersion)
            ' A flag cell that was turned into "Y" or "N" text is set back to 0 at the start of
            ' each pass, so the numeric comparisons below see a number. The generic branch turns
            ' it back into text when its value is still zero.
            If CStr(DataGridView1.Rows(LV_Index).Cells(2).Value) = "n" Or CStr(DataGridView1.Rows(LV_Index).Cells(2).Value) = "N" Or CStr(DataGridView1.Rows(LV_Index).Cells(2).Value) = "y" Or CStr(DataGridView1.Rows(LV_Index).Cells(2).Value) = "Y" Then
                DataGridView1.Rows(LV_Index).Cells(2).Value = 0
            End If
            ' In version 1, one byte holds both AN1 and AN2. The bits kept by &HF
            ' choose the AN1 item. A high nibble of 2 gives AN2 item 1, and anything else gives
            ' item 0. For example, 35 masked with 240 is 32, and 32 / 16 = 2.
            If LV_Index = PresetAN1_AN2(SurfVersion) And SurfVersion = SurfVersionCode.SurfVI Then
                ' The packed byte is read from Preset_Values, not ModifiedParameters. The combo
                ' item is assigned only when it differs from what the cell already holds.
                If CType(DataGridView1.Rows(DGV_Preset_AN1).Cells(2), DataGridViewComboBoxCell).Items.Item(Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF) <> DataGridView1.Rows(DGV_Preset_AN1).Cells(2).Value Then
                    DataGridView1.Rows(DGV_Preset_AN1).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN1).Cells(2), DataGridViewComboBoxCell).Items.Item(Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF)
                End If

                If (Preset_Values(PresetAN1_AN2(SurfVersion)) And 240) / 16 = 2 Then
                    DataGridView1.Rows(DGV_Preset_AN2).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN2).Cells(2), DataGridViewComboBoxCell).Items.Item(1)
                Else
                    DataGridView1.Rows(DGV_Preset_AN2).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN2).Cells(2), DataGridViewComboBoxCell).Items.Item(0)
                End If
            ElseIf LV_Index = PresetAN3_AN4(SurfVersion) And SurfVersion = SurfVersionCode.SurfVI Then
                ' Same packing as the AN1/AN2 byte, applied to the byte that holds AN3 and AN4.
                If CType(DataGridView1.Rows(DGV_Preset_AN3).Cells(2), DataGridViewComboBoxCell).Items.Item(Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF) <> DataGridView1.Rows(DGV_Preset_AN3).Cells(2).Value Then
                    DataGridView1.Rows(DGV_Preset_AN3).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN3).Cells(2), DataGridViewComboBoxCell).Items.Item(Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF)
                End If
                If (Preset_Values(PresetAN3_AN4(SurfVersion)) And 240) / 16 = 2 Then
                    DataGridView1.Rows(DGV_Preset_AN4).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN4).Cells(2), DataGridViewComboBoxCell).Items.Item(1)
                Else
                    DataGridView1.Rows(DGV_Preset_AN4).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN4).Cells(2), DataGridViewComboBoxCell).Items.Item(0)
                End If
            ElseIf LV_Index = PresetOPS(SurfVersion) Or LV_Index = PresetETS(SurfVersion) Or LV_Index = PresetCHT(SurfVersion) Or (LV_Index >= PresetLCL(SurfVersion) And LV_Index <= PresetI5(SurfVersion)) Or LV_Index = PresetECU(SurfVersion) Or LV_Index = PresetSPD(SurfVersion) Or LV_Index = PresetSurfMode(SurfVersion) Or LV_Index = PresetModemType(SurfVersion) Or LV_Index = PresetDHCP(SurfVersion) Or LV_Index = PresetG_PHC(SurfVersion) Or (LV_Index = PresetU_PHC(SurfVersion) And SurfVersion = SurfVersionCode.SurfAMF) Then
                If CType(DataGridView1.Rows(LV_Index).Cells(2), DataGridViewComboBoxCell).Items.Item(ModifiedParameters(LV_Index)) <> DataGridView1.Rows(LV_Index).Cells(2).Value Then
                    DataGridView1.Rows(LV_Index).Cells(2).Value = CType(DataGridView1.Rows(LV_Index).Cells(2), DataGridViewComboBoxCell).Items.Item(ModifiedParameters(LV_Index))
                End If
                ' The branches below change row visibility or editability based on the value just
                ' shown. Each of them then calls AlternateRowColor.
                If LV_Index = PresetDHCP(SurfVersion) Then
                    ' Any nonzero DHCP value hides the IP address, subnet mask and gateway rows.
                    ' Zero shows them.
                    If ModifiedParameters(PresetDHCP(SurfVersion)) <> 0 Then
                        DataGridView1.Rows(DGV_PresetIPAddr).Visible = False
                        DataGridView1.Rows(DGV_PresetSubnetMask).Visible = False
                        DataGridView1.Rows(DGV_PresetGateway).Visible = False
                    Else
                        DataGridView1.Rows(DGV_PresetIPAddr).Visible = True
                        DataGridView1.Rows(DGV_PresetSubnetMask).Visible = True
                        DataGridView1.Rows(DGV_PresetGateway).Visible = True
                    End If
                    AlternateRowColor()
                ElseIf LV_Index = PresetSurfMode(SurfVersion) Then
                    ' Values of 2 and up enable the ES parameter rows, while 0 and 1 disable them.
                    If ModifiedParameters(PresetSurfMode(SurfVersion)) >= 2 Then
                        EnableAllESParameters()
                    Else
                        DisableAllESParameters()
                    End If
                    AlternateRowColor()
                ElseIf LV_Index = PresetModemType(SurfVersion) Then
                    ' The phone number row is shown only when the modem item equals
                    ' GSMComboboxIndex for this version.
                    If ModifiedParameters(PresetModemType(SurfVersion)) = GSMComboboxIndex(SurfVersion) Then
                        DataGridView1.Rows(DGV_PresetPhoneNb).Visible = True
                    Else
                        DataGridView1.Rows(DGV_PresetPhoneNb).Visible = False
                    End If
                    AlternateRowColor()
                ElseIf LV_Index >= PresetO1(SurfVersion) And LV_Index <= PresetO6(SurfVersion) Then
                    ' The three counters are rebuilt from six consecutive slots, PresetO1 + 0
                    ' through PresetO1 + 5, on every visit to any index from O1 to O6, so they
                    ' always reflect the full set. Example: O1 = 1 and O4 = 10 give preheat 1,
                    ' cut-off 0 and dummy load 1. That shows the PRH row and the DON, DOD and DOF
                    ' rows, and hides the cut-off row.
                    preheatOutput = 0
                    cutOffOutput = 0
                    dummyLoadOutput = 0
                    For i = 0 To 5
                        If ModifiedParameters(PresetO1(SurfVersion) + i) = 1 Then
                            preheatOutput += 1
                        ElseIf ModifiedParameters(PresetO1(SurfVersion) + i) = 7 Then
                            cutOffOutput += 1
                        ElseIf ModifiedParameters(PresetO1(SurfVersion) + i) = 10 Then
                            dummyLoadOutput += 1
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
                    AlternateRowColor()
                ElseIf LV_Index = PresetECU(SurfVersion) Then
                    ' With any ECU other than NoECU, the OPS, ETS and hour meter cells are locked.
                    ' With VolvoECU, the APP, IDL and SPD rows are shown, and they are editable
                    ' only for PasswordType 1 or 2. Any other ECU hides and locks those three
                    ' rows.
                    If ModifiedParameters(PresetECU(SurfVersion)) <> NoECU Then
                        If ModifiedParameters(PresetECU(SurfVersion)) = VolvoECU Then
                            DataGridView1.Rows(DGV_PresetAPP).Visible = True
                            DataGridView1.Rows(DGV_PresetIDL).Visible = True
                            DataGridView1.Rows(DGV_PresetSPD).Visible = True
                            If PasswordType = 1 Or PasswordType = 2 Then
                                DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = False
                                DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = False
                                DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = False
                                DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = False
                            Else
                                DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = True
                                DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = True
                                DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True
                                DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True
                            End If
                        ElseIf ModifiedParameters(PresetECU(SurfVersion)) <> VolvoECU Then
                            DataGridView1.Rows(DGV_PresetAPP).Visible = False
                            DataGridView1.Rows(DGV_PresetIDL).Visible = False
                            DataGridView1.Rows(DGV_PresetSPD).Visible = False
                            DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = True
                            DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True
                            DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True
                        End If
                        DataGridView1.Rows(DGV_PresetOPS).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetETS).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = True
                    Else
                        DataGridView1.Rows(DGV_PresetAPP).Visible = False
                        DataGridView1.Rows(DGV_PresetIDL).Visible = False
                        DataGridView1.Rows(DGV_PresetSPD).Visible = False
                        DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetOPS).Cells(2).ReadOnly = False
                        DataGridView1.Rows(DGV_PresetETS).Cells(2).ReadOnly = False
                        DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = False
                    End If
                    ' This runs after the ECU rules above, so it overrides the ReadOnly state they
                    ' set for the ECU, IDL and SPD cells. A running engine locks them, and a
                    ' stopped engine unlocks them unless PasswordType is 3. The APP cell is not
                    ' touched here. With the engine stopped and PasswordType 3, the state set
                    ' above stays.
                    If engine_running = True Then
                        DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True
                    ElseIf engine_running = False And Not PasswordType = 3 Then
                        DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = False
                        DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = False
                        DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = False
                    End If
                    AlternateRowColor()
                End If
            ElseIf LV_Index = PresetDate(SurfVersion) And SurfVersion = SurfVersionCode.SurfAMF Then
                ' This branch runs only for SurfAMF. A local DateTimePicker holds the parsed
                ' result so it can be copied into the visible date1 and time1 pickers.
                Dim tempdtp As New DateTimePicker
                Try
                    ' The string is built day/month/year and parsed as such in any culture. Any
                    ' text that does not parse leaves the picker at the current date and time. The
                    ' year byte counts years after 2000. Mod binds tighter than +, so the hour is
                    ' AmPm * 12 + (Hour Mod 12).
                    tempdtp.Value = Date.ParseExact(ModifiedParameters(PresetDate(SurfVersion)).ToString & "/" & ModifiedParameters(PresetMonth(SurfVersion)).ToString & "/" & (ModifiedParameters(PresetYear(SurfVersion)) + 2000).ToString & " " & (ModifiedParameters(PresetAmPm(SurfVersion)) * 12 + ModifiedParameters(PresetHour(SurfVersion)) Mod 12).ToString & ":" & ModifiedParameters(PresetMinutes(SurfVersion)).ToString & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    tempdtp.Value = Date.Now
                End Try
                ' Both pickers receive the same combined date and time.
                date1.Value = tempdtp.Value
                time1.Value = tempdtp.Value
                ' Skips the next five indices, so with Next the loop resumes six past PresetDate.
                ' For SurfAMF, the generic branch also excludes the PresetDate to PresetAmPm
                ' range.
                LV_Index = LV_Index + 5
            ElseIf LV_Index = PresetReadyHour(SurfVersion) Then
                ' An hour value above 12 acts as a switch. For example, 13 selects item 1 and
                ' hides the ready minutes and standby hour rows, while values from 0 to 12 select
                ' item 0 and show those rows. The index is not advanced, so the next index is
                ' decoded on its own pass.
                If ModifiedParameters(LV_Index) > 12 Then
                    DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = False
                    DataGridView1.Rows(DGV_PresetStandByHour).Visible = False
                    DataGridView1.Rows(DGV_PresetReadyHour).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyHour).Cells(2), DataGridViewComboBoxCell).Items.Item(1)
                Else
                    DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = True
                    DataGridView1.Rows(DGV_PresetStandByHour).Visible = True
                    DataGridView1.Rows(DGV_PresetReadyHour).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyHour).Cells(2), DataGridViewComboBoxCell).Items.Item(0)
                End If
                AlternateRowColor()
            ElseIf LV_Index = PresetReadyMinutes(SurfVersion) Then
                ' The ready time reuses the clock's day, month and year, with its own AmPm, hour
                ' and minutes. For example, ReadyAmPm 1, ReadyHour 3 and ReadyMinutes 5 give an
                ' hour of 1 * 12 + 3 = 15 and the text "15:5:00", which the single-letter H and m
                ' patterns accept.
                Dim tempdtp As New DateTimePicker
                Try
                    tempdtp.Value = Date.ParseExact(ModifiedParameters(PresetDate(SurfVersion)).ToString & "/" & ModifiedParameters(PresetMonth(SurfVersion)).ToString & "/" & (ModifiedParameters(PresetYear(SurfVersion)) + 2000).ToString & " " & (ModifiedParameters(PresetReadyAmPm(SurfVersion)) * 12 + ModifiedParameters(PresetReadyHour(SurfVersion)) Mod 12).ToString & ":" & ModifiedParameters(PresetReadyMinutes(SurfVersion)).ToString & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    tempdtp.Value = Date.Now
                End Try
                readytime.Value = tempdtp.Value
                ' Skips the one index that follows ReadyMinutes.
                LV_Index = LV_Index + 1
            ElseIf LV_Index = PresetStandByHour(SurfVersion) Then
                Dim tempdtp As New DateTimePicker
                Try
                    ' The standby time is built the same way, from StandByAmPm, StandByHour and
                    ' StandByMinutes on the shared date.
                    tempdtp.Value = Date.ParseExact(ModifiedParameters(PresetDate(SurfVersion)).ToString & "/" & ModifiedParameters(PresetMonth(SurfVersion)).ToString & "/" & (ModifiedParameters(PresetYear(SurfVersion)) + 2000).ToString & " " & (ModifiedParameters(PresetStandByAmPm(SurfVersion)) * 12 + ModifiedParameters(PresetStandByHour(SurfVersion)) Mod 12).ToString & ":" & ModifiedParameters(PresetStandByMinutes(SurfVersion)).ToString & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    tempdtp.Value = Date.Now
                End Try
                standbytime.Value = tempdtp.Value
                ' Skips the two indices that follow StandByHour.
                LV_Index = LV_Index + 2
            ElseIf LV_Index = PresetReadyDays(SurfVersion) Then
                ' One byte holds the ready-days mode and seven day flags. Bit 7 picks item 0 or 1
                ' of the ReadyDays combo. Bits 0 to 6 each pick item 0 or 1 for row
                ' DGV_PresetReadySunday + bit, so the seven day rows must sit in consecutive grid
                ' rows starting at Sunday. Example: 133 (&H85) has bits 7, 0 and 2 set, giving
                ' item 1 for the mode, Sunday and Tuesday.
                DataGridView1.Rows(DGV_PresetReadyDays).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyDays).Cells(2), DataGridViewComboBoxCell).Items.Item((ModifiedParameters(CInt(PresetReadyDays(SurfVersion))) And &H80) >> 7)
                For Index = 0 To 6
                    DataGridView1.Rows(DGV_PresetReadySunday + Index).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyDays + Index).Cells(2), DataGridViewComboBoxCell).Items.Item((ModifiedParameters(CInt(PresetReadyDays(SurfVersion))) And (1 << Index)) >> Index)
                Next
                ' When bit 7 is set, all seven day rows are hidden, whatever their own bits hold.
                If (ModifiedParameters(PresetReadyDays(SurfVersion)) And 128) = 128 Then
                    DataGridView1.Rows(DGV_PresetReadySunday).Visible = False
                    DataGridView1.Rows(DGV_PresetReadyMonday).Visible = False
                    DataGridView1.Rows(DGV_PresetReadyTuesday).Visible = False
                    DataGridView1.Rows(DGV_PresetReadyWednesday).Visible = False
                    DataGridView1.Rows(DGV_PresetReadyThursday).Visible = False
                    DataGridView1.Rows(DGV_PresetReadyFriday).Visible = False
                    DataGridView1.Rows(DGV_PresetReadySaturday).Visible = False
                Else
                    DataGridView1.Rows(DGV_PresetReadySunday).Visible = True
                    DataGridView1.Rows(DGV_PresetReadyMonday).Visible = True
                    DataGridView1.Rows(DGV_PresetReadyTuesday).Visible = True
                    DataGridView1.Rows(DGV_PresetReadyWednesday).Visible = True
                    DataGridView1.Rows(DGV_PresetReadyThursday).Visible = True
                    DataGridView1.Rows(DGV_PresetReadyFriday).Visible = True
                    DataGridView1.Rows(DGV_PresetReadySaturday).Visible = True
                End If
                AlternateRowColor()
            ElseIf LV_Index = PresetWeeklyExercise(SurfVersion) Then
                ' Uses the same item-index lookup as the combo branch. Thirteen indices are then
                ' skipped, so the loop continues fourteen past PresetWeeklyExercise.
                If CType(DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2), DataGridViewComboBoxCell).Items.Item(ModifiedParameters(LV_Index)) <> DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2).Value Then
                    DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2), DataGridViewComboBoxCell).Items.Item(ModifiedParameters(LV_Index))
                End If
                LV_Index = LV_Index + 13
            ElseIf LV_Index <> PresetCT(SurfVersion) And LV_Index <> PresetUserPass(SurfVersion) And LV_Index <> PresetClientPass(SurfVersion) And LV_Index <> PresetPhoneNb(SurfVersion) And LV_Index <> PresetSiteID(SurfVersion) And LV_Index <> PresetServerName(SurfVersion) And LV_Index <> PresetIPAddr(SurfVersion) And LV_Index <> PresetSubnetMask(SurfVersion) And LV_Index <> PresetGateway(SurfVersion) And LV_Index <> PresetServerIp(SurfVersion) And LV_Index <> PresetHourMeter(SurfVersion) And LV_Index <> PresetKWHr(SurfVersion) And ((LV_Index < PresetDate(SurfVersion) Or LV_Index > PresetAmPm(SurfVersion)) And SurfVersion = SurfVersionCode.SurfAMF Or SurfVersion = SurfVersionCode.SurfVI) Then
                ' The raw byte is shown as a number. For the parameters listed next, a zero is
                ' shown as "N". For BOP, a zero is shown as "Y".
                If DataGridView1.Rows(LV_Index).Cells(2).Value <> ModifiedParameters(LV_Index) Then
                    DataGridView1.Rows(LV_Index).Cells(2).Value = ModifiedParameters(LV_Index)
                    If LV_Index = PresetCuttOffD(SurfVersion) Or LV_Index = PresetUOF(SurfVersion) Or LV_Index = PresetUUF(SurfVersion) Or LV_Index = PresetUOV(SurfVersion) Or LV_Index = PresetUUV(SurfVersion) Or LV_Index = PresetGOF(SurfVersion) Or LV_Index = PresetGUF(SurfVersion) Or LV_Index = PresetGOV(SurfVersion) Or LV_Index = PresetGUV(SurfVersion) Or LV_Index = PresetOLD(SurfVersion) Or LV_Index = PresetDON(SurfVersion) Or LV_Index = PresetDOF(SurfVersion) Or LV_Index = PresetLOP(SurfVersion) Or LV_Index = PresetLOA(SurfVersion) Or LV_Index = PresetHTP(SurfVersion) Or LV_Index = PresetHTA(SurfVersion) Or LV_Index = PresetDCD(SurfVersion) Or LV_Index = PresetDSD(SurfVersion) Or LV_Index = PresetHiBat(SurfVersion) Or LV_Index = PresetLoBat(SurfVersion) Or LV_Index = PresetRHR(SurfVersion) Or LV_Index = PresetIDL(SurfVersion) Then
                        If ModifiedParameters(LV_Index) = 0 Then
                            DataGridView1.Rows(LV_Index).Cells(2).Value = "N"
                        End If
                    ElseIf LV_Index = PresetBOP(SurfVersion) Then
                        If ModifiedParameters(LV_Index) = 0 Then
                            DataGridView1.Rows(LV_Index).Cells(2).Value = "Y"
                        End If
                    End If
                ElseIf LV_Index = PresetCuttOffD(SurfVersion) Or LV_Index = PresetUOF(SurfVersion) Or LV_Index = PresetUUF(SurfVersion) Or LV_Index = PresetUOV(SurfVersion) Or LV_Index = PresetUUV(SurfVersion) Or LV_Index = PresetGOF(SurfVersion) Or LV_Index = PresetGUF(SurfVersion) Or LV_Index = PresetGOV(SurfVersion) Or LV_Index = PresetGUV(SurfVersion) Or LV_Index = PresetOLD(SurfVersion) Or LV_Index = PresetDON(SurfVersion) Or LV_Index = PresetDOF(SurfVersion) Or LV_Index = PresetLOP(SurfVersion) Or LV_Index = PresetLOA(SurfVersion) Or LV_Index = PresetHTP(SurfVersion) Or LV_Index = PresetHTA(SurfVersion) Or LV_Index = PresetDCD(SurfVersion) Or LV_Index = PresetDSD(SurfVersion) Or LV_Index = PresetHiBat(SurfVersion) Or LV_Index = PresetLoBat(SurfVersion) Or LV_Index = PresetRHR(SurfVersion) Or LV_Index = PresetIDL(SurfVersion) Then
                    If DataGridView1.Rows(LV_Index).Cells(2).Value = 0 Then
                        DataGridView1.Rows(LV_Index).Cells(2).Value = "N"
                    End If
                ElseIf LV_Index = PresetBOP(SurfVersion) Then
                    If DataGridView1.Rows(LV_Index).Cells(2).Value = 0 Then
                        DataGridView1.Rows(LV_Index).Cells(2).Value = "Y"
                    End If
                End If
            ElseIf LV_Index = PresetCT(SurfVersion) Or LV_Index = PresetUserPass(SurfVersion) Or LV_Index = PresetClientPass(SurfVersion) Then
                ' A two-byte value with the high byte first, so bytes 3 and 232 give 3 * 256 + 232
                ' = 1000. The second byte is skipped below.
                If DataGridView1.Rows(LV_Index).Cells(2).Value <> ModifiedParameters(LV_Index) * 256 + ModifiedParameters(LV_Index + 1) Then
                    DataGridView1.Rows(LV_Index).Cells(2).Value = ModifiedParameters(LV_Index) * 256 + ModifiedParameters(LV_Index + 1)
                End If
                LV_Index = LV_Index + 1
            ElseIf LV_Index = PresetPhoneNb(SurfVersion) Then
                ' Nine bytes hold up to 18 digits, two per byte, with the high nibble first. A
                ' nibble of 10 ends the number. Example: bytes &H12 and &H3A give "123".
                tempstr = ""
                For i = 0 To 8
                    If ModifiedParameters(LV_Index + i) \ 16 = 10 Then Exit For
                    tempstr = tempstr & CStr(ModifiedParameters(LV_Index + i) \ 16)
                    If ModifiedParameters(LV_Index + i) Mod 16 = 10 Then Exit For
                    tempstr = tempstr & CStr(ModifiedParameters(LV_Index + i) Mod 16)
                Next
                If DataGridView1.Rows(LV_Index).Cells(2).Value <> tempstr Then
                    DataGridView1.Rows(LV_Index).Cells(2).Value = tempstr
                End If
                ' Skips the eight remaining phone bytes.
                LV_Index = LV_Index + 8
            ElseIf LV_Index = PresetSiteID(SurfVersion) Then
                tempstr = ""
                ' Each of the six bytes is either a digit from 0 to 9 or, from 10 up, an entry of
                ' Letters offset by 10, so 10 maps to Letters(0) and 12 to Letters(2). The cell is
                ' read through CStr so that the comparison is done as text.
                For i = 0 To 5
                    If ModifiedParameters(LV_Index + i) > 9 Then
                        tempstr = tempstr & Letters(ModifiedParameters(i + LV_Index) - 10)
                    Else
                        tempstr = tempstr & CStr(ModifiedParameters(LV_Index + i))
                    End If
                Next
                If CStr(DataGridView1.Rows(LV_Index).Cells(2).Value) <> tempstr Then
                    DataGridView1.Rows(LV_Index).Cells(2).Value = tempstr
                End If
                ' Skips the five remaining site ID bytes.
                LV_Index = LV_Index + 5
            ElseIf LV_Index = PresetServerName(SurfVersion) Then
                tempstr = ""
                ' Uses the same character decoding over 30 bytes. This row is addressed through
                ' DGV_PresetServerName rather than LV_Index.
                For i = 0 To 29
                    If ModifiedParameters(LV_Index + i) > 9 Then
                        tempstr = tempstr & Letters(ModifiedParameters(i + LV_Index) - 10)
                    Else
                        tempstr = tempstr & CStr(ModifiedParameters(LV_Index + i))
                    End If
                Next
                If CStr(DataGridView1.Rows(DGV_PresetServerName).Cells(2).Value) <> tempstr Then
                    DataGridView1.Rows(DGV_PresetServerName).Cells(2).Value = tempstr
                End If
                ' Skips the 29 remaining server name bytes.
                LV_Index = LV_Index + 29
            ElseIf LV_Index = PresetIPAddr(SurfVersion) Or LV_Index = PresetSubnetMask(SurfVersion) Or LV_Index = PresetGateway(SurfVersion) Or LV_Index = PresetServerIp(SurfVersion) Then
                tempstr = ModifiedParameters(LV_Index) & "." & ModifiedParameters(LV_Index + 1) & "." & ModifiedParameters(LV_Index + 2) & "." & ModifiedParameters(LV_Index + 3)
                If LV_Index = PresetServerIp(SurfVersion) Then
                    temp_int = DGV_PresetServerIp
                Else
                    temp_int = LV_Index
                End If
                If tempstr <> CStr(DataGridView1.Rows(temp_int).Cells(2).Value) Then
                    DataGridView1.Rows(temp_int).Cells(2).Value = tempstr
                End If
                ' Skips the three remaining address bytes.
                LV_Index = LV_Index + 3
            ElseIf LV_Index = PresetHourMeter(SurfVersion) Then
                ' The ECU choice is read from Rec_Byte at ECUIndex, not from ModifiedParameters.
                ' With no ECU, the two-byte hour count (high byte first) is shown and made
                ' editable. With an ECU, the cell shows "------" and is locked.
                If Rec_Byte(ECUIndex(SurfVersion)) = NoECU Then
                    longtemp = ModifiedParameters(LV_Index) * 256 + ModifiedParameters(LV_Index + 1)
                    ' The numeric comparison runs only when the cell does not hold the "------"
                    ' placeholder, since that text cannot be converted to a number. The
                    ' placeholder is replaced directly instead.
                    If CStr(DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).Value) <> "------" Then
                        If longtemp <> DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).Value Then
                            DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).Value = longtemp
                        End If
                        DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = False
                    Else
                        DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).Value = longtemp
                        DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = False
                    End If
                Else
                    DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).Value = "------"
                    DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = True
                End If
                ' Skips the hour meter's low byte.
                LV_Index = LV_Index + 1
            ElseIf LV_Index = PresetKWHr(SurfVersion) Then
                ' Four bytes with the high byte first, computed as (b0 * 256 + b1) * 65536 + (b2 *
                ' 256 + b3). For example, 0, 1, 0, 2 give 65536 + 2 = 65538. The result is kept in
                ' the longtemp field.
                longtemp = (ModifiedParameters(LV_Index + 1) + (ModifiedParameters(LV_Index) * 256)) * 65536 + (ModifiedParameters(LV_Index + 3) + (ModifiedParameters(LV_Index + 2) * 256))
                If longtemp <> DataGridView1.Rows(DGV_PresetKWHr).Cells(2).Value Then
                    DataGridView1.Rows(DGV_PresetKWHr).Cells(2).Value = longtemp
                End If
                ' Skips the three remaining bytes. PresetKWHr is the loop's end value, so Next
                ' then ends the loop.
                LV_Index = LV_Index + 4
            End If
        Next
    End Sub
End Class
