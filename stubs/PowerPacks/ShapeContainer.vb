' Stand-in for Microsoft.VisualBasic.PowerPacks (Microsoft.VisualBasic.PowerPacks.Vs.dll): ShapeContainer.
Imports System.Collections.ObjectModel

Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>A control that draws its shapes and raises Click on the shape clicked.</summary>
    Public Class ShapeContainer
        Inherits Control

        ''' <summary>
        ''' Shapes paint in list order, and a click goes to the highest-index shape whose HitTest
        ''' accepts the point. Only Click is raised here, while PowerPacks shapes also raise
        ''' MouseDown, MouseMove and other mouse events.
        ''' </summary>
        Private ReadOnly _shapes As ShapeCollection

        Public Sub New()
            _shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            BackColor = Color.Transparent
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection
            Get
                Return _shapes
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In _shapes
                s.Draw(e.Graphics)
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For i As Integer = _shapes.Count - 1 To 0 Step -1
                If _shapes(i).HitTest(e.Location) Then
                    _shapes(i).OnClick(EventArgs.Empty)
                    Exit For
                End If
            Next
        End Sub

    End Class

    ''' <summary>The shapes of a ShapeContainer.</summary>
    Public Class ShapeCollection
        Inherits Collection(Of Shape)

        Private ReadOnly _owner As ShapeContainer

        Public Sub New(owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = _owner
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub

    End Class

End Namespace
