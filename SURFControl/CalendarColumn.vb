''' <summary>
''' A grid column of CalendarCell cells. The fault log uses two of them for the date and time of
''' each fault; it fills them with text built from the fault record, which is shown as it is.
''' </summary>
Public Class CalendarColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New CalendarCell())
    End Sub

End Class

''' <summary>
''' What the date cell and the time cell share: the value is a Date, shown with the cell style's
''' format (or the cell's own default when the style has none) and edited in a DateTimePicker
''' hosted in the grid. A String value is shown as it is, since the fault log puts date text in
''' these cells; editing such a cell starts from the date the text reads, or from now if it does
''' not read as a date.
''' </summary>
Public MustInherit Class DateTimeCell
    Inherits DataGridViewTextBoxCell

    ''' <summary>The format given to a Date value when the cell style sets none.</summary>
    Protected MustOverride ReadOnly Property DefaultFormat() As String

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Date)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return Date.Now
        End Get
    End Property

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        ' Text is shown as it is: it is not a Date, so no date format or conversion applies.
        If TypeOf value Is String Then
            Return value
        End If
        If TypeOf value Is Date AndAlso cellStyle IsNot Nothing AndAlso String.IsNullOrEmpty(cellStyle.Format) Then
            Dim style As New DataGridViewCellStyle(cellStyle)
            style.Format = DefaultFormat
            cellStyle = style
        End If
        Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        ' On the .NET Framework the base call puts the picker in the grid's editing panel. Mono's
        ' text box cell would instead replace the grid's editing control with its own text box,
        ' whatever EditType says; there the grid has already placed the picker itself.
        If Not RunningOnMono Then
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        End If
        Dim picker As DateTimeEditingControl = TryCast(DataGridView.EditingControl, DateTimeEditingControl)
        If picker IsNot Nothing Then
            picker.ShowValue(ToPickerDate(GetValue(rowIndex)))
        End If
    End Sub

    ''' <summary>
    ''' Reads an ended edit back into a Date. An edit in which the user changed nothing leaves the
    ''' value as it was: the .NET Framework does not commit such an edit, but Mono commits every edit,
    ''' and would also convert with the converter of the old value's type (a text would stay text).
    ''' </summary>
    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
        Dim picker As DateTimeEditingControl = Nothing
        If DataGridView IsNot Nothing Then
            picker = TryCast(DataGridView.EditingControl, DateTimeEditingControl)
        End If
        If picker IsNot Nothing AndAlso Not picker.EditingControlValueChanged Then
            Return GetValue(RowIndex)
        End If
        Dim result As Date
        If TypeOf formattedValue Is String AndAlso Date.TryParse(CStr(formattedValue), System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.None, result) Then
            Return result
        End If
        Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
    End Function

    Private Shared ReadOnly RunningOnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ''' <summary>
    ''' The date a value stands for, within the range a DateTimePicker accepts: a Date, or a text
    ''' that reads as one; anything else gives the current date and time.
    ''' </summary>
    Friend Shared Function ToPickerDate(ByVal value As Object) As Date
        Dim result As Date
        If TypeOf value Is Date Then
            result = CDate(value)
        ElseIf Not (TypeOf value Is String AndAlso Date.TryParse(CStr(value), result)) Then
            Return Date.Now
        End If
        If result < DateTimePicker.MinimumDateTime Or result > DateTimePicker.MaximumDateTime Then
            Return Date.Now
        End If
        Return result
    End Function

End Class

''' <summary>A cell holding a date, edited in a date picker.</summary>
Public Class CalendarCell
    Inherits DateTimeCell

    Protected Overrides ReadOnly Property DefaultFormat() As String
        Get
            Return "d"
        End Get
    End Property

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(CalendarEditingControl)
        End Get
    End Property

End Class

''' <summary>A cell holding a time of day (a Date whose date part is not shown), edited in a time picker.</summary>
Public Class TimeCell
    Inherits DateTimeCell

    Protected Overrides ReadOnly Property DefaultFormat() As String
        Get
            Return "t"
        End Get
    End Property

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(TimeEditingControl)
        End Get
    End Property

End Class

''' <summary>
''' A DateTimePicker hosted in the grid as the editing control of a DateTimeCell. Each change the
''' user makes marks the grid's current cell dirty, so the new value is committed to the cell when
''' editing ends; a value loaded from the cell is not a change.
''' </summary>
Public MustInherit Class DateTimeEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl

    Private grid As DataGridView
    Private rowIndex As Integer
    Private edited As Boolean
    Private loading As Boolean

    ''' <summary>Shows a value from the cell; the user has changed nothing yet.</summary>
    Friend Sub ShowValue(ByVal newValue As Date)
        loading = True
        Try
            Value = newValue
        Finally
            loading = False
        End Try
        edited = False
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        If Not loading Then
            edited = True
            ' Mono hands the grid to the control only after the cell has loaded its value.
            If grid IsNot Nothing Then
                grid.NotifyCurrentCellDirty(True)
            End If
        End If
        MyBase.OnValueChanged(eventargs)
    End Sub

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting)
        End Get
        Set(ByVal newValue As Object)
            ShowValue(DateTimeCell.ToPickerDate(newValue))
        End Set
    End Property

    ''' <summary>
    ''' The full date and time in the current culture, which the cell's ParseFormattedValue reads
    ''' back into its Date value when the edit is committed.
    ''' </summary>
    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Value.ToString(System.Globalization.CultureInfo.CurrentCulture)
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Font = dataGridViewCellStyle.Font
        CalendarForeColor = dataGridViewCellStyle.ForeColor
        If dataGridViewCellStyle.BackColor.A = 255 Then
            CalendarMonthBackground = dataGridViewCellStyle.BackColor
        End If
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndex
        End Get
        Set(ByVal index As Integer)
            rowIndex = index
        End Set
    End Property

    ''' <summary>The picker keeps the arrow and paging keys; the grid gets the others when it wants them.</summary>
    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    ''' <summary>
    ''' Takes the keyboard when the grid has it, so the arrow keys change the picker. The .NET
    ''' Framework grid does this itself; Mono's leaves it to the editing control.
    ''' </summary>
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        If grid IsNot Nothing AndAlso grid.ContainsFocus AndAlso Not Focused Then
            Focus()
        End If
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return grid
        End Get
        Set(ByVal dataGridView As DataGridView)
            grid = dataGridView
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return edited
        End Get
        Set(ByVal changed As Boolean)
            edited = changed
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

End Class

''' <summary>The date picker that edits a CalendarCell; the grid's CellLeave handler reads its Value.</summary>
Public Class CalendarEditingControl
    Inherits DateTimeEditingControl

    Public Sub New()
        Format = DateTimePickerFormat.Short
    End Sub

End Class

''' <summary>The time picker (up-down, no calendar) that edits a TimeCell; the grid's CellLeave handler reads its Value.</summary>
Public Class TimeEditingControl
    Inherits DateTimeEditingControl

    Public Sub New()
        Format = DateTimePickerFormat.Time
        ShowUpDown = True
    End Sub

End Class
