' A dialog that sets which readings to sample, the output file name and the sampling period, and,
' over Ethernet, lists one checkbox per connected unit; its choices are written into shared fields
' on SURFMainWindow. On load it copies the current ReadingsToSample flags into the reading
' checkboxes and hides those the device type does not offer; OK copies them back. OK and Cancel
' both re-enable SURFMainWindow.Timer1 before closing, so the timer runs again whichever button
' closes the dialog.
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Management


Public Class SamplingOptions
    ''' <summary>
    ''' Created at load only for Ethernet connections; it stays Nothing otherwise.
    ''' </summary>
    Public CheckArray As CheckboxArray

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = SaveFileDialog1.FileName
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Byte
        Dim ctrl As Object
        If SURFMainWindow.ConnectionType = SURFMainWindow.Ethernet Then
            For i = 0 To SURFMainWindow.NbreOfConnectedSurf - 1
                If SURFMainWindow.SurfsToSample(i) = True Then
                    ' Only units flagged in SurfsToSample get a file name, e.g. text "C:\run" and
                    ' unit name "A" give "C:\run A.xls".
                    SURFMainWindow.FName(i) = txtFileName.Text + " " + SURFMainWindow.SURFNames(SURFMainWindow.ConnectedSurfIndices(i)) + ".xls"
                End If
            Next
        Else
            ' Without Ethernet there is a single unit at index 0, which is always sampled.
            SURFMainWindow.SurfsToSample(0) = True
            SURFMainWindow.FName(0) = txtFileName.Text + ".xls"
        End If

        SURFMainWindow.Timer1.Enabled = True

        If SURFMainWindow.DeviceType = SURFMainWindow.SURF_AMF Or SURFMainWindow.DeviceType = SURFMainWindow.SURF_AMF_ES Then
            ' The checkbox loop below runs afterwards, so any checkbox whose TabIndex falls in
            ' 20–26 overrides these forced values.
            For i = 20 To 26
                SURFMainWindow.ReadingsToSample(i) = True
            Next
        End If

        ' Each checkbox's TabIndex is its index into ReadingsToSample, so tab order defines the
        ' mapping; hidden checkboxes are written too.
        For Each ctrl In tabReadings.Controls
            If typeof ctrl Is CheckBox Then
                If ctrl.checked Then
                    SURFMainWindow.ReadingsToSample(ctrl.tabindex) = True
                Else
                    SURFMainWindow.ReadingsToSample(ctrl.tabindex) = False
                End If
            End If
        Next
        SURFMainWindow.Sampling_Rate = Convert.ToInt32(lstSamplingPeriod.Value)

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        SURFMainWindow.Timer1.Enabled = True
        Me.Close()
    End Sub

    Private Sub SamplingOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctrl As Object
        Dim i As byte
        For Each ctrl In tabReadings.Controls
            If typeof ctrl Is CheckBox Then
                ' And binds tighter than Or, so AMF types show every checkbox, AST types only
                ' those with TabIndex below 20, and any other device type hides all.
                If (SURFMainWindow.DeviceType = SURFMainWindow.SURF_AMF) or (SURFMainWindow.DeviceType = SURFMainWindow.SURF_AMF_ES) or _
                    ((SURFMainWindow.DeviceType = SURFMainWindow.SURF_AST) or (SURFMainWindow.DeviceType = SURFMainWindow.SURF_AST_ES)) and (ctrl.tabindex < 20) Then
                    If SURFMainWindow.ReadingsToSample(ctrl.tabindex) = True Then
                        ctrl.checked = True
                    Else
                        ctrl.checked = False
                    End If
                Else
                    ctrl.Visible = False
                End If

            End If
        Next

        If (SURFMainWindow.DeviceType = SURFMainWindow.SURF_AST) Or (SURFMainWindow.DeviceType = SURFMainWindow.SURF_AST_ES) Then
            Label2.Visible = False
            LineShape4.Visible = False
        End If

        If SURFMainWindow.ConnectionType = SURFMainWindow.Ethernet Then

            CheckArray = New CheckboxArray(tabConnectedSurfs)
            For i = 0 To SURFMainWindow.NbreOfConnectedSurf - 1
                CheckArray.AddNewCheckBox()
                CheckArray(i).Size = New Size(70, 17)

                ' Units fill three columns at Left 10, 100 and 200, and each row is 30 pixels
                ' lower: i = 0, 1, 2 get Top 10 and i = 3, 4, 5 get Top 40.
                If i Mod 3 = 0 Then
                    CheckArray(i).Top = (i + 1) * 10
                    CheckArray(i).Left = 10
                ElseIf i Mod 3 = 1 Then
                    CheckArray(i).Top = i * 10
                    CheckArray(i).Left = 100
                Else
                    CheckArray(i).Top = (i - 1) * 10
                    CheckArray(i).Left = 200
                End If

                CheckArray(i).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

            Next

        Else
            ' Without Ethernet the unit tab is removed, and CheckArray is never built.
            TabControl1.TabPages.Remove(tabConnectedSurfs)
        End If

    End Sub
End Class
