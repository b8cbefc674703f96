' Stand-in for System.IO.Ports.SerialPort, compiled into SURFControl as source.
'
' Mono's SerialPort cannot be used here: it throws NotImplementedException when ReceivedBytesThreshold
' is set (InitializeComponent sets it), it cannot open a pseudo-terminal (its DTR ioctl fails) and it
' never raises DataReceived. A type declared in the project's own source takes precedence over the
' same name in a referenced assembly, so this class replaces the framework's one without any change to
' the program's code.
'
' How ports map to files: PortName is opened as a file path relative to the working directory. "COM4"
' is then an entry in the working directory, normally a link to a pseudo-terminal, e.g. one end of
'     socat -d -d pty,raw,echo=0,link=COM4 pty,raw,echo=0,link=DEV
' (a program on DEV plays the device), or a link to a real /dev/ttyUSB0. The line must already be in
' raw mode without echo (socat's raw,echo=0 does it; for a real device use stty raw -echo); baud rate,
' parity and DTR are not set. GetPortNames lists the COM* entries of the working directory.
'
' A reader thread buffers what arrives and raises DataReceived (always SerialData.Chars) on that thread
' whenever at least ReceivedBytesThreshold bytes are buffered, and again after the handler returns as
' long as that still holds and the handler has read bytes or changed the threshold. Only the members
' that SURFControl uses are here.

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Namespace Global.System.IO.Ports

    Public Delegate Sub SerialDataReceivedEventHandler(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

    ' The framework's SerialDataReceivedEventArgs cannot be created outside System.dll, hence this one.
    ' SerialData is the framework's enumeration.
    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs

        Private eventTypeValue As SerialData

        Public Sub New(ByVal eventType As SerialData)
            eventTypeValue = eventType
        End Sub

        Public ReadOnly Property EventType() As SerialData
            Get
                Return eventTypeValue
            End Get
        End Property
    End Class

    Public Class SerialPort
        Inherits Component

        ' How long the reader thread waits for data before it looks whether the port is being closed.
        Private Const PollMilliseconds As Integer = 50
        ' How long Read waits for a first byte when none is buffered.
        Private Const ReadWaitMilliseconds As Integer = 1000

        Private portNameValue As String = "COM1"
        Private dtrEnableValue As Boolean
        Private writeTimeoutValue As Integer = -1
        Private thresholdValue As Integer = 1

        Private readStream As FileStream
        Private writeStream As FileStream
        Private readerThread As Thread
        Private isOpenValue As Boolean
        Private stopping As Boolean
        ' Open and Close run one at a time (the program closes on a worker thread).
        Private ReadOnly openGate As New Object()

        ' Received bytes not yet read, guarded by SyncLock received.
        Private received As New List(Of Byte)

        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property PortName() As String
            Get
                Return portNameValue
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then Throw New ArgumentNullException("PortName")
                If value = "" Then Throw New ArgumentException("The port name cannot be empty.", "PortName")
                If isOpenValue Then Throw New InvalidOperationException("PortName cannot be set while the port is open.")
                portNameValue = value
            End Set
        End Property

        ' Kept only; the line's DTR is not changed.
        Public Property DtrEnable() As Boolean
            Get
                Return dtrEnableValue
            End Get
            Set(ByVal value As Boolean)
                dtrEnableValue = value
            End Set
        End Property

        ' Kept only; a write to a pseudo-terminal does not wait.
        Public Property WriteTimeout() As Integer
            Get
                Return writeTimeoutValue
            End Get
            Set(ByVal value As Integer)
                writeTimeoutValue = value
            End Set
        End Property

        Public Property ReceivedBytesThreshold() As Integer
            Get
                Return thresholdValue
            End Get
            Set(ByVal value As Integer)
                If value <= 0 Then Throw New ArgumentOutOfRangeException("ReceivedBytesThreshold", "The threshold must be greater than zero.")
                thresholdValue = value
            End Set
        End Property

        Public ReadOnly Property IsOpen() As Boolean
            Get
                Return isOpenValue
            End Get
        End Property

        Public Shared Function GetPortNames() As String()
            Dim names As New List(Of String)
            For Each entry As String In Directory.GetFileSystemEntries(Directory.GetCurrentDirectory(), "COM*")
                names.Add(Path.GetFileName(entry))
            Next
            names.Sort()
            Return names.ToArray()
        End Function

        Public Sub Open()
            SyncLock openGate
                If isOpenValue Then Throw New InvalidOperationException("The port is already open.")
                ' One stream to read and one to write, without buffering, so that the reader thread and
                ' the writers never share a stream. A missing port gives FileNotFoundException, an
                ' IOException as with the real class.
                readStream = New FileStream(portNameValue, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
                Try
                    writeStream = New FileStream(portNameValue, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                Catch
                    readStream.Close()
                    readStream = Nothing
                    Throw
                End Try
                SyncLock received
                    received.Clear()
                End SyncLock
                stopping = False
                isOpenValue = True
                readerThread = New Thread(AddressOf ReadLoop)
                readerThread.IsBackground = True
                readerThread.Name = "SerialPort " & portNameValue
                readerThread.Start()
            End SyncLock
        End Sub

        Public Sub Close()
            SyncLock openGate
                If Not isOpenValue Then Return
                stopping = True
                ' The reader thread sees stopping within PollMilliseconds, unless a handler is still
                ' running; Close may be called from a handler itself, on the reader thread.
                If readerThread IsNot Nothing AndAlso readerThread IsNot Thread.CurrentThread Then
                    readerThread.Join(2000)
                End If
                readerThread = Nothing
                readStream.Close()
                writeStream.Close()
                readStream = Nothing
                writeStream = Nothing
                ' Only now, as with the framework's class: IsOpen stays True until the port is closed.
                isOpenValue = False
                SyncLock received
                    received.Clear()
                    Monitor.PulseAll(received)
                End SyncLock
            End SyncLock
        End Sub

        ' Takes up to count buffered bytes; waits for a first byte if none is buffered.
        Public Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            If buffer Is Nothing Then Throw New ArgumentNullException("buffer")
            If offset < 0 Or count < 0 Then Throw New ArgumentOutOfRangeException("offset or count", "Must not be negative.")
            If buffer.Length - offset < count Then Throw New ArgumentException("offset and count go past the end of the buffer.")
            If Not isOpenValue Then Throw New InvalidOperationException("The port is closed.")
            If count = 0 Then Return 0
            SyncLock received
                If received.Count = 0 And Thread.CurrentThread IsNot readerThread Then
                    Monitor.Wait(received, ReadWaitMilliseconds)
                End If
                ' On the reader thread nothing more can arrive while the handler runs.
                If received.Count = 0 Then Throw New TimeoutException("No bytes were received.")
                Dim taken As Integer = Math.Min(count, received.Count)
                received.CopyTo(0, buffer, offset, taken)
                received.RemoveRange(0, taken)
                Return taken
            End SyncLock
        End Function

        Public Sub Write(ByVal text As String)
            If text Is Nothing Then Throw New ArgumentNullException("text")
            WriteBytes(Encoding.ASCII.GetBytes(text))
        End Sub

        Public Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            If buffer Is Nothing Then Throw New ArgumentNullException("buffer")
            If offset < 0 Or count < 0 Then Throw New ArgumentOutOfRangeException("offset or count", "Must not be negative.")
            If buffer.Length - offset < count Then Throw New ArgumentException("offset and count go past the end of the buffer.")
            Dim bytes(count - 1) As Byte
            Array.Copy(buffer, offset, bytes, 0, count)
            WriteBytes(bytes)
        End Sub

        Public Sub Write(ByVal buffer() As Char, ByVal offset As Integer, ByVal count As Integer)
            If buffer Is Nothing Then Throw New ArgumentNullException("buffer")
            If offset < 0 Or count < 0 Then Throw New ArgumentOutOfRangeException("offset or count", "Must not be negative.")
            If buffer.Length - offset < count Then Throw New ArgumentException("offset and count go past the end of the buffer.")
            WriteBytes(Encoding.ASCII.GetBytes(buffer, offset, count))
        End Sub

        Private Sub WriteBytes(ByVal bytes() As Byte)
            If Not isOpenValue Then Throw New InvalidOperationException("The port is closed.")
            writeStream.Write(bytes, 0, bytes.Length)
            writeStream.Flush()
        End Sub

        Public Sub DiscardInBuffer()
            If Not isOpenValue Then Throw New InvalidOperationException("The port is closed.")
            SyncLock received
                received.Clear()
            End SyncLock
        End Sub

        ' Writes are not buffered, so there is nothing to discard.
        Public Sub DiscardOutBuffer()
            If Not isOpenValue Then Throw New InvalidOperationException("The port is closed.")
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Private Sub ReadLoop()
            Dim chunk(4095) As Byte
            Dim n As Integer
            Do Until stopping
                ' A read on a pseudo-terminal would block even after the stream is closed, so the
                ' thread waits with poll() and reads only when bytes are there.
                If WaitForData(readStream, PollMilliseconds) Then
                    Try
                        n = readStream.Read(chunk, 0, chunk.Length)
                    Catch ex As IOException
                        n = 0
                    End Try
                    If n > 0 Then
                        SyncLock received
                            For i As Integer = 0 To n - 1
                                received.Add(chunk(i))
                            Next
                            Monitor.PulseAll(received)
                        End SyncLock
                        RaiseWhileEnough()
                    Else
                        ' The other end has gone (socat stopped): wait rather than spin.
                        Thread.Sleep(PollMilliseconds)
                    End If
                End If
            Loop
        End Sub

        Private Sub RaiseWhileEnough()
            Dim countBefore As Integer
            Dim thresholdBefore As Integer
            Do
                SyncLock received
                    countBefore = received.Count
                    thresholdBefore = thresholdValue
                End SyncLock
                If stopping Or countBefore < thresholdBefore Then Exit Do
                Try
                    RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs(SerialData.Chars))
                Catch ex As Exception
                    ' On Windows an exception here would end the program; here it is shown and the
                    ' port goes on.
                    Console.Error.WriteLine("SerialPort " & portNameValue & ": DataReceived handler failed: " & ex.ToString())
                End Try
                ' A handler that neither read nor changed the threshold is not called again until
                ' more bytes arrive.
                SyncLock received
                    If received.Count = countBefore And thresholdValue = thresholdBefore Then Exit Do
                End SyncLock
            Loop
        End Sub

        <StructLayout(LayoutKind.Sequential)>
        Private Structure PollFd
            Public Fd As Integer
            Public Events As Short
            Public REvents As Short
        End Structure

        Private Const POLLIN As Short = 1

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function poll(ByRef fds As PollFd, ByVal nfds As UIntPtr, ByVal timeout As Integer) As Integer
        End Function

        ' True when the stream has bytes to read (or an error or hang-up to report) within the time.
        ' Under Mono a FileStream's handle is the file descriptor.
        Private Shared Function WaitForData(ByVal stream As FileStream, ByVal milliseconds As Integer) As Boolean
            Dim fd As New PollFd
            fd.Fd = stream.SafeFileHandle.DangerousGetHandle().ToInt32()
            fd.Events = POLLIN
            Return poll(fd, New UIntPtr(1UI), milliseconds) > 0
        End Function

    End Class

End Namespace
