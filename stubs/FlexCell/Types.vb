' Stand-in for the FlexCell .NET grid control (commercial WinForms grid): the enums and the
' Cell, Column, Row, Range, ComboBox, Chart, PageSetup and image objects the program calls.
Imports System.Drawing

' The values follow the numbers the code sets: 1 a combo box, 4 a button, 5 a hyperlink.
Public Enum CellTypeEnum
    TextBox
    ComboBox
    CheckBox
    Calendar
    Button
    CellTypeHyperLink
    Label
    PopList
    flexCellTypeCheckBox = CheckBox
End Enum

' 1 (a locked user list) selects rows; 3 (frm管理权's grid of buttons) one cell at a time.
Public Enum SelectionModeEnum
    Free
    ByRow
    ByColumn
    ByCell
    flexSelectionByRow = ByRow
End Enum

' A horizontal part (1 left, 2 centre, 3 right) plus a vertical part (4 top, 8 centre, 12 bottom),
' 0 being general: the code sets 10 on merged cells and adds General + VCenter.
Public Enum AlignmentEnum
    General = 0
    LeftTop = 5
    CenterTop = 6
    RightTop = 7
    VCenter = 8
    LeftCenter = 9
    CenterCenter = 10
    RightCenter = 11
    LeftBottom = 13
    CenterBottom = 14
    RightBottom = 15
    GeneralGeneral = General
    flexAlignCenterCenter = CenterCenter
End Enum

' SetGrid sums and right-aligns the columns of mask 6, the numeric mask.
Public Enum MaskEnum
    None
    Letter
    Digital
    Real
    IntegerMask
    Numeric = 6
End Enum

Public Enum BorderStyleEnum
    None
    FixedSingle
End Enum

Public Enum TextOrientationEnum
    Rotate0
    Rotate90
End Enum

Public Enum ResizeEnum
    None
    Both
    flexResizeNone = None
End Enum

Public Enum EdgeEnum
    Left
    Top
    Right
    Bottom
    Inside
    Outline
    DiagUp
    DiagDown
    All
End Enum

Public Enum LineStyleEnum
    none
    [single]
    thicker
End Enum

Public Enum MoveToEnum
    NextCol
    NextRow
End Enum

' What one cell holds: its text and tag, and the formats set on it (Nothing/Empty = inherit).
Friend Class CellData
    Public Text As String = ""
    Public Tag As String = ""
    Public Comment As String = ""
    Public ImageKey As String = ""
    Public ForeColor As Color = Color.Empty
    Public BackColor As Color = Color.Empty
    Public Alignment As AlignmentEnum? = Nothing
    Public CellType As CellTypeEnum? = Nothing
    Public Mask As MaskEnum? = Nothing
    Public Locked As Boolean? = Nothing
    Public Font As Font
    Public WrapText As Boolean
    Public Printable As Boolean = True
    Public Orientation As TextOrientationEnum
    Public Borders(5) As LineStyleEnum ' Left, Top, Right, Bottom, DiagUp, DiagDown
    Public Function Clone() As CellData
        Dim c = DirectCast(MemberwiseClone(), CellData)
        c.Borders = DirectCast(Borders.Clone(), LineStyleEnum())
        Return c
    End Function
End Class

Friend Class LineData
    Public Size As Integer
    Public Visible As Boolean = True
    Public Locked As Boolean
    Public CellType As CellTypeEnum = CellTypeEnum.TextBox
    Public Mask As MaskEnum = MaskEnum.None
    Public Alignment As AlignmentEnum = AlignmentEnum.General
    Public DecimalLength As Integer = -1
    Public MaxLength As Integer
    Public Sub New(size As Integer)
        Me.Size = size
    End Sub
    Public Function Clone() As LineData
        Return DirectCast(MemberwiseClone(), LineData)
    End Function
End Class

