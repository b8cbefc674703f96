' Test helper: the program's forms are default instances bound to the thread that made them, so every
' test body runs on one long-lived UI thread, and waits pump that thread's messages.
Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private answerer As System.Windows.Forms.Timer

    ''' <summary>The texts of the message boxes the program showed, in order; each is answered with Answer.</summary>
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK

    Public Sub Run(ByVal body As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(Sub()
                                          For Each item As Action In work.GetConsumingEnumerable()
                                              item()
                                          Next
                                      End Sub)
                uiThread.IsBackground = True
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             If answerer Is Nothing Then
                                 answerer = New System.Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler answerer.Tick, AddressOf AnswerMessageBoxes
                                 answerer.Start()
                             End If
                             body()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)).Trim())
                f.DialogResult = Answer
            End If
        Next
    End Sub

    ''' <summary>Pumps messages until the condition holds or the time is up; returns the condition.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        Loop While Date.Now < deadline
        Return condition()
    End Function

    ''' <summary>Acts on the next shown form of type T, e.g. a modal dialog the next click opens.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        WhenShown(GetType(T).Name, Sub(f) act(CType(f, T)))
    End Sub

    ''' <summary>Connect To Many with every record ticked in its dialog.</summary>
    Public Sub ConnectToAll(ByVal w As SURFControl.SURFMainWindow)
        WhenShown(Of SURFControl.ConnectToMany)(Sub(d)
                                                    d.AllSurfs.Checked = True
                                                    d.btnConnect.PerformClick()
                                                End Sub)
        w.btnConnectToMany.PerformClick()
    End Sub

    ''' <summary>Asks for the Parameters tab and answers ParameterLogin with the code.</summary>
    Public Sub Login(ByVal w As SURFControl.SURFMainWindow, ByVal code As String)
        w.MainTabs.SelectedTab = w.ParamTab
        Dim f = SURFControl.My.MyProject.Forms.ParameterLogin
        Assert.True(WaitFor(Function() f.Visible))
        f.PasswordTextBox.Text = code
        f.OK.PerformClick()
    End Sub

    ''' <summary>A fresh working folder holding the given EthernetRecords.xls lines, made current.</summary>
    Public Function NewWorkFolder(ByVal ParamArray records() As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "surftest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        If records IsNot Nothing Then File.WriteAllText(Path.Combine(folder, "EthernetRecords.xls"), String.Join("", Array.ConvertAll(records, Function(r) r & vbLf)))
        Environment.CurrentDirectory = folder
        Return folder
    End Function

    ''' <summary>The program's main window, as My.Forms gives it, shown and loaded.</summary>
    Public Function MainWindow() As SURFControl.SURFMainWindow
        Dim window As SURFControl.SURFMainWindow = SURFControl.My.MyProject.Forms.SURFMainWindow
        If Not window.Visible Then window.Show()
        Application.DoEvents()
        Return window
    End Function

    ''' <summary>Closes every open form of the program so that the next test gets new default instances.</summary>
    Public Sub CloseAll()
        ' A connection is dropped first, as a user would, so that no reply reaches a closed window.
        For Each w As SURFControl.SURFMainWindow In Application.OpenForms.OfType(Of SURFControl.SURFMainWindow)().ToList()
            If w.btnDisconnect.Enabled Then
                w.MainTabs.SelectedTab = w.CommTab
                w.btnDisconnect.PerformClick()
            End If
        Next
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Close()
            f.Dispose()
        Next
        ' Dialogs shown with ShowDialog are only hidden when they close: drop every default instance.
        Dim instances As Object = SURFControl.My.MyProject.Forms
        For Each p As Reflection.PropertyInfo In instances.GetType().GetProperties()
            If GetType(Form).IsAssignableFrom(p.PropertyType) AndAlso p.CanWrite Then p.SetValue(instances, Nothing)
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the action once on the first visible open form of the given type name, from a timer started
    ''' now: for a window the next click shows modally (a file dialog's form is a "DialogForm").
    ''' </summary>
    Public Sub WhenShown(ByVal typeName As String, ByVal action As Action(Of Form))
        Dim watch As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler watch.Tick, Sub()
                                   Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = typeName AndAlso x.Visible)
                                   If f IsNot Nothing Then
                                       watch.Dispose()
                                       action(f)
                                   End If
                               End Sub
        watch.Start()
    End Sub

    ''' <summary>Clicks the first button with the given text on the control or inside it; True if one was found.</summary>
    Public Function ClickButton(ByVal parent As Control, ByVal text As String) As Boolean
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then
                CType(c, Button).PerformClick()
                Return True
            End If
            If ClickButton(c, text) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Makes the grid cell current and raises CellMouseClick for it, as a left click on it does.</summary>
    Public Sub ClickCell(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        grid.CurrentCell = grid(column, row)
        Dim raise As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        raise.Invoke(grid, {New DataGridViewCellMouseEventArgs(column, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
    End Sub
End Module
