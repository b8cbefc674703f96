' Handles a reply that arrives from a SURF unit other than the one on screen, identified by a unit
' index byte appended after the payload. The reply is checked in stages: bounds of that index, a
' length check that depends on SurfVersion, and then a CRC. A new fault then prompts the user to
' switch units, and the accepted bytes are cached in Rec_Bytex. WaitingForReply for the unit is
' cleared on every path past the index check.
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form


    'checks hidden udp messages and sets the appropriate bits
    Public Sub CheckHiddenUDPMessage(ByVal Message() As Byte)
        ' The byte at index ExpectedMessageLength is the unit index, so the array must be strictly
        ' longer than the expected length.
        If Message Is Nothing OrElse Message.Length <= ExpectedMessageLength Then
            Exit Sub
        End If

        Dim UnitIndex As Integer = Message(ExpectedMessageLength)
        ' The unit index addresses four separate collections, so it is checked against each one,
        ' and any out-of-range index drops the message.
        If UnitIndex >= CommunicationEstablished.Length _
        OrElse UnitIndex >= WaitingForReply.Length _
        OrElse UnitIndex > Rec_Bytex.GetUpperBound(0) _
        OrElse UnitIndex >= lstConnectedSurfs.Items.Count Then
            Exit Sub
        End If

        If Not CommunicationEstablished(Message(ExpectedMessageLength)) Then
            CommunicationEstablished(Message(ExpectedMessageLength)) = True
            OtherSurfStatus.Text = "Connection Established with " & lstConnectedSurfs.Items(Message(ExpectedMessageLength))
        End If

        Dim LengthValid As Boolean

        ' With any SurfVersion other than 0 or 1, LengthValid stays False and the reply is rejected.
        If SurfVersion = SurfVersionCode.SurfAMF Then
            ' For SurfAMF, data function codes below ViewErrorFC carry a 16-bit little-endian
            ' length in bytes 1 and 2; for example, 0x20, 0x00 gives 32. ViewErrorFC and
            ' NoFaultsFC carry a one-byte length in byte 1.
            If Not ((Message(0) >= NormalDataFC And Message(0) < ViewErrorFC And (Message(1) + (CInt(Message(2)) << 8)) = ExpectedMessageLength) _
            Or ((Message(0) = ViewErrorFC Or Message(0) = NoFaultsFC) And Message(1) = ExpectedMessageLength)) Then
                LengthValid = False
            Else
                LengthValid = True
            End If
        ElseIf SurfVersion = SurfVersionCode.SurfVI Then
            If Not (Message(0) = NormalDataFC) Or Not (Message(1) = ExpectedMessageLength) Then
                LengthValid = False
            Else
                LengthValid = True
            End If
        End If


        If LengthValid = False Then
            WaitingForReply(Message(ExpectedMessageLength)) = False
            Exit Sub
        End If

        ' The CRC is seeded with FF FF and computed over every byte except the last two, which
        ' hold the received high and low CRC bytes.
        CRCHi = &HFF
        CRCLo = &HFF
        For i As Integer = 0 To ExpectedMessageLength - 3
            CRCGeneration(Message(i))
        Next

        Dim CRCAnswer As MsgBoxResult

        If CRCHi = Message(ExpectedMessageLength - 2) And CRCLo = Message(ExpectedMessageLength - 1) Then
            ' A prompt appears only for general status 1, an error code from 2 up to the
            ' description table's size, and a code that differs from the last one stored for this
            ' unit, so a repeated fault does not prompt again.
            If Message(GenStatusIndex(SurfVersion)) = 1 _
            And Message(ErrorcodeIndex(SurfVersion)) >= 2 _
            And Message(ErrorcodeIndex(SurfVersion)) < ErrorCodeDescription.Length _
            And Rec_Bytex(Message(ExpectedMessageLength), ErrorcodeIndex(SurfVersion)) <> Message(ErrorcodeIndex(SurfVersion)) Then
                ' Stored before asking: replies that arrive while the question is open see it as reported.
                Rec_Bytex(Message(ExpectedMessageLength), ErrorcodeIndex(SurfVersion)) = Message(ErrorcodeIndex(SurfVersion))
                CRCAnswer = MsgBox("The following fault occured on " + SURFNames(ConnectedSurfIndices(Message(ExpectedMessageLength))) + ": " + vbLf + ErrorCodeDescription(Message(ErrorcodeIndex(SurfVersion))) + ". " + vbLf + "Would you like to switch to this SURF?", MsgBoxStyle.YesNo)
                If CRCAnswer = MsgBoxResult.Yes Then
                    Me.ActiveUDPPort = Message(ExpectedMessageLength)
                    If Not (Me.CommunicationEstablished(Me.ActiveUDPPort)) Then
                        DisableAllButtons()
                        StatusLabel.Text = "Attempting to connect to " + SURFNames(ConnectedSurfIndices(Me.ActiveUDPPort))
                    End If

                    OtherSurfStatus.Text = ""
                End If
            End If

            ' Copies the validated payload into this unit's row, leaving out the trailing index
            ' byte.
            For i As Integer = 0 To ExpectedMessageLength - 1
                Rec_Bytex(Message(ExpectedMessageLength), i) = Message(i)
            Next

            WaitingForReply(Message(ExpectedMessageLength)) = False


        Else
            ' On a CRC mismatch the reply is discarded, but the wait flag is still cleared.
            WaitingForReply(Message(ExpectedMessageLength)) = False
            Exit Sub
        End If


    End Sub


End Class
