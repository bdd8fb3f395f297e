''' <summary>
''' Formula wizard of a cell: RichTextBox1 holds the formula; a function from the list or a
''' cross-table fetch (表间取数, picked in select选择表 as gettabcell(bid,cell,条件...)) is inserted at
''' the caret. 确定 sets g确定 and byes. With g表间取数 the table picker opens at once.
''' </summary>
Public Class GongShi公式向导
    Inherits System.Windows.Forms.Form
    Friend WithEvents RichTextBox1 As New RichTextBox With {.Dock = DockStyle.Fill}
    Friend WithEvents ListBox1 As New ListBox With {.Dock = DockStyle.Left, .Width = 130}
    Friend WithEvents Panel1 As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
    Friend WithEvents Button1 As New Button With {.Text = "确定", .Location = New Point(8, 4)}
    Friend WithEvents Button2 As New Button With {.Text = "取消", .Location = New Point(89, 4)}
    Friend WithEvents Button3 As New Button With {.Text = "表间取数...", .Location = New Point(170, 4), .Width = 90}
    Public gbjlTiaoJian As String = ""
    Public g表间取数 As Boolean = False
    Public g确定 As Boolean = False
    Public byes As String = ""

    Public Sub New()
        Me.Text = "公式向导"
        Me.ClientSize = New Size(560, 260)
        Panel1.Controls.AddRange(New Control() {Button1, Button2, Button3})
        Me.Controls.AddRange(New Control() {RichTextBox1, ListBox1, Panel1})
        ListBox1.Items.AddRange(New Object() {"sum()", "round(,2)", "if(,,)", "ifstr(,,)", "getcell()", "gettabcell()", "getselectsql()", "findhangget()", "findlieget()", "zflj(,)", "dyname(,)", "ddgjz(""表年"")"})
    End Sub

    Private Sub GongShi公式向导_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If g表间取数 Then Button3_Click(sender, e)
    End Sub

    Private Sub Insert(ByVal s As String)
        RichTextBox1.SelectedText = s
        RichTextBox1.Focus()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItem IsNot Nothing Then Insert(ListBox1.SelectedItem.ToString)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' A new picker each time: it hides itself, and Mono never maps a hidden dialog shown again, nor
        ' enables again the forms its ShowDialog disabled (that is done only when a dialog closes).
        Using bSelect As New select选择表
            bSelect.ShowDialog()
            Me.Enabled = True
            If bSelect.bYes <> "" Then Insert("gettabcell(" & bSelect.bYes & ")")
        End Using
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        byes = Trim(RichTextBox1.Text)
        g确定 = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        g确定 = False
        Me.Close()
    End Sub
End Class
