''' <summary>
''' Stores and lists the colleagues linked to a user in YongHuGuanXI, scoped to the current Zhangtao
''' value from gllei.gShezhi公设置.G_zhangTao. The add and delete methods take a list of bids that
''' gllei.ts.ZuShu counts and gllei.ts.QuShu reads item by item, starting at 1. The grid method
''' joins the link table to yonghu and ztedit to show names and the default subject. All methods
''' share the one gllei instance and its connection, and user values placed into SQL text pass
''' through sqlZhi first.
''' </summary>
Public Class yonghu用户关系
    Private gllei As gl.gl = New gl.gl(True)
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil; Nothing is returned as is.
    ''' </summary>
    Private Function sqlZhi(ByVal s As String) As String
        If s Is Nothing Then
            Return s
        End If
        Return s.Replace("'", "''")
    End Function
    Public Function add增加关系人(ByVal r关系人bid As String, ByVal YongHu As String) As String
        Dim dt As New DataTable
        ' Loads the colleagues already linked, so the next step can drop bids that would create
        ' duplicate rows.
        dt = gllei.GetDataTable("select Tongshibid from YongHuGuanXI where forYonghubid='" + sqlZhi(YongHu) + "' and Zhangtao='" + gllei.gShezhi公设置.G_zhangTao + "'")
        If dt.Rows.Count > 0 Then
            r关系人bid = gllei.getz字符串不在tab列中的值(r关系人bid, dt, "Tongshibid")
        End If
        ' An empty list, including one emptied by that filtering, inserts nothing; the function
        ' has no Return, so callers get Nothing.
        If r关系人bid <> "" Then
            Dim sl As Integer = gllei.ts.ZuShu(r关系人bid)
            ' The top 1 query only gives the adapter the table's columns so the command builder
            ' can generate the INSERT; the fetched row stays unchanged and is not written back.
            Dim da As New SqlClient.SqlDataAdapter("select  top 1 * from YongHuGuanXI ", gllei.GConn)
            Dim dc As New SqlClient.SqlCommandBuilder(da)
            Dim dt_p As New DataTable
            Try
            ' Opens the connection only if it is closed; the Finally block closes it even when
            ' Fill or Update throws.
            If gllei.GConn.State = ConnectionState.Closed Then
                gllei.GConn.Open()
            End If
            da.Fill(dt_p)
            For i As Integer = 1 To sl
                Dim dr_p As DataRow = dt_p.NewRow
                dr_p("Zhangtao") = gllei.gShezhi公设置.G_zhangTao
                dr_p("forYonghubid") = YongHu
                dr_p("Tongshibid") = gllei.ts.QuShu(r关系人bid, i)
                dt_p.Rows.Add(dr_p)
            Next
            da.Update(dt_p)
            Finally
                gllei.GConn.Close()
                dc.Dispose()
                da.Dispose()
            End Try
        End If
    End Function
    Public Function Get关系人(ByVal YongHu As String) As DataTable
        Return gllei.GetDataTable("select * from YongHuGuanXI where forYonghubid='" + sqlZhi(YongHu) + "' and Zhangtao='" + gllei.gShezhi公设置.G_zhangTao + "'")
    End Function
    Public Sub ShowGrid同事(ByVal g As FlexCell.Grid, ByVal YongHu As String, Optional ByVal sel选择 As Boolean = False)
        If YongHu <> "" Then
            Dim sg As New SetGrid.SetGrid
            ' Cuts the grid back to its header row before the columns are rebuilt.
            g.Rows = 1
            g.Column(0).Visible = False
            If sel选择 = False Then
                sg.setGeShi("用户id,用户名称,默认主体", "", g, True)
            Else
                ' Selection mode puts a checkbox column before the data columns.
                sg.setGeShi("选择,用户id,用户名称,默认主体", "", g, True)
                sg.Celltype("选择", g) = FlexCell.CellTypeEnum.CheckBox
            End If

            ' lj3 is passed empty, so only the three configured tables take part in the query.
            Dim lj主表 As gl.gl.Lj_数据库连接结构 = New gl.gl.Lj_数据库连接结构
            Dim lj1 As gl.gl.Lj_数据库连接结构 = New gl.gl.Lj_数据库连接结构
            Dim lj2 As gl.gl.Lj_数据库连接结构 = New gl.gl.Lj_数据库连接结构
            Dim lj3 As gl.gl.Lj_数据库连接结构 = New gl.gl.Lj_数据库连接结构
            lj主表.TabName表名 = "YongHuGuanXI"
            lj主表.Lj连接列 = "Tongshibid"
            lj主表.FH返回的列 = "forYonghubid"
            lj主表.tj条件 = "Zhangtao='" + gllei.gShezhi公设置.G_zhangTao + "' and forYonghubid='" + sqlZhi(YongHu) + "'"
            lj1.TabName表名 = "yonghu"
            lj1.Lj连接列 = "Bid"
            lj1.FH返回的列 = "bid,nameid,name"
            lj1.tj条件 = "zhangtao='" + gllei.gShezhi公设置.G_zhangTao + "'"
            lj1.Clj次连接列 = "zhuti"

            lj2.TabName表名 = "ztedit"
            lj2.Lj连接列 = "name"
            lj2.FH返回的列 = "zhi1"
            lj2.FHb返回的列别名 = "主体名称"
            lj2.tj条件 = "zhangtao='" + gllei.gShezhi公设置.G_zhangTao + "' and Lei='核算主体'"

            Dim strSql As String = gllei.GetlianJieSQL(lj主表, lj1, lj2, lj3, "YongHuGuanXI.zhangtao='" + gllei.gShezhi公设置.G_zhangTao + "'  and YongHuGuanXI.forYonghubid='" + sqlZhi(YongHu) + "'")
            Dim dt As New DataTable
            dt = gllei.GetDataTable(strSql)
            ' One grid row per result row, plus the header row.
            g.Rows = dt.Rows.Count + 1
            sg.DataToGridcol(dt, "用户id,用户名称,默认主体", "nameid,name,主体名称", g, 0, 1, "bid", CStr(0), False)
        End If
    End Sub
    Public Function del同事(ByVal bid同事 As String, ByVal YongHu As String) As String
        Dim r As String = ""
        If bid同事 = "" Then
            r = ""
        Else
            Dim stj As String = ""
            Dim sl As Integer = gllei.ts.ZuShu(bid同事)
            For i As Integer = 1 To sl
                If stj = "" Then
                    ' AND binds tighter than OR, so each clause matches one user, colleague and
                    ' Zhangtao; two bids give "clause1 or clause2".
                    stj = "forYonghubid='" & sqlZhi(YongHu) & "'" & " and Tongshibid='" & sqlZhi(gllei.ts.QuShu(bid同事, i)) & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'"
                Else
                    stj = stj & " or forYonghubid='" & sqlZhi(YongHu) & "'" & " and Tongshibid='" & sqlZhi(gllei.ts.QuShu(bid同事, i)) & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'"
                End If
            Next
            gllei.SQLdel("delete YongHuGuanXI where  " & stj)
        End If
        ' r is never changed, so every call returns an empty string.
        Return r
    End Function
    Public Function faSong发送消息(ByVal js接收人 As String, ByVal neirong内容 As String, ByVal fujian附件 As String, Optional ByVal fw范围 As String = "")

    End Function
End Class
