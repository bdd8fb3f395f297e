''' <summary>
''' The condition filter of the sub-table lists: a grid driven by TiaoJian条件选择For分汇总, which
''' raises ShuaXing (with that class as sender) whenever the chosen conditions change.
''' </summary>
Public Class TiaoJianGrid条件筛选
    Inherits System.Windows.Forms.UserControl

    Public Event ShuaXing(ByVal sender As TiaoJian条件选择For分汇总, ByVal e As System.EventArgs)
    Friend WithEvents Grid1 As FlexCell.Grid
    Private bTJ As TiaoJian条件选择For分汇总

    Public Sub New()
        Grid1 = New FlexCell.Grid
        Grid1.Name = "Grid1"
        Grid1.Location = New System.Drawing.Point(0, 0)
        Grid1.Size = New System.Drawing.Size(372, 80)
        Grid1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        Me.Controls.Add(Grid1)
        Me.Size = New System.Drawing.Size(372, 80)
        bTJ = New TiaoJian条件选择For分汇总(Grid1)
    End Sub

    ''' <summary>Builds the condition grid for a template row and lists its sub-tables.</summary>
    Public Sub BandDing(ByVal MoBanRow As DataRow)
        bTJ.show条件查询(MoBanRow)
        bTJ.GX现在不可以进行刷新 = False
        Me.Height = Grid1.Height
        RaiseEvent ShuaXing(bTJ, System.EventArgs.Empty)
    End Sub

    Public ReadOnly Property ToTiaoJian条件串() As String
        Get
            Return bTJ.GetTiaoJian条件串()
        End Get
    End Property

    Public Function GetTiaoJian条件串() As String
        Return bTJ.GetTiaoJian条件串()
    End Function

    Private Sub Grid1_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        If bTJ.GX现在不可以进行刷新 Then Return
        Me.Height = Grid1.Height
        If e.Row >= 2 Then RaiseEvent ShuaXing(bTJ, System.EventArgs.Empty)
    End Sub
End Class
