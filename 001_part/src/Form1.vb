''' <summary>
''' Four buttons each open another window. Button1 passes TextBox1's text to a JiBenXinXi.YongHu
''' instance through ShowYongHufrom. Button2 shows baobiao.Frm存储表设置3 modally. Buttons 3 and 4 each
''' fill the Grid1 of a new frmshow在线情况 with a table from IPJianKong监控, then show that window
''' modally.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim myfrm As New JiBenXinXi.YongHu("")
        myfrm.ShowYongHufrom(Me.TextBox1.Text, "", "", False)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Myfrm As New baobiao.Frm存储表设置3
        Myfrm.ShowDialog()
    End Sub
    '在线用户查看
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim mgl As New JiBenXinXi.IPJianKong监控
        Dim myfrm As New JiBenXinXi.frmshow在线情况
        Dim mysetgrid As New SetGrid.SetGrid
        ' The table comes from GetZaiXianTab看在线 with G_MeTime and 601. The grid is filled before
        ' AutoFit so the column widths match the loaded rows, and both steps run before
        ' ShowDialog.
        mysetgrid.DataToGrid(mgl.GetZaiXianTab看在线(G_MeTime, 601), "", myfrm.Grid1, 1, True, True)
        mysetgrid.AutoFit自动调整列宽(myfrm.Grid1)
        myfrm.ShowDialog()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim mgl As New JiBenXinXi.IPJianKong监控
        Dim myfrm As New JiBenXinXi.frmshow在线情况
        Dim mysetgrid As New SetGrid.SetGrid

        ' Same fill, fit and show steps as Button3, but the table comes from GetLiShiTab看历史, which
        ' takes no arguments.
        mysetgrid.DataToGrid(mgl.GetLiShiTab看历史(), "", myfrm.Grid1, 1, True, True)
        mysetgrid.AutoFit自动调整列宽(myfrm.Grid1)
        myfrm.ShowDialog()
    End Sub
End Class
