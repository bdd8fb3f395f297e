' Stand-in for Microsoft.VisualBasic.PowerPacks (Microsoft.VisualBasic.PowerPacks.Vs.dll): the Shape base class.
Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>A shape drawn by its ShapeContainer.</summary>
    Public MustInherit Class Shape

        Public Property Name As String

        Public Event Click As EventHandler

        ''' <summary>The container that draws this shape (set by ShapeContainer.Shapes).</summary>
        Friend Property Parent As ShapeContainer

        Protected Sub Redraw()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        Protected Friend Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Protected Friend MustOverride Sub Draw(g As Graphics)

        Protected Friend MustOverride Function HitTest(p As Point) As Boolean

    End Class

End Namespace
