' Dialog that gates the parameter tab behind a three-digit code and reports the outcome through
' SURFMainWindow's shared LoginSuccess and PasswordType fields. The fixed code from settings gives
' type 1, the client code stored in Rec_Byte gives type 2, the user code gives type 3, and
' cancelling gives type 4 with LoginSuccess False. Key filtering allows only digits, and OK is
' enabled only when exactly three characters are present.
Option Explicit On



Public Class ParameterLogin

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        

        ' Two bytes form one number, high byte first: bytes 1 and 244 give 1*256+244 = 500;
        ' SurfVersion picks the starting index from the index table.
        Dim User_TempNum As Integer = (SURFMainWindow.Rec_Byte(SURFMainWindow.UserPassIndex(SURFMainWindow.SurfVersion)) * 256) + SURFMainWindow.Rec_Byte(SURFMainWindow.UserPassIndex(SURFMainWindow.SurfVersion) + 1)
        Dim Client_TempNum As Integer = (SURFMainWindow.Rec_Byte(SURFMainWindow.ClientPassIndex(SURFMainWindow.SurfVersion)) * 256) + SURFMainWindow.Rec_Byte(SURFMainWindow.ClientPassIndex(SURFMainWindow.SurfVersion) + 1)

        ' This is a text comparison, so leading zeros must match; the client and user codes below
        ' are compared as numbers.
        If PasswordTextBox.Text = My.Settings.FixedParameterCode Then
        
            SURFMainWindow.LoginSuccess = True

            SURFMainWindow.PasswordType = 1
            

            SURFMainWindow.MainTabs.SelectedTab = SURFMainWindow.ParamTab
            Me.Close()

        Else
            ' The client code is tested first, so if both stored codes are equal the login counts
            ' as type 2. With three digits, only stored values from 0 to 999 can be matched.
            If CDbl(PasswordTextBox.Text) = Client_TempNum Then
                
                SURFMainWindow.LoginSuccess = True

                SURFMainWindow.PasswordType = 2

                SURFMainWindow.MainTabs.SelectedTab = SURFMainWindow.ParamTab
                Me.Close()
            ElseIf CDbl(PasswordTextBox.Text) = User_TempNum Then


                SURFMainWindow.LoginSuccess = True
                SURFMainWindow.PasswordType = 3

                SURFMainWindow.MainTabs.SelectedTab = SURFMainWindow.ParamTab
                Me.Close()

            Else
                Dim result As MsgBoxResult
                ' Retry leaves the dialog open with the box emptied and OK disabled; Cancel gives
                ' the same result as the Cancel button.
                result = MsgBox("Wrong Password!", MsgBoxStyle.RetryCancel)
                If result = MsgBoxResult.Cancel Then
                    SURFMainWindow.LoginSuccess = False
                    SURFMainWindow.PasswordType = 4
                    Me.Close()
                Else
                    PasswordTextBox.Text = ""
                    OK.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        SURFMainWindow.LoginSuccess = False
        SURFMainWindow.PasswordType = 4
        Me.Close()

    End Sub

    Private Sub PasswordTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordTextBox.TextChanged

        If Len(PasswordTextBox.Text) = 3 Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub

    Private Sub PasswordTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        'Does not allow any text to be entered into the give number text box. Only numerical characters and backspace

        If (Char.IsDigit(e.KeyChar)) Or (e.KeyChar = Chr(8)) Then
            e.Handled = False
        Else
            ' Marking the key handled stops the character from reaching the text box.
            e.Handled = True
        End If
    End Sub
End Class
