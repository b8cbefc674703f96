' A round gauge control draws a grey disc, a ring of 50 coloured ticks with value labels, a needle
' turned to the current value, and a caption with the name, value and unit. Every property setter
' stores its field and calls Invalidate, so the Paint handler rebuilds the whole picture from the
' fields on each repaint. UnderValue and OverValue split the scale into blue, green and red zones
' for both the ticks and the needle.
Imports System.Drawing.Drawing2D
Imports System.Math


Public Class Speedometer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Needle rotation in degrees, clockwise from straight up. It is recomputed on every paint. The
    ''' minimum sits at 225, which is lower left.
    ''' </summary>
    Private angle As Double = 225
    Private labeltext As String = "G_V_RN"
    Private FiveSubDivisions As Boolean = True
    Private speedvalue As Double = 0
    Private min_value As Double = 0
    Private max_value As Double = 400
    Private under_value As Integer = 0
    Private over_value As Integer = 0
    Private unittext As String = "V"

    Public Property FiveSubDiv() As Boolean
        Get
            Return FiveSubDivisions
        End Get
        Set(ByVal Value As Boolean)
            FiveSubDivisions = Value
            Me.Invalidate()
        End Set
    End Property
    Public Property Speed() As Double
        Get
            Return speedvalue
        End Get
        Set(ByVal Value As Double)
            speedvalue = Value
            Me.Invalidate()
        End Set
    End Property
    Public Property ParameterName() As String
        Get
            Return labeltext
        End Get
        Set(ByVal Value As String)
            labeltext = Value
            Me.Invalidate()
        End Set
    End Property
    Public Property MinValue() As Double
        Get
            Return min_value
        End Get
        Set(ByVal Value As Double)
            min_value = Value
            Me.Invalidate()
        End Set
    End Property
    Public Property MaxValue() As Double
        Get
            Return max_value
        End Get
        Set(ByVal Value As Double)
            max_value = Value
            Me.Invalidate()
        End Set
    End Property
    Public Property UnderValue() As Integer
        Get
            Return under_value
        End Get
        Set(ByVal Value As Integer)
            under_value = Value
            Me.Invalidate()
        End Set
    End Property
    Public Property OverValue() As Integer
        Get
            Return over_value
        End Get
        Set(ByVal Value As Integer)
            over_value = Value
            Me.Invalidate()
        End Set
    End Property
    Public Property UnitValue() As String
        Get
            Return unittext
        End Get
        Set(ByVal Value As String)
            unittext = Value
            Me.Invalidate()
        End Set
    End Property
    Sub New()
        InitializeComponent()
        Me.Name = "SpeedControl"
        Me.Size = New System.Drawing.Size(248, 224)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub
    Private Sub Speedometer_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim Font As New Font("Arial", 8, FontStyle.Bold)
        Dim subtick1 As Byte, subtick2 As Byte, subtickangle As Byte, maxtick As Integer, stringvalue As Double = 0, stepvalue As Double = 0
        ' Both modes draw 50 ticks. With five subdivisions the ticks are 5.4° apart, spanning
        ' 270°, with a label every 5th tick. Otherwise they are 5.6° apart, spanning 280°, with a
        ' label every 4th tick. maxtick must match that sweep so the needle lines up with the
        ' scale.
        If (FiveSubDivisions = True) Then
            maxtick = 270
            subtick2 = 10
            subtick1 = 5
            subtickangle = 5
        Else
            maxtick = 280
            subtick2 = 50
            subtick1 = 4
            subtickangle = 6
        End If
        ' Equal bounds would divide by zero below, so the needle is parked at the minimum
        ' position.
        If max_value = min_value Then
            angle = 225
        Else
            If speedvalue > max_value Then
                ' A value above the maximum is clamped to the end of the sweep. This reduces to
                ' maxtick + 225, for example 495°, which points lower right.
                angle = ((max_value - min_value) * (maxtick) / (max_value - min_value)) + 225
            ElseIf speedvalue = 0 And min_value > 0 Then
                ' Zero with a positive minimum points at the extra "0" mark drawn 10° before the
                ' first tick.
                angle = 215
            Else
                ' Example: min 0, max 400, speed 200, five subdivisions gives 200*270/400+225 =
                ' 360, so the needle points straight up.
                angle = ((speedvalue - min_value) * (maxtick) / (max_value - min_value)) + 225
            End If
        End If
        ' With five subdivisions, 400/10 = 40 per label gives 0, 40 … 360. Otherwise 400/50 = 8 is
        ' added every tick, so the labels every 4 ticks read 0, 32 … 384.
        stepvalue = ((max_value - min_value) / subtick2)
        stringvalue = Round(min_value, 1)
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' All drawing uses the control centre as origin. The disc diameter is the Height.
        g.TranslateTransform(CSng(Me.Width / 2), CSng(Me.Height / 2))
        g.FillEllipse(Brushes.Gainsboro, (-Me.Height) \ 2, (-Me.Height) \ 2, Me.Height, Me.Height)
        g.RotateTransform(215)
        If min_value > 0 Then
            ' With a positive minimum, a separate "0" mark is drawn at 215°, ahead of the scale
            ' that starts at 225°.
            g.FillRectangle(Brushes.Green, -2, -((Me.Height \ 2) - 2), 2, 5)
            g.DrawString("0", Font, Brushes.Black, CSng(stringvalue.ToString.Length * -3), CSng(-Me.Height / 2 + 15))
        End If
        g.RotateTransform(10)
        For i As Integer = 0 To 49 Step 1
            Dim gc As Brush = Brushes.Green
            ' The tick's value is i*range/50+min. Blue needs a nonzero UnderValue and a
            ' non-negative minimum. Both zone tests are inclusive.
            If (i * (max_value - min_value) / 50 + min_value <= under_value) Then
                If (under_value <> 0 And min_value >= 0) Then
                    gc = Brushes.Blue
                End If
            ElseIf (i * (max_value - min_value) / 50 + min_value >= over_value) Then
                gc = Brushes.Red
            End If
            g.FillRectangle(gc, -2, -((Me.Height \ 2) - 2), 2, 5)
            ' Major ticks are wider and longer. Their label is placed 15 px inside the rim,
            ' shifted left about 3 px per character.
            If i Mod subtick1 = 0 Then
                g.FillRectangle(gc, -3, ((Me.Height \ 2) - 2) * -1, 3, 10)
                g.DrawString(stringvalue.ToString, Font, Brushes.Black, CSng(stringvalue.ToString.Length * -3), CSng(-Me.Height / 2 + 15))
                If FiveSubDiv = True Then stringvalue = Round(stringvalue + stepvalue, 1)
            End If
            ' In this mode the label value advances on every tick, not just on labelled ones, so
            ' the label matches the tick it sits on.
            If FiveSubDiv = False Then
                stringvalue = Round(stringvalue + stepvalue, 1)
                g.RotateTransform(5.6)
            Else
                g.RotateTransform(5.4)
            End If
        Next
        ' Clears the accumulated tick rotations before the needle is turned.
        g.ResetTransform()
        g.TranslateTransform(CSng(Me.Width / 2), CSng(Me.Height / 2))
        g.RotateTransform(CSng(angle))
        Dim linecolor As Color
        ' The needle uses strict comparisons, so a value equal to UnderValue gives a green needle
        ' while its tick is blue.
        If (speedvalue < under_value) Then
            linecolor = Color.Blue
        ElseIf (speedvalue > over_value) Then
            linecolor = Color.Red
        Else : linecolor = Color.Green
        End If
        Dim pen As New Pen(linecolor, 8)
        pen.EndCap = LineCap.ArrowAnchor
        pen.StartCap = LineCap.RoundAnchor
        g.DrawLine(pen, 0, 0, 0, -1 * (Me.Height / 3.25F))
        g.ResetTransform()
        g.TranslateTransform(CSng(Me.Width / 2), CSng(Me.Height / 2))
        g.DrawString(labeltext, Font, Brushes.Green, -10, CSng(Me.Height / 3.75))
        g.DrawString(speedvalue.ToString + " " + unittext, Font, Brushes.Green, -10, CSng(Me.Height / 3))
        ' The pen and font are created on each paint, so they are released here.
        pen.Dispose()
        Font.Dispose()
    End Sub
End Class