Public Class Cell
    Private ReadOnly g As Grid
    Friend ReadOnly R, C As Integer
    Friend Sub New(grid As Grid, row As Integer, col As Integer)
        g = grid : R = row : C = col
    End Sub
    Private ReadOnly Property D As CellData
        Get
            Return g.Data(R, C, True)
        End Get
    End Property
    Private Sub Changed()
        g.Redraw()
    End Sub
    Public Property Text As String
        Get
            Dim t As String = Nothing
            If g.EditingText(R, C, t) Then Return t
            Dim x = g.Data(R, C, False)
            Return If(x Is Nothing, "", x.Text)
        End Get
        Set(value As String)
            g.SetText(R, C, value, False)
        End Set
    End Property
    Public Property Tag As String
        Get
            Dim x = g.Data(R, C, False)
            Return If(x Is Nothing, "", x.Tag)
        End Get
        Set(value As String)
            D.Tag = If(value, "")
        End Set
    End Property
    Public Property Comment As String
        Get
            Return D.Comment
        End Get
        Set(value As String)
            D.Comment = If(value, "") : Changed()
        End Set
    End Property
    Public Property Locked As Boolean
        Get
            Return g.IsLocked(R, C)
        End Get
        Set(value As Boolean)
            D.Locked = value
        End Set
    End Property
    Public Property ForeColor As Color
        Get
            Return g.CellFore(R, C)
        End Get
        Set(value As Color)
            D.ForeColor = value : Changed()
        End Set
    End Property
    Public Property BackColor As Color
        Get
            Return g.CellBack(R, C)
        End Get
        Set(value As Color)
            D.BackColor = value : Changed()
        End Set
    End Property
    Public Property Alignment As AlignmentEnum
        Get
            Return g.CellAlign(R, C)
        End Get
        Set(value As AlignmentEnum)
            D.Alignment = value : Changed()
        End Set
    End Property
    Public Property CellType As CellTypeEnum
        Get
            Return g.CellTypeAt(R, C)
        End Get
        Set(value As CellTypeEnum)
            D.CellType = value : Changed()
        End Set
    End Property
    Public Property Mask As MaskEnum
        Get
            Return g.MaskAt(R, C)
        End Get
        Set(value As MaskEnum)
            D.Mask = value
        End Set
    End Property
    Public Property Font As Font
        Get
            Return g.CellFont(R, C)
        End Get
        Set(value As Font)
            D.Font = value : Changed()
        End Set
    End Property
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Dim f = Font
            Font = New Font(f, If(value, f.Style Or FontStyle.Bold, f.Style And Not FontStyle.Bold))
        End Set
    End Property
    Public Property FontSize As Single
        Get
            Return Font.Size
        End Get
        Set(value As Single)
            Font = New Font(Font.FontFamily, value, Font.Style)
        End Set
    End Property
    Public ReadOnly Property Bounds As Rectangle
        Get
            Return g.CellRect(R, C)
        End Get
    End Property
    ' Shows the image added under this key to Grid.Images ("" removes it).
    Public Sub SetImage(key As String)
        D.ImageKey = If(key, "") : Changed()
    End Sub
End Class

Public Class Column
    Private ReadOnly g As Grid
    Private ReadOnly C As Integer
    Friend Sub New(grid As Grid, col As Integer)
        g = grid : C = col
    End Sub
    Private ReadOnly Property L As LineData
        Get
            Return g.ColData(C)
        End Get
    End Property
    Public Property Width As Integer
        Get
            Return L.Size
        End Get
        Set(value As Integer)
            L.Size = Math.Max(0, value) : g.Redraw()
        End Set
    End Property
    Public Property Visible As Boolean
        Get
            Return L.Visible
        End Get
        Set(value As Boolean)
            L.Visible = value : g.Redraw()
        End Set
    End Property
    Public Property Locked As Boolean
        Get
            Return L.Locked
        End Get
        Set(value As Boolean)
            L.Locked = value
        End Set
    End Property
    Public Property CellType As CellTypeEnum
        Get
            Return L.CellType
        End Get
        Set(value As CellTypeEnum)
            L.CellType = value : g.Redraw()
        End Set
    End Property
    Public Property Mask As MaskEnum
        Get
            Return L.Mask
        End Get
        Set(value As MaskEnum)
            L.Mask = value
        End Set
    End Property
    Public Property Alignment As AlignmentEnum
        Get
            Return L.Alignment
        End Get
        Set(value As AlignmentEnum)
            L.Alignment = value : g.Redraw()
        End Set
    End Property
    ' Digits kept after the decimal point when a number is entered (-1: as typed).
    Public Property DecimalLength As Integer
        Get
            Return L.DecimalLength
        End Get
        Set(value As Integer)
            L.DecimalLength = value
        End Set
    End Property
    Public Property MaxLength As Integer
        Get
            Return L.MaxLength
        End Get
        Set(value As Integer)
            L.MaxLength = value
        End Set
    End Property
    Public Sub AutoFit()
        g.AutoFitCol(C)
    End Sub
    Public Sub Delete()
        g.DeleteCols(C, 1)
    End Sub
End Class

