' Stand-in for the SURF controller device, for running and testing SURF Control on a machine without
' one. This file is the command line and the transports: UDP (port 30303 of the device's own
' address), a serial line (one end of a pseudo-terminal pair), and the Hayes modem in front of the
' serial line. The device itself is SurfState (SurfState.vb); the byte layouts are in Frames.vb.
'
'   mono SurfDevice.exe [--udp ADDRESS] [--serial PATH [--modem]] [--faults CODE,...] [--layout amf|vi] [--codes USER,CLIENT]
'
' Prints one line per request: time, the device's address (or line), the function code, what it did.

Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace SurfDevice

    Public Module Program

        Public Const SurfPort As Integer = 30303
        Private ReadOnly consoleGate As New Object()

        Private Const Usage As String =
            "SurfDevice: stand-in for a SURF controller (SURF Control's device)." & vbLf &
            "  --udp ADDRESS       answer on ADDRESS:30303, replies sent from that address (default 127.0.0.1" & vbLf &
            "                      when no --serial is given; 127.0.0.2 then is a second SURF)" & vbLf &
            "  --serial PATH       answer on a serial line: PATH is the other end of a pty pair (socat)" & vbLf &
            "  --modem             on the serial line, act first as a Hayes modem (V0 codes) until dialled" & vbLf &
            "  --dial-result N     modem result code for a dial: 1 CONNECT (default), 3 NO CARRIER, 6 NO DIALTONE, 7 BUSY" & vbLf &
            "  --faults CODE,...   fault log at start (codes 2..20); the last one stays active until Off" & vbLf &
            "  --layout amf|vi     controller layout: amf (265-byte frames, default) or vi (194-byte frames)" & vbLf &
            "  --test-seconds N    how long Test Module runs the engine (default 30)" & vbLf &
            "  --codes USER,CLIENT the user and client codes of the Parameters login, 0..65535 (default 0,0)"

        Public Sub Log(ByVal source As String, ByVal text As String)
            SyncLock consoleGate
                Console.WriteLine("{0} {1} {2}", DateTime.Now.ToString("HH:mm:ss.fff"), source, text)
                Console.Out.Flush()
            End SyncLock
        End Sub

        Public Function Main(ByVal args As String()) As Integer
            Dim udpAddress As String = Nothing
            Dim serialPath As String = Nothing
            Dim modem As Boolean = False
            Dim dialResult As Integer = 1
            Dim faults As New List(Of Integer)
            Dim layout As Layout = Layout.Amf
            Dim testSeconds As Integer = 30
            Dim codes As Integer() = Nothing
            Try
                Dim i As Integer = 0
                While i < args.Length
                    Dim a As String = args(i).ToLowerInvariant()
                    Select Case a
                        Case "--udp" : i += 1 : udpAddress = args(i)
                        Case "--serial" : i += 1 : serialPath = args(i)
                        Case "--modem" : modem = True
                        Case "--dial-result" : i += 1 : dialResult = Integer.Parse(args(i))
                        Case "--faults"
                            i += 1
                            For Each part As String In args(i).Split(","c)
                                If part.Trim() = "" Then Continue For
                                Dim code As Integer = Integer.Parse(part.Trim())
                                If code < 2 OrElse code > 20 Then Throw New ArgumentException("fault codes go from 2 to 20: " & part)
                                faults.Add(code)
                            Next
                        Case "--layout"
                            i += 1
                            Select Case args(i).ToLowerInvariant()
                                Case "amf" : layout = Layout.Amf
                                Case "vi" : layout = Layout.Vi
                                Case Else : Throw New ArgumentException("layout is amf or vi: " & args(i))
                            End Select
                        Case "--test-seconds" : i += 1 : testSeconds = Integer.Parse(args(i))
                        Case "--codes"
                            i += 1
                            codes = Array.ConvertAll(args(i).Split(","c), Function(part) Integer.Parse(part.Trim()))
                            If codes.Length <> 2 OrElse Array.Exists(codes, Function(c) c < 0 OrElse c > 65535) Then Throw New ArgumentException("codes are USER,CLIENT, each 0 to 65535: " & args(i))
                        Case "-h", "--help", "/?"
                            Console.WriteLine(Usage)
                            Return 0
                        Case Else
                            Throw New ArgumentException("unknown option " & args(i))
                    End Select
                    i += 1
                End While
                If modem AndAlso serialPath Is Nothing Then Throw New ArgumentException("--modem needs --serial PATH")
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is OverflowException
                Console.Error.WriteLine("SurfDevice: " & ex.Message)
                Console.Error.WriteLine(Usage)
                Return 2
            End Try
            If udpAddress Is Nothing AndAlso serialPath Is Nothing Then udpAddress = "127.0.0.1"

            Dim state As New SurfState(layout, If(udpAddress, Nothing), faults) With {.TestSeconds = testSeconds}
            If codes IsNot Nothing Then state.SetCodes(codes(0), codes(1))
            Dim threads As New List(Of Thread)

            If udpAddress IsNot Nothing Then
                Dim client As UdpClient
                Try
                    client = New UdpClient(New IPEndPoint(IPAddress.Parse(udpAddress), SurfPort))
                Catch ex As Exception
                    Console.Error.WriteLine("SurfDevice: cannot listen on {0}:{1}: {2}", udpAddress, SurfPort, ex.Message)
                    Return 1
                End Try
                Dim udp As New UdpLink(udpAddress, client, state)
                threads.Add(New Thread(AddressOf udp.Run) With {.IsBackground = True, .Name = "udp"})
                Log(udpAddress, String.Format("SURF ({0} layout) listening on udp {1}:{2}; {3}", layout.Name, udpAddress, SurfPort, state.Summary(DateTime.Now)))
            End If
            If serialPath IsNot Nothing Then
                Dim line As New SerialLink(serialPath, modem, dialResult, state)
                threads.Add(New Thread(AddressOf line.Run) With {.IsBackground = True, .Name = "serial"})
                Log(serialPath, String.Format("SURF ({0} layout) on serial line {1}{2}; {3}", layout.Name, serialPath, If(modem, " behind a Hayes modem", ""), state.Summary(DateTime.Now)))
            End If
            For Each t As Thread In threads
                t.Start()
            Next
            For Each t As Thread In threads
                t.Join()
            Next
            Return 0
        End Function

    End Module

    ''' <summary>UDP: each datagram is one request; replies go back to the sender from ADDRESS:30303.</summary>
    Public Class UdpLink
        Private ReadOnly address As String
        Private ReadOnly client As UdpClient
        Private ReadOnly state As SurfState

        Public Sub New(ByVal address As String, ByVal client As UdpClient, ByVal state As SurfState)
            Me.address = address
            Me.client = client
            Me.state = state
        End Sub

        Public Sub Run()
            Do
                Dim remote As New IPEndPoint(IPAddress.Any, 0)
                Dim data As Byte()
                Try
                    data = client.Receive(remote)
                Catch ex As SocketException
                    ' An ICMP error from an earlier reply (the program's port closed) shows up here.
                    Continue Do
                End Try
                Dim reply As Reply = state.Handle(data, data.Length)
                For Each frame As Byte() In reply.Frames
                    Try
                        client.Send(frame, frame.Length, remote)
                    Catch ex As SocketException
                        Program.Log(address, "send to " & remote.ToString() & " failed: " & ex.Message)
                    End Try
                Next
                Program.Log(address, String.Format("fc {0}: {1}", If(data.Length > 0, data(0).ToString(), "-"), reply.Text))
            Loop
        End Sub
    End Class

    ''' <summary>
    ''' A serial line: the path of one end of a pseudo-terminal pair (or a real tty). Requests are
    ''' read from the byte stream by their length byte. With a modem in front, the line starts in
    ''' command mode (Hayes, V0 numeric result codes, no echo) until a dial command connects it.
    ''' </summary>
    Public Class SerialLink
        Private ReadOnly path As String
        Private ReadOnly modem As Boolean
        Private ReadOnly dialResult As Integer
        Private ReadOnly state As SurfState
        Private writer As FileStream

        Private ReadOnly pending As New List(Of Byte)
        Private lastChunk As DateTime = DateTime.MinValue
        Private stray As Integer
        ' Modem state.
        Private commandMode As Boolean
        Private callUp As Boolean
        Private ReadOnly line As New StringBuilder()
        Private lastCommand As String = ""

        Private Shared ReadOnly ResultNames As New Dictionary(Of Integer, String) From {
            {0, "OK"}, {1, "CONNECT"}, {2, "RING"}, {3, "NO CARRIER"}, {4, "ERROR"}, {6, "NO DIALTONE"}, {7, "BUSY"}, {8, "NO ANSWER"}}

        Public Sub New(ByVal path As String, ByVal modem As Boolean, ByVal dialResult As Integer, ByVal state As SurfState)
            Me.path = path
            Me.modem = modem
            Me.dialResult = dialResult
            Me.state = state
            commandMode = modem
        End Sub

        Public Sub Run()
            Dim waitingSaid As Boolean = False
            Dim buffer(4095) As Byte
            Do
                Dim reader As FileStream = Nothing
                Try
                    MakeRaw()
                    reader = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
                    writer = New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                    If reader IsNot Nothing Then reader.Close()
                    If Not waitingSaid Then Program.Log(path, "cannot open the line (" & ex.Message & "), waiting for it")
                    waitingSaid = True
                    Thread.Sleep(1000)
                    Continue Do
                End Try
                If waitingSaid Then Program.Log(path, "line open")
                waitingSaid = False
                Try
                    Do
                        Dim n As Integer = reader.Read(buffer, 0, buffer.Length)
                        If n <= 0 Then Exit Do
                        OnBytes(buffer, n)
                    Loop
                    Program.Log(path, "line closed, waiting for it")
                Catch ex As IOException
                    Program.Log(path, "line lost (" & ex.Message & "), waiting for it")
                End Try
                Try
                    reader.Close()
                    writer.Close()
                Catch ex As IOException
                End Try
                pending.Clear()
                If modem Then
                    commandMode = True
                    callUp = False
                End If
                waitingSaid = True
                Thread.Sleep(1000)
            Loop
        End Sub

        ''' <summary>Puts a terminal in raw mode without echo (socat's raw,echo=0 does it already).</summary>
        Private Sub MakeRaw()
            Try
                Dim info As New Diagnostics.ProcessStartInfo("stty", "-F """ & path & """ raw -echo") With {
                    .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
                Using p As Diagnostics.Process = Diagnostics.Process.Start(info)
                    p.WaitForExit(2000)
                End Using
            Catch ex As Exception
            End Try
        End Sub

        Private Sub Send(ByVal data As Byte())
            Try
                writer.Write(data, 0, data.Length)
                writer.Flush()
            Catch ex As IOException
                Program.Log(path, "write failed: " & ex.Message)
            End Try
        End Sub

        Private Sub SendResult(ByVal code As Integer, ByVal what As String)
            Send(Encoding.ASCII.GetBytes(code.ToString() & vbCr))
            Program.Log(path, String.Format("modem: {0}: {1} {2}", what, code, ResultNames(code)))
        End Sub

        Private Sub OnBytes(ByVal data As Byte(), ByVal n As Integer)
            Dim now As DateTime = DateTime.Now
            ' A partial frame left for over a second is dropped, so the next request is read from its start.
            If pending.Count > 0 AndAlso Not commandMode AndAlso (now - lastChunk).TotalMilliseconds > 1000 Then
                Program.Log(path, String.Format("dropped {0} byte(s) of an incomplete frame", pending.Count))
                pending.Clear()
            End If
            lastChunk = now
            For i As Integer = 0 To n - 1
                pending.Add(data(i))
            Next
            Process()
        End Sub

        Private Sub Process()
            Do While pending.Count > 0
                If commandMode Then
                    Dim c As Byte = pending(0)
                    pending.RemoveAt(0)
                    CommandByte(c)
                    Continue Do
                End If
                Dim b0 As Byte = pending(0)
                If modem Then
                    ' Three plus signs at the front of the buffer switch to command mode at once.
                    ' A Hayes modem also needs a guard time of silence before and after the
                    ' escape, which this stub does not wait for.
                    If b0 = AscW("+"c) Then
                        If pending.Count >= 3 AndAlso pending(1) = b0 AndAlso pending(2) = b0 Then
                            pending.RemoveRange(0, 3)
                            commandMode = True
                            SendResult(0, "+++ (escape to command mode, call kept)")
                            Continue Do
                        ElseIf pending.TrueForAll(Function(x) x = b0) Then
                            Exit Do
                        End If
                    ElseIf (b0 = AscW("A"c) OrElse b0 = AscW("a"c)) Then
                        ' A frame never starts with "A": an AT command here means the program has
                        ' closed the line and is setting up a new call (a pty carries no DTR).
                        If pending.Count < 2 Then Exit Do
                        ' In data mode, a Hayes modem passes "AT" on to the far end as data. This
                        ' stub instead takes it as a dropped call and goes back to command mode.
                        If pending(1) = AscW("T"c) OrElse pending(1) = AscW("t"c) Then
                            Program.Log(path, "modem: AT command while on line: line taken as dropped, back to command mode")
                            commandMode = True
                            callUp = False
                            Continue Do
                        End If
                    End If
                End If
                If b0 < 30 OrElse b0 > 41 Then
                    pending.RemoveAt(0)
                    stray += 1
                    Continue Do
                End If
                If pending.Count < 2 Then Exit Do
                Dim length As Integer = pending(1)
                If length < 4 Then
                    pending.RemoveAt(0)
                    stray += 1
                    Continue Do
                End If
                If pending.Count < length Then Exit Do
                Dim frame As Byte() = pending.GetRange(0, length).ToArray()
                If stray > 0 Then
                    Program.Log(path, String.Format("skipped {0} stray byte(s)", stray))
                    stray = 0
                End If
                If Not Crc.Check(frame, length) Then
                    ' Drop one byte only: the next request may start inside what looked like this one.
                    pending.RemoveAt(0)
                    Program.Log(path, String.Format("fc {0}: bad CRC ({1}), no answer", frame(0), Bytes.Hex(frame, Math.Min(length, 8))))
                    Continue Do
                End If
                pending.RemoveRange(0, length)
                Dim reply As Reply = state.Handle(frame, length)
                For k As Integer = 0 To reply.Frames.Count - 1
                    ' The program discards its input buffer after each frame it reads, so the
                    ' frames of a several-frame reply are sent apart.
                    If k > 0 Then Thread.Sleep(200)
                    Send(reply.Frames(k))
                Next
                Program.Log(path, String.Format("fc {0}: {1}", frame(0), reply.Text))
            Loop
        End Sub

        ''' <summary>
        ''' Command characters are never echoed back, unlike a Hayes modem at its default E1
        ''' setting.
        ''' </summary>
        Private Sub CommandByte(ByVal c As Byte)
            Dim ch As Char = ChrW(c)
            If line.Length = 0 Then
                If ch = "A"c OrElse ch = "a"c Then line.Append(ch)
                Return
            End If
            If line.Length = 1 Then
                If ch = "/"c Then
                    line.Length = 0
                    If lastCommand <> "" Then Execute(lastCommand) Else SendResult(4, "A/ with no previous command")
                    Return
                ElseIf ch = "T"c OrElse ch = "t"c Then
                    line.Append(ch)
                Else
                    line.Length = 0
                    If ch = "A"c OrElse ch = "a"c Then line.Append(ch)
                End If
                Return
            End If
            If c = 13 Then
                Dim command As String = line.ToString()
                line.Length = 0
                Execute(command)
            ElseIf c = 10 Then
                Return
            ElseIf c = 8 Then
                If line.Length > 2 Then line.Length -= 1
            ElseIf line.Length < 255 Then
                line.Append(ch)
            End If
        End Sub

        ''' <summary>One command line (starting with AT): dial connects, H hangs up, O goes back on line, anything else is OK.</summary>
        Private Sub Execute(ByVal command As String)
            lastCommand = command
            Dim body As String = command.Substring(2).Trim().ToUpperInvariant()
            If body.StartsWith("D") Then
                Dim number As String = body.Substring(1).TrimStart("T"c, "P"c)
                If dialResult = 1 Then
                    callUp = True
                    commandMode = False
                    pending.Clear()
                    SendResult(1, String.Format("dial {0}, data mode (SURF frames)", number))
                Else
                    SendResult(dialResult, String.Format("dial {0}", number))
                End If
            ElseIf body.StartsWith("H") Then
                callUp = False
                SendResult(0, command & " (hang up)")
            ElseIf body.StartsWith("O") Then
                If callUp Then
                    commandMode = False
                    SendResult(1, command & " (back on line)")
                Else
                    SendResult(3, command & " (no call)")
                End If
            Else
                ' Any other command gets OK, even one a Hayes modem would answer with ERROR.
                ' Settings it carries, such as E1 or V1, have no effect, so replies stay unechoed
                ' and numeric.
                SendResult(0, command)
            End If
        End Sub
    End Class

End Namespace
