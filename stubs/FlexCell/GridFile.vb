' Stand-in for the FlexCell .NET grid control (commercial WinForms grid): SaveFile/OpenFile in a
' plain tab-separated text format of this stand-in's own, the Excel (SpreadsheetML), HTML and PDF
' exports, and printing through System.Drawing.Printing.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Partial Public Class Grid
    Private Const FileHeader As String = "FlexCellStandIn" & vbTab & "1"

#Region "Own file format"
    Private Shared Function Esc(s As String) As String
        Return If(s, "").Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function
    Private Shared Function Unesc(s As String) As String
        Dim sb As New StringBuilder
        For i = 0 To s.Length - 1
            If s(i) = "\"c AndAlso i < s.Length - 1 Then
                i += 1
                sb.Append(Select1(s(i)))
            Else
                sb.Append(s(i))
            End If
        Next
        Return sb.ToString()
    End Function
    Private Shared Function Select1(ch As Char) As String
        Select Case ch
            Case "t"c : Return vbTab
            Case "r"c : Return vbCr
            Case "n"c : Return vbLf
        End Select
        Return ch.ToString()
    End Function
    Private Shared Function ColorStr(c As Color) As String
        Return If(c.IsEmpty, "", c.ToArgb().ToString())
    End Function
    Private Shared Function StrColor(s As String) As Color
        Return If(s = "", Color.Empty, Color.FromArgb(CInt(s)))
    End Function
    Private Shared Function FontStr(f As Font) As String
        Return If(f Is Nothing, "", f.FontFamily.Name & "|" & f.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "|" & CInt(f.Style))
    End Function
    Private Shared Function StrFont(s As String) As Font
        If s = "" Then Return Nothing
        Dim p = s.Split("|"c)
        Return New Font(p(0), Single.Parse(p(1), Globalization.CultureInfo.InvariantCulture), CType(CInt(p(2)), FontStyle))
    End Function
    Private Shared Function N(Of T As Structure)(v As T?) As String
        Return If(v.HasValue, Convert.ToInt32(v.Value).ToString(), "")
    End Function
    Private Shared Function B(v As Boolean) As String
        Return If(v, "1", "0")
    End Function

    ' Writes the whole grid, content and formats, to a file (asked for when the name is empty, as for the exports).
    Public Function SaveFile(fileName As String) As Boolean
        fileName = AskFile(fileName, "FlexCell|*.flx")
        If fileName Is Nothing Then Return False
        Dim w As New List(Of String) From {FileHeader, String.Join(vbTab, "Grid", Rows, Cols, FixedRows, FixedCols, FrozenRows, FrozenCols)}
        For c = 0 To Cols - 1
            Dim l = ColData(c)
            w.Add(String.Join(vbTab, "Col", c, l.Size, B(l.Visible), B(l.Locked), CInt(l.CellType), CInt(l.Mask), CInt(l.Alignment), l.DecimalLength, l.MaxLength))
        Next
        For r = 0 To Rows - 1
            Dim l = RowData(r)
            If l.Size <> DefRowHeight OrElse Not l.Visible OrElse l.Locked Then w.Add(String.Join(vbTab, "Row", r, l.Size, B(l.Visible), B(l.Locked)))
            For c = 0 To Cols - 1
                Dim d = Data(r, c, False)
                If d Is Nothing Then Continue For
                w.Add(String.Join(vbTab, "Cell", r, c, Esc(d.Text), Esc(d.Tag), Esc(d.Comment), Esc(d.ImageKey), ColorStr(d.ForeColor), ColorStr(d.BackColor),
                                  N(d.Alignment), N(d.CellType), N(d.Mask), If(d.Locked.HasValue, B(d.Locked.Value), ""), Esc(FontStr(d.Font)), B(d.WrapText), B(d.Printable),
                                  CInt(d.Orientation), String.Join(",", d.Borders.Select(Function(x) CInt(x)))))
            Next
        Next
        For Each m In MergeList
            w.Add(String.Join(vbTab, "Merge", m.Y, m.X, m.Bottom - 1, m.Right - 1))
        Next
        For Each kv In ComboList
            w.Add(String.Join(vbTab, {"Combo", kv.Key.ToString(), B(kv.Value.Locked), kv.Value.DropDownWidth.ToString()}.Concat(kv.Value.Items.List.Select(Function(x) Esc(If(x, "").ToString())))))
        Next
        Try
            File.WriteAllLines(fileName, w, New UTF8Encoding(False))
            Return True
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    ' Replaces the grid's content and formats with a file written by SaveFile.
    Public Function OpenFile(fileName As String) As Boolean
        If Not File.Exists(fileName) Then Return False
        Dim lines = File.ReadAllLines(fileName, Encoding.UTF8)
        ' This stub reads only files whose first line is its own FileHeader. A file saved by the
        ' FlexCell control itself does not start that way, so OpenFile returns False for it and
        ' leaves the grid unchanged.
        If lines.Length < 2 OrElse lines(0) <> FileHeader Then Return False
        Dim keep = AutoRedraw
        AutoRedraw = False
        EndEdit(False)
        Rows = 0 : Cols = 0
        MergeList.Clear() : ComboList.Clear() : ChartList.Clear()
        For Each line In lines.Skip(1)
            Dim p = line.Split(ChrW(9))
            Select Case p(0)
                Case "Grid"
                    Cols = CInt(p(2)) : Rows = CInt(p(1))
                    FixedRows = CInt(p(3)) : FixedCols = CInt(p(4)) : FrozenRows = CInt(p(5)) : FrozenCols = CInt(p(6))
                Case "Col"
                    Dim l = ColData(CInt(p(1)))
                    l.Size = CInt(p(2)) : l.Visible = p(3) = "1" : l.Locked = p(4) = "1" : l.CellType = CType(CInt(p(5)), CellTypeEnum)
                    l.Mask = CType(CInt(p(6)), MaskEnum) : l.Alignment = CType(CInt(p(7)), AlignmentEnum) : l.DecimalLength = CInt(p(8)) : l.MaxLength = CInt(p(9))
                Case "Row"
                    Dim l = RowData(CInt(p(1)))
                    l.Size = CInt(p(2)) : l.Visible = p(3) = "1" : l.Locked = p(4) = "1"
                Case "Cell"
                    Dim d As New CellData With {.Text = Unesc(p(3)), .Tag = Unesc(p(4)), .Comment = Unesc(p(5)), .ImageKey = Unesc(p(6)),
                        .ForeColor = StrColor(p(7)), .BackColor = StrColor(p(8)), .Font = StrFont(Unesc(p(13))), .WrapText = p(14) = "1",
                        .Printable = p(15) = "1", .Orientation = CType(CInt(p(16)), TextOrientationEnum)}
                    If p(9) <> "" Then d.Alignment = CType(CInt(p(9)), AlignmentEnum)
                    If p(10) <> "" Then d.CellType = CType(CInt(p(10)), CellTypeEnum)
                    If p(11) <> "" Then d.Mask = CType(CInt(p(11)), MaskEnum)
                    If p(12) <> "" Then d.Locked = p(12) = "1"
                    d.Borders = p(17).Split(","c).Select(Function(x) CType(CInt(x), LineStyleEnum)).ToArray()
                    PutData(CInt(p(1)), CInt(p(2)), d)
                Case "Merge"
                    MergeList.Add(New Rectangle(CInt(p(2)), CInt(p(1)), CInt(p(4)) - CInt(p(2)) + 1, CInt(p(3)) - CInt(p(1)) + 1))
                Case "Combo"
                    Dim cbx = ComboBox(CInt(p(1)))
                    cbx.Locked = p(2) = "1" : cbx.DropDownWidth = CInt(p(3))
                    For Each it In p.Skip(4) : cbx.Items.Add(Unesc(it)) : Next
            End Select
        Next
        AutoRedraw = keep
        Return True
    End Function
