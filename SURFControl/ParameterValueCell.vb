''' <summary>
''' The text cell of the parameter grid's value column (the column's cell template). On the .NET
''' Framework it is a plain text box cell. Mono ends an edit in another way: it converts the typed text
''' with the converter of the type of the value the cell held before CellValidating is raised, so a
''' cell holding a number could not be left with "N" or an empty text, which the grid's rules accept,
''' and it then stores that conversion rather than the text the grid's CellValidating handler leaves
''' in the editor (a value clamped, or "N" or "Y" for zero). Under Mono this cell stores the text the
''' editor holds when the edit is committed, as the .NET Framework stores the text it reads from the
''' editor after CellValidating (the column's value type is Object).
''' </summary>
Public Class ParameterValueCell
    Inherits DataGridViewTextBoxCell

    Private Shared ReadOnly RunningOnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
        If RunningOnMono Then
            Return formattedValue
        End If
        Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
    End Function

    Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
        ' Mono commits an edit by setting the value while the cell is still in edit mode.
        If RunningOnMono AndAlso IsInEditMode AndAlso DataGridView.EditingControl IsNot Nothing Then
            value = DataGridView.EditingControl.Text
        End If
        Return MyBase.SetValue(rowIndex, value)
    End Function

End Class
