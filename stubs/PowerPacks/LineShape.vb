' Stand-in for Microsoft.VisualBasic.PowerPacks (Microsoft.VisualBasic.PowerPacks.Vs.dll): LineShape.
Imports System.Drawing.Drawing2D

Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>A straight line from (X1, Y1) to (X2, Y2) in its container's coordinates.</summary>
    Public Class LineShape
        Inherits Shape

        ''' <summary>
        ''' Draws a segment with a one-pixel pen in BorderColor and BorderStyle. The PowerPacks
        ''' LineShape also has BorderWidth to set the pen width, which this stub lacks, so every
        ''' line here is one pixel wide.
        ''' </summary>
        Private _x1, _x2, _y1, _y2 As Integer
        Private _color As Color = SystemColors.WindowText
        Private _style As DashStyle = DashStyle.Solid

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(value As Integer)
                _x1 = value : Redraw()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(value As Integer)
                _x2 = value : Redraw()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(value As Integer)
                _y1 = value : Redraw()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(value As Integer)
                _y2 = value : Redraw()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value : Redraw()
            End Set
        End Property

        Public Property BorderStyle As DashStyle
            Get
                Return _style
            End Get
            Set(value As DashStyle)
                _style = value : Redraw()
            End Set
        End Property

        Protected Friend Overrides Sub Draw(g As Graphics)
            Using pen As New Pen(_color)
                pen.DashStyle = _style
                g.DrawLine(pen, _x1, _y1, _x2, _y2)
            End Using
        End Sub

        ''' <summary>True when p lies within 3 pixels of the line segment.</summary>
        Protected Friend Overrides Function HitTest(p As Point) As Boolean
            Dim dx As Double = _x2 - _x1, dy As Double = _y2 - _y1
            Dim len2 As Double = dx * dx + dy * dy
            Dim t As Double = 0
            If len2 > 0 Then t = Math.Max(0, Math.Min(1, ((p.X - _x1) * dx + (p.Y - _y1) * dy) / len2))
            Dim cx As Double = _x1 + t * dx - p.X, cy As Double = _y1 + t * dy - p.Y
            Return cx * cx + cy * cy <= 9
        End Function

    End Class

End Namespace
