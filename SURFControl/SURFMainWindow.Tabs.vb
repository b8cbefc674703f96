' Controls switching between the main window's tabs. The parameter tab is locked behind a login,
' and the PasswordType level decides which rows of DataGridView1 are shown and editable. When
' Selecting lets the parameter tab open, it clears LoginSuccess, so each later visit needs a new
' login. After a tab switch, the table is refreshed for tab index 3, and on any other tab all
' pending parameter-update flags are cleared.
Option Explicit On

Imports System.IO.Ports
Imports System.ComponentModel
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    Private Sub MainTabs_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles MainTabs.Selecting
        ' Without a login, the switch is cancelled and the ParameterLogin form is shown instead.
        If e.TabPage.Name = "ParamTab" And LoginSuccess = False Then

            e.Cancel = True
            Timer1.Enabled = True
            ParameterLogin.Show()


        ElseIf e.TabPage.Name = "ParamTab" And LoginSuccess = True Then
            ' Clearing the flag here means the next attempt to open this tab goes back through the
            ' login branch.
            LoginSuccess = False
            Timer1.Enabled = True

            ' Level 1 alone exposes factory reset and the client-pass and surf-mode rows. Any
            ' other level hides them and makes them read-only.
            If PasswordType = 1 Then

                btnLoadFactorySettings.Visible = True
                DataGridView1.Rows(DGV_PresetClientPass).Visible = True
                DataGridView1.Rows(DGV_PresetSurfMode).Visible = True

                DataGridView1.Rows(DGV_PresetClientPass).Cells(2).ReadOnly = False
                DataGridView1.Rows(DGV_PresetSurfMode).Cells(2).ReadOnly = False

                ' The factory-reset button is enabled only when the active port has a link and no
                ' reply is pending.
                If (WaitingForReply(ActiveUDPPort)) = False And (CommunicationEstablished(ActiveUDPPort)) = True Then btnLoadFactorySettings.Enabled = True


            Else

                btnLoadFactorySettings.Visible = False
                btnLoadFactorySettings.Enabled = False
                DataGridView1.Rows(DGV_PresetClientPass).Visible = False
                DataGridView1.Rows(DGV_PresetSurfMode).Visible = False

                DataGridView1.Rows(DGV_PresetClientPass).Cells(2).ReadOnly = True
                DataGridView1.Rows(DGV_PresetSurfMode).Cells(2).ReadOnly = True


            End If


            ' Levels 1 and 2 show the hour-meter, kWh and oil rows, but those cells become
            ' editable only while the link is idle.
            If PasswordType = 1 Or PasswordType = 2 Then
                DataGridView1.Rows(DGV_PresetHourMeter).Visible = True
                DataGridView1.Rows(DGV_PresetKWHr).Visible = True
                DataGridView1.Rows(DGV_RstOilh).Visible = True

                If (WaitingForReply(ActiveUDPPort) = False) And (CommunicationEstablished(ActiveUDPPort)) Then

                    DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = False
                    DataGridView1.Rows(DGV_PresetKWHr).Cells(2).ReadOnly = False
                    DataGridView1.Rows(DGV_RstOilh).Cells(2).ReadOnly = False

                End If

                DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = False
                DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = False
                DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = False
                DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = False

                ' Every row index from DGV_PresetO1 through DGV_PresetI5, inclusive, is unlocked.
                For i As Integer = DGV_PresetO1 To DGV_PresetI5
                    DataGridView1.Rows(i).Cells(2).ReadOnly = False
                Next

            Else

                ' Any other level locks the same rows and hides the counter rows.
                For i As Integer = DGV_PresetO1 To DGV_PresetI5
                    DataGridView1.Rows(i).Cells(2).ReadOnly = True
                Next

                DataGridView1.Rows(DGV_PresetECU).Cells(2).ReadOnly = True
                DataGridView1.Rows(DGV_PresetAPP).Cells(2).ReadOnly = True
                DataGridView1.Rows(DGV_PresetIDL).Cells(2).ReadOnly = True
                DataGridView1.Rows(DGV_PresetSPD).Cells(2).ReadOnly = True

                DataGridView1.Rows(DGV_PresetHourMeter).Visible = False
                DataGridView1.Rows(DGV_PresetKWHr).Visible = False
                DataGridView1.Rows(DGV_RstOilh).Visible = False

                DataGridView1.Rows(DGV_PresetHourMeter).Cells(2).ReadOnly = True
                DataGridView1.Rows(DGV_PresetKWHr).Cells(2).ReadOnly = True
                DataGridView1.Rows(DGV_RstOilh).Cells(2).ReadOnly = True

            End If

            e.Cancel = False

        Else
            Timer1.Enabled = True
            e.Cancel = False
        End If


    End Sub

    Private Sub MainTabs_SelectedTabChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainTabs.Selected
        ' Tab index 3 is the parameter tab. Its table is reloaded and the row colours are
        ' reapplied after the reload.
        If MainTabs.SelectedIndex = 3 Then
            ParameterUpdateInTable()
            AlternateRowColor()
        Else
            ' Leaving that tab clears the flags for every parameter byte of the current
            ' SurfVersion.
            For a As Integer = 0 To ParamMaxBytes(SurfVersion) - 1
                ParametersToUpdate(a) = False
            Next a
        End If
    End Sub

End Class
