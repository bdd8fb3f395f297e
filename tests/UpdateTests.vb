' 014_update: the updater START launches. Files published into updateTab through 001's
' BanBen.WFlieTodata are written beside the program by Gengxinglei.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

Public Class UpdateTests
    ' Publishes a file through 001's BanBen.WFlieTodata, closing its "增加成功！" box.
    Private Sub FaBu(lujing As String)
        ' A 50 ms timer that closes any open form whose type name contains "MessageBox", so the
        ' success box does not hold up the WFlieTodata call.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' ToList copies the open forms first, because closing a form
                               ' changes Application.OpenForms while the loop is still going
                               ' through it.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then f.Close()
                               Next
                           End Sub
        t.Start()
        Call New 集团协同管控.BanBen().WFlieTodata(lujing, "", "test", "集团协同管控", "1.2")
        ' Disposing the timer stops its ticks once the publish has returned.
        t.Dispose()
    End Sub

    <Fact>
    Public Sub PublishedFilesAreWrittenAndLine10Updated()
        Using db As New SqlStandIn()
            Dim root = Path.Combine(Path.GetTempPath(), "upd" & Guid.NewGuid().ToString("N"))
            Dim src = Path.Combine(root, "src"), app = Path.Combine(root, "app")
            Directory.CreateDirectory(src) : Directory.CreateDirectory(app)
            Try
                ' big(20000) gives 20001 bytes; the fixed seed 5 fills them with the same content
                ' on every run.
                Dim big(20000) As Byte
                Call New Random(5).NextBytes(big)
                File.WriteAllBytes(Path.Combine(src, "a.dll"), big)
                File.WriteAllText(Path.Combine(src, "说明.txt"), "第一版")
                ' The connection is closed before its ConnectionString is replaced, because an
                ' open SqlConnection does not allow the string to change.
                gl.Module1.Conn.Close()
                gl.Module1.Conn.ConnectionString = db.ConnectionString
                gl.Module1.G_MeTime = Now ' set by START in the program
                FaBu(Path.Combine(src, "a.dll"))
                FaBu(Path.Combine(src, "说明.txt"))
                Using c As New SqlConnection(db.ConnectionString)
                    c.Open()
                    ' The stored shuju bytes must match the source file before the updater reads
                    ' them.
                    Assert.Equal(big, CType(New SqlCommand("select shuju from updateTab where filename='a.dll'", c).ExecuteScalar(), Byte()))
                End Using
                ' edit.txt has eleven lines: index 9 holds "old" and index 10 holds "11". The
                ' checks below expect only index 9 to change.
                File.WriteAllLines(Path.Combine(app, "edit.txt"), {"127.0.0.1", "JiTuanGuanKong", "u", "p", "", "", "", "", "", "old", "11"})

                update.Conn = New SqlConnection(db.ConnectionString)
                update.bxg_XTML = app
                Dim g As New update.Gengxinglei
                Dim shuoming As String = Nothing
                AddHandler g.finish, Sub(s) shuoming = s
                ' The argument "5" is the value expected later at index 9 of edit.txt.
                g.updata("5")

                Assert.Equal("", shuoming)
                Assert.Equal(big, File.ReadAllBytes(Path.Combine(app, "a.dll")))
                Assert.Equal(File.ReadAllBytes(Path.Combine(src, "说明.txt")), File.ReadAllBytes(Path.Combine(app, "说明.txt")))
                Dim lines = File.ReadAllLines(Path.Combine(app, "edit.txt"))
                Assert.Equal("5", lines(9))
                Assert.Equal("11", lines(10))
                Assert.Equal(2, update.G_UPdataShuliang)
                ' Published entries show up here as filename|version|, with version "1.2" taken
                ' from the WFlieTodata call.
                Assert.Contains("a.dll|1.2|", update.g_YiYou)

                ' A second run finds both files current: both are done, none is written.
                g.updata("5")
                Assert.Equal(0, update.G_UPdataShuliang)
                Assert.Equal(2, New TextSet.TextSet().ZuShu(update.g_YiYou))
            Finally
                gl.Module1.Conn.Close() ' WFlieTodata leaves it open
                update.Conn.Dispose()
                ' Deletes src, app and their files in one recursive call.
                Directory.Delete(root, True)
            End Try
        End Using
    End Sub
End Class
