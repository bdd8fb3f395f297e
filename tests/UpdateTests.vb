' 014_update: the updater START launches. Files published into updateTab the way 001's
' BanBen.WFlieTodata stores them are written beside the program by Gengxinglei.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

Public Class UpdateTests
    ' BanBen.WFlieTodata's statements (001 does not build yet): the file's bytes in a
    ' Dim myByte(fsr.Length) array, saved through SqlCommandBuilder.
    Private Sub FaBu(cs As String, lujing As String, RuanJianMing As String, BanBen As String)
        Dim fsr As New FileStream(lujing, FileMode.Open, FileAccess.Read)
        Dim myByte(fsr.Length) As Byte
        fsr.Read(myByte, 0, Int(fsr.Length))
        Dim fn As String = Path.GetFileName(lujing)
        Using conn As New SqlConnection(cs)
            Dim SqlAdp As New SqlDataAdapter("select * from  updateTab where chengxuname='" & Replace(RuanJianMing, "'", "''") & "' and banben='" & Replace(BanBen, "'", "''") & "' and filename='" & Replace(fn, "'", "''") & "'", conn)
            Dim SqlCb As New SqlCommandBuilder(SqlAdp)
            Dim gDataSet As New DataSet
            SqlAdp.Fill(gDataSet, "b")
            Dim Dr As DataRow = gDataSet.Tables("b").NewRow
            Dr.Item("shuju") = myByte
            Dr.Item("filename") = fn
            Dr.Item("filepath") = ""
            Dr.Item("chengxuname") = RuanJianMing
            Dr.Item("banben") = BanBen
            Dr.Item("shuming") = "test"
            Dr.Item("shijian") = Now
            Dr.Item("Filesize") = fsr.Length
            gDataSet.Tables("b").Rows.Add(Dr)
            SqlAdp.Update(gDataSet, "b")
        End Using
        fsr.Close()
    End Sub

    <Fact>
    Public Sub PublishedFilesAreWrittenAndLine10Updated()
        Using db As New SqlStandIn()
            Dim root = Path.Combine(Path.GetTempPath(), "upd" & Guid.NewGuid().ToString("N"))
            Dim src = Path.Combine(root, "src"), app = Path.Combine(root, "app")
            Directory.CreateDirectory(src) : Directory.CreateDirectory(app)
            Try
                Dim big(20000) As Byte
                Call New Random(5).NextBytes(big)
                File.WriteAllBytes(Path.Combine(src, "a.dll"), big)
                File.WriteAllText(Path.Combine(src, "说明.txt"), "第一版")
                FaBu(db.ConnectionString, Path.Combine(src, "a.dll"), "集团协同管控", "1.2")
                FaBu(db.ConnectionString, Path.Combine(src, "说明.txt"), "集团协同管控", "1.2")
                File.WriteAllLines(Path.Combine(app, "edit.txt"), {"127.0.0.1", "JiTuanGuanKong", "u", "p", "", "", "", "", "", "old", "11"})

                update.Conn = New SqlConnection(db.ConnectionString)
                update.bxg_XTML = app
                Dim g As New update.Gengxinglei
                Dim shuoming As String = Nothing
                AddHandler g.finish, Sub(s) shuoming = s
                g.updata("5")

                Assert.Equal("", shuoming)
                Assert.Equal(big, File.ReadAllBytes(Path.Combine(app, "a.dll")))
                Assert.Equal(File.ReadAllBytes(Path.Combine(src, "说明.txt")), File.ReadAllBytes(Path.Combine(app, "说明.txt")))
                Dim lines = File.ReadAllLines(Path.Combine(app, "edit.txt"))
                Assert.Equal("5", lines(9))
                Assert.Equal("11", lines(10))
                Assert.Equal(2, update.G_UPdataShuliang)
                Assert.Contains("a.dll|1.2|", update.g_YiYou)

                ' A second run finds both files current: both are done, none is written.
                g.updata("5")
                Assert.Equal(0, update.G_UPdataShuliang)
                Assert.Equal(2, New TextSet.TextSet().ZuShu(update.g_YiYou))
            Finally
                update.Conn.Dispose()
                Directory.Delete(root, True)
            End Try
        End Using
    End Sub
End Class
