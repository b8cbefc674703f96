' Copies the decoded parameter bytes in Preset_Values into the value column of DataGridView1, and
' shows or hides, or locks or unlocks, the rows that depend on them. One loop walks the preset
' indexes up to the kWh counter and matches each index against per-version index tables such as
' PresetDHCP(SurfVersion). Combo parameters pick an item by their stored value and plain numbers
' are copied as they are. Multi-byte fields are built from consecutive bytes, and the loop index
' then jumps past the bytes used. Schedule times go to the Date1, time1, readytime and standbytime
' pickers, each visibility change is followed by AlternateRowColor, and the oil-hour counter from
' Rec_Byte is written last.
Imports System.Management

Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form


#Region "Parameter Communication"

    ''' <summary>
    ''' Needs Preset_Values already filled for SurfVersion, and needs a grid row at each visited
    ''' index, because several branches address row i directly.
    ''' </summary>
    Private Sub ParameterUpdateInTable()
        ' The loop index is a Byte that the branches advance by hand, so the upper bound
        ' PresetKWHr(SurfVersion) plus every skip must stay within 0 to 255. The bound is read
        ' once, when the loop starts.
        Dim i As Byte
        Dim j, k, l, m, n As Integer
        ' temp2 holds the text built for the phone, site ID, server name and IP fields before it
        ' is compared with the cell.
        Dim temp2 As String
        'Start Writing Values in Table
        For i = 0 To PresetKWHr(SurfVersion)
            ' A previous pass may have left "N" or "Y" in a cell (see the zero handling further
            ' down). Resetting the cell to 0 keeps the numeric comparisons below from meeting a
            ' letter.
            If (CStr(DataGridView1.Rows(i).Cells(2).Value) = "n") Or _
               (CStr(DataGridView1.Rows(i).Cells(2).Value) = "N") Or _
               (CStr(DataGridView1.Rows(i).Cells(2).Value) = "y") Or _
               (CStr(DataGridView1.Rows(i).Cells(2).Value) = "Y") Then

                ' Runs for every row, including combo rows, before that row's own branch
                ' overwrites the value.
                DataGridView1.Rows(i).Cells(2).Value = 0
            End If
            If i = PresetAN1_AN2(SurfVersion) And SurfVersion = SurfVersionCode.SurfVI Then
                ' The low bits of the shared AN1/AN2 byte, masked with &HF, index AN1's
                ' combo items. Only SurfVersion 1 stores the two inputs packed this way.
                If CType(DataGridView1.Rows(DGV_Preset_AN1).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF) <> DataGridView1.Rows(DGV_Preset_AN1).Cells(2).Value Then

                    ' For example, a stored byte of &H23 gives low nibble 3, so AN1 shows
                    ' Items(3). The cell is written only when it differs, so an unchanged value is
                    ' not rewritten.
                    DataGridView1.Rows(DGV_Preset_AN1).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN1).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF)

                End If

                ' The high nibble is masked and divided by &H10. For &H23 this gives &H20 / 16 =
                ' 2, so AN2 shows Items(1); any other high nibble shows Items(0).
                If (Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF0) / &H10 = 2 Then
                    DataGridView1.Rows(DGV_Preset_AN2).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN2).Cells(2), DataGridViewComboBoxCell).Items(1)

                Else
                    DataGridView1.Rows(DGV_Preset_AN2).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN2).Cells(2), DataGridViewComboBoxCell).Items(0)
                End If
            ElseIf i = PresetAN3_AN4(SurfVersion) And SurfVersion = SurfVersionCode.SurfVI Then

                ' Same packing as AN1/AN2: the low nibble of the AN3/AN4 byte indexes AN3's combo
                ' items.
                If CType(DataGridView1.Rows(DGV_Preset_AN3).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF) <> DataGridView1.Rows(DGV_Preset_AN3).Cells(2).Value Then

                    DataGridView1.Rows(DGV_Preset_AN3).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN3).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF)

                End If

                ' A high nibble of 2 selects AN4 item 1, anything else item 0. For example, &H13
                ' gives 1, so AN4 shows Items(0).
                If (Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF0) / &H10 = 2 Then

                    DataGridView1.Rows(DGV_Preset_AN4).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN4).Cells(2), DataGridViewComboBoxCell).Items(1)

                Else

                    DataGridView1.Rows(DGV_Preset_AN4).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN4).Cells(2), DataGridViewComboBoxCell).Items(0)
                End If

            ElseIf i = PresetG_PHC(SurfVersion) And SurfVersion = SurfVersionCode.SurfVI Then
                ' For SurfVI this branch catches G_PHC before the general combo list below, so
                ' that list's G_PHC test applies only to other versions.
                DataGridView1.Rows(DGV_PresetG_PHC).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetG_PHC).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(i))
            ElseIf (i = PresetOPS(SurfVersion)) Or _
                (i = PresetETS(SurfVersion)) Or _
                (i = PresetCHT(SurfVersion)) Or _
                ((i >= PresetLCL(SurfVersion)) And (i <= PresetI5(SurfVersion))) Or _
                (i = PresetECU(SurfVersion)) Or _
                (i = PresetSPD(SurfVersion)) Or _
                (i = PresetSurfMode(SurfVersion)) Or _
                (i = PresetModemType(SurfVersion)) Or _
                (i = PresetDHCP(SurfVersion)) Or _
                (i = PresetG_PHC(SurfVersion)) Or _
                ((i = PresetU_PHC(SurfVersion)) And SurfVersion = SurfVersionCode.SurfAMF) Then

                ' General combo parameters: the stored byte is used directly as the item index, so
                ' it must be less than that cell's item count. U_PHC is included only for SurfAMF.
                If CType(DataGridView1.Rows(i).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(i)) <> DataGridView1.Rows(i).Cells(2).Value Then

                    DataGridView1.Rows(i).Cells(2).Value = CType(DataGridView1.Rows(i).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(i))
                End If
                ' Only DHCP, SurfMode, ModemType, O1 to O6 and ECU get extra row handling below,
                ' and only when their index also passes the list above.
                If i = PresetDHCP(SurfVersion) Then

                    ' A non-zero DHCP value hides the IP address, subnet mask and gateway rows. A
                    ' zero value shows them for manual entry.
                    If Preset_Values(PresetDHCP(SurfVersion)) <> 0 Then
                        DataGridView1.Rows(DGV_PresetIPAddr).Visible = False
                        DataGridView1.Rows(DGV_PresetSubnetMask).Visible = False
                        DataGridView1.Rows(DGV_PresetGateway).Visible = False
                    Else

                        DataGridView1.Rows(DGV_PresetIPAddr).Visible = True
                        DataGridView1.Rows(DGV_PresetSubnetMask).Visible = True
                        DataGridView1.Rows(DGV_PresetGateway).Visible = True

                    End If
                    AlternateRowColor()
                ElseIf i = PresetSurfMode(SurfVersion) Then

                    ' Mode values of 2 and above enable the ES parameters, and 0 or 1 disable
                    ' them.
                    If Preset_Values(PresetSurfMode(SurfVersion)) >= 2 Then
                        EnableAllESParameters()

                    Else
                        DisableAllESParameters()

                    End If
                    AlternateRowColor()

                ElseIf i = PresetModemType(SurfVersion) Then

                    ' The phone number row is shown only when the modem type equals the GSM item
                    ' index for this version.
                    If Preset_Values(PresetModemType(SurfVersion)) = GSMComboboxIndex(SurfVersion) Then
                        DataGridView1.Rows(DGV_PresetPhoneNb).Visible = True
                    Else

                        DataGridView1.Rows(DGV_PresetPhoneNb).Visible = False
                    End If
                    AlternateRowColor()
                ElseIf (i >= PresetO1(SurfVersion)) And (i <= PresetO6(SurfVersion)) Then
                    ' All six output bytes are recounted whenever any one of O1 to O6 is visited,
                    ' so the last visit in a pass decides the row visibility.
                    preheatOutput = 0
                    cutOffOutput = 0
                    dummyLoadOutput = 0

                    ' Output codes 1, 7 and 10 are counted as preheat, cutoff and dummy load. For
                    ' example, outputs 1, 0, 10, 10, 0, 0 give preheat 1, cutoff 0 and dummy load
                    ' 2.
                    For j = 0 To 5
                        'Preheat
                        If Preset_Values(PresetO1(SurfVersion) + j) = 1 Then
                            preheatOutput += 1
                            'Cutoff
                        ElseIf Preset_Values(PresetO1(SurfVersion) + j) = 7 Then
                            cutOffOutput += 1
                            'Dummy Load
                        ElseIf Preset_Values(PresetO1(SurfVersion) + j) = 10 Then
                            dummyLoadOutput += 1
                        End If
                    Next
                    'Preheat
                    If preheatOutput > 0 Then
                        ' A row is shown if at least one output uses its function, and hidden
                        ' otherwise.
                        DataGridView1.Rows(DGV_PresetPRH).Visible = True
                    Else
                        DataGridView1.Rows(DGV_PresetPRH).Visible = False
                    End If
                    'Cutoff
                    If cutOffOutput > 0 Then
                        DataGridView1.Rows(DGV_PresetCuttOffD).Visible = True


                    Else
                        DataGridView1.Rows(DGV_PresetCuttOffD).Visible = False
                    End If
                    'Dummy Load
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

                ElseIf i = PresetECU(SurfVersion) Then

                    ' Any ECU other than NoECU locks OPS, ETS and the hour meter, because those
                    ' come from the ECU. With NoECU they become editable.
                    If Preset_Values(PresetECU(SurfVersion)) <> NoECU Then


                        ' Only the Volvo ECU shows APP, IDL and SPD, and only password types 1 and
                        ' 2 may edit them together with the ECU cell.
                        If Preset_Values(PresetECU(SurfVersion)) = VolvoECU Then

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
                        ElseIf Preset_Values(PresetECU(SurfVersion)) <> VolvoECU Then

                            ' Any other ECU hides the three Volvo rows and locks them.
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

                    ' This check runs after the ECU settings above, so it wins over them. A
                    ' running engine locks ECU, IDL and SPD. A stopped engine unlocks them unless
                    ' the password type is 3.
                    If engine_running Then
                        DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True
                        DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True

                    Else
                        If engine_running = False And Not PasswordType = 3 Then

                            DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = False
                            DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = False
                            DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = False
                        End If
                    End If
                    AlternateRowColor()
                End If
            ElseIf i = PresetDate(SurfVersion) And SurfVersion = SurfVersionCode.SurfAMF Then
                'Start Date and time
                Dim Datepicker As New DateTimePicker
                ' Marks the stored date as the current modified value before the date and time
                ' fields are combined.
                ModifiedParameters(PresetDate(SurfVersion)) = Preset_Values(PresetDate(SurfVersion))
                Try
                    ' The text is built day/month/year and parsed as such in any culture. The
                    ' year is stored as an offset from 2000, so 24 becomes 2024. The hour is AmPm
                    ' * 12 plus hour Mod 12. Any text that does not parse
                    ' falls back to the current time.
                    Datepicker.Value = Date.ParseExact(Preset_Values(PresetDate(SurfVersion)).ToString() & "/" & Preset_Values(PresetMonth(SurfVersion)).ToString() & "/" & (Preset_Values(PresetYear(SurfVersion)) + 2000).ToString() & " " & ((Preset_Values(PresetAmPm(SurfVersion)) * 12) + (Preset_Values(PresetHour(SurfVersion)) Mod 12)).ToString() & ":" & Preset_Values(PresetMinutes(SurfVersion)).ToString() & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    Datepicker.Value = System.DateTime.Now
                End Try
                ' The same parsed value feeds both the date picker and the time picker.
                Date1.Value = Datepicker.Value
                time1.Value = Datepicker.Value
                ' Five extra steps, plus the loop's own step, move past the six indexes starting
                ' at PresetDate, which this branch has already read as one timestamp.
                i = i + 5
                'End Start Date
            ElseIf i = PresetReadyHour(SurfVersion) Then
                'Start Ready Hour
                If Preset_Values(i) > 12 Then
                    ' An hour byte above 12 selects combo item 1 and hides the ready minutes and
                    ' standby hour rows. Otherwise item 0 is selected and both rows are shown.
                    ' This branch does not skip the next index.
                    DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = False
                    DataGridView1.Rows(DGV_PresetStandByHour).Visible = False
                    DataGridView1.Rows(DGV_PresetReadyHour).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyHour).Cells(2), DataGridViewComboBoxCell).Items(1)
                Else
                    DataGridView1.Rows(DGV_PresetReadyMinutes).Visible = True
                    DataGridView1.Rows(DGV_PresetStandByHour).Visible = True
                    DataGridView1.Rows(DGV_PresetReadyHour).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyHour).Cells(2), DataGridViewComboBoxCell).Items(0)
                End If
                AlternateRowColor()
                'End Ready hour
            ElseIf i = PresetReadyMinutes(SurfVersion) Then
                'Ready Hour and Ready Minutes
                Dim ReadyDisplayTimePicker As New DateTimePicker
                Try
                    ' Uses the stored date with the ready AM/PM, hour and minutes. For example,
                    ' AmPm 1, hour 3 and minutes 30 give 15:30. Unparseable values fall back to
                    ' the current time.
                    ReadyDisplayTimePicker.Value = Date.ParseExact(Preset_Values(PresetDate(SurfVersion)).ToString() & "/" & Preset_Values(PresetMonth(SurfVersion)).ToString() & "/" & (Preset_Values(PresetYear(SurfVersion)) + 2000).ToString() & " " & ((Preset_Values(PresetReadyAmPm(SurfVersion)) * 12) + (Preset_Values(PresetReadyHour(SurfVersion)) Mod 12)).ToString() & ":" & Preset_Values(PresetReadyMinutes(SurfVersion)).ToString() & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    ReadyDisplayTimePicker.Value = System.DateTime.Now
                End Try
                readytime.Value = ReadyDisplayTimePicker.Value
                ' Steps past the index after ReadyMinutes, which was already used in building
                ' readytime.
                i = i + 1
            ElseIf i = PresetStandByHour(SurfVersion) Then
                'Start Standby hrs and StandbyMinutes
                Dim StandByDisplayTimePicker As New DateTimePicker
                Try
                    ' Same construction with the standby AM/PM, hour and minutes, built on the
                    ' stored date.
                    StandByDisplayTimePicker.Value = Date.ParseExact(Preset_Values(PresetDate(SurfVersion)).ToString() & "/" & Preset_Values(PresetMonth(SurfVersion)).ToString() & "/" & (Preset_Values(PresetYear(SurfVersion)) + 2000).ToString() & " " & ((Preset_Values(PresetStandByAmPm(SurfVersion)) * 12) + (Preset_Values(PresetStandByHour(SurfVersion)) Mod 12)).ToString() & ":" & Preset_Values(PresetStandByMinutes(SurfVersion)).ToString() & ":00", "d/M/yyyy H:m:ss", Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    StandByDisplayTimePicker.Value = System.DateTime.Now
                End Try
                ' The loop then jumps two extra indexes past the standby hour, whose neighbouring
                ' fields have been used in this timestamp.
                standbytime.Value = StandByDisplayTimePicker.Value
                ' End Standby hrs and StandbyMinutes
                i = i + 2
            ElseIf i = PresetReadyDays(SurfVersion) Then
                'Start Ready Days
                ModifiedParameters(PresetReadyDays(SurfVersion)) = Preset_Values(PresetReadyDays(SurfVersion))
                ' ReadyDays is a bit field: bit 7 selects the combo item for the ReadyDays row
                ' itself, and bits 0 to 6 set the seven day rows.
                DataGridView1.Rows(DGV_PresetReadyDays).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyDays).Cells(2), DataGridViewComboBoxCell).Items((Preset_Values(PresetReadyDays(SurfVersion)) And &H80) >> 7)

                For j = 0 To 6
                    ' Bit j, shifted down to 0 or 1, selects the item for the row at offset j from
                    ' DGV_PresetReadySunday. For example, &H85 sets bits 0 and 2, giving item 1 at
                    ' offsets 0 and 2 and item 0 elsewhere.
                    DataGridView1.Rows(DGV_PresetReadySunday + j).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetReadyDays + j).Cells(2), DataGridViewComboBoxCell).Items((Preset_Values(PresetReadyDays(SurfVersion)) And (1 << j)) >> j)
                Next
                ' When bit 7 is set, all seven day rows are hidden, so &H85 hides them whatever
                ' bits 0 to 6 hold.
                If (Preset_Values(PresetReadyDays(SurfVersion)) And &H80) = &H80 Then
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
                'End Ready Days
            ElseIf i = PresetWeeklyExercise(SurfVersion) Then
                'Start Exercise
                If CType(DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(i)) <> DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2).Value Then

                    ' The stored byte indexes the weekly exercise combo, and the cell is written
                    ' only when it differs.
                    DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2).Value = CType(DataGridView1.Rows(DGV_PresetWeeklyExercise).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(i))
                End If

                ' Thirteen extra steps move the loop past the fourteen indexes that start at
                ' PresetWeeklyExercise.
                i = i + 13
                'End Exercise
            ElseIf (i <> PresetCT(SurfVersion)) And _
                (i <> PresetUserPass(SurfVersion)) And _
                (i <> PresetClientPass(SurfVersion)) And _
                (i <> PresetPhoneNb(SurfVersion)) And _
                (i <> PresetSiteID(SurfVersion)) And _
                (i <> PresetServerName(SurfVersion)) And _
                (i <> PresetIPAddr(SurfVersion)) And _
                (i <> PresetSubnetMask(SurfVersion)) And _
                (i <> PresetGateway(SurfVersion)) And _
                (i <> PresetServerIp(SurfVersion)) And _
                (i <> PresetHourMeter(SurfVersion)) And _
                (i <> PresetKWHr(SurfVersion)) And _
            (((i < PresetDate(SurfVersion)) Or (i > PresetAmPm(SurfVersion))) And SurfVersion = SurfVersionCode.SurfAMF Or SurfVersion = SurfVersionCode.SurfVI) Then

                ' Plain numeric parameters: every index not handled elsewhere is copied as is.
                ' Because And binds tighter than Or, the date-range exclusion applies only to
                ' SurfAMF. SurfVI always passes, and any other version never enters this branch.
                If DataGridView1.Rows(i).Cells(2).Value <> Preset_Values(i) Then
                    DataGridView1.Rows(i).Cells(2).Value = Preset_Values(i)
                End If
                ' For these parameters a stored 0 is shown as "N" in place of the number. The
                ' letter is turned back into 0 at the top of the next pass.
                If (i = PresetCuttOffD(SurfVersion)) Or _
                (i = PresetUOF(SurfVersion)) Or _
                (i = PresetUUF(SurfVersion)) Or _
                (i = PresetUOV(SurfVersion)) Or _
                (i = PresetUUV(SurfVersion)) Or _
                (i = PresetGOF(SurfVersion)) Or _
                (i = PresetGUF(SurfVersion)) Or _
                (i = PresetGOV(SurfVersion)) Or _
                (i = PresetGUV(SurfVersion)) Or _
                (i = PresetOLD(SurfVersion)) Or _
                (i = PresetDON(SurfVersion)) Or _
                (i = PresetDOF(SurfVersion)) Or _
                (i = PresetLOP(SurfVersion)) Or _
                (i = PresetLOA(SurfVersion)) Or _
                (i = PresetHTP(SurfVersion)) Or _
                (i = PresetHTA(SurfVersion)) Or _
                (i = PresetDCD(SurfVersion)) Or _
                (i = PresetDSD(SurfVersion)) Or _
                (i = PresetHiBat(SurfVersion)) Or _
                (i = PresetLoBat(SurfVersion)) Or _
                (i = PresetRHR(SurfVersion)) Or _
                (i = PresetIDL(SurfVersion)) Then
                    If Preset_Values(i) = 0 Then
                        DataGridView1.Rows(i).Cells(2).Value = "N"
                    End If
                ElseIf i = PresetBOP(SurfVersion) Then
                    ' For BOP a stored 0 is shown as "Y" in place of "N".
                    If Preset_Values(i) = 0 Then
                        DataGridView1.Rows(i).Cells(2).Value = "Y"
                    End If
                End If
            ElseIf (i = PresetCT(SurfVersion)) Or _
            (i = PresetUserPass(SurfVersion)) Or _
            (i = PresetClientPass(SurfVersion)) Then
                ' Two-byte values are stored high byte first. For example, 18 and 52 give 18 * 256
                ' + 52 = 4660.
                If DataGridView1.Rows(i).Cells(2).Value <> Preset_Values(i) * 256 + Preset_Values(i + 1) Then
                    DataGridView1.Rows(i).Cells(2).Value = Preset_Values(i) * 256 + Preset_Values(i + 1)
                End If
                ' Skips the low byte that was just combined.
                i = i + 1

            ElseIf (i = PresetPhoneNb(SurfVersion)) Then
                'phone number
                temp2 = ""
                ' The phone number is packed two decimal digits per byte, high nibble first, in up
                ' to nine bytes (18 digits). A nibble of 10 ends the number, so &H5A adds "5" and
                ' stops.
                For k = 0 To 8
                    If Preset_Values(k + i) \ 16 = 10 Then
                        Exit For
                    End If
                    temp2 = temp2 & (Preset_Values(k + i) \ 16)
                    If Preset_Values(k + i) Mod 16 = 10 Then
                        Exit For
                    End If
                    temp2 = temp2 & (Preset_Values(k + i) Mod 16)
                Next k

                If CStr(DataGridView1.Rows(i).Cells(2).Value) <> temp2 Then
                    DataGridView1.Rows(i).Cells(2).Value = temp2
                End If
                ' The loop moves past all nine phone bytes, whether or not the number ended early.
                i = i + 8

            ElseIf (i = PresetSiteID(SurfVersion)) Then
                'Site ID
                temp2 = ""
                ' Site ID bytes 0 to 9 are appended as digits. Larger values are mapped through
                ' Letters at value minus 10, so 10 gives Letters(0).
                For l = 0 To 5
                    If Preset_Values(l + i) > 9 Then
                        temp2 = temp2 + Letters(Preset_Values(l + i) - 10)
                    Else
                        temp2 = temp2 & (Preset_Values(l + i))
                    End If
                Next l

                If CStr(DataGridView1.Rows(i).Cells(2).Value) <> temp2 Then
                    DataGridView1.Rows(i).Cells(2).Value = temp2
                End If
                ' Skips the rest of the six site ID bytes.
                i = i + 5


            ElseIf (i = PresetServerName(SurfVersion)) Then
                'PresetServerName
                temp2 = ""
                ' The server name uses the same digit-or-Letters encoding over 30 bytes. Every
                ' byte is converted, with no terminator.
                For m = 0 To 29
                    If Preset_Values(m + i) > 9 Then
                        temp2 = temp2 + Letters(Preset_Values(m + i) - 10)
                    Else
                        temp2 = temp2 & (Preset_Values(m + i))
                    End If

                Next m

                ' The text is written to the DGV_PresetServerName row, not to row i.
                If CStr(DataGridView1.Rows(DGV_PresetServerName).Cells(2).Value) <> temp2 Then
                    DataGridView1.Rows(DGV_PresetServerName).Cells(2).Value = temp2
                End If
                i = i + 29
            ElseIf (i = PresetIPAddr(SurfVersion)) Or (i = PresetSubnetMask(SurfVersion)) Or (i = PresetGateway(SurfVersion)) Or (i = PresetServerIp(SurfVersion)) Then

                temp2 = Preset_Values(i) & "." & Preset_Values(i + 1) & "." & Preset_Values(i + 2) & "." & Preset_Values(i + 3)

                If (i = PresetServerIp(SurfVersion)) Then
                    ' Server IP has its own grid row. IP address, subnet mask and gateway use row
                    ' i, so for those the grid row must match the preset index.
                    n = DGV_PresetServerIp
                Else
                    n = i
                End If
                If temp2 <> CStr(DataGridView1.Rows(n).Cells(2).Value) Then
                    DataGridView1.Rows(n).Cells(2).Value = temp2
                End If
                ' Skips the three remaining address bytes.
                i = i + 3
            ElseIf i = PresetHourMeter(SurfVersion) Then
                'PresetHourMeter
                If Rec_Byte(ECUIndex(SurfVersion)) = NoECU Then

                    ' Without an ECU, the hour meter is two bytes, low byte first. For example, 16
                    ' and 39 give 16 + 39 * 256 = 10000.
                    longtemp = Preset_Values(i) + Preset_Values(i + 1) * 256
                    ' When the cell still shows the "------" placeholder from an ECU reading, the
                    ' number is written without comparison, so the placeholder is never compared
                    ' numerically.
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

                    ' With an ECU reported in Rec_Byte, the hour meter shows "------" and is
                    ' locked.
                    DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).Value = "------"
                    DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = True

                End If
                ' Skips the high byte of the hour meter.
                i = i + 1
            ElseIf i = PresetKWHr(SurfVersion) Then
                ' Four bytes, low word first and low byte first within each word. For example, 16,
                ' 39, 1, 0 give 1 * 65536 + 10000 = 75536.
                longtemp = (Preset_Values(i + 2) + Preset_Values(i + 3) * 256) * 65536 + Preset_Values(i) + Preset_Values(i + 1) * 256
                If longtemp <> DataGridView1.Rows(DGV_PresetKWHr).Cells(2).Value Then

                    DataGridView1.Rows(DGV_PresetKWHr).Cells(2).Value = longtemp
                End If
                ' Moves the index past the counter. Because PresetKWHr is the loop bound, the loop
                ' ends here.
                i = i + 4

            End If

        Next i
        ' Oil hours come from Rec_Byte rather than Preset_Values, as two bytes with the low byte
        ' first. They are written to column 1 of the reset row, not column 2.
        temp = Rec_Byte(OilHrIndex(SurfVersion)) + (Rec_Byte(OilHrIndex(SurfVersion) + 1) * 256)
        ' As with the other cells, the value is written only when it differs from what is shown.
        If temp <> DataGridView1.Rows(DGV_RstOilh).Cells(1).Value Then
            DataGridView1.Rows(DGV_RstOilh).Cells(1).Value = temp
        End If


    End Sub


#End Region

End Class
