' Stand-in for the SURF controller device, for running and testing SURF Control on a machine without
' one. This file is the device itself: the state it keeps (parameters, operating mode, fault log,
' hour meter, kWh, oil hours, clock) and the replies it computes from that state for each request.
' The transports (UDP, serial line, modem) are in Program.vb; the byte layouts in Frames.vb.

Imports System.Collections.Generic
Imports System.Text

Namespace SurfDevice

    ''' <summary>The readings at one moment, in the units the frames carry.</summary>
    Public Class Readings
        Public UV(5) As Integer          ' utility RN SN TN RS ST TR, volts
        Public GV(5) As Integer          ' generator RN SN TN RS ST TR, volts
        Public UFreq As Integer          ' tenths of Hz
        Public GFreq As Integer
        Public Current(2) As Long        ' R S T, tenths of A
        Public Kw As Integer
        Public DcVolt As Integer         ' tenths of V
        Public OilPsi As Integer
        Public TempC As Integer
        Public Rpm As Integer
        Public LitersPerHour As Integer  ' tenths of l/h
    End Class

    ''' <summary>One entry of the fault log: the code and what the device read when it happened.</summary>
    Public Class FaultRecord
        Public Code As Integer
        Public Time As DateTime
        Public R As Readings
        Public EngineSeconds As Double
        Public KWh As Double
        Public Ecu As Boolean
    End Class

    ''' <summary>What the device does with one request: the frames to send back and a line saying what it did.</summary>
    Public Class Reply
        Public Frames As New List(Of Byte())
        Public Text As String = ""
        Public FunctionCode As Integer = -1
    End Class

    Public Class SurfState

        ' ErrorCodeDescription of SURFMainWindow_Load (codes 2 to 20 are described).
        Public Shared ReadOnly FaultNames As String() = {"", "", "Start Failure", "Low Oil Pressure", "High Engine Temperature",
            "Low Fuel Level", "Coolant Low", "Low Dynamo Voltage", "CAN Fault", "Over Frequency", "Under Frequency",
            "High Oil Temperature", "Spare Fault", "Overvoltage", "Undervoltage", "Overload", "High Battery Voltage",
            "Emergency Stop", "Low Battery Voltage", "Phase Failure", "Sequence Failure"}

        Public Shared ReadOnly ModeNames As String() = {"?", "Off", "Manual", "Auto", "Mains Only"}

        Public ReadOnly L As Layout
        Public Params As Byte()
        ''' <summary>1 Off, 2 Manual, 3 Auto, 4 Mains Only (the values CheckMessage's mode check expects).</summary>
        Public Mode As Byte = 3
        ''' <summary>The fault code still active (0 none); Off resets it.</summary>
        Public ActiveFault As Integer
        Public Faults As New List(Of FaultRecord)
        Public EngineSeconds As Double = 1234.0 * 3600.0
        Public OilSeconds As Double = 123.0 * 3600.0
        Public KWhTotal As Double = 12345.0
        Public FuelLiters As Double = 180.0
        Public TestUntil As DateTime = DateTime.MinValue
        Public TestSeconds As Integer = 30
        Public ClockOffset As TimeSpan = TimeSpan.Zero
        Private lastUpdate As DateTime = DateTime.Now
        Private ReadOnly gate As New Object()

        Public Sub New(ByVal layout As Layout, ByVal address As String, ByVal faultCodes As IList(Of Integer))
            L = layout
            Params = DefaultParams(layout, address)
            Dim now As DateTime = DeviceNow()
            Dim r As Readings = ComputeReadings(True)
            For i As Integer = 0 To faultCodes.Count - 1
                ' Recorded as they would have been while the engine ran, a few minutes apart.
                Record(faultCodes(i), now.AddMinutes(-7 * (faultCodes.Count - 1 - i)), r)
            Next
            If faultCodes.Count > 0 Then ActiveFault = faultCodes(faultCodes.Count - 1)
        End Sub

#Region "Defaults"
        ''' <summary>
        ''' The parameter bytes at start: the values the parameter grid shows by default
        ''' (PopulateDataGrid), which are also the bytes FactorySettings_Click sends. Where the grid
        ''' shows only a placeholder 0, the program's own factory bytes or its empty encoding are used.
        ''' </summary>
        Public Shared Function DefaultParams(ByVal layout As Layout, ByVal address As String) As Byte()
            Dim p(layout.ParamCount - 1) As Byte
            Dim common As Integer() = {
                5, 0, 5, 12, 3, 15, 10, 10, 0, 30,      ' 0 RSP PRH STA bET ATT bYP WuP MRT XFR CoL
                10, 15, 55, 2, 45, 5, 240, 3, 200, 5,   ' 10 Cut CrF UoF UoFd UuF UuFd UoV UoVd UuV UuVd
                55, 2, 45, 5, 240, 3, 200, 5, 0, 100,   ' 20 GoF GoFd GuF GuFd GoV GoVd GuV GuVd CT(hi, lo = 100)
                90, 10, 10, 30, 17, 1, 0, 0, 0, 0,      ' 30 oLd oLdd doN dod doF boP oPS LoP LoA ETS
                0, 0, 1, 10, 10, 30, 3, 8, 2, 0,        ' 40 HTP HTA CHT(Yes) dcd dSd Hib Hbd Lob Lbd LcL
                2, 3, 4, 5, 6, 8, 0, 1, 2, 3,           ' 50 O1..O6 (Starter EValve Cont-U Cont-G Alarm Prealarm) RC I1 I2 I3
                4, 6, 0, 0, 50, 0, 0, 0, 0, 0,          ' 60 I4 I5 RHR ECU APP IDL SPD UPW(2) CPW(1)
                0, 0, 0}                                ' 70 CPW(2) SRF(AMF) Mod(No)
            For i As Integer = 0 To common.Length - 1
                p(i) = CByte(common(i))
            Next
            ' Phone number (nine BCD bytes): zeros, as FactorySettings_Click sends. (An empty number,
            ' bytes 170, makes ParameterUpdateInTable compare the cell's 0 with "" and throw.)
            For i As Integer = 0 To 8
                p(Layout.PPhone + i) = 0
            Next
            ' Site ID "SURFnn" (nn: last two digits of the address), in the CellLeave letter codes.
            Dim octets As Byte() = ParseAddress(address)
            Dim site As String = "SURF" & (octets(3) Mod 100).ToString("00")
            For i As Integer = 0 To 5
                Dim c As Char = site(i)
                If Char.IsDigit(c) Then
                    p(Layout.PSiteId + i) = CByte(AscW(c) - 48)
                Else
                    p(Layout.PSiteId + i) = CByte(AscW(c) - 54)
                End If
            Next
            ' DHCP No; IP address = the device's own address, mask 255.255.255.0, gateway x.y.z.1.
            p(88) = 0
            For i As Integer = 0 To 3
                p(Layout.PIpAddr + i) = octets(i)
                p(Layout.PSubnet + i) = CByte(If(i < 3, 255, 0))
                p(Layout.PGateway + i) = CByte(If(i < 3, octets(i), 1))
            Next
            If layout.IsVi Then
                p(101) = 0      ' G_PHC 3 phase
                p(102) = 0      ' AN1 (low nibble) / AN2 (high nibble): N/A
                p(103) = 0      ' AN3 / AN4: N/A
            Else
                p(101) = 0      ' U_PHC 3 phase
                p(102) = 0      ' G_PHC 3 phase
                ' 103..108 date and time come from the device clock.
                p(109) = 8 : p(110) = 0 : p(111) = 0     ' ready time 8:00 AM ("Ready All Time" No: hour <= 12)
                p(112) = 6 : p(113) = 0 : p(114) = 1     ' stand-by time 6:00 PM
                p(115) = 0                               ' ready days: all No
                p(116) = 0                               ' weekly exercise No
                ' 117..129 extra bytes 0. Server name and IP as FactorySettings_Click sends them.
                Dim server As Integer() = {33, 33, 33, 59, 29, 11, 29, 13, 25, 24, 30, 28, 25, 22, 22, 15, 28, 29, 59, 13, 25, 23}
                For i As Integer = 0 To 29
                    p(130 + i) = CByte(If(i < server.Length, server(i), 60))
                Next
                p(160) = 69 : p(161) = 167 : p(162) = 158 : p(163) = 129
            End If
            Return p
        End Function

        ''' <summary>The user and client codes of the Parameters login: two bytes each, high byte first.</summary>
        Public Sub SetCodes(ByVal user As Integer, ByVal client As Integer)
            Bytes.Be16(Params, Layout.PUserPass, user)
            Bytes.Be16(Params, Layout.PClientPass, client)
        End Sub

        Public Shared Function ParseAddress(ByVal address As String) As Byte()
            Dim result As Byte() = {192, 168, 0, 21}
            If address Is Nothing Then Return result
            Dim parts As String() = address.Split("."c)
            If parts.Length <> 4 Then Return result
            Dim octets(3) As Byte
            For i As Integer = 0 To 3
                If Not Byte.TryParse(parts(i), octets(i)) Then Return result
            Next
            Return octets
        End Function
#End Region

#Region "Simulation"
        Public Function DeviceNow() As DateTime
            Return DateTime.Now + ClockOffset
        End Function

        Public Function EngineRunning(ByVal now As DateTime) As Boolean
            Return ActiveFault = 0 AndAlso (Mode = 2 OrElse now < TestUntil)
        End Function

        ''' <summary>Runs the counters (hour meter, oil hours, kWh, fuel) up to now.</summary>
        Private Sub Advance(ByVal now As DateTime)
            Dim runSeconds As Double = 0
            If now > lastUpdate AndAlso ActiveFault = 0 Then
                If Mode = 2 Then
                    runSeconds = (now - lastUpdate).TotalSeconds
                ElseIf TestUntil > lastUpdate Then
                    runSeconds = ((If(now < TestUntil, now, TestUntil)) - lastUpdate).TotalSeconds
                End If
            End If
            If runSeconds > 0 Then
                EngineSeconds += runSeconds
                OilSeconds += runSeconds
                KWhTotal += ComputeReadings(True).Kw * runSeconds / 3600.0
                FuelLiters = Math.Max(0.0, FuelLiters - 6.4 * runSeconds / 3600.0)
            End If
            If now > lastUpdate Then lastUpdate = now
        End Sub

        ''' <summary>
        ''' The readings: utility present (230/400 V, 50.0 Hz); with the engine running, generator
        ''' voltages, 50.1 Hz, currents, kW, RPM, 82 degC; battery and oil pressure always.
        ''' A phase connection parameter of 1 (1 phase) leaves only RN (and current R).
        ''' </summary>
        Public Function ComputeReadings(ByVal running As Boolean) As Readings
            Dim r As New Readings()
            Dim uSingle As Boolean = L.UPhcParam >= 0 AndAlso Params(L.UPhcParam) = 1
            Dim gSingle As Boolean = Params(L.GPhcParam) = 1
            Dim u As Integer() = {230, 231, 232, 398, 399, 400}
            Dim g As Integer() = {228, 229, 230, 396, 397, 398}
            Dim amps As Long() = {415, 402, 428}
            For k As Integer = 0 To 5
                r.UV(k) = If(uSingle AndAlso k > 0, 0, u(k))
            Next
            r.UFreq = 500
            If running Then
                For k As Integer = 0 To 5
                    r.GV(k) = If(gSingle AndAlso k > 0, 0, g(k))
                Next
                For k As Integer = 0 To 2
                    r.Current(k) = If(gSingle AndAlso k > 0, 0, amps(k))
                Next
                r.GFreq = 501
                Dim watts As Double = 0
                For k As Integer = 0 To 2
                    watts += r.GV(k) * r.Current(k) / 10.0
                Next
                r.Kw = CInt(Math.Round(watts * 0.9 / 1000.0))
                r.Rpm = r.GFreq * 3                      ' 30 x Hz for a 4-pole set, as UpdateScreen derives it
                r.DcVolt = 138
                r.OilPsi = 58
                r.TempC = 82
                r.LitersPerHour = 64
            Else
                r.DcVolt = 126
                r.OilPsi = 3
                r.TempC = 24
            End If
            Return r
        End Function

        Private Function Ecu() As Boolean
            Return Params(Layout.PEcu) <> 0
        End Function

        Private Sub Record(ByVal code As Integer, ByVal time As DateTime, ByVal r As Readings)
            Faults.Add(New FaultRecord With {.Code = code, .Time = time, .R = r, .EngineSeconds = EngineSeconds, .KWh = KWhTotal, .Ecu = Ecu()})
            While Faults.Count > L.MaxFaults
                Faults.RemoveAt(0)
            End While
        End Sub

        Public Function GenStatus(ByVal running As Boolean) As Byte
            If ActiveFault <> 0 Then Return L.GenFault
            If running Then Return L.GenRunning
            Select Case Mode
                Case 1 : Return L.GenOff
                Case 4 : Return L.GenStandby
                Case Else : Return L.GenReady
            End Select
        End Function

        Private Function OutputActive(ByVal func As Integer, ByVal running As Boolean) As Boolean
            Select Case func
                Case 3, 5, 9 : Return running                    ' EValve, Cont-G, Cont-G2
                Case 4 : Return Not running                      ' Cont-U
                Case 6 : Return ActiveFault <> 0                 ' Alarm
                Case 12 : Return ActiveFault = 2                 ' Start Fail
                Case 13 : Return Mode = 3                        ' Auto Mode
                Case Else : Return False                         ' Preheat, Starter, Cut-off, Prealarm, loads
            End Select
        End Function

        ''' <summary>The parameter byte as the device reports it (AMF date and time from its clock).</summary>
        Private Function ParamByte(ByVal i As Integer, ByVal clock As DateTime) As Byte
            If L.DateParam >= 0 AndAlso i >= L.DateParam AndAlso i <= L.DateParam + 5 Then
                Dim hour12 As Integer = clock.Hour Mod 12
                If hour12 = 0 Then hour12 = 12
                Select Case i - L.DateParam
                    Case 0 : Return CByte(clock.Day)
                    Case 1 : Return CByte(clock.Month)
                    Case 2 : Return CByte(clock.Year - 2000)
                    Case 3 : Return CByte(hour12)
                    Case 4 : Return CByte(clock.Minute)
                    Case Else : Return CByte(If(clock.Hour >= 12, 1, 0))
                End Select
            End If
            Return Params(i)
        End Function
