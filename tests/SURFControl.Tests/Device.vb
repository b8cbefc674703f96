' Test helper: one SurfDevice stand-in process (built beside the tests), with the lines it prints.
Public Class Device
    Implements IDisposable

    Private ReadOnly proc As Process
    ''' <summary>
    ''' Filled from the output event, which is raised off the test thread, while Printed and
    ''' ToString read it from the test thread, so every access takes a SyncLock on this list.
    ''' </summary>
    Private ReadOnly output As New List(Of String)

    Public Sub New(ByVal ParamArray args() As String)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SurfDevice.exe")
        proc = New Process()
        ' Runs SurfDevice.exe from the test output folder under mono. The exe path is quoted; the
        ' arguments are joined with single spaces as given. Redirecting standard output requires
        ' UseShellExecute False.
        proc.StartInfo = New ProcessStartInfo("mono", """" & exe & """ " & String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        AddHandler proc.OutputDataReceived, Sub(s, e)
                                                 ' Data arrives as Nothing once the output stream
                                                 ' closes, so those events add no line.
                                                 If e.Data IsNot Nothing Then
                                                     SyncLock output
                                                         output.Add(e.Data)
                                                     End SyncLock
                                                 End If
                                             End Sub
        proc.Start()
        ' BeginOutputReadLine must come after Start; it begins the asynchronous reads that feed
        ' the handler above.
        proc.BeginOutputReadLine()
        ' Either start-up line counts, one printed in UDP mode and one on a serial line, with a
        ' limit of 20 passed to Ui.WaitFor.
        If Not Ui.WaitFor(Function() Printed("listening on", "on serial line"), 20) Then Throw New Exception("SurfDevice did not start")
    End Sub

    ''' <summary>True once the device printed a line holding any of the texts.</summary>
    Public Function Printed(ByVal ParamArray texts() As String) As Boolean
        SyncLock output
            ' A line matches when it contains any one of the texts, so Printed("mode Off,") finds
            ' a line such as "... mode Off, ...". With no texts given, the result is False.
            Return output.Exists(Function(l) Array.Exists(texts, Function(t) l.Contains(t)))
        End SyncLock
    End Function

    ''' <summary>All it printed, for failure messages.</summary>
    Public Overrides Function ToString() As String
        SyncLock output
            Return String.Join(vbLf, output)
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill is only called while the process runs. WaitForExit then blocks until it has ended,
        ' before its handle is released.
        If Not proc.HasExited Then proc.Kill()
        proc.WaitForExit()
        proc.Dispose()
    End Sub
End Class
