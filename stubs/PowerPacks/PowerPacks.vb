' Stand-in for the Visual Basic PowerPacks shapes (Microsoft.VisualBasic.PowerPacks), which cannot be had
' on this machine. It really draws the shapes: a ShapeContainer is a control that paints its lines and
' ovals, and every property change repaints it (the lamps of the Control tab change FillColor at run time).
' Only the members that SURFControl's designers set and its code reads are here.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' Only two fill styles exist in this stub, and OvalShape.Draw fills only for Solid; the
    ''' PowerPacks FillStyle also has hatch patterns.
    ''' </summary>
    Public Enum FillStyle
        Transparent = 0
        Solid = 1
    End Enum

    Public Class ShapeCollection
        Private ReadOnly owner As ShapeContainer
        Private ReadOnly items As New List(Of Shape)

        Friend Sub New(ByVal container As ShapeContainer)
            owner = container
        End Sub

        Public Sub AddRange(ByVal shapes() As Shape)
            For Each s As Shape In shapes
                s.Parent = owner
                items.Add(s)
            Next
            owner.Invalidate()
        End Sub

        Friend ReadOnly Property All() As List(Of Shape)
            Get
                Return items
            End Get
        End Property
    End Class

    Public Class ShapeContainer
        Inherits UserControl

        Private ReadOnly shapeList As ShapeCollection

        Public Sub New()
            shapeList = New ShapeCollection(Me)
            Dock = DockStyle.Fill
            BackColor = Color.Transparent
            DoubleBuffered = True
        End Sub

        Public ReadOnly Property Shapes() As ShapeCollection
            Get
                Return shapeList
            End Get
        End Property

        ' The form's automatic scaling moves and sizes the child controls (Mono scales the location and
        ' the size in two calls); the shapes follow them.
        Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            MyBase.ScaleControl(factor, specified)
            For Each s As Shape In shapeList.All
                s.Scale(factor, specified)
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            ' The designer lists the shapes from front to back, so they are drawn from the last one.
            For i As Integer = shapeList.All.Count - 1 To 0 Step -1
                If shapeList.All(i).Visible Then shapeList.All(i).Draw(e.Graphics)
            Next
        End Sub
    End Class

    Public MustInherit Class Shape
        Private borderColorValue As Color = SystemColors.WindowText
        Private borderStyleValue As DashStyle = DashStyle.Solid
        Private borderWidthValue As Integer = 1
        Private visibleValue As Boolean = True

        Public Property Name As String
        Public Property AccessibleDescription As String
        Friend Parent As ShapeContainer

        Public Property BorderColor() As Color
            Get
                Return borderColorValue
            End Get
            Set(ByVal value As Color)
                borderColorValue = value
                Repaint()
            End Set
        End Property

        Public Property BorderStyle() As DashStyle
            Get
                Return borderStyleValue
            End Get
            Set(ByVal value As DashStyle)
                borderStyleValue = value
                Repaint()
            End Set
        End Property

        Public Property BorderWidth() As Integer
            Get
                Return borderWidthValue
            End Get
            Set(ByVal value As Integer)
                borderWidthValue = value
                Repaint()
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return visibleValue
            End Get
            Set(ByVal value As Boolean)
                visibleValue = value
                Repaint()
            End Set
        End Property

        Protected Sub Repaint()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        Protected Function BorderPen() As Pen
            Dim p As New Pen(borderColorValue, borderWidthValue)
            ' Custom is the designer's "no dashes" choice for the lamps' outline.
            If borderStyleValue <> DashStyle.Custom Then p.DashStyle = borderStyleValue
            Return p
        End Function

        Friend MustOverride Sub Draw(ByVal g As Graphics)

        Friend MustOverride Sub Scale(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
    End Class

    Public Class LineShape
        Inherits Shape

        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Using p As Pen = BorderPen()
                g.DrawLine(p, X1, Y1, X2, Y2)
            End Using
        End Sub

        Friend Overrides Sub Scale(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            If (specified And BoundsSpecified.Location) = 0 Then Return
            X1 = CInt(X1 * factor.Width)
            X2 = CInt(X2 * factor.Width)
            Y1 = CInt(Y1 * factor.Height)
            Y2 = CInt(Y2 * factor.Height)
        End Sub
    End Class

    Public Class OvalShape
        Inherits Shape

        Private fillColorValue As Color = Color.Transparent
        Private fillStyleValue As FillStyle = FillStyle.Transparent

        Public Property Location As Point
        Public Property Size As Size
        ''' <summary>
        ''' Only stored, never drawn: this stub has no FillGradientStyle, unlike PowerPacks, which
        ''' paints a gradient from FillColor to this color when FillGradientStyle is not None.
        ''' </summary>
        Public Property FillGradientColor As Color

        Public Property FillColor() As Color
            Get
                Return fillColorValue
            End Get
            Set(ByVal value As Color)
                fillColorValue = value
                Repaint()
            End Set
        End Property

        Public Property FillStyle() As FillStyle
            Get
                Return fillStyleValue
            End Get
            Set(ByVal value As FillStyle)
                fillStyleValue = value
                Repaint()
            End Set
        End Property

        Friend Overrides Sub Scale(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            If (specified And BoundsSpecified.Location) <> 0 Then Location = New Point(CInt(Location.X * factor.Width), CInt(Location.Y * factor.Height))
            If (specified And BoundsSpecified.Size) <> 0 Then Size = New Size(CInt(Size.Width * factor.Width), CInt(Size.Height * factor.Height))
        End Sub

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Dim r As New Rectangle(Location, Size)
            If fillStyleValue = FillStyle.Solid Then
                Using b As New SolidBrush(fillColorValue)
                    g.FillEllipse(b, r)
                End Using
            End If
            Using p As Pen = BorderPen()
                g.DrawEllipse(p, r)
            End Using
        End Sub
    End Class
End Namespace