#End Region

#Region "Frames"
        ''' <summary>A data frame of this layout with the given function code, computed from the state now.</summary>
        Public Function BuildData(ByVal code As Integer, ByVal now As DateTime) As Byte()
            Dim f(L.DataLength - 1) As Byte
            f(0) = CByte(code)
            L.WriteLength(f)
            Dim running As Boolean = EngineRunning(now)
            Dim r As Readings = ComputeReadings(running)
            Dim hours As Long = CLng(Math.Floor(EngineSeconds / 3600.0))
            Dim ofHour As Double = EngineSeconds - hours * 3600.0
            f(L.ErrorCode) = CByte(ActiveFault)
            f(L.UtilityAnomaly) = 0
            f(L.GeneratorAnomaly) = 0
            f(L.UtilityStatus) = If(running, L.UtilNotOnLoad, L.UtilOnLoad)
            f(L.GenStatus) = GenStatus(running)
            f(L.Mode) = Mode
            f(L.OilPressure) = CByte(r.OilPsi)
            f(L.EngineTemp) = CByte(If(Ecu(), r.TempC + 40, r.TempC))
            For k As Integer = 0 To 5
                Bytes.Le16(f, L.UtilityVolts + 2 * k, r.UV(k))
                Bytes.Le16(f, L.GeneratorVolts + 2 * k, r.GV(k))
            Next
            Bytes.Le16(f, L.UtilityFreq, r.UFreq)
            Bytes.Le16(f, L.GeneratorFreq, r.GFreq)
            Bytes.Le16(f, L.DCVolt, r.DcVolt)
            Bytes.Le16(f, L.Rpm, r.Rpm)
            Bytes.Le16(f, L.LitersPerHour, r.LitersPerHour)
            Bytes.Le16(f, L.CanHourMeterHi, hours >> 16)
            Bytes.Le16(f, L.CanHourMeterLo, hours And &HFFFF)
            Dim liters As Long = CLng(Math.Floor(FuelLiters))
            Bytes.Le16(f, L.LitersHi, liters >> 16)
            Bytes.Le16(f, L.LitersLo, liters And &HFFFF)
            Bytes.Le16(f, L.OilHours, Math.Min(65535L, CLng(Math.Floor(OilSeconds / 3600.0))))
            f(L.CanMinutes) = CByte(Math.Floor(ofHour / 60.0))
            ' The program shows hour meter ":" (this counter \ 640): the counter runs 0..6399 over the hour.
            Bytes.Le16(f, L.Seconds, CLng(Math.Floor(ofHour * 6400.0 / 3600.0)))
            Bytes.Le16(f, L.Kw, r.Kw And &HFFFF)
            Bytes.Le16(f, L.HourMeter, hours And &HFFFF)
            For k As Integer = 0 To 2
                Bytes.Le32(f, L.CurrentR + 4 * k, r.Current(k))
            Next
            Bytes.Le32(f, L.KWh, CLng(Math.Floor(KWhTotal)) And &HFFFFFFFFL)
            Dim clock As DateTime = DeviceNow()
            For i As Integer = 0 To L.ParamsInFrame - 1
                f(L.ParamsAt + i) = ParamByte(i, clock)
            Next
            ' Inputs: bit 0 remote control (shown active), bits 1..5 I1..I5 (inactive), bit 6 coolant
            ' level (OK: set for a normally-closed LcL, clear for normally-open).
            Dim inputs As Integer = 0
            If Params(Layout.PRc) = 0 Then inputs = inputs Or 1
            If Params(Layout.PLcl) = 0 Then inputs = inputs Or &H40
            f(L.Inputs) = CByte(inputs)
            Dim outputs As Integer = 0
            For n As Integer = 0 To 5
                If OutputActive(Params(Layout.PO1 + n), running) Then outputs = outputs Or (1 << L.OutputBits(n))
            Next
            If L.RunningBit >= 0 AndAlso running Then outputs = outputs Or (1 << L.RunningBit)
            f(L.Outputs) = CByte(outputs)
            Crc.Seal(f)
            Return f
        End Function

        ''' <summary>One fault record in the layout UpdateScreen's fault log decodes.</summary>
        Public Function BuildRecord(ByVal rec As FaultRecord) As Byte()
            Dim b(L.FaultRecordLength - 1) As Byte
            Dim r As Readings = rec.R
            Dim hours As Long = CLng(Math.Floor(rec.EngineSeconds / 3600.0))
            Dim counter As Long = CLng(Math.Floor((rec.EngineSeconds - hours * 3600.0) * 6400.0 / 3600.0))
            Dim kwh As Long = CLng(Math.Floor(rec.KWh)) And &HFFFFFFFFL
            Dim temp As Integer = If(rec.Ecu, r.TempC + 40, r.TempC)
            If L.IsVi Then
                ' 44 bytes, words high byte first.
                b(0) = CByte(rec.Code)
                For k As Integer = 0 To 5
                    Bytes.Be16(b, 1 + 2 * k, r.GV(k))
                Next
                For k As Integer = 0 To 2
                    Bytes.Be32(b, 13 + 4 * k, r.Current(k))
                Next
                Bytes.Be16(b, 25, r.GFreq)
                b(27) = CByte(r.OilPsi)
                b(28) = CByte(temp)
                Bytes.Be16(b, 29, r.Kw And &HFFFF)
                If rec.Ecu Then
                    Bytes.Be16(b, 31, hours >> 16)
                    Bytes.Be16(b, 33, hours And &HFFFF)
                Else
                    Bytes.Be16(b, 31, hours And &HFFFF)
                End If
                Bytes.Be16(b, 35, counter)
                Bytes.Be32(b, 37, kwh)
                Bytes.Be16(b, 41, r.DcVolt)
                b(43) = CByte(If(rec.Ecu, 1, 0))
            Else
                ' 60 bytes, words low byte first; 32-bit values high word first.
                Bytes.Le16(b, 0, rec.Code)
                For k As Integer = 0 To 5
                    Bytes.Le16(b, 2 + 2 * k, r.GV(k))
                Next
                For k As Integer = 0 To 2
                    Bytes.WordSwapped32(b, 14 + 4 * k, r.Current(k))
                Next
                Bytes.Le16(b, 26, r.GFreq)
                Bytes.Le16(b, 28, r.OilPsi)
                Bytes.Le16(b, 30, temp)
                Bytes.Le16(b, 32, r.Kw And &HFFFF)
                Bytes.Le16(b, 34, hours And &HFFFF)
                Bytes.Le16(b, 36, hours >> 16)
                Bytes.Le16(b, 38, counter)
                Bytes.WordSwapped32(b, 40, kwh)
                Bytes.Le16(b, 44, r.DcVolt)
                Bytes.Le16(b, 46, If(rec.Ecu, 1, 0))
                Dim hour12 As Integer = rec.Time.Hour Mod 12
                If hour12 = 0 Then hour12 = 12
                b(48) = CByte(rec.Time.Day)
                b(50) = CByte(rec.Time.Month)
                b(52) = CByte(rec.Time.Year - 2000)
                b(54) = CByte(hour12)
                b(56) = CByte(rec.Time.Minute)
                b(58) = CByte(If(rec.Time.Hour >= 12, 1, 0))
            End If
            Return b
        End Function

        ''' <summary>AMF: the 66-byte frame of fault index (code 39), or the 5-byte end frame (code 40).</summary>
        Private Function BuildAmfFault(ByVal index As Integer) As Byte()
            If index < Faults.Count Then
                Dim f(65) As Byte
                f(0) = 39
                f(1) = 66
                f(2) = CByte(index)
                Array.Copy(BuildRecord(Faults(index)), 0, f, 3, 60)
                Crc.Seal(f)
                Return f
            End If
            Dim e As Byte() = {40, 5, CByte(Faults.Count), 0, 0}
            Crc.Seal(e)
            Return e
        End Function

        ''' <summary>VI: three 194-byte frames 39, 40, 41 whose bytes 2..191 together hold the records; 41 carries the count in byte 1.</summary>
        Private Function BuildViFaults() As List(Of Byte())
            Dim payloadPerFrame As Integer = L.DataLength - 4
            Dim payload(3 * payloadPerFrame - 1) As Byte
            For i As Integer = 0 To Faults.Count - 1
                Array.Copy(BuildRecord(Faults(i)), 0, payload, i * L.FaultRecordLength, L.FaultRecordLength)
            Next
            Dim frames As New List(Of Byte())
            For k As Integer = 0 To 2
                Dim f(L.DataLength - 1) As Byte
                f(0) = CByte(39 + k)
                f(1) = CByte(If(k < 2, L.DataLength, Faults.Count))
                Array.Copy(payload, k * payloadPerFrame, f, 2, payloadPerFrame)
                Crc.Seal(f)
                frames.Add(f)
            Next
            Return frames
        End Function
