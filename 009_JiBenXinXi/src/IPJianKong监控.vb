' Keeps two SQL Server tables on the shared connection Gconn: zaiXianIP holds a row per IP for
' clients currently online, and LiShiIP holds a row per IP and YongHubid pair as a history record.
' Each write method follows the same read-modify-write path: it selects matching rows into a
' DataTable, then either adds a new row or overwrites the first match. When the adapter's Update
' runs, a SqlCommandBuilder generates the INSERT or UPDATE. Empty string arguments are stored as
' database null throughout. The online list is pruned by time before it is read, so entries drop
' out once their Shijian is older than the timeout.
Imports System.Data.SqlClient
Public Class IPJianKong监控

    ''' <summary>
    ''' Upserts the online record for IP. It fills all zaiXianIP rows with that ip and adds a new
    ''' row when none exist; otherwise it rewrites every column of the first row from the arguments.
    ''' Because empty arguments become null, values stored earlier are cleared rather than kept. The
    ''' method returns the empty okStr both for an empty IP and after writing.
    ''' </summary>
    Public Function R写在线(ByVal IP As String, ByVal ShiJian As DateTime, ByVal Banben As String, ByVal zhangtao As String, ByVal Zhangtaoname As String, _
                    ByVal YongHubid As String, ByVal YongHuid As String, ByVal YongHuName As String, ByVal Zhutibid As String _
                    , ByVal Zhutiname As String, ByVal JiSuanJiname As String, ByVal beizhu As String) As Object
        ' From here on, an error in Open, Fill or Update is ignored and execution resumes at the
        ' next statement, so the caller gets okStr either way and sees no failure.
        On Error Resume Next

        Dim sql As String
        Dim sda As SqlDataAdapter
        Dim scm As Data.SqlClient.SqlCommandBuilder
        Dim dtdb1 As DataTable
        Dim okStr As Object
        okStr = ""
        ' An empty IP returns before any database access, so no row with a blank ip is ever
        ' written here.
        If IP = "" Then
            Return okStr
        End If
        dtdb1 = New DataTable
        sql = "select * from zaiXianIP where ip=@ip"

        sda = New SqlDataAdapter(sql, Gconn)
        sda.SelectCommand.Parameters.AddWithValue("@ip", IP)
        ' The builder derives INSERT and UPDATE commands from the select text when Update is
        ' called. That only works if the selected columns include a primary key or unique column
        ' of zaiXianIP.
        scm = New SqlCommandBuilder(sda)

        ' Gconn is module-wide state shared by every method here; it is opened only when closed,
        ' so a connection another method left open is reused as is.
        If Gconn.State = ConnectionState.Closed Then
            Gconn.Open()
        End If
        sda.Fill(dtdb1)
        If dtdb1.Rows.Count = 0 Then
            Dim drowss As DataRow
            drowss = dtdb1.NewRow
            drowss.Item("ip") = IP
            ' The time is written as text in a fixed-width 24-hour format such as 14:05:09 after
            ' the date part. Delrow删除超时 sends its cutoff in this same format, so its comparison
            ' lines up with what is stored here.
            drowss.Item("Shijian") = ShiJian.ToString("yyyy-MM-dd HH:mm:ss")
            ' Each optional field follows one rule: a non-empty value is stored, while an empty
            ' string becomes DBNull so the column reads as null rather than ''.
            If Banben <> "" Then
                drowss.Item("Banben") = Banben
            Else
                drowss.Item("Banben") = DBNull.Value
            End If
            If zhangtao <> "" Then
                drowss.Item("zhangtao") = zhangtao
            Else
                drowss.Item("zhangtao") = DBNull.Value
            End If
            If Zhangtaoname <> "" Then
                drowss.Item("Zhangtaoname") = Zhangtaoname
            Else
                drowss.Item("Zhangtaoname") = DBNull.Value
            End If
            If YongHubid <> "" Then
                drowss.Item("YongHubid") = YongHubid
            Else
                drowss.Item("YongHubid") = DBNull.Value
            End If
            If YongHuid <> "" Then
                drowss.Item("YongHuid") = YongHuid
            Else
                drowss.Item("YongHuid") = DBNull.Value
            End If
            If YongHuName <> "" Then
                drowss.Item("YongHuName") = YongHuName
            Else
                drowss.Item("YongHuName") = DBNull.Value
            End If
            If Zhutibid <> "" Then
                drowss.Item("Zhutibid") = Zhutibid
            Else
                drowss.Item("Zhutibid") = DBNull.Value
            End If
            If Zhutiname <> "" Then
                drowss.Item("Zhutiname") = Zhutiname
            Else
                drowss.Item("Zhutiname") = DBNull.Value
            End If
            If JiSuanJiname <> "" Then
                drowss.Item("JiSuanJiname") = JiSuanJiname
            Else
                drowss.Item("JiSuanJiname") = DBNull.Value
            End If
            If beizhu <> "" Then
                drowss.Item("beizhu") = beizhu
            Else
                drowss.Item("beizhu") = DBNull.Value
            End If
            ' The row is in the Added state, so the Update below issues an INSERT for it.
            dtdb1.Rows.Add(drowss)
        Else
            ' Only the first matching row is modified; if several rows share this ip, the others
            ' keep their old values. Reassigning ip writes the same value it was selected by.
            dtdb1.Rows(0).Item("ip") = IP
            dtdb1.Rows(0).Item("Shijian") = ShiJian.ToString("yyyy-MM-dd HH:mm:ss")
            If Banben <> "" Then
                dtdb1.Rows(0).Item("Banben") = Banben
            Else
                dtdb1.Rows(0).Item("Banben") = DBNull.Value
            End If
            If zhangtao <> "" Then
                dtdb1.Rows(0).Item("zhangtao") = zhangtao
            Else
                dtdb1.Rows(0).Item("zhangtao") = DBNull.Value
            End If
            If Zhangtaoname <> "" Then
                dtdb1.Rows(0).Item("Zhangtaoname") = Zhangtaoname
            Else
                dtdb1.Rows(0).Item("Zhangtaoname") = DBNull.Value
            End If
            If YongHubid <> "" Then
                dtdb1.Rows(0).Item("YongHubid") = YongHubid
            Else
                dtdb1.Rows(0).Item("YongHubid") = DBNull.Value
            End If
            If YongHuid <> "" Then
                dtdb1.Rows(0).Item("YongHuid") = YongHuid
            Else
                dtdb1.Rows(0).Item("YongHuid") = DBNull.Value
            End If
            If YongHuName <> "" Then
                dtdb1.Rows(0).Item("YongHuName") = YongHuName
            Else
                dtdb1.Rows(0).Item("YongHuName") = DBNull.Value
            End If
            If Zhutibid <> "" Then
                dtdb1.Rows(0).Item("Zhutibid") = Zhutibid
            Else
                dtdb1.Rows(0).Item("Zhutibid") = DBNull.Value
            End If
            If Zhutiname <> "" Then
                dtdb1.Rows(0).Item("Zhutiname") = Zhutiname
            Else
                dtdb1.Rows(0).Item("Zhutiname") = DBNull.Value
            End If
            If JiSuanJiname <> "" Then
                dtdb1.Rows(0).Item("JiSuanJiname") = JiSuanJiname
            Else
                dtdb1.Rows(0).Item("JiSuanJiname") = DBNull.Value
            End If
            If beizhu <> "" Then
                dtdb1.Rows(0).Item("beizhu") = beizhu
            Else
                dtdb1.Rows(0).Item("beizhu") = DBNull.Value
            End If

        End If

        ' Sends the single added or modified row to the database through the builder's generated
        ' command.
        sda.Update(dtdb1)

        ' Closes the shared connection, so the next method to run must reopen it.
        Gconn.Close()
        Return okStr
    End Function
    ''' <summary>
    ''' Removes every zaiXianIP row for the given ip with a direct DELETE; a Nothing argument is
    ''' sent as '' so the parameter always has a value. Any exception is caught and discarded, and
    ''' Gconn is left open afterwards rather than closed.
    ''' </summary>
    Public Sub DelMeIP删除自己(ByVal meip As String)
        Try
            If Gconn.State = ConnectionState.Closed Then
                Gconn.Open()
            End If
            ' The adapter only carries the command here; ExecuteNonQuery runs it directly with no
            ' DataTable involved.
            Dim sda As New SqlDataAdapter()
            sda.DeleteCommand = New SqlCommand("delete zaiXianIP where ip=@ip", Gconn)
            sda.DeleteCommand.Parameters.AddWithValue("@ip", If(meip, ""))
            sda.DeleteCommand.ExecuteNonQuery()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes online rows whose Shijian is earlier than now minus the timeout in seconds. For
    ''' example, now at 10:00:00 with chaoshi 300 gives a cutoff of 09:55:00: a row written at
    ''' 09:54:59 is removed, and one at 09:55:00 stays because the test is strict. There is no error
    ''' handling, so exceptions reach the caller, and Gconn stays open afterwards.
    ''' </summary>
    Public Sub Delrow删除超时(ByVal NowDate现在时 As DateTime, ByVal chaoshi超时秒 As Int64)
        Dim del时期 As DateTime
        ' A zero timeout removes everything older than the given time itself. A negative one moves
        ' the cutoff past it and removes even newer rows.
        del时期 = NowDate现在时.AddSeconds(-chaoshi超时秒)

        If Gconn.State = ConnectionState.Closed Then
            Gconn.Open()
        End If
        Dim sda As New SqlDataAdapter()
        sda.DeleteCommand = New SqlCommand("delete zaiXianIP where Shijian<@shijian", Gconn)
        ' The cutoff is sent as text in the same format R写在线 uses for Shijian.
        sda.DeleteCommand.Parameters.AddWithValue("@shijian", del时期.ToString("yyyy-MM-dd HH:mm:ss"))
        sda.DeleteCommand.ExecuteNonQuery()

    End Sub
    ''' <summary>
    ''' Prunes expired rows first, then returns every remaining online row ordered by Shijian,
    ''' oldest first. The connection Delrow删除超时 leaves open is reused and closed here. If the prune
    ''' throws, no table is returned because the exception propagates.
    ''' </summary>
    Public Function GetZaiXianTab看在线(ByVal NowDate现在时 As DateTime, ByVal chaoshi超时秒 As Int64) As DataTable
        Delrow删除超时(NowDate现在时, chaoshi超时秒)
        Dim sda As SqlDataAdapter
        Dim scm As Data.SqlClient.SqlCommandBuilder

        Dim dbstr As String
        Dim dtdb1 As DataTable
        dtdb1 = New DataTable
        dbstr = "select * from zaiXianIP " & _
               " order by Shijian "
        sda = New SqlDataAdapter(dbstr, Gconn)
        scm = New SqlCommandBuilder(sda)

        If Gconn.State = ConnectionState.Closed Then
            Gconn.Open()
        End If
        sda.Fill(dtdb1)
        Gconn.Close()
        Return dtdb1
    End Function
    ''' <summary>
    ''' Upserts the LiShiIP history row matched by ip and YongHubid, writing the start time into
    ''' Shijian along with the other fields and XiGuan. It follows the same insert-or-overwrite
    ''' pattern, null-for-empty rule and error swallowing as R写在线.
    ''' </summary>
    Public Function RLiShi历史写开始(ByVal IP As String, ByVal ShiJian As DateTime, ByVal Banben As String, ByVal zhangtao As String, ByVal Zhangtaoname As String, _
                      ByVal YongHubid As String, ByVal YongHuid As String, ByVal YongHuName As String, ByVal Zhutibid As String _
                    , ByVal Zhutiname As String, ByVal JiSuanJiname As String, ByVal beizhu As String, ByVal XiGuan As String) As String
        On Error Resume Next

        Dim sql As String
        Dim sda As SqlDataAdapter
        Dim scm As Data.SqlClient.SqlCommandBuilder
        Dim dtdb1 As DataTable
        Dim okStr As String
        Dim drowss As DataRow
        okStr = ""
        If IP = "" Then
            Return okStr
        End If
        dtdb1 = New DataTable
        ' An empty YongHubid must be matched with "is null", because "= @YongHubid" never matches
        ' a null column in SQL. Since empty values are stored as DBNull below, this lets a call
        ' without a user id find the row it wrote earlier.
        If YongHubid = "" Then
            sql = "select * from LiShiIP where ip=@ip and YongHubid is null"
        Else
            sql = "select * from LiShiIP where ip=@ip and YongHubid=@YongHubid"
        End If

        sda = New SqlDataAdapter(sql, Gconn)
        sda.SelectCommand.Parameters.AddWithValue("@ip", IP)
        ' The parameter is added only in the branch whose query text references it.
        If YongHubid <> "" Then
            sda.SelectCommand.Parameters.AddWithValue("@YongHubid", YongHubid)
        End If
        scm = New SqlCommandBuilder(sda)

        If Gconn.State = ConnectionState.Closed Then
            Gconn.Open()
        End If
        sda.Fill(dtdb1)
        If dtdb1.Rows.Count = 0 Then
            drowss = dtdb1.NewRow
            drowss.Item("ip") = IP
            ' Only the start time is set on a new row; endshijian stays unset until RLiShiend历史写结束
            ' writes it.
            drowss.Item("Shijian") = ShiJian.ToString("yyyy-MM-dd HH:mm:ss")
            If Banben <> "" Then
                drowss.Item("Banben") = Banben
            Else
                drowss.Item("Banben") = DBNull.Value
            End If
            If zhangtao <> "" Then
                drowss.Item("zhangtao") = zhangtao
            Else
                drowss.Item("zhangtao") = DBNull.Value
            End If
            If Zhangtaoname <> "" Then
                drowss.Item("Zhangtaoname") = Zhangtaoname
            Else
                drowss.Item("Zhangtaoname") = DBNull.Value
            End If
            If YongHubid <> "" Then
                drowss.Item("YongHubid") = YongHubid
            Else
                drowss.Item("YongHubid") = DBNull.Value
            End If
            If YongHuid <> "" Then
                drowss.Item("YongHuid") = YongHuid
            Else
                drowss.Item("YongHuid") = DBNull.Value
            End If
            If YongHuName <> "" Then
                drowss.Item("YongHuName") = YongHuName
            Else
                drowss.Item("YongHuName") = DBNull.Value
            End If
            If Zhutibid <> "" Then
                drowss.Item("Zhutibid") = Zhutibid
            Else
                drowss.Item("Zhutibid") = DBNull.Value
            End If
            If Zhutiname <> "" Then
                drowss.Item("Zhutiname") = Zhutiname
            Else
                drowss.Item("Zhutiname") = DBNull.Value
            End If
            If JiSuanJiname <> "" Then
                drowss.Item("JiSuanJiname") = JiSuanJiname
            Else
                drowss.Item("JiSuanJiname") = DBNull.Value
            End If
            If beizhu <> "" Then
                drowss.Item("beizhu") = beizhu
            Else
                drowss.Item("beizhu") = DBNull.Value
            End If
            If XiGuan <> "" Then
                drowss.Item("XiGuan") = XiGuan
            Else
                drowss.Item("XiGuan") = DBNull.Value
            End If
            dtdb1.Rows.Add(drowss)
        Else
            dtdb1.Rows(0).Item("ip") = IP
            ' Only Shijian is refreshed here. endshijian keeps whatever the end method wrote
            ' before, so a new start leaves the previous end time in place.
            dtdb1.Rows(0).Item("Shijian") = ShiJian.ToString("yyyy-MM-dd HH:mm:ss")
            If Banben <> "" Then
                dtdb1.Rows(0).Item("Banben") = Banben
            Else
                dtdb1.Rows(0).Item("Banben") = DBNull.Value
            End If
            If zhangtao <> "" Then
                dtdb1.Rows(0).Item("zhangtao") = zhangtao
            Else
                dtdb1.Rows(0).Item("zhangtao") = DBNull.Value
            End If
            If Zhangtaoname <> "" Then
                dtdb1.Rows(0).Item("Zhangtaoname") = Zhangtaoname
            Else
                dtdb1.Rows(0).Item("Zhangtaoname") = DBNull.Value
            End If
            If YongHubid <> "" Then
                dtdb1.Rows(0).Item("YongHubid") = YongHubid
            Else
                dtdb1.Rows(0).Item("YongHubid") = DBNull.Value
            End If
            If YongHuid <> "" Then
                dtdb1.Rows(0).Item("YongHuid") = YongHuid
            Else
                dtdb1.Rows(0).Item("YongHuid") = DBNull.Value
            End If
            If YongHuName <> "" Then
                dtdb1.Rows(0).Item("YongHuName") = YongHuName
            Else
                dtdb1.Rows(0).Item("YongHuName") = DBNull.Value
            End If
            If Zhutibid <> "" Then
                dtdb1.Rows(0).Item("Zhutibid") = Zhutibid
            Else
                dtdb1.Rows(0).Item("Zhutibid") = DBNull.Value
            End If
            If Zhutiname <> "" Then
                dtdb1.Rows(0).Item("Zhutiname") = Zhutiname
            Else
                dtdb1.Rows(0).Item("Zhutiname") = DBNull.Value
            End If
            If JiSuanJiname <> "" Then
                dtdb1.Rows(0).Item("JiSuanJiname") = JiSuanJiname
            Else
                dtdb1.Rows(0).Item("JiSuanJiname") = DBNull.Value
            End If
            If beizhu <> "" Then
                dtdb1.Rows(0).Item("beizhu") = beizhu
            Else
                dtdb1.Rows(0).Item("beizhu") = DBNull.Value
            End If
            If XiGuan <> "" Then
                dtdb1.Rows(0).Item("XiGuan") = XiGuan
            Else
                dtdb1.Rows(0).Item("XiGuan") = DBNull.Value
            End If
        End If

        sda.Update(dtdb1)

        Gconn.Close()
        Return okStr
    End Function
    ''' <summary>
    ''' Uses the same lookup as RLiShi历史写开始 but writes the end time into endshijian instead of
    ''' Shijian. If no start row exists yet, a row is inserted with endshijian set and Shijian left
    ''' unset. As in the other write methods, empty fields overwrite stored values with null.
    ''' </summary>
    Public Function RLiShiend历史写结束(ByVal IP As String, ByVal endshijian As DateTime, ByVal Banben As String, ByVal zhangtao As String, ByVal Zhangtaoname As String, _
                    ByVal YongHubid As String, ByVal YongHuid As String, ByVal YongHuName As String, ByVal Zhutibid As String _
                    , ByVal Zhutiname As String, ByVal JiSuanJiname As String, ByVal beizhu As String, ByVal XiGuan As String) As String
        On Error Resume Next

        Dim sql As String
        Dim sda As SqlDataAdapter
        Dim scm As Data.SqlClient.SqlCommandBuilder
        Dim dtdb1 As DataTable
        Dim okStr As String
        Dim drowss As DataRow
        okStr = ""
        If IP = "" Then
            Return okStr
        End If
        dtdb1 = New DataTable
        ' Same null-aware match as the start method, so a start and an end with the same ip and
        ' YongHubid resolve to the same row.
        If YongHubid = "" Then
            sql = "select * from LiShiIP where ip=@ip and YongHubid is null"
        Else
            sql = "select * from LiShiIP where ip=@ip and YongHubid=@YongHubid"
        End If


        sda = New SqlDataAdapter(sql, Gconn)
        sda.SelectCommand.Parameters.AddWithValue("@ip", IP)
        If YongHubid <> "" Then
            sda.SelectCommand.Parameters.AddWithValue("@YongHubid", YongHubid)
        End If
        scm = New SqlCommandBuilder(sda)

        If Gconn.State = ConnectionState.Closed Then
            Gconn.Open()
        End If
        sda.Fill(dtdb1)
        If dtdb1.Rows.Count = 0 Then
            drowss = dtdb1.NewRow
            drowss.Item("ip") = IP
            drowss.Item("endshijian") = endshijian.ToString("yyyy-MM-dd HH:mm:ss")
            If Banben <> "" Then
                drowss.Item("Banben") = Banben
            Else
                drowss.Item("Banben") = DBNull.Value
            End If
            If zhangtao <> "" Then
                drowss.Item("zhangtao") = zhangtao
            Else
                drowss.Item("zhangtao") = DBNull.Value
            End If
            If Zhangtaoname <> "" Then
                drowss.Item("Zhangtaoname") = Zhangtaoname
            Else
                drowss.Item("Zhangtaoname") = DBNull.Value
            End If
            If YongHubid <> "" Then
                drowss.Item("YongHubid") = YongHubid
            Else
                drowss.Item("YongHubid") = DBNull.Value
            End If
            If YongHuid <> "" Then
                drowss.Item("YongHuid") = YongHuid
            Else
                drowss.Item("YongHuid") = DBNull.Value
            End If
            If YongHuName <> "" Then
                drowss.Item("YongHuName") = YongHuName
            Else
                drowss.Item("YongHuName") = DBNull.Value
            End If
            If Zhutibid <> "" Then
                drowss.Item("Zhutibid") = Zhutibid
            Else
                drowss.Item("Zhutibid") = DBNull.Value
            End If
            If Zhutiname <> "" Then
                drowss.Item("Zhutiname") = Zhutiname
            Else
                drowss.Item("Zhutiname") = DBNull.Value
            End If
            If JiSuanJiname <> "" Then
                drowss.Item("JiSuanJiname") = JiSuanJiname
            Else
                drowss.Item("JiSuanJiname") = DBNull.Value
            End If
            If beizhu <> "" Then
                drowss.Item("beizhu") = beizhu
            Else
                drowss.Item("beizhu") = DBNull.Value
            End If
            If XiGuan <> "" Then
                drowss.Item("XiGuan") = XiGuan
            Else
                drowss.Item("XiGuan") = DBNull.Value
            End If
            dtdb1.Rows.Add(drowss)
        Else
            dtdb1.Rows(0).Item("ip") = IP
            ' Shijian is not touched here, so after a start and an end the row carries both times.
            dtdb1.Rows(0).Item("endshijian") = endshijian.ToString("yyyy-MM-dd HH:mm:ss")
            If Banben <> "" Then
                dtdb1.Rows(0).Item("Banben") = Banben
            Else
                dtdb1.Rows(0).Item("Banben") = DBNull.Value
            End If
            If zhangtao <> "" Then
                dtdb1.Rows(0).Item("zhangtao") = zhangtao
            Else
                dtdb1.Rows(0).Item("zhangtao") = DBNull.Value
            End If
            If Zhangtaoname <> "" Then
                dtdb1.Rows(0).Item("Zhangtaoname") = Zhangtaoname
            Else
                dtdb1.Rows(0).Item("Zhangtaoname") = DBNull.Value
            End If
            If YongHubid <> "" Then
                dtdb1.Rows(0).Item("YongHubid") = YongHubid
            Else
                dtdb1.Rows(0).Item("YongHubid") = DBNull.Value
            End If
            If YongHuid <> "" Then
                dtdb1.Rows(0).Item("YongHuid") = YongHuid
            Else
                dtdb1.Rows(0).Item("YongHuid") = DBNull.Value
            End If
            If YongHuName <> "" Then
                dtdb1.Rows(0).Item("YongHuName") = YongHuName
            Else
                dtdb1.Rows(0).Item("YongHuName") = DBNull.Value
            End If
            If Zhutibid <> "" Then
                dtdb1.Rows(0).Item("Zhutibid") = Zhutibid
            Else
                dtdb1.Rows(0).Item("Zhutibid") = DBNull.Value
            End If
            If Zhutiname <> "" Then
                dtdb1.Rows(0).Item("Zhutiname") = Zhutiname
            Else
                dtdb1.Rows(0).Item("Zhutiname") = DBNull.Value
            End If
            If JiSuanJiname <> "" Then
                dtdb1.Rows(0).Item("JiSuanJiname") = JiSuanJiname
            Else
                dtdb1.Rows(0).Item("JiSuanJiname") = DBNull.Value
            End If
            If beizhu <> "" Then
                dtdb1.Rows(0).Item("beizhu") = beizhu
            Else
                dtdb1.Rows(0).Item("beizhu") = DBNull.Value
            End If
            If XiGuan <> "" Then
                dtdb1.Rows(0).Item("XiGuan") = XiGuan
            Else
                dtdb1.Rows(0).Item("XiGuan") = DBNull.Value
            End If

        End If

        ' Sends the inserted or modified history row through the builder's generated command, then
        ' the connection is closed below.
        sda.Update(dtdb1)

        Gconn.Close()
        Return okStr
    End Function
    ''' <summary>
    ''' Returns every LiShiIP row ordered by start time, with no filtering or pruning; nothing in
    ''' this class deletes from LiShiIP. Rows written only by the end method have no Shijian, and
    ''' SQL Server sorts those nulls first.
    ''' </summary>
    Public Function GetLiShiTab看历史() As DataTable
        Dim sda As SqlDataAdapter
        Dim scm As Data.SqlClient.SqlCommandBuilder

        Dim dbstr As String
        Dim dtdb1 As DataTable
        dtdb1 = New DataTable
        dbstr = "select * from LiShiIP " & _
               " order by Shijian "
        sda = New SqlDataAdapter(dbstr, Gconn)
        scm = New SqlCommandBuilder(sda)

        If Gconn.State = ConnectionState.Closed Then
            Gconn.Open()
        End If
        sda.Fill(dtdb1)
        Gconn.Close()
        Return dtdb1
    End Function
End Class
