Imports System.Data.SqlClient
Imports TextSet.TextSet
''' <summary>
''' Edits a single database row. Begin loads the row or prepares a blank one, the default row
''' property reads and writes its columns as text, and update writes it back through the shared
''' Conn. Calls must go Begin, then row assignments, then update.
''' </summary>
Public Class shuju数据控制
    Public brow As DataRow
    ''' <summary>
    ''' Shared by Begin and update, so update always targets the table and condition of the latest
    ''' Begin.
    ''' </summary>
    Dim dapter As New SqlDataAdapter
    Dim sqlb As New SqlCommandBuilder
    Public re As New DataSet   '返回结果

    ''' <summary>
    ''' True when brow is the fetched row; False when it is a new row not yet added to table "b".
    ''' </summary>
    Dim Rjl As Boolean
    Public Count As Integer

    ''' <summary>
    ''' Fetches at most one row (top 1), so Count ends as 0 or 1; the table name and condition are
    ''' pasted into the SQL text.
    ''' </summary>
    Function Begin(ByVal biaoname As String, ByVal tiaojian As String) As String
        If biaoname = "" Then MsgBox("没有指定表！", MsgBoxStyle.Exclamation)
        '查询
        If tiaojian = "" Then
            dapter.SelectCommand = New SqlCommand("select top 1 * from " & biaoname)
        Else
            dapter.SelectCommand = New SqlCommand("select top 1 * from " & biaoname & " where " & tiaojian)
        End If

        '添加或者删除数据
        dapter.SelectCommand.Connection = Conn
        sqlb.DataAdapter = dapter    '自动添加或者删除'不加不能够插入数据需要记住
        '记录数量
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        ' Clears the tables left by any previous Begin so that Fill creates table "b" afresh.
        re.Tables.Clear() '清除表
        dapter.Fill(re, "b") '二写入数据是选择的
        Conn.Close()
        Count = re.Tables("b").Rows.Count
        NewRow()
        If Count > 0 Then
            brow = re.Tables("b").Rows(0)
            Rjl = True
        Else
            ' When nothing matches, brow is a detached row with the table's columns, which update
            ' inserts later.
            brow = re.Tables("b").NewRow()
            Rjl = False
        End If
    End Function

    Private Sub NewRow()
        brow = Nothing
    End Sub

    Default Public Property row(ByVal lie As String) As String
        Get
            row = ""
            If lie <> "" Then
                ' Val reads a leading number: "3" or "3x" picks column ordinal 3, while "name" or
                ' "0" gives 0 and is looked up by column name.
                Dim says As Integer = CInt(Val(lie))
                If says > 0 Then
                    row = brow(says).ToString
                Else
                    row = brow(lie).ToString

                End If
            Else
                MsgBox("没有指定列！", MsgBoxStyle.Exclamation)

            End If
        End Get
        Set(ByVal Value As String)
            If lie <> "" Then
                Dim says As Integer = CInt(Val(lie))
                If says > 0 Then
                    '防止出现null
                    If Value Is Nothing Then
                        brow(says) = System.DBNull.Value
                    Else
                        If Value.ToString = "" Then
                            brow(says) = System.DBNull.Value
                        Else
                            brow(says) = Value
                        End If

                    End If
                Else
                    '防止出现null
                    If Value Is Nothing Then
                        brow(lie) = System.DBNull.Value
                    Else
                        If Value.ToString = "" Then
                            brow(lie) = System.DBNull.Value
                        Else
                            brow(lie) = Value

                        End If
                    End If
                End If
            Else
                MsgBox("没有指定列！", MsgBoxStyle.Exclamation)

            End If

        End Set
    End Property

    Function update() As String '更新
        If Conn.State = ConnectionState.Closed Then Conn.Open()

        ' The new row is attached only now, so dapter.Update sends an INSERT for it, and an UPDATE
        ' for a fetched row.
        If Rjl = False Then re.Tables("b").Rows.Add(brow) '记录不存在则添加
        dapter.Update(re, "b")
        If Rjl = False Then '新加的记录再读回，带上库给的编号，再次更新时改的就是它
            re.Tables.Clear()
            dapter.Fill(re, "b")
            Count = re.Tables("b").Rows.Count
            If Count > 0 Then brow = re.Tables("b").Rows(0) : Rjl = True
        End If
        Conn.Close()
    End Function
    ''' <summary>
    ''' Runs any given SQL text as a non-query on Conn and returns the affected row count; empty
    ''' text returns 0. The local adapter shadows the class field.
    ''' </summary>
    Function SQLdel(ByVal text As String) As Integer
        If text <> "" Then
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            Dim dapter As New SqlDataAdapter
            dapter.DeleteCommand = New SqlCommand(text, Conn)
            Dim number As Integer = dapter.DeleteCommand.ExecuteNonQuery() '更新数据库
            Conn.Close()
            Return number '返回影响的行数
        End If

    End Function


End Class