#End Region

#Region "Requests"
        ''' <summary>
        ''' Handles one request [function code, total length, ..., CRC high, CRC low] and returns the
        ''' reply frames (none for a request that is refused) and what was done.
        ''' </summary>
        Public Function Handle(ByVal request As Byte(), ByVal count As Integer) As Reply
            SyncLock gate
                Return HandleLocked(request, count)
            End SyncLock
        End Function

        Private Function HandleLocked(ByVal request As Byte(), ByVal count As Integer) As Reply
            Dim reply As New Reply()
            If count < 4 Then
                reply.Text = String.Format("{0} byte(s) [{1}]: too short, no answer", count, Bytes.Hex(request, count))
                Return reply
            End If
            Dim fc As Integer = request(0)
            reply.FunctionCode = fc
            Dim length As Integer = request(1)
            If length < 4 OrElse length > count Then
                reply.Text = String.Format("length byte {0} but {1} byte(s) came, no answer", length, count)
                Return reply
            End If
            If Not Crc.Check(request, length) Then
                reply.Text = String.Format("bad CRC ({0}), no answer", Bytes.Hex(request, Math.Min(length, 8)))
                Return reply
            End If
            Dim now As DateTime = DateTime.Now
            Advance(now)
            Dim did As String
            Select Case fc
                Case 30
                    did = "data"
                Case 31
                    did = String.Format("fault log erased ({0} record(s))", Faults.Count)
                    Faults.Clear()
                Case 32
                    If length <> L.SetParamLength Then
                        reply.Text = String.Format("parameter frame of {0} bytes, the {1} layout takes {2}: no answer", length, L.Name, L.SetParamLength)
                        Return reply
                    End If
                    did = StoreParams(request)
                Case 33
                    TestUntil = now.AddSeconds(TestSeconds)
                    did = If(ActiveFault <> 0, "test module refused: fault active", String.Format("test module: engine runs for {0} s", TestSeconds))
                Case 34
                    OilSeconds = 0
                    did = "oil hours reset to 0"
                Case 35
                    did = "mode Off" & If(ActiveFault <> 0, String.Format(", fault {0} reset", ActiveFault), "")
                    Mode = 1
                    ActiveFault = 0
                    TestUntil = DateTime.MinValue
                Case 36, 37, 38
                    Mode = CByte(fc - 34)
                    did = "mode " & ModeNames(Mode)
                Case 39
                    If L.IsVi Then
                        reply.Frames.AddRange(BuildViFaults())
                        reply.Text = String.Format("fault log: {0} record(s) in frames 39, 40, 41", Faults.Count)
                    Else
                        Dim index As Integer = If(length >= 5, request(2), 0)
                        reply.Frames.Add(BuildAmfFault(index))
                        If index < Faults.Count Then
                            reply.Text = String.Format("fault record {0} of {1}: code {2} {3}", index, Faults.Count, Faults(index).Code, FaultNames(Faults(index).Code))
                        Else
                            reply.Text = String.Format("fault index {0}: end of log ({1} record(s)), frame 40", index, Faults.Count)
                        End If
                    End If
                    Return reply
                Case Else
                    reply.Text = "unknown function code, no answer"
                    Return reply
            End Select
            ' The AMF layout answers with the request's code (CheckMessage compares it with the code
            ' sent); the VI layout answers every request with a code-30 data frame.
            reply.Frames.Add(BuildData(If(L.IsVi, 30, fc), now))
            reply.Text = did & "; " & Summary(now)
            Return reply
        End Function

        ''' <summary>Code 32: keeps the parameter bytes sent, the hour meter and kWh (high byte first), and the clock when the day byte has bit 7.</summary>
        Private Function StoreParams(ByVal request As Byte()) As String
            Dim changes As New List(Of String)
            For i As Integer = 0 To L.ParamCount - 1
                If i >= L.HourMeterParam AndAlso i <= L.HourMeterParam + 1 Then Continue For
                If i >= L.KWhParam AndAlso i <= L.KWhParam + 3 Then Continue For
                If L.DateParam >= 0 AndAlso i >= L.DateParam AndAlso i <= L.DateParam + 5 Then Continue For
                Dim b As Byte = request(i + 2)
                If Params(i) <> b Then
                    changes.Add(String.Format("{0}:{1}->{2}", i, Params(i), b))
                    Params(i) = b
                End If
            Next
            Dim h As Integer = L.HourMeterParam + 2
            Dim hours As Long = request(h) * 256L + request(h + 1)
            If hours <> CLng(Math.Floor(EngineSeconds / 3600.0)) Then
                EngineSeconds = hours * 3600.0
                changes.Add("hour meter " & hours)
            End If
            Dim k As Integer = L.KWhParam + 2
            Dim kwh As Long = (CLng(request(k)) << 24) Or (CLng(request(k + 1)) << 16) Or (CLng(request(k + 2)) << 8) Or request(k + 3)
            If kwh <> CLng(Math.Floor(KWhTotal)) Then
                KWhTotal = kwh
                changes.Add("kWh " & kwh)
            End If
            If L.DateParam >= 0 Then
                Dim d As Integer = L.DateParam + 2
                If (request(d) And &H80) <> 0 Then
                    Try
                        Dim hour24 As Integer = (request(d + 3) Mod 12) + 12 * request(d + 5)
                        Dim setTo As New DateTime(2000 + request(d + 2), request(d + 1), request(d) And &H7F, hour24, request(d + 4), 0)
                        ClockOffset = setTo - DateTime.Now
                        changes.Add("clock " & setTo.ToString("yyyy-MM-dd HH:mm"))
                    Catch ex As ArgumentException
                        changes.Add("clock not set (invalid date)")
                    End Try
                End If
            End If
            If changes.Count = 0 Then Return "parameters stored (no change)"
            Dim shown As List(Of String) = changes
            If changes.Count > 12 Then shown = changes.GetRange(0, 12)
            Return String.Format("parameters stored, {0} change(s): {1}{2}", changes.Count, String.Join(" ", shown.ToArray()), If(changes.Count > 12, " ...", ""))
        End Function

        Public Function Summary(ByVal now As DateTime) As String
            Dim running As Boolean = EngineRunning(now)
            Dim s As New StringBuilder()
            s.Append("mode ").Append(ModeNames(Mode))
            If running Then
                s.Append(", engine running")
                If Mode <> 2 Then s.AppendFormat(" (test, {0} s left)", CInt(Math.Ceiling((TestUntil - now).TotalSeconds)))
            Else
                s.Append(", engine stopped")
            End If
            s.AppendFormat(", gen status {0}, utility status {1}", GenStatus(running), If(running, L.UtilNotOnLoad, L.UtilOnLoad))
            If ActiveFault <> 0 Then s.AppendFormat(", fault {0} {1} active", ActiveFault, FaultNames(ActiveFault))
            Return s.ToString()
        End Function
#End Region

    End Class

End Namespace
