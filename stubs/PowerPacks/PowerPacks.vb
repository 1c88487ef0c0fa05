' Stand-in for Microsoft.VisualBasic.PowerPacks (not available on this machine): only the
' members that frmAudio uses. An OvalShape is an ellipse drawn in its FillColor; a
' ShapeContainer is a control that holds shapes and paints them.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Enum FillStyle
        Transparent = 0
        Solid = 1
    End Enum

    Public MustInherit Class Shape
        Private _fillColor As Color = Color.Black
        Friend Parent As ShapeContainer
        Public Property Name As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property FillStyle As FillStyle = FillStyle.Transparent

        Public Property FillColor As Color
            Get
                Return _fillColor
            End Get
            Set(value As Color)
                _fillColor = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property

        Protected Friend MustOverride Sub Paint(g As Graphics)
    End Class

    Public Class OvalShape
        Inherits Shape

        Protected Friend Overrides Sub Paint(g As Graphics)
            Dim area As New Rectangle(Location, Size)
            If FillStyle = FillStyle.Solid Then
                Using b As New SolidBrush(FillColor)
                    g.FillEllipse(b, area)
                End Using
            End If
            ' The stub always draws the outline with the black one-pixel pen. The library's shapes
            ' have BorderColor, BorderWidth and BorderStyle properties, and this stub has none of
            ' them.
            g.DrawEllipse(Pens.Black, area)
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits List(Of Shape)
        Private ReadOnly _owner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Overloads Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                s.Parent = _owner
                Add(s)
            Next
            _owner.Invalidate()
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            Dock = DockStyle.Fill
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            BackColor = Color.Transparent
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            For Each s As Shape In Shapes
                s.Paint(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
