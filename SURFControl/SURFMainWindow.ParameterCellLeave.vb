' Checks and stores one edit to the value column of the preset parameter grid, whenever the user
' leaves or validates a cell. The typed text is normalised first: blank, N or Y becomes 0, and
' per-row limits are applied. The value is then turned into one or more bytes and compared with
' Preset_Values; changed bytes go into ModifiedParameters and are flagged in ParametersToUpdate,
' and most branches clear the flags when nothing changed. Many rows use the grid row index itself
' as the byte address, while others look up their address in tables indexed by SurfVersion. Last,
' a stored 0 is shown again as the N or Y text that some rows display.
Imports System.IO.Ports
Imports System.Deployment.Application
Imports System.Management
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both CellLeave and CellValidating are wired here, so the handler can run more than once for
    ''' one edit. The parameter is typed EventArgs so one signature fits both events, and all data
    ''' is read from CurrentCell and EditingControl rather than from the event arguments.
    ''' </summary>
    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CellLeave, DataGridView1.CellValidating

        ' Only the value column (index 2) is handled, and only while an editing control exists, so
        ' moving through the grid without editing changes nothing.
        If DataGridView1.CurrentCell.ColumnIndex = 2 And Not DataGridView1.EditingControl Is Nothing Then

            ' Blank text becomes 0 so that the numeric comparisons below have something to
            ' convert. Those comparisons convert the string to a number by late binding, so any
            ' other non-numeric text would fail at them.
            If DataGridView1.EditingControl.Text = "" Then
                DataGridView1.EditingControl.Text = 0
            ElseIf DataGridView1.EditingControl.Text = "n" Or DataGridView1.EditingControl.Text = "N" Or DataGridView1.EditingControl.Text = "y" Or DataGridView1.EditingControl.Text = "Y" Then
                DataGridView1.EditingControl.Text = 0
            End If

            ' On the RSP row, when the stored ECU selection equals PerkinsECU, the value is held
            ' to 1..255: 0 becomes 1 and 300 becomes 255.
            If DataGridView1.CurrentCell.RowIndex = DGV_PresetRSP And Preset_Values(PresetECU(SurfVersion)) = PerkinsECU Then
                If DataGridView1.EditingControl.Text = 0 Then
                    DataGridView1.EditingControl.Text = 1
                ElseIf DataGridView1.EditingControl.Text > 255 Then
                    DataGridView1.EditingControl.Text = 255
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetStarter Or DataGridView1.CurrentCell.RowIndex = DGV_PresetbET Or DataGridView1.CurrentCell.RowIndex = DGV_PresetAttempts Or DataGridView1.CurrentCell.RowIndex = DGV_PresetByPD Then
                ' These four rows share the same 1..255 range: 0 is raised to 1 and anything above
                ' 255 is cut to 255.
                If DataGridView1.EditingControl.Text = 0 Then
                    DataGridView1.EditingControl.Text = 1
                ElseIf DataGridView1.EditingControl.Text > 255 Then
                    DataGridView1.EditingControl.Text = 255
                End If

                ' The starter value must be above the BOP cell value unless BOP shows Y, which is
                ' its zero form. Example: BOP 3 and starter 2 gives starter 4, while starter 5 is
                ' kept.
                If DataGridView1.CurrentCell.RowIndex = DGV_PresetStarter Then
                    If Not CStr(DataGridView1.Rows(DGV_PresetBOP).Cells(2).Value) = "Y" And Not CStr(DataGridView1.Rows(DGV_PresetBOP).Cells(2).Value) = "y" And DataGridView1.EditingControl.Text < DataGridView1.Rows(DGV_PresetBOP).Cells(2).Value Then
                        DataGridView1.EditingControl.Text = DataGridView1.Rows(DGV_PresetBOP).Cells(2).Value + 1
                    End If
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetBOP Then
                ' BOP accepts 0..5, and a typed Y is its zero form.
                If DataGridView1.EditingControl.Text = "Y" Or DataGridView1.EditingControl.Text = "y" Then
                    DataGridView1.EditingControl.Text = 0
                End If
                If DataGridView1.EditingControl.Text > 5 Then
                    DataGridView1.EditingControl.Text = 5
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetDCD Then
                ' DCD ends up either 0 or 10..26. Values above 26 are cut to 26 and anything under
                ' 10 collapses to 0, so 7 becomes 0 and 30 becomes 26.
                If DataGridView1.EditingControl.Text = "N" Or DataGridView1.EditingControl.Text = "n" Then
                    DataGridView1.EditingControl.Text = 0
                End If
                If DataGridView1.EditingControl.Text > 26 Then
                    DataGridView1.EditingControl.Text = 26
                End If
                If DataGridView1.EditingControl.Text < 10 Then
                    DataGridView1.EditingControl.Text = 0
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetDSD Then
                ' DSD follows the same pattern with 0 or 5..10: 3 becomes 0 and 12 becomes 10.
                If DataGridView1.EditingControl.Text = "N" Or DataGridView1.EditingControl.Text = "n" Then
                    DataGridView1.EditingControl.Text = 0
                End If
                If DataGridView1.EditingControl.Text > 10 Then
                    DataGridView1.EditingControl.Text = 10
                End If
                If DataGridView1.EditingControl.Text < 5 Then
                    DataGridView1.EditingControl.Text = 0
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetAPP Then
                ' APP is capped at 100 and has no lower check here.
                If DataGridView1.EditingControl.Text > 100 Then
                    DataGridView1.EditingControl.Text = 100
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetCT Or DataGridView1.CurrentCell.RowIndex = DGV_PresetOPS Or DataGridView1.CurrentCell.RowIndex = DGV_PresetETS Or DataGridView1.CurrentCell.RowIndex = DGV_PresetCHT Or DataGridView1.CurrentCell.RowIndex >= DGV_PresetLCL And DataGridView1.CurrentCell.RowIndex <= DGV_PresetI5 Or DataGridView1.CurrentCell.RowIndex = DGV_PresetECU Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSPD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUserPass Or DataGridView1.CurrentCell.RowIndex = DGV_PresetClientPass Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSurfMode Or DataGridView1.CurrentCell.RowIndex = DGV_PresetModemType Or DataGridView1.CurrentCell.RowIndex = DGV_PresetPhoneNb Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSiteID Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDHCP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetIPAddr Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSubnetMask Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGateway Or DataGridView1.CurrentCell.RowIndex = DGV_PresetServerIp Or DataGridView1.CurrentCell.RowIndex = DGV_PresetServerName Or DataGridView1.CurrentCell.RowIndex = DGV_PresetU_PHC Or DataGridView1.CurrentCell.RowIndex = DGV_PresetG_PHC Or DataGridView1.CurrentCell.RowIndex >= DGV_PresetDate And DataGridView1.CurrentCell.RowIndex <= DGV_PresetWeeklyExercise Or DataGridView1.CurrentCell.RowIndex >= DGV_Preset_AN1 And DataGridView1.CurrentCell.RowIndex <= DGV_Preset_AN4 Or DataGridView1.CurrentCell.RowIndex = DGV_PresetHourMeter Or DataGridView1.CurrentCell.RowIndex = DGV_PresetKWHr Or DataGridView1.CurrentCell.RowIndex = DGV_RstOilh Then
            Else
                ' Every row not listed in the empty branch above is a single byte, so values over
                ' 255 are cut to 255. The listed rows hold multi-byte numbers, text, addresses,
                ' dates or combo choices and pass through unchanged. In that list And binds
                ' tighter than Or, so each >= ... <= pair is one range test.
                If DataGridView1.EditingControl.Text > 255 Then
                    DataGridView1.EditingControl.Text = 255
                End If
            End If

            ' These rows hold a 16-bit value spread over two consecutive bytes.
            If DataGridView1.CurrentCell.RowIndex = DGV_PresetCT Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUserPass Or DataGridView1.CurrentCell.RowIndex = DGV_PresetClientPass Or DataGridView1.CurrentCell.RowIndex = DGV_PresetHourMeter Then
                If DataGridView1.CurrentCell.RowIndex = DGV_PresetHourMeter Then
                    ' The hour meter address comes from the per-version table, and its current
                    ' value is read with the following byte as the high byte.
                    temp = (Preset_Values(PresetHourMeter(SurfVersion) + 1) * 256) + Preset_Values(PresetHourMeter(SurfVersion))
                Else
                    ' For CT and the two passwords the row index is the address itself, read with
                    ' that byte high and the next byte low; bytes 3 and 232 read as 1000.
                    temp = (Preset_Values(DataGridView1.CurrentCell.RowIndex) * 256) + Preset_Values(DataGridView1.CurrentCell.RowIndex + 1)
                End If

                ' A value equal to the stored one clears both flags, which withdraws any earlier
                ' pending edit of the same row.
                If (temp <> DataGridView1.EditingControl.Text) Then
                    ' The value is capped at 65530 before it is split.
                    If DataGridView1.EditingControl.Text() > 65530 Then
                        DataGridView1.EditingControl.Text = 65530
                    End If
                    If DataGridView1.CurrentCell.RowIndex = DGV_PresetHourMeter Then
                        ' The value is split by integer division and remainder by 256, so 1000
                        ' gives 3 and 232. Both bytes are flagged together so they go out as a
                        ' pair.
                        ModifiedParameters(PresetHourMeter(SurfVersion)) = DataGridView1.EditingControl.Text \ 256
                        ModifiedParameters(PresetHourMeter(SurfVersion) + 1) = DataGridView1.EditingControl.Text Mod 256
                        ParametersToUpdate(PresetHourMeter(SurfVersion)) = True
                        ParametersToUpdate(PresetHourMeter(SurfVersion) + 1) = True
                    Else
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex) = DataGridView1.EditingControl.Text \ 256
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + 1) = DataGridView1.EditingControl.Text Mod 256
                        ParametersToUpdate(DataGridView1.CurrentCell.RowIndex) = True
                        ParametersToUpdate(DataGridView1.CurrentCell.RowIndex + 1) = True
                    End If
                Else
                    ' An unchanged hour meter clears both of its flags.
                    If DataGridView1.CurrentCell.RowIndex = DGV_PresetHourMeter Then
                        ParametersToUpdate(PresetHourMeter(SurfVersion)) = False
                        ParametersToUpdate(PresetHourMeter(SurfVersion) + 1) = False
                    Else
                        ParametersToUpdate(DataGridView1.CurrentCell.RowIndex) = False
                        ParametersToUpdate(DataGridView1.CurrentCell.RowIndex + 1) = False
                    End If
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetKWHr Then
                ' The energy counter spans four bytes from PresetKWHr(SurfVersion). It is read as
                ' two 16-bit words, each low byte first, with the word at +2/+3 as the upper half:
                ' bytes 16,0,1,0 read as 1*65536 + 16 = 65552.
                longtemp = ((Preset_Values(PresetKWHr(SurfVersion) + 2) + (Preset_Values(PresetKWHr(SurfVersion) + 3) * 256)) * 65536) + Preset_Values(PresetKWHr(SurfVersion)) + (Preset_Values(PresetKWHr(SurfVersion) + 1) * 256)
                ' Any difference rewrites and flags all four bytes, and an equal value clears all
                ' four flags. Dividing by 65536 and by 256 gives the four byte parts.
                If longtemp <> DataGridView1.EditingControl.Text Then
                    ModifiedParameters(PresetKWHr(SurfVersion) + 1) = DataGridView1.EditingControl.Text \ 65536 Mod 256
                    ModifiedParameters(PresetKWHr(SurfVersion)) = DataGridView1.EditingControl.Text \ 65536 \ 256
                    ModifiedParameters(PresetKWHr(SurfVersion) + 3) = DataGridView1.EditingControl.Text Mod 65536 Mod 256
                    ModifiedParameters(PresetKWHr(SurfVersion) + 2) = (DataGridView1.EditingControl.Text Mod 65536) \ 256
                    ParametersToUpdate(PresetKWHr(SurfVersion) + 2) = True
                    ParametersToUpdate(PresetKWHr(SurfVersion) + 3) = True
                    ParametersToUpdate(PresetKWHr(SurfVersion)) = True
                    ParametersToUpdate(PresetKWHr(SurfVersion) + 1) = True
                Else
                    ParametersToUpdate(PresetKWHr(SurfVersion) + 3) = False
                    ParametersToUpdate(PresetKWHr(SurfVersion) + 2) = False
                    ParametersToUpdate(PresetKWHr(SurfVersion) + 1) = False
                    ParametersToUpdate(PresetKWHr(SurfVersion)) = False
                End If
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetIPAddr Or DataGridView1.CurrentCell.RowIndex = DGV_PresetServerIp Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSubnetMask Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGateway Then
                ' Address rows are typed as dotted quads and stored as four bytes, one per octet.
                Dim temp1, temp2, temp3, temp4 As Byte
                Dim tempaddress As Integer
                Dim testString As String

                temp1 = DataGridView1.EditingControl.Text.Substring(0, DataGridView1.EditingControl.Text.IndexOf("."))

                testString = DataGridView1.EditingControl.Text.Substring(DataGridView1.EditingControl.Text.IndexOf(".") + 1, DataGridView1.EditingControl.Text.Length - DataGridView1.EditingControl.Text.IndexOf(".") - 1)
                temp2 = testString.Substring(0, testString.IndexOf("."))
                testString = testString.Substring(testString.IndexOf(".") + 1, testString.Length - testString.IndexOf(".") - 1)

                temp3 = testString.Substring(0, testString.IndexOf("."))
                testString = testString.Substring(testString.IndexOf(".") + 1, testString.Length - testString.IndexOf(".") - 1)

                ' The fourth octet is everything left after the third dot.
                temp4 = testString.Substring(0, testString.Length)
                testString = ""


                ' The server IP address comes from the per-version table, while the other three
                ' address rows use the row index as their address.
                If DataGridView1.CurrentCell.RowIndex = DGV_PresetServerIp Then
                    tempaddress = PresetServerIp(SurfVersion)
                Else
                    tempaddress = DataGridView1.CurrentCell.RowIndex
                End If

                ' The four bytes are handled as a unit: one changed octet rewrites and flags all
                ' four.
                If Preset_Values(tempaddress) <> temp1 Or Preset_Values(tempaddress + 1) <> temp2 Or Preset_Values(tempaddress + 2) <> temp3 Or Preset_Values(tempaddress + 3) <> temp4 Then
                    ModifiedParameters(tempaddress) = temp1
                    ModifiedParameters(tempaddress + 1) = temp2
                    ModifiedParameters(tempaddress + 2) = temp3
                    ModifiedParameters(tempaddress + 3) = temp4
                    ParametersToUpdate(tempaddress) = True
                    ParametersToUpdate(tempaddress + 1) = True
                    ParametersToUpdate(tempaddress + 2) = True
                    ParametersToUpdate(tempaddress + 3) = True
                Else
                    ParametersToUpdate(tempaddress) = False
                    ParametersToUpdate(tempaddress + 1) = False
                    ParametersToUpdate(tempaddress + 2) = False
                    ParametersToUpdate(tempaddress + 3) = False
                End If

            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetPhoneNb Then
                ' The phone number is packed two digits per byte into nine bytes, with the first
                ' digit in the high nibble. Example: "12345" gives 0x12, 0x34, 0x5A, then six
                ' bytes of 0xAA, and at most 18 digits fit.
                Dim temp1 As String
                temp1 = DataGridView1.EditingControl.Text
                ' temporary counts the digits still to pack, while temp1 shrinks from the left as
                ' digits are used.
                temporary = Len(DataGridView1.EditingControl.Text)
                For i = 0 To 8
                    If temporary = 0 Then
                        ' Once the digits run out, the byte is filled with 170, which is 10 in
                        ' both nibbles.
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + i) = 170
                    ElseIf temporary = 1 Then
                        ' A single last digit goes in the high nibble with 10 in the low nibble,
                        ' so "5" gives 5*16+10 = 90.
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + i) = (Microsoft.VisualBasic.Left(temp1, 1) Mod 10) * 16 + 10
                        temporary -= 1
                    Else
                        ' Two digits d1 d2 become d1*16+d2, so "34" gives 52. Right then drops the
                        ' two digits just used.
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + i) = ((Microsoft.VisualBasic.Left(temp1, 2) \ 10) * 16) + (Microsoft.VisualBasic.Left(temp1, 2) Mod 10)
                        temporary -= 2
                        temp1 = Microsoft.VisualBasic.Right(temp1, temporary)
                    End If
                    ' All nine bytes are flagged every time, without any comparison against the
                    ' stored values.
                    ParametersToUpdate(DataGridView1.CurrentCell.RowIndex + i) = True
                Next
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetSiteID Then
                ' The site ID is six characters, stored one byte each starting at the row index.
                Dim temp1 As String
                temp1 = DataGridView1.EditingControl.Text

                ' Shorter entries are padded with spaces toward six characters, and each space
                ' becomes code 10 below.
                If Len(temp1) = 5 Then
                    temp1 = temp1 & " "
                ElseIf Len(temp1) = 4 Then
                    temp1 = temp1 & "  "
                ElseIf Len(temp1) = 3 Then
                    temp1 = temp1 & "   "
                ElseIf Len(temp1) = 2 Then
                    temp1 = temp1 & "    "
                ElseIf Len(temp1) = 1 Then
                    temp1 = temp1 & "     "
                ElseIf Len(temp1) = 0 Then
                    temp1 = temp1 & "     "
                End If


                ' Each character is coded as follows: digits 0..9 stay 0..9, letters of either
                ' case become 11..36 (A and a are both 11), and anything else, including space,
                ' becomes 10. Example: "AB1" gives 11, 12, 1, 10, 10, 10.
                For i = 0 To 5
                    If Asc(Microsoft.VisualBasic.Left(temp1, 1)) >= 48 And Asc(Microsoft.VisualBasic.Left(temp1, 1)) <= 57 Then
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + i) = Asc(Microsoft.VisualBasic.Left(temp1, 1)) - 48
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) >= 65 And Asc(Microsoft.VisualBasic.Left(temp1, 1)) <= 90 Then
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + i) = Asc(Microsoft.VisualBasic.Left(temp1, 1)) - 54
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) >= 97 And Asc(Microsoft.VisualBasic.Left(temp1, 1)) <= 122 Then
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + i) = Asc(Microsoft.VisualBasic.Left(temp1, 1)) - 86
                    Else
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex + i) = 10
                    End If
                    ' Right(temp1, 5 - i) drops the character just coded, leaving 5 - i
                    ' characters.
                    temp1 = Microsoft.VisualBasic.Right(temp1, 5 - i)
                    ParametersToUpdate(DataGridView1.CurrentCell.RowIndex + i) = True

                Next
            ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetServerName Then
                ' The server name takes 30 bytes starting at PresetServerName(SurfVersion).
                Dim temp1 As String
                Dim len1 As Integer
                temp1 = DataGridView1.EditingControl.Text
                len1 = temp1.Length
                ' All 30 bytes are first set to 60 and flagged, so every position after a shorter
                ' name is sent as 60.
                For i = 0 To 29
                    ModifiedParameters(PresetServerName(SurfVersion) + i) = 60
                    ParametersToUpdate(PresetServerName(SurfVersion) + i) = True
                Next

                ' Characters use the site ID coding, plus - as 39, / as 41, _ as 57, \ as 58 and .
                ' as 59. A character matching none of these leaves the 60 filler in its place.
                ' Example: "a.b" gives 11, 59, 12, then 60s.
                For i = 0 To len1 - 1
                    If Asc(Microsoft.VisualBasic.Left(temp1, 1)) >= 48 And Asc(Microsoft.VisualBasic.Left(temp1, 1)) <= 57 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = Asc(Microsoft.VisualBasic.Left(temp1, 1)) - 48
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) >= 65 And Asc(Microsoft.VisualBasic.Left(temp1, 1)) <= 90 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = Asc(Microsoft.VisualBasic.Left(temp1, 1)) - 54
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) >= 97 And Asc(Microsoft.VisualBasic.Left(temp1, 1)) <= 122 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = Asc(Microsoft.VisualBasic.Left(temp1, 1)) - 86
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) = 45 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = 39
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) = 47 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = 41
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) = 95 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = 57
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) = 92 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = 58
                    ElseIf Asc(Microsoft.VisualBasic.Left(temp1, 1)) = 46 Then
                        ModifiedParameters(PresetServerName(SurfVersion) + i) = 59
                    End If
                    ' This drops the character just coded; len1 - i - 1 is how many are left.
                    temp1 = Microsoft.VisualBasic.Right(temp1, len1 - i - 1)
                Next
            Else
                ' These rows are edited with a combo box, so the editor is cast to ComboBox and
                ' the stored byte is its SelectedIndex, with the row index as the address.
                If DataGridView1.CurrentCell.RowIndex = DGV_PresetOPS Or DataGridView1.CurrentCell.RowIndex = DGV_PresetETS Or DataGridView1.CurrentCell.RowIndex = DGV_PresetCHT Or DataGridView1.CurrentCell.RowIndex >= DGV_PresetLCL And DataGridView1.CurrentCell.RowIndex <= DGV_PresetI5 Or DataGridView1.CurrentCell.RowIndex = DGV_PresetECU Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSPD _
                    Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSurfMode Or DataGridView1.CurrentCell.RowIndex = DGV_PresetModemType Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDHCP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetU_PHC Or DataGridView1.CurrentCell.RowIndex >= DGV_PresetLCL And DataGridView1.CurrentCell.RowIndex <= DGV_PresetI5 Then
                    If Preset_Values(DataGridView1.CurrentCell.RowIndex) <> CType(DataGridView1.EditingControl, ComboBox).SelectedIndex Then
                        ModifiedParameters(DataGridView1.CurrentCell.RowIndex) = CType(DataGridView1.EditingControl, ComboBox).SelectedIndex

                        ParametersToUpdate(DataGridView1.CurrentCell.RowIndex) = True
                        ' A real change of U_PHC also resets UVoltageSelection to 0; an unchanged
                        ' choice leaves it alone.
                        If DataGridView1.CurrentCell.RowIndex = DGV_PresetU_PHC Then
                            UVoltageSelection = 0

                        End If
                    Else
                        ParametersToUpdate(DataGridView1.CurrentCell.RowIndex) = False
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetG_PHC Then
                    ' G_PHC works the same way but takes its address from the per-version table,
                    ' and a change resets GVoltageSelection.
                    If Preset_Values(PresetG_PHC(SurfVersion)) <> CType(DataGridView1.EditingControl, ComboBox).SelectedIndex Then
                        ModifiedParameters(PresetG_PHC(SurfVersion)) = CType(DataGridView1.EditingControl, ComboBox).SelectedIndex
                        ParametersToUpdate(PresetG_PHC(SurfVersion)) = True
                        GVoltageSelection = 0
                    Else
                        ParametersToUpdate(PresetG_PHC(SurfVersion)) = False
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex >= DGV_PresetReadyDays And DataGridView1.CurrentCell.RowIndex < DGV_PresetWeeklyExercise Then

                    ' Rows from ReadyDays up to, but not including, WeeklyExercise are on/off
                    ' choices packed into the single PresetReadyDays byte. Combo index 1 sets the
                    ' row's bit and index 0 clears it.
                    Dim dayindex, temp1 As Integer
                    dayindex = DataGridView1.CurrentCell.RowIndex - DGV_PresetReadyDays
                    temp1 = CType(DataGridView1.EditingControl, ComboBox).SelectedIndex
                    If dayindex = 0 Then
                        If temp1 = 1 Then
                            ' Bits are changed in ModifiedParameters rather than taken fresh from
                            ' Preset_Values, so edits to several day rows build up in the one
                            ' byte. Comparing with Preset_Values means only a change from the
                            ' stored bit marks the byte.
                            If (Preset_Values(PresetReadyDays(SurfVersion)) And &H80) = &H0 Then
                                ModifiedParameters(PresetReadyDays(SurfVersion)) = ModifiedParameters(PresetReadyDays(SurfVersion)) Or &H80
                                ParametersToUpdate(PresetReadyDays(SurfVersion)) = True
                            End If
                        ElseIf (Preset_Values(PresetReadyDays(SurfVersion)) And &H80) = &H80 Then
                            ModifiedParameters(PresetReadyDays(SurfVersion)) = ModifiedParameters(PresetReadyDays(SurfVersion)) And &H7F
                            ParametersToUpdate(PresetReadyDays(SurfVersion)) = True
                        End If
                    ElseIf (Preset_Values(PresetReadyDays(SurfVersion)) And (1 << dayindex - 1)) <> (temp1 << dayindex - 1) Then
                        If temp1 = 1 Then
                            ModifiedParameters(PresetReadyDays(SurfVersion)) = ModifiedParameters(PresetReadyDays(SurfVersion)) Or (1 << dayindex - 1)
                        ElseIf temp1 = 0 Then
                            ModifiedParameters(PresetReadyDays(SurfVersion)) = ModifiedParameters(PresetReadyDays(SurfVersion)) And Not (1 << dayindex - 1)
                        End If
                        ParametersToUpdate(PresetReadyDays(SurfVersion)) = True
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetWeeklyExercise Then
                    ' The weekly exercise byte is simply the selected index.
                    If Preset_Values(PresetWeeklyExercise(SurfVersion)) <> CType(DataGridView1.EditingControl, ComboBox).SelectedIndex Then
                        ModifiedParameters(PresetWeeklyExercise(SurfVersion)) = CType(DataGridView1.EditingControl, ComboBox).SelectedIndex
                        ParametersToUpdate(PresetWeeklyExercise(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetWeeklyExercise(SurfVersion)) = False
                    End If

                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetDate Then
                    ' On the date row the calendar value is split into day, month and year minus
                    ' 2000. The day byte is written with bit 7 set.
                    If Preset_Values(PresetDate(SurfVersion)) <> CType(DataGridView1.EditingControl, CalendarEditingControl).Value.Day Then
                        ModifiedParameters(PresetDate(SurfVersion)) = CType(DataGridView1.EditingControl, CalendarEditingControl).Value.Day Or &H80
                        ParametersToUpdate(PresetDate(SurfVersion)) = True
                    End If
                    ' A change of month, or of year below, also sets bit 7 on the day byte and
                    ' flags it, so the day byte is sent whenever any part of the date changes.
                    If Preset_Values(PresetMonth(SurfVersion)) <> CType(DataGridView1.EditingControl, CalendarEditingControl).Value.Month Then
                        ModifiedParameters(PresetMonth(SurfVersion)) = CType(DataGridView1.EditingControl, CalendarEditingControl).Value.Month
                        ParametersToUpdate(PresetMonth(SurfVersion)) = True
                        ModifiedParameters(PresetDate(SurfVersion)) = ModifiedParameters(PresetDate(SurfVersion)) Or &H80
                        ParametersToUpdate(PresetDate(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetMonth(SurfVersion)) = False
                    End If
                    If Preset_Values(PresetYear(SurfVersion)) <> CType(DataGridView1.EditingControl, CalendarEditingControl).Value.Year - 2000 Then
                        ModifiedParameters(PresetYear(SurfVersion)) = CType(DataGridView1.EditingControl, CalendarEditingControl).Value.Year - 2000
                        ParametersToUpdate(PresetYear(SurfVersion)) = True
                        ModifiedParameters(PresetDate(SurfVersion)) = ModifiedParameters(PresetDate(SurfVersion)) Or &H80
                        ParametersToUpdate(PresetDate(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetYear(SurfVersion)) = False
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetHour Then
                    ' The hour is stored in 12-hour form with a separate AmPm byte. The comparison
                    ' rebuilds a 24-hour value as hour Mod 12 + AmPm*12, so 12 with AmPm 1 reads
                    ' as 12, and 12 with AmPm 0 reads as 0.
                    If (Preset_Values(PresetHour(SurfVersion)) Mod 12 + (Preset_Values(PresetAmPm(SurfVersion)) * 12)) <> CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour Then
                        ' Conversion examples: 15 gives 3 with AmPm 1; 0 gives 0, then 12, with
                        ' AmPm 0; 12 gives 0, then 12, with AmPm 1.
                        If CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour >= 12 Then
                            ModifiedParameters(PresetHour(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour - 12
                            ModifiedParameters(PresetAmPm(SurfVersion)) = 1
                        Else
                            ModifiedParameters(PresetHour(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour
                            ModifiedParameters(PresetAmPm(SurfVersion)) = 0
                        End If
                        ' A zero hour is stored as 12, since 12-hour form never shows 0.
                        If ModifiedParameters(PresetHour(SurfVersion)) = 0 Then
                            ModifiedParameters(PresetHour(SurfVersion)) = 12
                        End If
                        ParametersToUpdate(PresetHour(SurfVersion)) = True
                        ParametersToUpdate(PresetAmPm(SurfVersion)) = True

                        ' A change of hour also sets bit 7 on the day byte, just as a date change
                        ' does.
                        ModifiedParameters(PresetDate(SurfVersion)) = ModifiedParameters(PresetDate(SurfVersion)) Or &H80
                        ParametersToUpdate(PresetDate(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetHour(SurfVersion)) = False
                        ParametersToUpdate(PresetAmPm(SurfVersion)) = False
                    End If
                    ' Minutes are stored unchanged, and a change of minutes also marks the day
                    ' byte.
                    If Preset_Values(PresetMinutes(SurfVersion)) <> CType(DataGridView1.EditingControl, TimeEditingControl).Value.Minute Then
                        ModifiedParameters(PresetMinutes(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Minute
                        ParametersToUpdate(PresetMinutes(SurfVersion)) = True

                        ModifiedParameters(PresetDate(SurfVersion)) = ModifiedParameters(PresetDate(SurfVersion)) Or &H80
                        ParametersToUpdate(PresetDate(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetMinutes(SurfVersion)) = False
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetReadyHour Then
                    ' On the ReadyHour row, index 0 writes 12 only when the stored byte is 13, and
                    ' any other index writes 13. So this row only ever writes 12 or 13.
                    If CType(DataGridView1.EditingControl, ComboBox).SelectedIndex = 0 Then
                        If Preset_Values(PresetReadyHour(SurfVersion)) = 13 Then
                            ModifiedParameters(PresetReadyHour(SurfVersion)) = 12
                            ParametersToUpdate(PresetReadyHour(SurfVersion)) = True
                        Else
                            ParametersToUpdate(PresetReadyHour(SurfVersion)) = False
                        End If
                    Else
                        If Preset_Values(PresetReadyHour(SurfVersion)) <> 13 Then
                            ModifiedParameters(PresetReadyHour(SurfVersion)) = 13
                            ParametersToUpdate(PresetReadyHour(SurfVersion)) = True
                        Else
                            ParametersToUpdate(PresetReadyHour(SurfVersion)) = False
                        End If
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetReadyMinutes Then
                    ' The ReadyMinutes row uses a time editor with both hour and minute. It
                    ' rewrites ReadyHour and ReadyAmPm with the same 12-hour conversion as the
                    ' clock, but does not touch the day byte.
                    If (Preset_Values(PresetReadyHour(SurfVersion)) Mod 12 + (Preset_Values(PresetReadyAmPm(SurfVersion)) * 12)) <> CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour Then
                        If CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour >= 12 Then
                            ModifiedParameters(PresetReadyHour(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour - 12
                            ModifiedParameters(PresetReadyAmPm(SurfVersion)) = 1
                        Else
                            ModifiedParameters(PresetReadyHour(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour
                            ModifiedParameters(PresetReadyAmPm(SurfVersion)) = 0
                        End If
                        If ModifiedParameters(PresetReadyHour(SurfVersion)) = 0 Then
                            ModifiedParameters(PresetReadyHour(SurfVersion)) = 12
                        End If

                        ParametersToUpdate(PresetReadyHour(SurfVersion)) = True
                        ParametersToUpdate(PresetReadyAmPm(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetReadyHour(SurfVersion)) = False
                        ParametersToUpdate(PresetReadyAmPm(SurfVersion)) = False
                    End If
                    If Preset_Values(PresetReadyMinutes(SurfVersion)) <> CType(DataGridView1.EditingControl, TimeEditingControl).Value.Minute Then
                        ModifiedParameters(PresetReadyMinutes(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Minute
                        ParametersToUpdate(PresetReadyMinutes(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetReadyMinutes(SurfVersion)) = False
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetStandByHour Then
                    ' The standby time follows the ready time logic exactly, using the StandBy
                    ' hour, AmPm and minutes addresses.
                    If (Preset_Values(PresetStandByHour(SurfVersion)) Mod 12 + (Preset_Values(PresetStandByAmPm(SurfVersion)) * 12)) <> CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour Then
                        If CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour >= 12 Then
                            ModifiedParameters(PresetStandByHour(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour - 12
                            ModifiedParameters(PresetStandByAmPm(SurfVersion)) = 1
                        Else
                            ModifiedParameters(PresetStandByHour(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Hour
                            ModifiedParameters(PresetStandByAmPm(SurfVersion)) = 0
                        End If
                        If ModifiedParameters(PresetStandByHour(SurfVersion)) = 0 Then
                            ModifiedParameters(PresetStandByHour(SurfVersion)) = 12
                        End If
                        ParametersToUpdate(PresetStandByHour(SurfVersion)) = True
                        ParametersToUpdate(PresetStandByAmPm(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetStandByHour(SurfVersion)) = False
                        ParametersToUpdate(PresetStandByAmPm(SurfVersion)) = False
                    End If
                    If Preset_Values(PresetStandByMinutes(SurfVersion)) <> CType(DataGridView1.EditingControl, TimeEditingControl).Value.Minute Then
                        ModifiedParameters(PresetStandByMinutes(SurfVersion)) = CType(DataGridView1.EditingControl, TimeEditingControl).Value.Minute
                        ParametersToUpdate(PresetStandByMinutes(SurfVersion)) = True
                    Else
                        ParametersToUpdate(PresetStandByMinutes(SurfVersion)) = False
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_Preset_AN1 Then
                    ' AN1..AN4 share two bytes: AN1 and AN3 use the low nibble (value 1) of
                    ' AN1_AN2 and AN3_AN4, and AN2 and AN4 use the high nibble (&H20). Turning AN1
                    ' on also turns AN3 off, so the two are not left on together.
                    If CType(DataGridView1.EditingControl, ComboBox).SelectedIndex = 1 Then
                        ' The starting byte is the pending ModifiedParameters value when that byte
                        ' is already queued, and Preset_Values otherwise. This keeps a pending
                        ' edit to the other nibble: stored &H20 with AN1 on gives &H21.
                        If Not ParametersToUpdate(PresetAN1_AN2(SurfVersion)) Then
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF0) Or &H1
                        Else
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (ModifiedParameters(PresetAN1_AN2(SurfVersion)) And &HF0) Or &H1
                        End If
                        ' The AN3 cell is reset to its first item, and its low nibble in AN3_AN4
                        ' is cleared in the same step.
                        DataGridView1.Rows(DGV_Preset_AN3).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN3).Cells(2), DataGridViewComboBoxCell).Items(0)

                        If Not ParametersToUpdate(PresetAN3_AN4(SurfVersion)) Then
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF0)
                        Else
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (ModifiedParameters(PresetAN3_AN4(SurfVersion)) And &HF0)
                        End If
                        ParametersToUpdate(PresetAN3_AN4(SurfVersion)) = True
                    Else
                        ' Any other choice clears AN1's nibble and keeps AN2's.
                        If Not ParametersToUpdate(PresetAN1_AN2(SurfVersion)) Then
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF0)
                        Else
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (ModifiedParameters(PresetAN1_AN2(SurfVersion)) And &HF0)
                        End If
                    End If
                    ' The byte is always flagged, even when its value is unchanged.
                    ParametersToUpdate(PresetAN1_AN2(SurfVersion)) = True
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_Preset_AN2 Then
                    ' AN2 mirrors AN1 on the high nibble: it keeps the low nibble, sets &H20,
                    ' resets the AN4 cell and clears AN4's high nibble in AN3_AN4.
                    If CType(DataGridView1.EditingControl, ComboBox).SelectedIndex = 1 Then
                        If Not ParametersToUpdate(PresetAN1_AN2(SurfVersion)) Then
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF) Or &H20
                        Else
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (ModifiedParameters(PresetAN1_AN2(SurfVersion)) And &HF) Or &H20
                        End If
                        DataGridView1.Rows(DGV_Preset_AN4).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN4).Cells(2), DataGridViewComboBoxCell).Items(0)
                        If Not ParametersToUpdate(PresetAN3_AN4(SurfVersion)) Then
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF)
                        Else
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (ModifiedParameters(PresetAN3_AN4(SurfVersion)) And &HF)
                        End If
                        ParametersToUpdate(PresetAN3_AN4(SurfVersion)) = True
                    Else
                        If Not ParametersToUpdate(PresetAN1_AN2(SurfVersion)) Then
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF)
                        Else
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (ModifiedParameters(PresetAN1_AN2(SurfVersion)) And &HF)
                        End If
                    End If
                    ParametersToUpdate(PresetAN1_AN2(SurfVersion)) = True
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_Preset_AN3 Then
                    ' AN3 mirrors AN1 with the bytes swapped: it sets its low nibble in AN3_AN4,
                    ' then resets AN1's cell and clears AN1's nibble in AN1_AN2.
                    If CType(DataGridView1.EditingControl, ComboBox).SelectedIndex = 1 Then
                        If Not ParametersToUpdate(PresetAN3_AN4(SurfVersion)) Then
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF0) Or &H1
                        Else
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (ModifiedParameters(PresetAN3_AN4(SurfVersion)) And &HF0) Or &H1
                        End If
                        DataGridView1.Rows(DGV_Preset_AN1).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN1).Cells(2), DataGridViewComboBoxCell).Items(0)
                        If Not ParametersToUpdate(PresetAN1_AN2(SurfVersion)) Then
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF0)
                        Else
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (ModifiedParameters(PresetAN1_AN2(SurfVersion)) And &HF0)
                        End If
                        ParametersToUpdate(PresetAN1_AN2(SurfVersion)) = True
                    Else
                        If Not ParametersToUpdate(PresetAN3_AN4(SurfVersion)) Then
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF0)
                        Else
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (ModifiedParameters(PresetAN3_AN4(SurfVersion)) And &HF0)
                        End If
                    End If
                    ParametersToUpdate(PresetAN3_AN4(SurfVersion)) = True
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_Preset_AN4 Then
                    ' AN4 mirrors AN2 with the bytes swapped: it sets &H20 in AN3_AN4, then resets
                    ' AN2's cell and clears AN2's nibble in AN1_AN2.
                    If CType(DataGridView1.EditingControl, ComboBox).SelectedIndex = 1 Then
                        If Not ParametersToUpdate(PresetAN3_AN4(SurfVersion)) Then
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF) Or &H20
                        Else
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (ModifiedParameters(PresetAN3_AN4(SurfVersion)) And &HF) Or &H20
                        End If
                        DataGridView1.Rows(DGV_Preset_AN2).Cells(2).Value = CType(DataGridView1.Rows(DGV_Preset_AN2).Cells(2), DataGridViewComboBoxCell).Items(0)
                        If Not ParametersToUpdate(PresetAN1_AN2(SurfVersion)) Then
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (Preset_Values(PresetAN1_AN2(SurfVersion)) And &HF)
                        Else
                            ModifiedParameters(PresetAN1_AN2(SurfVersion)) = (ModifiedParameters(PresetAN1_AN2(SurfVersion)) And &HF)
                        End If
                        ParametersToUpdate(PresetAN1_AN2(SurfVersion)) = True
                    Else
                        If Not ParametersToUpdate(PresetAN3_AN4(SurfVersion)) Then
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (Preset_Values(PresetAN3_AN4(SurfVersion)) And &HF)
                        Else
                            ModifiedParameters(PresetAN3_AN4(SurfVersion)) = (ModifiedParameters(PresetAN3_AN4(SurfVersion)) And &HF)
                        End If
                    End If
                    ParametersToUpdate(PresetAN3_AN4(SurfVersion)) = True
                ElseIf Preset_Values(DataGridView1.CurrentCell.RowIndex) <> DataGridView1.EditingControl.Text Then
                    ModifiedParameters(DataGridView1.CurrentCell.RowIndex) = DataGridView1.EditingControl.Text
                    ParametersToUpdate(DataGridView1.CurrentCell.RowIndex) = True
                Else
                    ParametersToUpdate(DataGridView1.CurrentCell.RowIndex) = False
                End If

            End If

            ' On these rows 0 is shown as N. This runs after the byte has been stored, so the byte
            ' stays 0 while the text reads N. The input length is 2 for DCD and DSD (at most 26
            ' and 10) and 3 for the rest (at most 255).
            If DataGridView1.CurrentCell.RowIndex = DGV_PresetUOF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUUF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetCuttOffD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUOV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUUV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGOF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGUF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGOV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGUV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetOLD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDON Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDOF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetLOP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetLOA Or DataGridView1.CurrentCell.RowIndex = DGV_PresetHTP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetHTA Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDCD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDSD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetHiBat Or DataGridView1.CurrentCell.RowIndex = DGV_PresetLoBat Or DataGridView1.CurrentCell.RowIndex = DGV_PresetRHR Or DataGridView1.CurrentCell.RowIndex = DGV_PresetIDL Then
                If DataGridView1.CurrentCell.RowIndex = DGV_PresetDCD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDSD Then
                    CType(DataGridView1.CurrentCell, DataGridViewTextBoxCell).MaxInputLength = 2
                Else
                    CType(DataGridView1.CurrentCell, DataGridViewTextBoxCell).MaxInputLength = 3
                End If
                If DataGridView1.EditingControl.Text = 0 Then
                    DataGridView1.EditingControl.Text = "N"
                End If
            End If

            ' BOP shows 0 as Y instead. The normalising at the top of this method turns that Y
            ' back into 0 on the next pass.
            If DataGridView1.CurrentCell.RowIndex = DGV_PresetBOP Then
                If DataGridView1.EditingControl.Text = 0 Then
                    DataGridView1.EditingControl.Text = "Y"
                End If
            End If

        End If

    End Sub

End Class