Public Class Row
    Private ReadOnly g As Grid
    Private ReadOnly R As Integer
    Friend Sub New(grid As Grid, row As Integer)
        g = grid : Me.R = row
    End Sub
    Public Property Height As Integer
        Get
            Return g.RowData(R).Size
        End Get
        Set(value As Integer)
            g.RowData(R).Size = Math.Max(0, value) : g.Redraw()
        End Set
    End Property
    Public Property Visible As Boolean
        Get
            Return g.RowData(R).Visible
        End Get
        Set(value As Boolean)
            g.RowData(R).Visible = value : g.Redraw()
        End Set
    End Property
    Public Property Locked As Boolean
        Get
            Return g.RowData(R).Locked
        End Get
        Set(value As Boolean)
            g.RowData(R).Locked = value
        End Set
    End Property
    Public Sub Delete()
        g.DeleteRows(R, 1)
    End Sub
End Class

Public Class Range
    Private ReadOnly g As Grid
    Friend Sub New(grid As Grid, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
        g = grid
        FirstRow = Math.Min(r1, r2) : LastRow = Math.Max(r1, r2)
        FirstCol = Math.Min(c1, c2) : LastCol = Math.Max(c1, c2)
    End Sub
    Public Property FirstRow As Integer
    Public Property LastRow As Integer
    Public Property FirstCol As Integer
    Public Property LastCol As Integer

    Private Sub Each1(f As Action(Of CellData))
        For r = FirstRow To Math.Min(LastRow, g.Rows - 1)
            For c = FirstCol To Math.Min(LastCol, g.Cols - 1)
                f(g.Data(r, c, True))
            Next
        Next
        g.Redraw()
    End Sub
    Private ReadOnly Property First As Cell
        Get
            Return g.Cell(FirstRow, FirstCol)
        End Get
    End Property

    Public Sub SelectCells()
        g.SelectRange(FirstRow, FirstCol, LastRow, LastCol)
    End Sub
    Public Sub Merge()
        g.MergeRange(FirstRow, FirstCol, LastRow, LastCol, True)
    End Sub
    Public Property MergeCells As Boolean
        Get
            Return g.MergeAt(FirstRow, FirstCol) IsNot Nothing
        End Get
        Set(value As Boolean)
            g.MergeRange(FirstRow, FirstCol, LastRow, LastCol, value)
        End Set
    End Property
    Public Property BackColor As Color
        Get
            Return First.BackColor
        End Get
        Set(value As Color)
            Each1(Sub(d) d.BackColor = value)
        End Set
    End Property
    Public Property ForeColor As Color
        Get
            Return First.ForeColor
        End Get
        Set(value As Color)
            Each1(Sub(d) d.ForeColor = value)
        End Set
    End Property
    Public Property Alignment As AlignmentEnum
        Get
            Return First.Alignment
        End Get
        Set(value As AlignmentEnum)
            Each1(Sub(d) d.Alignment = value)
        End Set
    End Property
    Public Property Mask As MaskEnum
        Get
            Return First.Mask
        End Get
        Set(value As MaskEnum)
            Each1(Sub(d) d.Mask = value)
        End Set
    End Property
    Public Property Font As Font
        Get
            Return First.Font
        End Get
        Set(value As Font)
            Each1(Sub(d) d.Font = value)
        End Set
    End Property
    Public Property FontBold As Boolean
        Get
            Return First.FontBold
        End Get
        Set(value As Boolean)
            For r = FirstRow To LastRow
                For c = FirstCol To LastCol
                    g.Cell(r, c).FontBold = value
                Next
            Next
        End Set
    End Property
    Public Property WrapText As Boolean
        Get
            Return g.Data(FirstRow, FirstCol, True).WrapText
        End Get
        Set(value As Boolean)
            Each1(Sub(d) d.WrapText = value)
        End Set
    End Property
    Public Property Printable As Boolean
        Get
            Return g.Data(FirstRow, FirstCol, True).Printable
        End Get
        Set(value As Boolean)
            Each1(Sub(d) d.Printable = value)
        End Set
    End Property
    Public Property Orientation As TextOrientationEnum
        Get
            Return g.Data(FirstRow, FirstCol, True).Orientation
        End Get
        Set(value As TextOrientationEnum)
            Each1(Sub(d) d.Orientation = value)
        End Set
    End Property
    ' Sets the line on the named edge(s) of the range: Outline the frame, Inside the lines
    ' between its cells, All both.
    Public Property Borders(edge As EdgeEnum) As LineStyleEnum
        Get
            Dim i = Array.IndexOf(New EdgeEnum() {EdgeEnum.Left, EdgeEnum.Top, EdgeEnum.Right, EdgeEnum.Bottom, EdgeEnum.DiagUp, EdgeEnum.DiagDown}, edge)
            Return g.Data(FirstRow, FirstCol, True).Borders(Math.Max(i, 0))
        End Get
        Set(value As LineStyleEnum)
            For r = FirstRow To LastRow
                For c = FirstCol To LastCol
                    Dim b = g.Data(r, c, True).Borders
                    Dim outer = edge = EdgeEnum.Outline OrElse edge = EdgeEnum.All
                    Dim inner = edge = EdgeEnum.Inside OrElse edge = EdgeEnum.All
                    If edge = EdgeEnum.Left OrElse (c = FirstCol And outer) OrElse (c > FirstCol And inner) Then b(0) = value
                    If edge = EdgeEnum.Top OrElse (r = FirstRow And outer) OrElse (r > FirstRow And inner) Then b(1) = value
                    If edge = EdgeEnum.Right OrElse (c = LastCol And outer) OrElse (c < LastCol And inner) Then b(2) = value
                    If edge = EdgeEnum.Bottom OrElse (r = LastRow And outer) OrElse (r < LastRow And inner) Then b(3) = value
                    If edge = EdgeEnum.DiagUp Then b(4) = value
                    If edge = EdgeEnum.DiagDown Then b(5) = value
                Next
            Next
            g.Redraw()
        End Set
    End Property
    Public Sub ClearFormat()
        For r = FirstRow To LastRow
            For c = FirstCol To LastCol
                Dim d = g.Data(r, c, False)
                If d IsNot Nothing Then
                    Dim n As New CellData With {.Text = d.Text, .Tag = d.Tag}
                    g.PutData(r, c, n)
                End If
            Next
        Next
        g.Redraw()
    End Sub
    Public Sub ClearText()
        For r = FirstRow To LastRow
            For c = FirstCol To LastCol
                g.SetText(r, c, "", False)
            Next
        Next
    End Sub
    ' Copies the text as tab-separated lines, the form spreadsheets paste.
    Public Sub CopyData()
        Dim sb As New System.Text.StringBuilder
        For r = FirstRow To LastRow
            For c = FirstCol To LastCol
                sb.Append(g.Cell(r, c).Text)
                If c < LastCol Then sb.Append(vbTab)
            Next
            sb.Append(vbCrLf)
        Next
        Try
            System.Windows.Forms.Clipboard.SetText(sb.ToString())
        Catch
        End Try
        g.ClipText = sb.ToString()
    End Sub
    Public Sub CutData()
        CopyData()
        ClearText()
    End Sub
    Public Sub PasteData()
        Dim t As String = Nothing
        Try
            If System.Windows.Forms.Clipboard.ContainsText() Then t = System.Windows.Forms.Clipboard.GetText()
        Catch
        End Try
        If t Is Nothing Then t = g.ClipText
        If String.IsNullOrEmpty(t) Then Return
        Dim lines = t.TrimEnd(ChrW(13), ChrW(10)).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
        For i = 0 To lines.Length - 1
            Dim parts = lines(i).Split(ChrW(9))
            For j = 0 To parts.Length - 1
                If FirstRow + i < g.Rows AndAlso FirstCol + j < g.Cols AndAlso Not g.IsLocked(FirstRow + i, FirstCol + j) Then
                    g.SetText(FirstRow + i, FirstCol + j, parts(j), False)
                End If
            Next
        Next
    End Sub
    Public Sub DeleteByRow()
        g.DeleteRows(FirstRow, LastRow - FirstRow + 1)
    End Sub
    Public Sub DeleteByCol()
        g.DeleteCols(FirstCol, LastCol - FirstCol + 1)
    End Sub
    Public Sub InsertRows()
        g.InsertRow(FirstRow, LastRow - FirstRow + 1)
    End Sub
    Public Sub InsertCols()
        g.InsertCol(FirstCol, LastCol - FirstCol + 1)
    End Sub
End Class

Public Class ComboItems
    Friend ReadOnly List As New List(Of Object)
    Public Function Add(item As Object) As Integer
        List.Add(item)
        Return List.Count - 1
    End Function
    Public Sub Clear()
        List.Clear()
    End Sub
    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property
End Class

' The drop-down list of a combo column; ComboBox(0) serves cells made combo one by one.
Public Class ComboBox
    Public ReadOnly Property Items As New ComboItems
    ' Locked: only the listed items can be chosen, no typing.
    Public Property Locked As Boolean
    Public Property DropDownWidth As Integer
    Public Function GetItemText(index As Integer) As String
        Return If(Items.List(index), "").ToString()
    End Function
End Class

Public Class PageSetup
    Public Property DocumentName As String = "FlexCell"
    Friend Settings As New System.Drawing.Printing.PageSettings
End Class

Public Class ImageCollection
    Friend ReadOnly Map As New Dictionary(Of String, Image)
    Public Sub Add(image As Image, key As String)
        Map(key) = image
    End Sub
    Friend Function Find(key As String) As Image
        Dim i As Image = Nothing
        If key IsNot Nothing Then Map.TryGetValue(key, i)
        Return i
    End Function
End Class

' A chart anchored in a cell: its settings and data range; drawn in that cell's area.
Public Class Chart
    Public Enum PlotTypeEnum
        Columns
        Rows
    End Enum
    Public Enum ChartTypeEnum
        Column
        Line
    End Enum
    Private ReadOnly g As Grid
    Friend Sub New(grid As Grid)
        g = grid
    End Sub
    Friend R1, C1, R2, C2 As Integer
    Public Property PlotBy As PlotTypeEnum
    Public Property ChartType As ChartTypeEnum = ChartTypeEnum.Column
    Public Property DisplayDataLabels As Boolean
    Public Property DisplayLegend As Boolean
    Public Property LineWidth As Integer = 1
    Public Property XAxisLabelAngle As Integer
    Public Property ScaleFont As Boolean
    Public Sub SetDataSource(firstRow As Integer, firstCol As Integer, lastRow As Integer, lastCol As Integer)
        R1 = firstRow : C1 = firstCol : R2 = lastRow : C2 = lastCol
        g.Redraw()
    End Sub

    ' Each series (a column or a row of the source, after PlotBy) is drawn as bars or a line,
    ' with the first row/column of the source as its name.
    Friend Sub Draw(gr As Graphics, area As Rectangle, font As Font)
        If R2 < R1 OrElse C2 < C1 OrElse area.Width < 20 OrElse area.Height < 20 Then Return
        Dim byCol = PlotBy = PlotTypeEnum.Columns
        Dim nS = If(byCol, C2 - C1, R2 - R1), nP = If(byCol, R2 - R1, C2 - C1)
        If nS < 1 OrElse nP < 1 Then Return
        Dim v(nS - 1, nP - 1) As Double, max As Double = 0
        For s = 0 To nS - 1
            For p = 0 To nP - 1
                Dim t = If(byCol, g.Cell(R1 + 1 + p, C1 + 1 + s), g.Cell(R1 + 1 + s, C1 + 1 + p)).Text
                Double.TryParse(t, v(s, p))
                max = Math.Max(max, Math.Abs(v(s, p)))
            Next
        Next
        If max = 0 Then max = 1
        Dim colors = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Teal}
        Dim plot = New Rectangle(area.X + 10, area.Y + 10, area.Width - If(DisplayLegend, 90, 20), area.Height - 30)
        gr.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
        gr.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
        Dim slot = plot.Width / nP
        For s = 0 To nS - 1
            Dim col = colors(s Mod colors.Length)
            Dim prev As PointF = Nothing
            For p = 0 To nP - 1
                Dim h = CSng(v(s, p) / max * plot.Height)
                Dim x = CSng(plot.Left + slot * p)
                If ChartType = ChartTypeEnum.Line Then
                    Dim pt = New PointF(x + CSng(slot / 2), plot.Bottom - h)
                    If p > 0 Then
                        Using pen As New Pen(col, Math.Max(1, LineWidth))
                            gr.DrawLine(pen, prev, pt)
                        End Using
                    End If
                    prev = pt
                Else
                    Dim w = CSng(slot * 0.8 / nS)
                    Using b As New SolidBrush(col)
                        gr.FillRectangle(b, x + CSng(slot * 0.1) + w * s, plot.Bottom - h, w, h)
                    End Using
                End If
                If DisplayDataLabels Then gr.DrawString(v(s, p).ToString(), font, Brushes.Black, x + CSng(slot / 2), plot.Bottom - h - 12)
                If s = 0 Then gr.DrawString(If(byCol, g.Cell(R1 + 1 + p, C1), g.Cell(R1, C1 + 1 + p)).Text, font, Brushes.Black, x, plot.Bottom + 2)
            Next
            If DisplayLegend Then
                Using b As New SolidBrush(col)
                    gr.FillRectangle(b, plot.Right + 8, plot.Top + s * 16, 10, 10)
                End Using
                gr.DrawString(If(byCol, g.Cell(R1, C1 + 1 + s), g.Cell(R1 + 1 + s, C1)).Text, font, Brushes.Black, plot.Right + 20, plot.Top + s * 16 - 2)
            End If
        Next
    End Sub
End Class
