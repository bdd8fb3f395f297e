Imports Xunit

Public Class TextSetTests
    <Fact>
    Public Sub CommaListSplitsIntoFields()
        Dim ts As New TextSet.TextSet
        ' ZuShu counts every comma-separated field, empty ones included, so "a,,b" gives three,
        ' while an empty string gives zero fields rather than one.
        Assert.Equal(3, ts.ZuShu("a,,b"))
        Assert.Equal("bb", ts.QuShu("a,bb,c", 2))
        ' Fields are numbered from 1, as "bb" is field 2, and asking for a field past the last one
        ' returns an empty string instead of failing.
        Assert.Equal("", ts.QuShu("a,bb,c", 4))
        Assert.Equal(0, ts.ZuShu(""))
        ' Del空格子 drops empty fields both inside the list and at its end, so "a,,b," becomes "a,b".
        Assert.Equal("a,b", ts.Del空格子("a,,b,"))
        Assert.Equal("a", ts.Del空格子("a"))
    End Sub

    <Fact>
    Public Sub AnySeparatorSplitsIntoFields()
        ' The separator may be several characters long; fields are then counted and read as with
        ' commas.
        Dim z As New TextSet.ZhiFu任意字符分段("||")
        Assert.Equal(3, z.ZuShu("x||yy||z"))
        Assert.Equal("yy", z.QuShu("x||yy||z", 2))
        Assert.Equal("z", z.QuShu("x||yy||z", 3))
    End Sub

    <Fact>
    Public Sub PasswordRoundTrips()
        Dim p As New TextSet.PassWordzh2
        Dim secret = p.Pass加密("sa123", 2013)
        Assert.NotEqual("sa123", secret)
        Assert.Equal("sa123", p.Pass解密(secret, 2013))
        Assert.Equal("", p.Pass加密("", 2013))
        Assert.Equal("", p.Pass解密("", 2013))
    End Sub
End Class

Public Class CalculatorTests
    <Fact>
    Public Sub CalculatesExpressionWithFunctions()
        Dim c As New CSExpressionCalculatorClassLibrary.Calculator
        Assert.Equal(7.0, CDbl(c.Calculate("1+2*3")))
        Assert.Equal(5.0, CDbl(c.Calculate("ABS(-2)+SQR(9)")))
        Assert.StartsWith("ERROR#", c.Calculate("ERROR#1"))
    End Sub
End Class

Public Class ReadAndWriteTextTests
    <Fact>
    Public Sub WritesAndReadsLineN()
        ' A new name under the temp folder keeps runs apart; the Finally removes the file even
        ' when an assertion fails.
        Dim f = IO.Path.Combine(IO.Path.GetTempPath(), "rw" & Guid.NewGuid().ToString("N") & ".txt")
        Dim rw As New ReadAndWriteText.ReadAndWriteText
        Try
            rw.W(3, "third", f)
            Assert.Equal("third", rw.R(3, f))
            Assert.Equal("", rw.R(1, f))
            rw.W(1, "first", f)
            Assert.Equal("first", rw.R(1, f))
            Assert.Equal("third", rw.R(3, f))
            Assert.Equal("", rw.R(9, f))
        Finally
            IO.File.Delete(f)
        End Try
    End Sub
End Class
