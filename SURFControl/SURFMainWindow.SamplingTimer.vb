' Turns the latest received SURF data bytes into one tab-separated row per sampled device on each
' Timer3 tick, and appends that row to the device's log file. A separate background-worker handler
' closes the serial port. Each row starts with the date picker's value, then has one column for
' each reading whose ReadingsToSample flag is set, in a fixed reading order, and ends with a
' carriage return. Raw values are found through per-version index tables looked up with
' SurfVersion. They are read from Rec_Byte for the active connection, or from Rec_Bytex for each
' other Ethernet device. The connection type, selection flags, communication flags and file names
' used here must be set before the timer runs.
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form
   
#Region "Declarations"

#End Region


    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        ' A row is written for the active connection alone when the link is not Ethernet or when
        ' the active device is selected for sampling. Only otherwise does the Else branch walk the
        ' other connected devices, so in Ethernet mode with the active device selected, no other
        ' device gets a row this tick. Or does not short-circuit, so SurfsToSample(ActiveUDPPort)
        ' is read even for non-Ethernet links.
        If (ConnectionType <> Ethernet) Or (SurfsToSample(ActiveUDPPort) = True) Then
            ' No row is written while the active link has not established communication.
            If CommunicationEstablished(ActiveUDPPort) = True Then
                ' The first column is the date picker's value, converted to text with the current
                ' culture and followed by a tab. Each selected reading adds a value and a tab, so
                ' a column exists only for a set flag, and the column layout shifts if the
                ' selection changes between ticks.
                Dim tempString As String = DateTimePicker1.Value & Chr(9)
                For i As Integer = 0 To 5
                    If ReadingsToSample(i) Then
                        ' Readings 0 to 5 are consecutive 16-bit words starting at G_V_RN, low
                        ' byte first, and reading i sits at offsets 2i and 2i+1. Example: i = 2
                        ' reads offsets 4 and 5, and bytes 52 then 1 give 1*256 + 52 = 308.
                        temporary = CInt(Rec_Byte(G_V_RN(SurfVersion) + 2 * i + 1)) * 256 + CInt(Rec_Byte(G_V_RN(SurfVersion) + 2 * i))
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If
                Next i

                If ReadingsToSample(6) Then
                    ' KWHrIndex1 gives the high 16-bit word and KWHrIndex0 the low one, both low
                    ' byte first. The Double 65536.0 keeps the high-word product out of Integer range
                    ' limits. Example: high word 1 and low word 500 give 65536 + 500 = 66036.
                    temporary = (CInt(Rec_Byte(KWHrIndex1(SurfVersion) + 1)) * 256 + CInt(Rec_Byte(KWHrIndex1(SurfVersion)))) * 65536.0 _
                                + (CInt(Rec_Byte(KWHrIndex0(SurfVersion))) + CInt(Rec_Byte(KWHrIndex0(SurfVersion) + 1)) * 256)
                    tempString = tempString & CStr(temporary) & Chr(9)
                End If

                If ReadingsToSample(7) Then
                    ' Frequency is a 16-bit little-endian word in tenths. Example: bytes 244 then
                    ' 1 give 500, which is logged as 50.
                    temporary = (CInt(Rec_Byte(G_Freq_Index(SurfVersion) + 1)) * 256 + CInt(Rec_Byte(G_Freq_Index(SurfVersion)))) / 10
                    tempString = tempString & CStr(temporary) & Chr(9)
                End If

                For i As Integer = 8 To 10
                    If ReadingsToSample(i) Then
                        ' Readings 8 to 10 are 32-bit little-endian values spaced four bytes apart
                        ' from CurrentRIndex. The offsets 4i-32 to 4i-29 map reading 8 to bytes
                        ' 0..3, reading 9 to 4..7 and reading 10 to 8..11. The upper bytes are
                        ' scaled by Doubles so the sum stays out of Integer arithmetic. The total
                        ' is divided by 10 and rounded to one decimal, so bytes 45, 1, 0, 0 give
                        ' 301, logged as 30.1.
                        temporary = Math.Round((CInt(Rec_Byte(CurrentRIndex(SurfVersion) + 4 * i - 29)) * 16777216.0 _
                                    + CInt(Rec_Byte(CurrentRIndex(SurfVersion) + 4 * i - 30)) * 65536.0 _
                                    + CInt(Rec_Byte(CurrentRIndex(SurfVersion) + 4 * i - 31)) * 256 _
                                    + CInt(Rec_Byte(CurrentRIndex(SurfVersion) + 4 * i - 32))) / 10, 1)
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If
                Next i

                If ReadingsToSample(11) Then 'Full Power
                    ' Full power is a signed 16-bit little-endian word. Raw values of 32768 and up
                    ' are two's-complement negatives, so subtracting 65536 restores the sign.
                    ' Example: 65036 becomes -(65536 - 65036) = -500, and 65535 becomes -1.
                    temporary = CInt(Rec_Byte(PKwIndex(SurfVersion))) + CInt(Rec_Byte(PKwIndex(SurfVersion) + 1)) * 256.0
                    If temporary >= 32768 Then
                        temporary = -(65536.0 - (temporary))
                    End If
                    tempString = tempString & CStr(temporary) & Chr(9)
                End If

                If ReadingsToSample(12) Then  'Alternator [batt] Voltage 
                    ' Or joins the shifted high byte with the low byte, and since the low byte is
                    ' below 256 this equals adding them. The result is in tenths: low 14 with high
                    ' 1 gives 270, logged as 27.
                    temporary = (CInt(Rec_Byte(DCVoltIndex(SurfVersion) + 1)) * 256 _
                        Or CInt(Rec_Byte(DCVoltIndex(SurfVersion))) _
                        ) / 10
                    tempString = tempString & CStr(temporary) & Chr(9)
                End If

                If ReadingsToSample(13) Then 'RPM
                    temporary = CInt(Rec_Byte(RPMIndex(SurfVersion))) + CInt(Rec_Byte(RPMIndex(SurfVersion) + 1)) * 256.0
                    ' The ECU byte is an Integer and the comparison is a Boolean, which converts
                    ' to -1 when True. The bitwise And is therefore non-zero only when the ECU
                    ' byte is non-zero and the value is not 65535. Otherwise "---" is written in
                    ' place of the number, which keeps the column count fixed.
                    If CInt(Rec_Byte(ECUIndex(SurfVersion))) And (temporary <> &HFFFF) Then
                        tempString = tempString & CStr(temporary) & Chr(9)
                    Else
                        tempString = tempString & "---" & Chr(9)
                    End If
                End If

                If ReadingsToSample(14) Then 'Liters
                    ' Liters is a 32-bit value built from a high 16-bit word at LitersHiIndex and
                    ' a low word at LitersLoIndex, each stored low byte first. The all-ones value
                    ' 4294967295, or an ECU byte of zero, is logged as "------".
                    temporary = (CInt(Rec_Byte(LitersHiIndex(SurfVersion))) + CInt(Rec_Byte(LitersHiIndex(SurfVersion) + 1)) * 256.0) * 65536.0 _
                    + CInt(Rec_Byte(LitersLoIndex(SurfVersion))) + CInt(Rec_Byte(LitersLoIndex(SurfVersion) + 1)) * 256.0
                    If CInt(Rec_Byte(ECUIndex(SurfVersion))) And (temporary <> 4294967295) Then
                        tempString = tempString & CStr(temporary) & Chr(9)
                    Else
                        tempString = tempString & "------" & Chr(9)
                    End If
                End If

                If ReadingsToSample(15) Then 'Oil Pressure
                    ' Oil pressure is one raw byte, 0 to 255, with no scaling.
                    temporary = CInt(Rec_Byte(OilPressureIndex(SurfVersion)))
                    tempString = tempString & CStr(temporary) & Chr(9)
                End If

                If ReadingsToSample(16) Then
                    ' With a non-zero ECU byte, the hour meter comes from the 32-bit CAN counter,
                    ' with the high word at CANHrMeterHiIndex and the low word at
                    ' CANHrMeterLoIndex; its all-ones value is logged as "------". With a zero ECU
                    ' byte, it is the 16-bit counter at HrmeterIndex, written with no sentinel
                    ' check.
                    If CInt(Rec_Byte(ECUIndex(SurfVersion))) Then
                        temporary = (CInt(Rec_Byte(CANHrMeterHiIndex(SurfVersion))) + CInt(Rec_Byte(CANHrMeterHiIndex(SurfVersion) + 1)) * 256.0) * 65536.0 _
                        + CInt(Rec_Byte(CANHrMeterLoIndex(SurfVersion))) + CInt(Rec_Byte(CANHrMeterLoIndex(SurfVersion) + 1)) * 256.0
                        If temporary <> 4294967295 Then
                            tempString = tempString & CStr(temporary) & Chr(9)
                        Else
                            tempString = tempString & "------" & Chr(9)
                        End If
                    Else
                        temporary = CInt(Rec_Byte(HrmeterIndex(SurfVersion))) + CInt(Rec_Byte(HrmeterIndex(SurfVersion) + 1)) * 256.0
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If
                End If

                If ReadingsToSample(17) Then   'LitersPerHour
                    ' The word is in tenths, so the all-ones raw value 65535 appears here as
                    ' 6553.5. That value, or a zero ECU byte, is logged as "---".
                    temporary = (CInt(Rec_Byte(LiterPerHrIndex(SurfVersion))) + CInt(Rec_Byte(LiterPerHrIndex(SurfVersion) + 1)) * 256.0) / 10
                    If CInt(Rec_Byte(ECUIndex(SurfVersion))) And (temporary <> 6553.5) Then
                        tempString = tempString & CStr(temporary) & Chr(9)
                    Else
                        tempString = tempString & "---" & Chr(9)
                    End If
                End If

                If ReadingsToSample(18) Then 'Engine Temperature
                    ' With a non-zero ECU byte, the temperature byte carries an offset of 40, so
                    ' raw 120 is logged as 80 and raw 0 as -40. Without it, the raw byte is logged
                    ' unchanged.
                    If CInt(Rec_Byte(ECUIndex(SurfVersion))) Then
                        temporary = CInt(Rec_Byte(EngineTempIndex(SurfVersion))) - 40
                    Else
                        temporary = CInt(Rec_Byte(EngineTempIndex(SurfVersion)))
                    End If
                    tempString = tempString & CStr(temporary) & Chr(9)
                End If

                If ReadingsToSample(19) Then 'OilHour
                    ' Oil hours are a plain 16-bit little-endian word with no sentinel check.
                    temporary = CInt(Rec_Byte(OilHrIndex(SurfVersion) + 1)) * 256 + CInt(Rec_Byte(OilHrIndex(SurfVersion)))
                    tempString = tempString & CStr(temporary) & Chr(9)
                End If

                ' Only the two AMF device types, judged here from DeviceType, add the columns for
                ' readings 20 to 26.
                If (DeviceType = SURF_AMF) Or (DeviceType = SURF_AMF_ES) Then
                    For i As Integer = 20 To 25
                        If ReadingsToSample(i) Then
                            ' Readings 20 to 25 are 16-bit little-endian words from U_V_RN. The
                            ' offsets 2i-40 and 2i-39 map reading 20 to bytes 0 and 1, and reading
                            ' 25 to bytes 10 and 11.
                            temporary = CInt(Rec_Byte(U_V_RN(SurfVersion) + 2 * i - 39)) * 256 + CInt(Rec_Byte(U_V_RN(SurfVersion) + 2 * i - 40))
                            tempString = tempString & CStr(temporary) & Chr(9)
                        End If
                    Next i

                    If ReadingsToSample(26) Then
                        ' Uses the same tenths encoding as the frequency at reading 7, read from
                        ' U_Freq_Index.
                        temporary = (CInt(Rec_Byte(U_Freq_Index(SurfVersion) + 1)) * 256 + CInt(Rec_Byte(U_Freq_Index(SurfVersion)))) / 10
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                End If

                ' The row ends with a carriage return only, with no line feed.
                tempString = tempString & Chr(13)
                ' WriteAllText with append set to True adds the row to the end of the active
                ' device's file, creating the file if it does not exist yet.
                My.Computer.FileSystem.WriteAllText(FName(ActiveUDPPort), tempString, True)
            End If

        Else
            ' Each connected device index is visited in turn. A device gets a row only if it is
            ' selected, has established communication and is not the active port.
            For i As Byte = 0 To (NbreOfConnectedSurf - 1)
                If SurfsToSample(i) = True AndAlso CommunicationEstablished(i) = True And (i <> ActiveUDPPort) Then
                    Dim tempString As String = DateTimePicker1.Value & Chr(9)
                    For j As Integer = 0 To 5
                        If ReadingsToSample(j) Then
                            ' Uses the same layout as for the active link, but the bytes come from
                            ' this device's own row of Rec_Bytex. The offsets still come from the
                            ' single SurfVersion, so every device is decoded with the same
                            ' version's index tables.
                            temporary = CInt(Rec_Bytex(i, G_V_RN(SurfVersion) + 2 * j + 1)) * 256 + CInt(Rec_Bytex(i, G_V_RN(SurfVersion) + 2 * j))
                            tempString = tempString & CStr(temporary) & Chr(9)
                        End If
                    Next j

                    If ReadingsToSample(6) Then
                        temporary = (CInt(Rec_Bytex(i, KWHrIndex1(SurfVersion) + 1)) * 256 + CInt(Rec_Bytex(i, KWHrIndex1(SurfVersion)))) * 65536.0 _
                                    + (CInt(Rec_Bytex(i, KWHrIndex0(SurfVersion))) + CInt(Rec_Bytex(i, KWHrIndex0(SurfVersion) + 1)) * 256)
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                    If ReadingsToSample(7) Then
                        temporary = (CInt(Rec_Bytex(i, G_Freq_Index(SurfVersion) + 1)) * 256 + CInt(Rec_Bytex(i, G_Freq_Index(SurfVersion)))) / 10
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                    For j As Integer = 8 To 10
                        If ReadingsToSample(j) Then
                            temporary = Math.Round((CInt(Rec_Bytex(i, CurrentRIndex(SurfVersion) + 4 * j - 29)) * 16777216.0 _
                                        + CInt(Rec_Bytex(i, CurrentRIndex(SurfVersion) + 4 * j - 30)) * 65536.0 _
                                        + CInt(Rec_Bytex(i, CurrentRIndex(SurfVersion) + 4 * j - 31)) * 256 _
                                        + CInt(Rec_Bytex(i, CurrentRIndex(SurfVersion) + 4 * j - 32))) / 10, 1)
                            tempString = tempString & CStr(temporary) & Chr(9)
                        End If
                    Next j

                    If ReadingsToSample(11) Then 'Full Power
                        temporary = CInt(Rec_Bytex(i, PKwIndex(SurfVersion))) + CInt(Rec_Bytex(i, PKwIndex(SurfVersion) + 1)) * 256.0
                        If temporary >= 32768 Then
                            temporary = -(65536.0 - (temporary))
                        End If
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                    If ReadingsToSample(12) Then  'Alternator [batt] Voltage 
                        temporary = (CInt(Rec_Bytex(i, DCVoltIndex(SurfVersion) + 1)) * 256 _
                            Or CInt(Rec_Bytex(i, DCVoltIndex(SurfVersion))) _
                            ) / 10
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                    If ReadingsToSample(13) Then 'RPM
                        temporary = CInt(Rec_Bytex(i, RPMIndex(SurfVersion))) + CInt(Rec_Bytex(i, RPMIndex(SurfVersion) + 1)) * 256.0
                        If CInt(Rec_Bytex(i, ECUIndex(SurfVersion))) And (temporary <> &HFFFF) Then
                            tempString = tempString & CStr(temporary) & Chr(9)
                        Else
                            tempString = tempString & "---" & Chr(9)
                        End If
                    End If

                    If ReadingsToSample(14) Then 'Liters
                        temporary = (CInt(Rec_Bytex(i, LitersHiIndex(SurfVersion))) + CInt(Rec_Bytex(i, LitersHiIndex(SurfVersion) + 1)) * 256.0) * 65536.0 _
                        + CInt(Rec_Bytex(i, LitersLoIndex(SurfVersion))) + CInt(Rec_Bytex(i, LitersLoIndex(SurfVersion) + 1)) * 256.0
                        If CInt(Rec_Bytex(i, ECUIndex(SurfVersion))) And (temporary <> 4294967295) Then
                            tempString = tempString & CStr(temporary) & Chr(9)
                        Else
                            tempString = tempString & "------" & Chr(9)
                        End If
                    End If

                    If ReadingsToSample(15) Then 'Oil Pressure
                        temporary = CInt(Rec_Bytex(i, OilPressureIndex(SurfVersion)))
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                    If ReadingsToSample(16) Then
                        If CInt(Rec_Bytex(i, ECUIndex(SurfVersion))) Then
                            temporary = (CInt(Rec_Bytex(i, CANHrMeterHiIndex(SurfVersion))) + CInt(Rec_Bytex(i, CANHrMeterHiIndex(SurfVersion) + 1)) * 256.0) * 65536.0 _
                            + CInt(Rec_Bytex(i, CANHrMeterLoIndex(SurfVersion))) + CInt(Rec_Bytex(i, CANHrMeterLoIndex(SurfVersion) + 1)) * 256.0
                            If temporary <> 4294967295 Then
                                tempString = tempString & CStr(temporary) & Chr(9)
                            Else
                                tempString = tempString & "------" & Chr(9)
                            End If
                        Else
                            temporary = CInt(Rec_Bytex(i, HrmeterIndex(SurfVersion))) + CInt(Rec_Bytex(i, HrmeterIndex(SurfVersion) + 1)) * 256.0
                            tempString = tempString & CStr(temporary) & Chr(9)
                        End If
                    End If

                    If ReadingsToSample(17) Then   'LitersPerHour
                        temporary = (CInt(Rec_Bytex(i, LiterPerHrIndex(SurfVersion))) + CInt(Rec_Bytex(i, LiterPerHrIndex(SurfVersion) + 1)) * 256.0) / 10
                        If CInt(Rec_Bytex(i, ECUIndex(SurfVersion))) And (temporary <> 6553.5) Then
                            tempString = tempString & CStr(temporary) & Chr(9)
                        Else
                            tempString = tempString & "---" & Chr(9)
                        End If
                    End If

                    If ReadingsToSample(18) Then 'Engine Temperature
                        If CInt(Rec_Bytex(i, ECUIndex(SurfVersion))) Then
                            temporary = CInt(Rec_Bytex(i, EngineTempIndex(SurfVersion))) - 40
                        Else
                            temporary = CInt(Rec_Bytex(i, EngineTempIndex(SurfVersion)))
                        End If
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                    If ReadingsToSample(19) Then 'OilHour
                        temporary = CInt(Rec_Bytex(i, OilHrIndex(SurfVersion) + 1)) * 256 + CInt(Rec_Bytex(i, OilHrIndex(SurfVersion)))
                        tempString = tempString & CStr(temporary) & Chr(9)
                    End If

                    ' Here the device type is read from each device's own received byte at
                    ' SurfTypeIndex rather than from DeviceType. Type codes 0 and 2 get the extra
                    ' columns for readings 20 to 26.
                    If (CInt(Rec_Bytex(i, SurfTypeIndex(SurfVersion))) = 0) Or (CInt(Rec_Bytex(i, SurfTypeIndex(SurfVersion))) = 2) Then
                        For j As Integer = 20 To 25
                            If ReadingsToSample(j) Then
                                temporary = CInt(Rec_Bytex(i, U_V_RN(SurfVersion) + 2 * j - 39)) * 256 + CInt(Rec_Bytex(i, U_V_RN(SurfVersion) + 2 * j - 40))
                                tempString = tempString & CStr(temporary) & Chr(9)
                            End If
                        Next j

                        If ReadingsToSample(26) Then
                            temporary = (CInt(Rec_Bytex(i, U_Freq_Index(SurfVersion) + 1)) * 256 + CInt(Rec_Bytex(i, U_Freq_Index(SurfVersion)))) / 10
                            tempString = tempString & CStr(temporary) & Chr(9)
                        End If

                    End If

                    tempString = tempString & Chr(13)
                    ' Each device's row goes to its own file, chosen by indexing FName with the
                    ' device number.
                    My.Computer.FileSystem.WriteAllText(FName(CInt(i)), tempString, True)
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread: pending input and output bytes are discarded, then the port is
    ''' closed. Any exception, such as the one raised when the port is already closed, is swallowed,
    ''' so the worker always completes normally.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Try
            Serial_Port.DiscardInBuffer()
            Serial_Port.DiscardOutBuffer()
            Serial_Port.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
