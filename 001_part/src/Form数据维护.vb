Imports FlexCell
Imports FlexCell.Grid
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports gl

''' <summary>
''' Lets a user load a source table, from a file through zhuanghuan or from a database table by
''' name, then map its columns onto a target SQL Server table and insert every row. Each load sets
''' Btab and calls XieRu, which shows the data in Grid1 and lists each source column and its type in
''' Grid2. Button6 must run after a load: it reads the target table's columns into drop-down lists
''' for Grid2 and Grid3. Button4 then builds the mappings from Grid2 and fixed values from Grid3,
''' and saves Btab's rows in one transaction, deleting existing rows first if replace mode is
''' chosen.
''' </summary>
Public Class Form数据维护
    Dim bzhuan As New zhuanghuan
    Dim gllei As New gl.gl(True)
    Dim bgset As New SetGrid.SetGrid
    ''' <summary>
    ''' Btab holds the loaded source data read by XieRu, Button2 and Button4; a load replaces it
    ''' only when it returns a table that is not Nothing.
    ''' </summary>
    Dim Btab As New DataTable
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim aa As New DataTable
        aa = bzhuan.OpenFile(TextBox2.Text, TextBox1.Text, "")
        If aa IsNot Nothing Then Btab = aa : XieRu()
    End Sub
    Private Sub XieRu()
        If Btab IsNot Nothing Then

            bgset.DataToGrid(Btab, "", Grid1, 1, False, True)

            ' Row 0 is the header, so n source columns need n + 1 rows, and row ii + 1 describes
            ' column ii.
            Grid2.Rows = Btab.Columns.Count + 1
            For ii As Integer = 0 To Btab.Columns.Count - 1
                Grid2.Cell(ii + 1, 1).Text = Btab.Columns(ii).ColumnName
                Grid2.Cell(ii + 1, 2).Text = Btab.Columns(ii).DataType.ToString
            Next
            ' Locking the source name and type keeps them fixed, because Button4 reads column 1
            ' back as a key into Btab.
            Grid2.Column(1).Locked = True
            Grid2.Column(2).Locked = True
        End If
    End Sub
    Private Sub Form数据维护_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Grid2.Rows = 1
        ' Zero width hides the row-header column 0.
        Grid2.Column(0).Width = 0
        Grid2.Cell(0, 1).Text = "源数据列名"
        Grid2.Cell(0, 2).Text = "源数据类型"
        Grid2.Cell(0, 3).Text = "保存至数据列"
        Grid2.Cell(0, 4).Text = "保存列数据类型"
        Grid2.Cols = 5

        Grid1.Locked = True ' 不让改变 表的定义
        Grid3.Cols = 3
        Grid3.Column(0).Width = 0
        Grid3.Cell(0, 1).Text = "数据库中的列名"
        Grid3.Cell(0, 2).Text = "固定保存值"
        ' The header plus ten editable rows leaves room for up to ten fixed-value rules.
        Grid3.Rows = 11
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Btab IsNot Nothing Then bzhuan.DataTabToText(Btab)
    End Sub

    Private Sub Form数据维护_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Grid1.Height = Me.ClientSize.Height - Label4.Top - Label4.Height - 10
        Grid1.Width = Me.ClientSize.Width - Grid2.Width - Grid1.Left * 2 + 3

        Grid2.Left = Grid1.Width + Grid1.Left + 3
        Label5.Left = Grid2.Left
        ' Example: if Grid1 is 500 high, Grid2 gets 300 and Grid3 gets 200, less Label6's height
        ' and 3, stacked under Label6 in the right-hand column.
        Grid2.Height = Grid1.Height / 5 * 3
        Grid3.Height = Grid1.Height / 5 * 2 - Label6.Height - 3
        Label6.Top = Grid2.Top + Grid2.Height + 2
        Grid3.Top = Label6.Top + Label6.Height + 1

        Label6.Left = Grid2.Left
        Grid3.Left = Grid2.Left
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Trim(TextBox2.Text) <> "" Then
            Try
                Dim aa As New DataTable
                ' Any query error is caught below and shown, and Btab keeps its previous contents.
                aa = gllei.GetDataTable("select * from " & Trim(TextBox2.Text))
                If aa IsNot Nothing Then Btab = aa : XieRu()
            Catch ex As Exception
                MsgBox(Err.Description)
            End Try
        Else
            MsgBox("未指定表名！", 64, "提示")
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Btab Is Nothing Then MsgBox("没有要保存的内容", 64, "提示") : Exit Sub
        If Btab.Rows.Count = 0 Then MsgBox("没有要保存的内容", 64, "提示") : Exit Sub
        Dim aa As String
        If RadioButton1.Checked = True Then aa = RadioButton1.Text Else aa = RadioButton2.Text
        If MsgBox("将要对数据按照设置（" & aa & "）进行保存，是否确定？", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "保存提示") = MsgBoxResult.No Then Exit Sub
        ''对应表
        Dim dd As New DataTable
        ' dd is the mapping table: each row holds a target column in sql and either a source
        ' column in yuan or a fixed value in gudingzhi.
        dd = gllei.GetNewDateTableStrOrDouble新表("Sql,yuan,gudingzhi", "")
        For ii As Integer = 1 To Grid2.Rows - 1
            ' Only Grid2 rows with a chosen target column become mappings, so unmapped source
            ' columns are not saved.
            If Grid2.Cell(ii, 3).Text <> "" Then
                Dim row As DataRow = dd.NewRow
                row("sql") = Grid2.Cell(ii, 3).Text
                row("yuan") = Grid2.Cell(ii, 1).Text
                dd.Rows.Add(row)
            End If
        Next
        If dd.Rows.Count = 0 Then MsgBox("没有要保存的对应数据") : Exit Sub
        ''固定规则加入表
        For ii As Integer = 1 To Grid3.Rows - 1
            ' A fixed rule needs both a column and a value, so half-filled Grid3 rows are ignored.
            If Grid3.Cell(ii, 1).Text <> "" And Grid3.Cell(ii, 2).Text <> "" Then
                Dim row As DataRow = dd.NewRow
                row("sql") = Grid3.Cell(ii, 1).Text
                row("gudingzhi") = Grid3.Cell(ii, 2).Text
                dd.Rows.Add(row)
            End If
        Next
        ' Fetching one row gives dtu the target schema and lets SqlCommandBuilder generate the
        ' insert used by da.Update. The fetched row stays Unchanged, so it is not written back.
        Dim da As New SqlDataAdapter("select top 1 * from  " & TextBox3.Text, Conn)
        Dim myda As New SqlCommandBuilder(da)
        Dim dtu As New DataTable
        da.Fill(dtu)
        For ii As Integer = 0 To Btab.Rows.Count - 1
            Dim row As DataRow = dtu.NewRow
            For jj As Integer = 0 To dd.Rows.Count - 1
                ' Fixed rules are added to dd after the mappings. A Grid3 rule for a column that
                ' Grid2 also maps is therefore applied later and overwrites the mapped value.
                If dd.Rows(jj).Item("gudingzhi").ToString <> "" Then
                    ' This marker takes a new value for each row from GetRnd生成随机字符, called with
                    ' the current time and 6, in place of a literal.
                    If dd.Rows(jj).Item("gudingzhi").ToString = "<*bid*!>" Then
                        row(dd.Rows(jj).Item("sql").ToString) = gllei.ts.GetRnd生成随机字符(Date.Now, 6, "0", "")
                    Else
                        row(dd.Rows(jj).Item("sql").ToString) = Trim(dd.Rows(jj).Item("gudingzhi").ToString)
                    End If
                Else
                    ' Blank or whitespace-only source values are skipped, so the target column is
                    ' left unassigned in the new row. Example: a Name of "  " leaves its mapped
                    ' column unset.
                    If Trim(Btab.Rows(ii).Item(dd.Rows(jj).Item("yuan").ToString).ToString) <> "" Then row(dd.Rows(jj).Item("sql").ToString) = Btab.Rows(ii).Item(dd.Rows(jj).Item("yuan").ToString)
                End If
            Next
            dtu.Rows.Add(row)
        Next
        ' The transaction is started as plain SQL on Conn. da was built on the same Conn, so its
        ' inserts run inside that transaction.
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        ' Replace mode deletes the old rows in the same transaction that saves the new ones, so a
        ' failed save keeps them.
        Dim sw As New SqlCommand("begin transaction", Conn)
        sw.ExecuteNonQuery()
        Try
            If RadioButton2.Checked = True Then
                ' An empty TextBox4 deletes every row of the target table; otherwise its text is
                ' used as the where condition.
                If TextBox4.Text = "" Then sw.CommandText = "delete " & TextBox3.Text Else sw.CommandText = "delete " & TextBox3.Text & " where " & TextBox4.Text
                sw.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' This Try covers only the delete, so it rolls back directly and skips the save.
            sw.CommandText = "rollback transaction" : sw.ExecuteNonQuery() : Conn.Close()
            MsgBox("执行删除表内容时出错", 48, "出错")
            Exit Sub
        End Try
        Try
            da.Update(dtu)
            ' The Try and Catch only choose the command text. The Finally runs whichever of commit
            ' or rollback was chosen and closes Conn, even after the Exit Sub in Catch.
            sw.CommandText = "commit transaction"
        Catch ex As Exception
            sw.CommandText = "rollback transaction"
            MsgBox(Err.Description, 48, "出错")
            Exit Sub
        Finally
            sw.ExecuteNonQuery()
            Conn.Close()
        End Try
        ' The reported count is Btab's row count, which equals the number of rows added to dtu.
        MsgBox("保存成功！共保存数据" & Btab.Rows.Count.ToString & "条。", vbOKOnly, "提示")

    End Sub
    ''' <summary>
    ''' 刷新保存表结构
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' A target table name and loaded source data are required; when nothing is loaded, Grid2
        ' has only its header row.
        If TextBox3.Text = "" Then MsgBox("请指定表名", 64, "提示") : Exit Sub
        If Grid2.Rows = 1 Then MsgBox("先指定要进行导入的数据") : Exit Sub
        Try

            Dim aa As New DataTable
            aa = gllei.GetDataTable("select top 1 * from " & Trim(TextBox3.Text))
            Grid3.Column(1).CellType = CellTypeEnum.ComboBox
            Grid2.Column(3).CellType = CellTypeEnum.ComboBox
            Grid2.Column(4).CellType = CellTypeEnum.ComboBox
            Grid2.ComboBox(3).Items.Clear()
            Grid2.ComboBox(4).Items.Clear()
            Grid3.ComboBox(1).Items.Clear()
            Dim ss As String = ""
            Dim bb As New DataTable
            bb = gllei.GetNewDateTableStrOrDouble新表("name,type", "")
            For ii As Integer = 0 To aa.Columns.Count - 1
                Grid2.ComboBox(3).Items.Add(aa.Columns(ii).ColumnName)

                Grid3.ComboBox(1).Items.Add(aa.Columns(ii).ColumnName)
                ' ss collects the target column type names through AddTextTo串中无就增加, and ZuShu and
                ' QuShu then read them back one at a time to fill column 4's list.
                ss = gllei.ts.AddTextTo串中无就增加(ss, Trim(aa.Columns(ii).DataType.ToString))
                Dim row As DataRow = bb.NewRow
                row("name") = aa.Columns(ii).ColumnName
                row("type") = Trim(aa.Columns(ii).DataType.ToString)
                bb.Rows.Add(row)
            Next
            For ii As Integer = 1 To gllei.ts.ZuShu(ss)
                Grid2.ComboBox(4).Items.Add(gllei.ts.QuShu(ss, ii))
            Next
            Grid2.ComboBox(3).Locked = True
            Grid2.ComboBox(4).Locked = True
            Grid3.ComboBox(1).Locked = True
            Grid2.Column(4).Locked = True
            ' bb lists each target column's name and type. It is passed with Grid2's 源数据列名 header
            ' as the key against name, and with 保存至数据列 and 保存列数据类型 paired with name and type.
            bgset.LianJie_联接表与tab(Grid2, "源数据列名", bb, "name", "name,type", "保存至数据列,保存列数据类型")

        Catch ex As Exception
            MsgBox(Err.Description, 48, "提示")
        End Try

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

    End Sub

    Private Sub Grid2_ComboClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ComboClickEventArgs) Handles Grid2.ComboClick

    End Sub

    Private Sub Grid2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid2.Load

    End Sub
End Class
