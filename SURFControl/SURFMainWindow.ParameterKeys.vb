' Controls which keystrokes the parameter grid's value column accepts, and acts on clicks in that
' grid. When a cell in column 2 goes into edit mode, EditingControlShowing hooks ValidateKeyPress
' onto the editing control, and for certain rows it also hooks combo2_SelectedIndexChanged onto
' the drop-down. ValidateKeyPress then decides, key by key and based on the current row, whether
' to swallow the character, and it may change the cell's MaxInputLength as it goes. The click
' handler puts a reset request into the shared ByteToSend buffer and raises RequestToSend.
Imports System.Security.Permissions
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports System.Deployment

Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Setting e.Handled to True discards the typed character, so every branch below works by
    ''' rejecting keys. The row index of the current cell is the only thing that selects the rule,
    ''' so reordering the DGV_ row constants changes which rule each row gets.
    ''' </summary>
    Private Sub ValidateKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Start from "accept", so a key that no branch rejects goes through.
        e.Handled = False

        ' Rows in this list reject every key, including Backspace, because the Backspace exception
        ' below lives only in the Else branch. Anything entered in these rows has to come from
        ' somewhere other than typing, such as a drop-down.
        If DataGridView1.CurrentCell.RowIndex = DGV_PresetOPS Or DataGridView1.CurrentCell.RowIndex = DGV_PresetETS Or _
           DataGridView1.CurrentCell.RowIndex = DGV_PresetCHT Or DataGridView1.CurrentCell.RowIndex = DGV_RstOilh Or _
       (DataGridView1.CurrentCell.RowIndex >= DGV_PresetLCL And DataGridView1.CurrentCell.RowIndex <= DGV_PresetI5) Or DataGridView1.CurrentCell.RowIndex = DGV_PresetECU Or _
           DataGridView1.CurrentCell.RowIndex = DGV_PresetSPD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSurfMode Or _
           DataGridView1.CurrentCell.RowIndex = DGV_PresetU_PHC Or DataGridView1.CurrentCell.RowIndex = DGV_PresetG_PHC Or _
           DataGridView1.CurrentCell.RowIndex = DGV_PresetModemType Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDHCP Or _
           (DataGridView1.CurrentCell.RowIndex >= DGV_PresetReadyDays And DataGridView1.CurrentCell.RowIndex <= DGV_PresetWeeklyExercise) Or _
           (DataGridView1.CurrentCell.RowIndex >= DGV_Preset_AN1 And DataGridView1.CurrentCell.RowIndex <= DGV_Preset_AN4) Then
            e.Handled = True

        Else
            ' Non-digit keys have to match a per-row whitelist, and any row not listed here
            ' rejects them.
            If Not Char.IsDigit(e.KeyChar) Then
                If DataGridView1.CurrentCell.RowIndex = DGV_PresetCuttOffD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUOF Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetUUF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUOV Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetUUV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGOF Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetGUF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGOV Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetGUV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetOLD Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetDON Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDOF Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetLOP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetLOA Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetHTP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetHTA Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetDCD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDSD Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetHiBat Or DataGridView1.CurrentCell.RowIndex = DGV_PresetLoBat Or _
                   DataGridView1.CurrentCell.RowIndex = DGV_PresetRHR Or DataGridView1.CurrentCell.RowIndex = DGV_PresetIDL Then

                    ' In these threshold rows the only letter accepted is N or n. Accepting it
                    ' shrinks the cell's limit to 1 character. A later digit keystroke sets the
                    ' limit back to 2 or 3.
                    If (e.KeyChar <> "N") And (e.KeyChar <> "n") Then
                        e.Handled = True
                    Else
                        DirectCast(DataGridView1.CurrentCell, DataGridViewTextBoxCell).MaxInputLength = 1
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetBOP Then
                    ' This row accepts no letter other than Y or y.
                    If (e.KeyChar <> "Y") And (e.KeyChar <> "y") Then
                        e.Handled = True
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetIPAddr Or DataGridView1.CurrentCell.RowIndex = DGV_PresetSubnetMask Or _
                        DataGridView1.CurrentCell.RowIndex = DGV_PresetGateway Or DataGridView1.CurrentCell.RowIndex = DGV_PresetServerIp Then
                    If e.KeyChar <> "." Then
                        e.Handled = True
                    End If

                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetSiteID Then
                    ' Site ID accepts letters and spaces. Digits are still allowed, because they
                    ' go through the outer digit branch.
                    If Not Char.IsLetter(e.KeyChar) And e.KeyChar <> " " Then
                        e.Handled = True
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = DGV_PresetServerName Then
                    ' Server name also allows path- and host-style punctuation (- / _ \ .) on top
                    ' of letters and spaces.
                    If Not Char.IsLetter(e.KeyChar) And e.KeyChar <> " " And e.KeyChar <> "-" And e.KeyChar <> "/" And e.KeyChar <> "_" And e.KeyChar <> "\" And e.KeyChar <> "." Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = True
                End If

            Else

                ' Digits are always accepted. For threshold rows they only reset the length cap.
                If DataGridView1.CurrentCell.RowIndex = DGV_PresetCuttOffD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUOF Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetUUF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetUOV Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetUUV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGOF Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetGUF Or DataGridView1.CurrentCell.RowIndex = DGV_PresetGOV Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetGUV Or DataGridView1.CurrentCell.RowIndex = DGV_PresetOLD Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetDON Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDOF Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetLOP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetLOA Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetHTP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetHTA Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetDCD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDSD Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetHiBat Or DataGridView1.CurrentCell.RowIndex = DGV_PresetLoBat Or _
                 DataGridView1.CurrentCell.RowIndex = DGV_PresetRHR Or DataGridView1.CurrentCell.RowIndex = DGV_PresetIDL Then

                    ' These three rows get a two-digit cap, so typing "5" in the DCD row allows at
                    ' most "99". The other threshold rows allow three digits, up to "999".
                    If DataGridView1.CurrentCell.RowIndex = DGV_PresetDCD Or DataGridView1.CurrentCell.RowIndex = DGV_PresetDSD Or _
                    DataGridView1.CurrentCell.RowIndex = DGV_PresetIDL Then
                        DirectCast(DataGridView1.CurrentCell, DataGridViewTextBoxCell).MaxInputLength = 2
                    Else
                        DirectCast(DataGridView1.CurrentCell, DataGridViewTextBoxCell).MaxInputLength = 3
                    End If
                End If
            End If

            ' Backspace is let through last, overriding any rejection above, so the user can
            ' always delete in the rows that have a whitelist.
            If e.KeyChar = ControlChars.Back Then
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The test uses the grid's CurrentCell, not the clicked cell in e. It fires only for the
    ''' oil-hours reset row in the value column, and only while that cell is not read-only.
    ''' </summary>
    Private Sub DataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick

        If DataGridView1.CurrentCell.RowIndex = DGV_RstOilh And _
            DataGridView1.CurrentCell.ColumnIndex = 2 And Not _
        DataGridView1.CurrentCell.ReadOnly Then


            ' Buttons are disabled before the request is queued, so the user cannot start another
            ' action while this one is pending.
            DisableAllButtons()

            ' Byte 0 holds the function code and bytes 1 to 3 are fixed values sent with it.
            ByteToSend(0) = ResetOilHrFC

                ByteToSend(1) = 4
                ByteToSend(2) = 211
                ByteToSend(3) = 24
            ' The flag is raised only after all four bytes are written, so whatever reads
            ' ByteToSend never sees a partly filled request.
            RequestToSend = True

        End If
    End Sub

    ''' <summary>
    ''' DataGridView can reuse one editing control across edits, so each handler is removed before
    ''' it is added. This keeps exactly one subscription and stops a key from being validated twice.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' Key filtering is attached only for the value column. Other columns edit freely.
        If DataGridView1.CurrentCell.ColumnIndex = 2 Then
            RemoveHandler e.Control.KeyPress, AddressOf ValidateKeyPress
            AddHandler e.Control.KeyPress, AddressOf ValidateKeyPress

        End If

        ' These rows use a ComboBox editor, and their selection changes are passed on to
        ' combo2_SelectedIndexChanged through the combo2 field.
        If DataGridView1.CurrentCell.RowIndex = DGV_PresetReadyHour Or DataGridView1.CurrentCell.RowIndex = DGV_PresetReadyDays Or _
            DataGridView1.CurrentCell.RowIndex = DGV_PresetDHCP Or DataGridView1.CurrentCell.RowIndex = DGV_PresetModemType Or _
            DataGridView1.CurrentCell.RowIndex = DGV_PresetECU Or _
       (DataGridView1.CurrentCell.RowIndex >= DGV_PresetO1 And DataGridView1.CurrentCell.RowIndex <= DGV_PresetO6) Then

            ' Saving the control in combo2 lets other members of the form reach the drop-down that
            ' is currently being edited.
            combo2 = CType(e.Control, ComboBox)
            If combo2 IsNot Nothing Then

                RemoveHandler combo2.SelectedIndexChanged, AddressOf combo2_SelectedIndexChanged
                AddHandler combo2.SelectedIndexChanged, AddressOf combo2_SelectedIndexChanged
            End If
        End If

    End Sub
End Class
