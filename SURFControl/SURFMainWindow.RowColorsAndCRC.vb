' Shades the visible rows of DataGridView1 in alternating white and gainsboro bands, and advances
' a table-driven CRC by one message value through the shared CRCLo and CRCHi fields.
Imports System.IO.Ports
Imports System.Threading
Imports System.Drawing
Imports System.Management


Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    Private Sub AlternateRowColor()

        Dim GridRowHighlight1 As Boolean
        Dim CellStyleFirstHighlight As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim CellStyleSecondHighlight As DataGridViewCellStyle = New DataGridViewCellStyle()

        DataGridView1.DefaultCellStyle.BackColor = Color.White
        CellStyleSecondHighlight.BackColor = Color.White
        CellStyleFirstHighlight.BackColor = Color.Gainsboro

        GridRowHighlight1 = False

        Dim DataGridRows As Integer

        For DataGridRows = 0 To Me.DataGridView1.Rows.Count() - 1
            ' Hidden rows leave the flag unchanged, so stripes alternate among the rows shown. For
            ' example, if rows 0, 2 and 3 are visible, they come out white, gainsboro and white.
            If Me.DataGridView1.Rows(DataGridRows).Visible = True Then

                If GridRowHighlight1 Then
                    Me.DataGridView1.Rows(DataGridRows).DefaultCellStyle = CellStyleFirstHighlight
                    GridRowHighlight1 = False
                Else
                    Me.DataGridView1.Rows(DataGridRows).DefaultCellStyle = CellStyleSecondHighlight
                    GridRowHighlight1 = True

                End If

            End If

        Next

    End Sub


    ''' <summary>
    ''' Call once per message value, in order. The running CRC is read from CRCLo and CRCHi after
    ''' the last call.
    ''' </summary>
    Private Sub CRCGeneration(ByVal CRCMsg)

        Dim Index As Integer
        Index = CRCLo Xor CRCMsg
        ' Reads CRCHi before the next line overwrites it, so swapping these two lines changes the
        ' result.
        CRCLo = CRCHi Xor CRCHiSet(Index)
        CRCHi = CRCLoSet(Index)

    End Sub

End Class
