''' <summary>
''' Preview of a template: opens the saved .flx file and runs it through the template rules
''' (Cla模板规则设定), so a record can be added, saved and paged as the template will do.
''' </summary>
Public Class frm预览
    ''' <summary>
    ''' bxFile is the template file that Grid1 opens; bxMoBan and bxTiaoJian go to Cla模板规则设定, and
    ''' bxTiaoJian also appears in the title.
    ''' </summary>
    Dim bxFile As String
    Dim bxMoBan As String
    Dim bxTiaoJian As String
    ''' <summary>
    ''' Stays Nothing when the file does not open, which is why every button checks it first.
    ''' </summary>
    Dim bgz As Cla模板规则设定

    Public Sub New(ByVal wenjian文件 As String, ByVal MoBanHao As String, Optional ByVal zx特别条件 As String = "")
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        bxFile = wenjian文件
        bxMoBan = MoBanHao
        bxTiaoJian = zx特别条件
    End Sub

    Private Sub frm预览_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On failure Load exits before bgz is created, so the buttons do nothing afterwards.
        If Not Grid1.OpenFile(bxFile) Then
            MsgBox("没有可以预览的格式文件", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If
        ' The rules work on the grid already loaded, so OpenFile must succeed first.
        bgz = New Cla模板规则设定(Grid1, bxMoBan, bxTiaoJian)
        bgz.SetGeShi()
        Me.Text = "预览 - " & bxTiaoJian
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If bgz Is Nothing Then Exit Sub
        bgz.Add()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If bgz Is Nothing Then Exit Sub
        Dim s As String = bgz.save()
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If bgz Is Nothing Then Exit Sub
        ' Paging starts from the current record bBid当前 and opens the record editable;
        ' ToolStripButton3 moves up and ToolStripButton4 moves down.
        bgz.UPOpen上张下张(bgz.bBid当前, Cla模板规则设定.Edit显示方式.可改, Cla模板规则设定.sx上下.up)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If bgz Is Nothing Then Exit Sub
        bgz.UPOpen上张下张(bgz.bBid当前, Cla模板规则设定.Edit显示方式.可改, Cla模板规则设定.sx上下.down)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
