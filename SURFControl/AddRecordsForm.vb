''' <summary>
''' Adds one alias and address record to the main window's shared lists, after checking that both
''' fields are filled and that neither value already exists. A new record goes into the parallel
''' SURFNames and SURFIPs arrays at index NbreOfRecords, is appended to the records file as a
''' tab-separated line, and is shown in the main window's list box.
''' </summary>
Public Class AddRecordsForm

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        txtNewIP.Text = ""
        txtSurfAlias.Text = ""
        Close()
    End Sub

    Private Sub btnAddRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRecord.Click
        If txtNewIP.Text = "" Or txtSurfAlias.Text = "" Then
            strpStatus.Text = "Add Failed: a field was left empty."
            Return
        End If

        If SURFMainWindow.NbreOfRecords > 0 Then
            ' A match on either the alias or the address alone rejects the entry, so each alias
            ' and each address stays unique across records.
            For i As Byte = 0 To SURFMainWindow.NbreOfRecords - 1

                '	// if the entry is not unique return
                If SURFMainWindow.SURFNames(i) = txtSurfAlias.Text Or SURFMainWindow.SURFIPs(i) = txtNewIP.Text Then
                    strpStatus.Text = "Add Failed: Record already available."
                    Return
                End If
            Next
        End If


        '// Using the information in the Edit Boxes fill in the
        '// vector of net objects
        SURFMainWindow.SURFNames(SURFMainWindow.NbreOfRecords) = txtSurfAlias.Text
        SURFMainWindow.SURFIPs(SURFMainWindow.NbreOfRecords) = txtNewIP.Text

        '// Write this information in a file
        My.Computer.FileSystem.WriteAllText(SURFMainWindow.EthernetRecordsFile, txtSurfAlias.Text & vbTab & txtNewIP.Text & vbLf, True)
        SURFMainWindow.lstRemoteIP.Items.Add(txtSurfAlias.Text & " " & txtNewIP.Text)

        ' The count is raised last so it keeps pointing at the next free slot in both arrays; with
        ' 2 records, the new one went to index 2 and the count becomes 3.
        SURFMainWindow.NbreOfRecords += 1
        strpStatus.Text = "Add Successful!"

        ' Selects the first list entry and enables connecting, since at least one record now
        ' exists.
        SURFMainWindow.lstRemoteIP.Text = SURFMainWindow.lstRemoteIP.Items.Item(0)
        SURFMainWindow.btnConnect.Enabled = True
    End Sub

    Private Sub txtSurfAlias_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSurfAlias.MouseClick
        strpStatus.Text = ""
    End Sub

    Private Sub txtNewIP_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtNewIP.MouseClick
        strpStatus.Text = ""
    End Sub
End Class
