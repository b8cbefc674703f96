' Stand-in for the SURF controller device, for running and testing SURF Control on a machine without
' one. This file holds what the wire looks like: the CRC and the byte layout of the frames, both taken
' from SURFMainWindow (CRCGeneration in SURFMainWindow.RowColorsAndCRC.vb and its tables in
' SURFMainWindow.Load.vb, the index pairs of SURFMainWindow.Fields.vb, CheckMessage and the serial
' handler in SURFMainWindow.Receive.vb, CheckHiddenUDPMessage in SURFMainWindow.OtherSurfMessage.vb,
' UpdateScreen in SURFMainWindow.UpdateScreen.vb, ParameterUpdateInTable in
' SURFMainWindow.ParameterUpdateInTable.vb). Nothing here knows about sockets or serial lines.

Imports System.Collections.Generic

Namespace SurfDevice

    ''' <summary>
    ''' The frame CRC exactly as SURFMainWindow computes it: seeded with FF FF, one table step per
    ''' byte (Index = CRCLo Xor byte; CRCLo = CRCHi Xor CRCHiSet(Index); CRCHi = CRCLoSet(Index)),
    ''' CRCHi then CRCLo in the last two bytes. The tables are the ones SURFMainWindow_Load fills
    ''' (the usual CRC-16 tables of polynomial A001), computed here instead of listed.
    ''' </summary>
    Public NotInheritable Class Crc
        Private Shared ReadOnly CRCHiSet(255) As Byte
        Private Shared ReadOnly CRCLoSet(255) As Byte

        Shared Sub New()
            For i As Integer = 0 To 255
                Dim value As Integer = i
                For bit As Integer = 1 To 8
                    If (value And 1) <> 0 Then
                        value = (value >> 1) Xor &HA001
                    Else
                        value >>= 1
                    End If
                Next
                CRCHiSet(i) = CByte(value And &HFF)
                CRCLoSet(i) = CByte(value >> 8)
            Next
        End Sub

        ''' <summary>CRC over data(0 .. count-1); returns {CRCHi, CRCLo}.</summary>
        Public Shared Function Compute(ByVal data As Byte(), ByVal count As Integer) As Byte()
            Dim hi As Integer = &HFF
            Dim lo As Integer = &HFF
            For n As Integer = 0 To count - 1
                Dim index As Integer = lo Xor data(n)
                lo = hi Xor CRCHiSet(index)
                hi = CRCLoSet(index)
            Next
            Return New Byte() {CByte(hi), CByte(lo)}
        End Function

        ''' <summary>Writes the CRC of the first Length-2 bytes into the last two.</summary>
        Public Shared Sub Seal(ByVal frame As Byte())
            Dim c As Byte() = Compute(frame, frame.Length - 2)
            frame(frame.Length - 2) = c(0)
            frame(frame.Length - 1) = c(1)
        End Sub

        ''' <summary>True when the last two of the first length bytes are the CRC of the others.</summary>
        Public Shared Function Check(ByVal frame As Byte(), ByVal length As Integer) As Boolean
            If length < 3 OrElse frame.Length < length Then Return False
            Dim c As Byte() = Compute(frame, length - 2)
            Return c(0) = frame(length - 2) AndAlso c(1) = frame(length - 1)
        End Function
    End Class

    ''' <summary>
    ''' One controller layout: the byte offsets of a data frame and of a fault record, and the codes
    ''' the program reads. Amf is the first slot of every index pair in SURFMainWindow.Fields.vb
    ''' (SurfVersion 0, 265-byte frames), Vi the second (SurfVersion 1, 194-byte frames).
    ''' Multi-byte readings are little-endian in data frames.
    ''' </summary>
    Public NotInheritable Class Layout
        Public Name As String
        Public IsVi As Boolean
        ' Data frame: byte 0 function code, then the length (AMF: bytes 1-2 low first; VI: byte 1).
        Public DataLength As Integer
        Public ErrorCode, UtilityAnomaly, GeneratorAnomaly, UtilityStatus, GenStatus, Mode As Integer
        Public OilPressure, EngineTemp As Integer
        Public UtilityVolts, GeneratorVolts As Integer      ' six 16-bit words: RN SN TN RS ST TR
        Public UtilityFreq, GeneratorFreq, DCVolt, Rpm As Integer
        Public LitersPerHour, CanHourMeterHi, LitersHi, OilHours, CanHourMeterLo, LitersLo As Integer
        Public CanMinutes, Seconds, Kw, HourMeter As Integer
        Public CurrentR As Integer                          ' three 32-bit values, R S T, 4 apart
        Public KWh As Integer                               ' 32-bit (KWHrIndex0, KWHrIndex1 = +2)
        Public ParamsAt As Integer                          ' PresetValueIndex
        Public ParamsInFrame As Integer                     ' PresetHourMeter: parameter bytes copied
        Public Inputs, Outputs As Integer
        ' Parameter block (the bytes of a code-32 request after the 2 header bytes).
        Public ParamCount As Integer                        ' ParamMaxBytes
        Public SetParamLength As Integer                    ' SetParametersBytes = ParamCount + 4
        Public HourMeterParam As Integer                    ' PresetHourMeter: 2 bytes, high first
        Public KWhParam As Integer                          ' PresetKWHr: 4 bytes, high first
        Public DateParam As Integer                         ' PresetDate (day, month, year, hour, minutes, AmPm) or -1
        Public UPhcParam As Integer                         ' PresetU_PHC or -1
        Public GPhcParam As Integer                         ' PresetG_PHC
        ' Status codes this layout reports (Generator_Status row, Utility_Status).
        Public GenFault, GenReady, GenRunning, GenOff, GenStandby As Byte
        Public UtilOnLoad, UtilNotOnLoad As Byte
        ' Output bit of O1..O6 in the outputs byte; -1 none. RunningBit: VI's engine-running bit.
        Public OutputBits As Integer()
        Public RunningBit As Integer
        ' Fault log.
        Public FaultRecordLength As Integer                 ' 60 (AMF) or 44 (VI)
        Public MaxFaults As Integer

        Public Shared ReadOnly Amf As New Layout With {
            .Name = "AMF", .IsVi = False, .DataLength = 265,
            .ErrorCode = 3, .UtilityAnomaly = 4, .GeneratorAnomaly = 5, .UtilityStatus = 6, .GenStatus = 7, .Mode = 8,
            .OilPressure = 9, .EngineTemp = 10, .UtilityVolts = 13, .GeneratorVolts = 25,
            .UtilityFreq = 37, .GeneratorFreq = 39, .DCVolt = 41, .Rpm = 49,
            .LitersPerHour = 51, .CanHourMeterHi = 53, .LitersHi = 55, .OilHours = 57, .CanHourMeterLo = 61, .LitersLo = 63,
            .CanMinutes = 65, .Seconds = 67, .Kw = 69, .HourMeter = 73, .CurrentR = 77, .KWh = 89,
            .ParamsAt = 93, .ParamsInFrame = 164, .Inputs = 257, .Outputs = 261,
            .ParamCount = 170, .SetParamLength = 174, .HourMeterParam = 164, .KWhParam = 166,
            .DateParam = 103, .UPhcParam = 101, .GPhcParam = 102,
            .GenFault = 1, .GenReady = 1, .GenRunning = 5, .GenOff = 6, .GenStandby = 0,
            .UtilOnLoad = 22, .UtilNotOnLoad = 26,
            .OutputBits = New Integer() {0, 1, 2, 3, 4, 5}, .RunningBit = -1,
            .FaultRecordLength = 60, .MaxFaults = 10}

        Public Shared ReadOnly Vi As New Layout With {
            .Name = "VI", .IsVi = True, .DataLength = 194,
            .ErrorCode = 2, .UtilityAnomaly = 3, .GeneratorAnomaly = 4, .UtilityStatus = 5, .GenStatus = 6, .Mode = 7,
            .OilPressure = 8, .EngineTemp = 9, .UtilityVolts = 10, .GeneratorVolts = 22,
            .UtilityFreq = 34, .GeneratorFreq = 36, .DCVolt = 38, .Rpm = 46,
            .LitersPerHour = 48, .CanHourMeterHi = 50, .LitersHi = 52, .OilHours = 54, .CanHourMeterLo = 58, .LitersLo = 60,
            .CanMinutes = 62, .Seconds = 64, .Kw = 66, .HourMeter = 68, .CurrentR = 70, .KWh = 82,
            .ParamsAt = 86, .ParamsInFrame = 104, .Inputs = 190, .Outputs = 191,
            .ParamCount = 110, .SetParamLength = 114, .HourMeterParam = 104, .KWhParam = 106,
            .DateParam = -1, .UPhcParam = -1, .GPhcParam = 101,
            .GenFault = 1, .GenReady = 2, .GenRunning = 8, .GenOff = 12, .GenStandby = 13,
            .UtilOnLoad = 8, .UtilNotOnLoad = 7,
            .OutputBits = New Integer() {2, 3, 1, 0, 6, 7}, .RunningBit = 4,
            .FaultRecordLength = 44, .MaxFaults = 10}

        ' Parameter positions shared by both layouts (the Preset pairs with equal slots).
        Public Const PCT As Integer = 28              ' 2 bytes, high first
        Public Const PLcl As Integer = 49
        Public Const PO1 As Integer = 50              ' O1..O6: 50..55
        Public Const PRc As Integer = 56
        Public Const PI1 As Integer = 57              ' I1..I5: 57..61
        Public Const PEcu As Integer = 63
        Public Const PUserPass As Integer = 67
        Public Const PClientPass As Integer = 69
        Public Const PSurfMode As Integer = 71
        Public Const PPhone As Integer = 73           ' 9 bytes BCD, nibble 10 ends
        Public Const PSiteId As Integer = 82          ' 6 bytes
        Public Const PIpAddr As Integer = 89          ' 4 bytes each: IP, subnet mask, gateway
        Public Const PSubnet As Integer = 93
        Public Const PGateway As Integer = 97

        ''' <summary>The length of a data frame, written as CheckMessage reads it.</summary>
        Public Sub WriteLength(ByVal frame As Byte())
            If IsVi Then
                frame(1) = CByte(DataLength)
            Else
                frame(1) = CByte(DataLength And &HFF)
                frame(2) = CByte(DataLength >> 8)
            End If
        End Sub
    End Class

    ''' <summary>Little- and big-endian writers.</summary>
    Public NotInheritable Class Bytes
        Public Shared Sub Le16(ByVal f As Byte(), ByVal at As Integer, ByVal value As Long)
            f(at) = CByte(value And &HFF)
            f(at + 1) = CByte((value >> 8) And &HFF)
        End Sub
        Public Shared Sub Le32(ByVal f As Byte(), ByVal at As Integer, ByVal value As Long)
            Le16(f, at, value And &HFFFF)
            Le16(f, at + 2, (value >> 16) And &HFFFF)
        End Sub
        Public Shared Sub Be16(ByVal f As Byte(), ByVal at As Integer, ByVal value As Long)
            f(at) = CByte((value >> 8) And &HFF)
            f(at + 1) = CByte(value And &HFF)
        End Sub
        Public Shared Sub Be32(ByVal f As Byte(), ByVal at As Integer, ByVal value As Long)
            Be16(f, at, (value >> 16) And &HFFFF)
            Be16(f, at + 2, value And &HFFFF)
        End Sub
        ''' <summary>A 32-bit value as two little-endian words, high word first (AMF fault records).</summary>
        Public Shared Sub WordSwapped32(ByVal f As Byte(), ByVal at As Integer, ByVal value As Long)
            Le16(f, at, (value >> 16) And &HFFFF)
            Le16(f, at + 2, value And &HFFFF)
        End Sub
        Public Shared Function Hex(ByVal f As Byte(), ByVal count As Integer) As String
            Dim parts As New List(Of String)
            For i As Integer = 0 To Math.Min(count, f.Length) - 1
                parts.Add(f(i).ToString("X2"))
            Next
            Return String.Join(" ", parts.ToArray())
        End Function
    End Class

End Namespace
