''' <summary>
''' Dialog that either just closes or queues an erase-faults frame in the main window's send buffer,
''' then closes.
''' </summary>
Public Class FaultLog

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnEraseFaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEraseFaults.Click

        Call SURFMainWindow.DisableAllButtons()

        SURFMainWindow.ByteToSend(0) = SURFMainWindow.EraseErrorsFC
        SURFMainWindow.ByteToSend(1) = 4
        SURFMainWindow.ByteToSend(2) = 67
        SURFMainWindow.ByteToSend(3) = 8
        ' Raised after all four bytes are written, so the flag never marks a partly filled frame.
        SURFMainWindow.RequestToSend = True

        Me.Close()

    End Sub

End Class