#End Region

#Region "Exports"
    ' Asks for a file name when none is given; Nothing when the user cancels.
    Private Shared Function AskFile(fileName As String, filter As String) As String
        If fileName <> "" Then Return fileName
        Using d As New SaveFileDialog With {.Filter = filter}
            Return If(d.ShowDialog() = DialogResult.OK, d.FileName, Nothing)
        End Using
    End Function
    Private Function Shown(rowsAxis As Boolean, fromIndex As Integer) As List(Of Integer)
        Dim res As New List(Of Integer)
        For i = fromIndex To If(rowsAxis, Rows, Cols) - 1
            If If(rowsAxis, RowData(i), ColData(i)).Visible Then res.Add(i)
        Next
        Return res
    End Function
    ' The text as shown: a row number in the fixed column when DisplayRowNumber is on.
    Private Function ShownText(r As Integer, c As Integer) As String
        Dim t = Cell(r, c).Text
        If DisplayRowNumber AndAlso c = 0 AndAlso r >= FixedRows AndAlso t = "" Then t = (r - FixedRows + 1).ToString()
        Return t
    End Function
    ' Whether (r, c) is covered by a merged area it does not start.
    Private Function Covered(r As Integer, c As Integer) As Boolean
        Dim m = MergeAt(r, c)
        Return m.HasValue AndAlso (m.Value.Y <> r OrElse m.Value.X <> c)
    End Function

    Public Function ExportToExcel(fileName As String) As Boolean
        Return ExportToExcel(fileName, "Sheet1", True, True)
    End Function
    Public Function ExportToExcel(fileName As String, exportFixedRow As Boolean, exportFixedCol As Boolean) As Boolean
        Return ExportToExcel(fileName, "Sheet1", exportFixedRow, exportFixedCol)
    End Function
    Public Function ExportToExcel(fileName As String, sheetName As String) As Boolean
        Return ExportToExcel(fileName, sheetName, True, True)
    End Function
    ' Writes an Excel 2003 XML workbook (SpreadsheetML) with the text, merges, widths and formats.
    Public Function ExportToExcel(fileName As String, sheetName As String, exportFixedRow As Boolean, exportFixedCol As Boolean) As Boolean
        fileName = AskFile(fileName, "Excel|*.xls;*.xml")
        If fileName Is Nothing Then Return False
        Dim x = Function(s As String) Security.SecurityElement.Escape(If(s, ""))
        Dim rs = Shown(True, If(exportFixedRow, 0, FixedRows)), cs = Shown(False, If(exportFixedCol, 0, FixedCols))
        Dim styles As New Dictionary(Of String, String), body As New StringBuilder
        For Each c In cs
            body.AppendFormat("<Column ss:Width=""{0}""/>", ColData(c).Size * 3 \ 4).AppendLine()
        Next
        For Each r In rs
            body.AppendFormat("<Row ss:Height=""{0}"">", RowData(r).Size * 3 \ 4)
            Dim pos = 0
            For Each c In cs
                pos += 1
                If Covered(r, c) Then Continue For
                Dim st = StyleXml(r, c)
                If Not styles.ContainsKey(st) Then styles(st) = "s" & styles.Count
                body.AppendFormat("<Cell ss:Index=""{0}"" ss:StyleID=""{1}""", pos, styles(st))
                Dim m = MergeAt(r, c)
                If m.HasValue Then
                    Dim across = cs.Where(Function(i) i > c AndAlso i < m.Value.Right).Count(), down = rs.Where(Function(i) i > r AndAlso i < m.Value.Bottom).Count()
                    If across > 0 Then body.AppendFormat(" ss:MergeAcross=""{0}""", across)
                    If down > 0 Then body.AppendFormat(" ss:MergeDown=""{0}""", down)
                End If
                Dim t = ShownText(r, c), v As Double
                Dim isNum = t <> "" AndAlso Double.TryParse(t, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v)
                body.AppendFormat("><Data ss:Type=""{0}"">{1}</Data></Cell>", If(isNum, "Number", "String"), x(t))
            Next
            body.AppendLine("</Row>")
        Next
        Dim sb As New StringBuilder
        sb.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>").AppendLine("<?mso-application progid=""Excel.Sheet""?>")
        sb.AppendLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
        sb.AppendLine("<Styles>")
        For Each kv In styles
            sb.AppendFormat("<Style ss:ID=""{0}"">{1}</Style>", kv.Value, kv.Key).AppendLine()
        Next
        sb.AppendLine("</Styles>").AppendFormat("<Worksheet ss:Name=""{0}""><Table>", x(If(sheetName = "", "Sheet1", sheetName))).AppendLine()
        sb.Append(body).AppendLine("</Table></Worksheet></Workbook>")
        Return WriteText(fileName, sb.ToString())
    End Function
    Private Function StyleXml(r As Integer, c As Integer) As String
        Dim f = CellFont(r, c), d = Data(r, c, False), a = CellAlign(r, c)
        Dim h = If(a.ToString().StartsWith("Left"), "Left", If(a.ToString().StartsWith("Center"), "Center", If(a.ToString().StartsWith("Right"), "Right", "")))
        Dim s = "<Alignment ss:Vertical=""Center""" & If(h <> "", " ss:Horizontal=""" & h & """", "") & If(d IsNot Nothing AndAlso d.WrapText, " ss:WrapText=""1""", "") & "/>"
        s &= String.Format("<Font ss:FontName=""{0}"" ss:Size=""{1}""{2} ss:Color=""{3}""/>", f.Name, f.SizeInPoints, If(f.Bold, " ss:Bold=""1""", ""), Hex(CellFore(r, c)))
        If d IsNot Nothing AndAlso Not d.BackColor.IsEmpty Then s &= String.Format("<Interior ss:Color=""{0}"" ss:Pattern=""Solid""/>", Hex(d.BackColor))
        If d IsNot Nothing AndAlso d.Borders.Take(4).Any(Function(l) l <> LineStyleEnum.none) Then
            s &= "<Borders>"
            Dim names = {"Left", "Top", "Right", "Bottom"}
            For i = 0 To 3
                If d.Borders(i) <> LineStyleEnum.none Then s &= String.Format("<Border ss:Position=""{0}"" ss:LineStyle=""Continuous"" ss:Weight=""{1}""/>", names(i), If(d.Borders(i) = LineStyleEnum.thicker, 2, 1))
            Next
            s &= "</Borders>"
        End If
        Return s
    End Function
    Private Shared Function Hex(c As Color) As String
        Return String.Format("#{0:X2}{1:X2}{2:X2}", c.R, c.G, c.B)
    End Function
    Private Shared Function WriteText(fileName As String, text As String) As Boolean
        Try
            File.WriteAllText(fileName, text, New UTF8Encoding(False))
            Return True
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    ' Writes the grid as an HTML table (merges as rowspan/colspan, colours, bold, alignment).
    Public Function ExportToHTML(fileName As String) As Boolean
        fileName = AskFile(fileName, "HTML|*.htm;*.html")
        If fileName Is Nothing Then Return False
        Dim sb As New StringBuilder("<!DOCTYPE html>" & vbCrLf & "<html><head><meta charset=""utf-8""><title>" & Net.WebUtility.HtmlEncode(PageSetup.DocumentName) & "</title></head><body>" & vbCrLf)
        sb.AppendLine("<table border=""1"" cellspacing=""0"" cellpadding=""2"" style=""border-collapse:collapse"">")
        Dim rs = Shown(True, 0), cs = Shown(False, 0)
        For Each r In rs
            sb.AppendFormat("<tr style=""height:{0}px"">", RowData(r).Size)
            For Each c In cs
                If Covered(r, c) Then Continue For
                Dim m = MergeAt(r, c), f = CellFont(r, c), a = CellAlign(r, c).ToString()
                Dim tag = If(r < FixedRows OrElse c < FixedCols, "th", "td")
                sb.Append("<" & tag)
                If m.HasValue Then sb.AppendFormat(" rowspan=""{0}"" colspan=""{1}""", rs.Where(Function(i) i >= r AndAlso i < m.Value.Bottom).Count(), cs.Where(Function(i) i >= c AndAlso i < m.Value.Right).Count())
                sb.AppendFormat(" style=""width:{0}px;background:{1};color:{2};font-family:'{3}';font-size:{4}pt{5}{6}"">", ColData(c).Size, Hex(CellBack(r, c)), Hex(CellFore(r, c)), f.Name, f.SizeInPoints,
                                If(f.Bold, ";font-weight:bold", ""), If(a.StartsWith("Left"), ";text-align:left", If(a.StartsWith("Center"), ";text-align:center", If(a.StartsWith("Right"), ";text-align:right", ""))))
                sb.Append(Net.WebUtility.HtmlEncode(ShownText(r, c)).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>")).Append("</" & tag & ">")
            Next
            sb.AppendLine("</tr>")
        Next
        sb.AppendLine("</table></body></html>")
        Return WriteText(fileName, sb.ToString())
    End Function
#End Region

#Region "Pages: PDF and printing"
    ' Splits the printable rows into pages of at most pageHeight (in pixels, after scaling the
    ' columns to pageWidth). Each page holds {index, position, size} lists as DrawCells takes.
    Private Function Pages(pageWidth As Single, pageHeight As Single, ByRef scale As Single) As List(Of List(Of Integer()))
        Dim cs = Shown(False, 0), total = cs.Sum(Function(c) ColData(c).Size)
        scale = If(total > pageWidth, pageWidth / total, 1.0F)
        Dim res As New List(Of List(Of Integer())), cur As New List(Of Integer()), y = 0
        For Each r In Shown(True, 0)
            Dim h = RowData(r).Size
            If (y + h) * scale > pageHeight AndAlso cur.Count > 0 Then res.Add(cur) : cur = New List(Of Integer()) : y = 0
            cur.Add({r, y, h}) : y += h
        Next
        If cur.Count > 0 OrElse res.Count = 0 Then res.Add(cur)
        Return res
    End Function
    Private Function ColLines() As List(Of Integer())
        Dim res As New List(Of Integer()), x = 0
        For Each c In Shown(False, 0)
            res.Add({c, x, ColData(c).Size}) : x += ColData(c).Size
        Next
        Return res
    End Function

    ' Writes a PDF of the grid's text and lines, A4 pages, CJK text through the standard
    ' STSong-Light font (UniGB-UCS2-H), so nothing is embedded.
    Public Function ExportToPDF(fileName As String) As Boolean
        fileName = AskFile(fileName, "PDF|*.pdf")
        If fileName Is Nothing Then Return False
        Const W As Single = 595, H As Single = 842, Margin As Single = 36
        Dim scale As Single
        Dim pg = Pages((W - 2 * Margin) / 0.75F, (H - 2 * Margin) / 0.75F, scale)
        Dim k = scale * 0.75F, cls = ColLines()
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim f = Function(v As Single) v.ToString("0.##", inv)
        Dim contents As New List(Of String)
        For Each page In pg
            Dim sb As New StringBuilder("0.5 w" & vbLf)
            Dim done As New HashSet(Of Rectangle)
            For Each rr In page
                For Each cc In cls
                    Dim r = rr(0), c = cc(0), x = cc(1), y = rr(1), cw = cc(2), rh = rr(2)
                    Dim m = MergeAt(r, c)
                    If m.HasValue Then
                        If done.Contains(m.Value) Then Continue For
                        done.Add(m.Value)
                        x -= SizeSum(False, m.Value.X, c - 1) : y -= SizeSum(True, m.Value.Y, r - 1)
                        cw = SizeSum(False, m.Value.X, m.Value.Right - 1) : rh = SizeSum(True, m.Value.Y, m.Value.Bottom - 1)
                        r = m.Value.Y : c = m.Value.X
                    End If
                    If Not Data(r, c, True).Printable Then Continue For
                    Dim px = Margin + x * k, py = H - Margin - (y + rh) * k
                    sb.AppendFormat("{0} {1} {2} {3} re S" & vbLf, f(px), f(py), f(cw * k), f(rh * k))
                    Dim t = ShownText(r, c).Replace(vbCr, "").Replace(vbLf, " ")
                    If t = "" Then Continue For
                    Dim size = Math.Max(4.0F, Math.Min(CellFont(r, c).SizeInPoints * scale, rh * k - 2))
                    Dim tw = t.Sum(Function(ch) If(AscW(ch) < 128, 0.5F, 1.0F)) * size
                    Dim sf = MakeFormat(ShownAlign(r, c), t, Data(r, c, False))
                    Dim tx = If(sf.Alignment = StringAlignment.Far, px + cw * k - tw - 2, If(sf.Alignment = StringAlignment.Center, px + (cw * k - tw) / 2, px + 2))
                    Dim hex = String.Concat(t.Select(Function(ch) AscW(ch).ToString("X4")))
                    sb.AppendFormat("BT /F1 {0} Tf {1} {2} Td <{3}> Tj ET" & vbLf, f(size), f(Math.Max(px + 1, tx)), f(py + (rh * k - size) / 2 + 1), hex)
                Next
            Next
            contents.Add(sb.ToString())
        Next
        ' Objects: 1 catalog, 2 pages, 3 font, 4 CID font, then per page: page, contents.
        Dim objs As New List(Of String) From {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [" & String.Join(" ", Enumerable.Range(0, contents.Count).Select(Function(i) (5 + 2 * i) & " 0 R")) & "] /Count " & contents.Count & " >>",
            "<< /Type /Font /Subtype /Type0 /BaseFont /STSong-Light /Encoding /UniGB-UCS2-H /DescendantFonts [4 0 R] >>",
            "<< /Type /Font /Subtype /CIDFontType0 /BaseFont /STSong-Light /CIDSystemInfo << /Registry (Adobe) /Ordering (GB1) /Supplement 2 >> /FontDescriptor << /Type /FontDescriptor /FontName /STSong-Light /Flags 6 /FontBBox [-25 -254 1000 880] /ItalicAngle 0 /Ascent 880 /Descent -120 /CapHeight 880 /StemV 93 >> /DW 1000 /W [1 95 500] >>"}
        For i = 0 To contents.Count - 1
            objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (6 + 2 * i) & " 0 R >>")
            objs.Add("<< /Length " & Encoding.ASCII.GetByteCount(contents(i)) & " >>" & vbLf & "stream" & vbLf & contents(i) & "endstream")
        Next
        Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i = 0 To objs.Count - 1
            offsets.Add(pdf.Length)
            pdf.Append(i + 1).Append(" 0 obj" & vbLf).Append(objs(i)).Append(vbLf & "endobj" & vbLf)
        Next
        Dim xref = pdf.Length
        pdf.Append("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            pdf.Append(o.ToString("D10") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Try
            File.WriteAllBytes(fileName, Encoding.ASCII.GetBytes(pdf.ToString()))
            Return True
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    Private Function MakeDocument() As PrintDocument
        Dim doc As New PrintDocument With {.DocumentName = PageSetup.DocumentName, .DefaultPageSettings = PageSetup.Settings}
        Dim pg As List(Of List(Of Integer())) = Nothing, index = 0, scale As Single
        AddHandler doc.BeginPrint, Sub() index = 0
        AddHandler doc.PrintPage,
            Sub(s, e)
                Dim area = e.MarginBounds
                If pg Is Nothing OrElse index = 0 Then pg = Pages(area.Width, area.Height, scale)
                e.Graphics.TranslateTransform(area.Left, area.Top)
                e.Graphics.ScaleTransform(scale, scale)
                If pg(index).Count > 0 Then DrawCells(e.Graphics, pg(index), ColLines(), False)
                index += 1
                e.HasMorePages = index < pg.Count
            End Sub
        Return doc
    End Function
    Public Shadows Sub Print()
        Try
            MakeDocument().Print()
        Catch ex As Exception When TypeOf ex Is InvalidPrinterException OrElse TypeOf ex Is System.ComponentModel.Win32Exception
            MessageBox.Show(ex.Message, PageSetup.DocumentName)
        End Try
    End Sub
    ' The system preview where a printer is installed, else the pages drawn A4-sized (1/100 inch) in a window.
    Public Sub PrintPreview()
        If PrinterSettings.InstalledPrinters.Count > 0 Then
            Using d As New PrintPreviewDialog With {.Document = MakeDocument(), .Width = 800, .Height = 600}
                d.ShowDialog()
            End Using
            Return
        End If
        Dim scale As Single, cls = ColLines()
        Using f As New Form With {.Text = PageSetup.DocumentName, .Width = 900, .Height = 700, .StartPosition = FormStartPosition.CenterParent},
              panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = SystemColors.AppWorkspace}
            f.Controls.Add(panel)
            For Each page In Pages(627, 969, scale)
                Dim bmp As New Bitmap(827, 1169)
                Using g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    g.TranslateTransform(100, 100) : g.ScaleTransform(scale, scale)
                    If page.Count > 0 Then DrawCells(g, page, cls, False)
                End Using
                panel.Controls.Add(New PictureBox With {.Image = bmp, .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(10)})
            Next
            f.ShowDialog()
            For Each pb As PictureBox In panel.Controls : pb.Image.Dispose() : Next
        End Using
    End Sub
    Public Sub ShowPageSetupDialog()
        Using d As New PageSetupDialog With {.PageSettings = PageSetup.Settings}
            Try
                d.ShowDialog()
            Catch ex As InvalidPrinterException
                MessageBox.Show(ex.Message, PageSetup.DocumentName)
            End Try
        End Using
    End Sub
#End Region
End Class
