''' <summary>
''' Lets the user pick which records to connect to, showing one check box per record in two columns
''' under the AllSurfs box. The CheckboxArray handler writes each box's state into
''' SURFMainWindow.SurfsToConnect, and AllSurfs sets or clears them all. The buttons only record in
''' ConnectionCanceled whether the choice was confirmed. Closing disposes the boxes so the next Load
''' rebuilds them.
''' </summary>
Public Class ConnectToMany

    Public CheckArray As CheckboxArray

    Private Sub ConnectToMany_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A fresh collection is made on each Load because FormClosing clears the previous one.
        CheckArray = New CheckboxArray(Me)

        If SURFMainWindow.NbreOfRecords > 0 Then

            AutoScroll = False
            SuspendLayout()
            For index As Byte = 0 To SURFMainWindow.NbreOfRecords - 1

                '  Call the AddNewCheckBox method to add a CheckBox to both
                '  the collection and the host form's control array.
                CheckArray.AddNewCheckBox()

                '  Ordinarily, you must reference each control consistently. The
                '  AddNewCheckBox method eliminates most of this requirement.
                ' Set the location for the new checkBox. 
                If index = 0 Then
                    ' Even indices start a new row 50 pixels below the previous box at x 40, and
                    ' odd ones share that row at x 210; with AllSurfs at y 20, indices 0 and 1 sit
                    ' at y 70, and 2 and 3 at y 120.
                    CheckArray(index).Top = AllSurfs.Location.Y + 50
                    CheckArray(index).Left = 40
                ElseIf index Mod 2 = 0 Then
                    CheckArray(index).Top = CheckArray(index - 1).Location.Y + 50
                    CheckArray(index).Left = 40
                Else
                    CheckArray(index).Top = CheckArray(index - 1).Location.Y
                    CheckArray(index).Left = 210
                End If

                CheckArray(index).Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
                ' Restores earlier selections; setting Checked raises the handler, which writes
                ' the same value back.
                If SURFMainWindow.SurfsToConnect(index) Then
                    CheckArray(index).Checked = True
                End If
            Next

            ' Buttons go 55 pixels below the last row, and the window ends 85 pixels past them
            ' unless that exceeds MaximumSize.
            btnCancel.Top = CheckArray(CheckArray.Count - 1).Location.Y + 55
            btnConnect.Top = btnCancel.Location.Y

            ' adjust window Size to visible content
            If btnCancel.Location.Y + 85 < MaximumSize.Height Then
                Height = btnCancel.Location.Y + 85
            Else
                Height = MaximumSize.Height
            End If

            ' enable buttons
            btnConnect.Enabled = True
            AutoScroll = True
            ResumeLayout(True)
        Else
            btnConnect.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        SURFMainWindow.ConnectionCanceled = True
        Close()
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        SURFMainWindow.ConnectionCanceled = False
        Close()
    End Sub

    Private Sub AllSurfs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllSurfs.CheckedChanged
        If SURFMainWindow.NbreOfRecords <> 0 Then
            If AllSurfs.Checked = True Then
                For i As Byte = 0 To SURFMainWindow.NbreOfRecords - 1
                    SURFMainWindow.SurfsToConnect(i) = True
                    CheckArray(i).Checked = True
                Next
            Else
                For i As Byte = 0 To SURFMainWindow.NbreOfRecords - 1
                    SURFMainWindow.SurfsToConnect(i) = False
                    CheckArray(i).Checked = False
                Next
            End If
        End If
    End Sub

    Private Sub ConnectToMany_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If SURFMainWindow.NbreOfRecords <> 0 Then
            For i As Byte = 0 To SURFMainWindow.NbreOfRecords - 1
                ' Boxes are taken from the last index down because CheckboxArray.Remove only drops
                ' the final entry, so the box disposed here is the one removed.
                Controls.Remove(CheckArray(SURFMainWindow.NbreOfRecords - 1 - i))
                CheckArray(SURFMainWindow.NbreOfRecords - 1 - i).Font.Dispose()
                CheckArray(SURFMainWindow.NbreOfRecords - 1 - i).Dispose()
                CheckArray.Remove()
            Next
            ' Buttons and height return to fixed values so the form starts from the same layout
            ' when reopened.
            btnCancel.Top = 256
            btnConnect.Top = 256
            Height = 329
            CheckArray = Nothing
        End If
    End Sub
End Class
