' Stand-in for the FlexCell .NET grid control (commercial WinForms grid): the Grid's storage,
' properties, events and selection. Painting and editing are in GridView.vb, files in GridFile.vb.
Imports System.Drawing

Partial Public Class Grid
    Inherits System.Windows.Forms.UserControl

#Region "Events"
    Public Class CellChangeEventArgs : Inherits EventArgs
        Public Property Row As Integer
        Public Property Col As Integer
    End Class
    Public Class CellChangingEventArgs : Inherits CellChangeEventArgs
        Public Property Cancel As Boolean
    End Class
    Public Class RowColChangeEventArgs : Inherits CellChangeEventArgs
    End Class
    Public Class ButtonClickEventArgs : Inherits CellChangeEventArgs
    End Class
    Public Class ComboDropDownEventArgs : Inherits CellChangeEventArgs
    End Class
    Public Class ComboClickEventArgs : Inherits CellChangeEventArgs
    End Class
    Public Class HyperLinkClickEventArgs : Inherits CellChangeEventArgs
        Public Property URL As String
        Public Property Changed As Boolean
    End Class
    Public Class SetCellTextEventArgs : Inherits CellChangeEventArgs
        Public Property Text As String
    End Class
    Public Class LeaveCellEventArgs : Inherits CellChangeEventArgs
        Public Property NewRow As Integer
        Public Property NewCol As Integer
    End Class
    Public Class SelChangeEventArgs : Inherits EventArgs
        Public Property FirstRow As Integer
        Public Property FirstCol As Integer
        Public Property LastRow As Integer
        Public Property LastCol As Integer
    End Class
    Public Class EnterRowEventArgs : Inherits EventArgs
        Public Property Row As Integer
    End Class
    Public Class LeaveRowEventArgs : Inherits EnterRowEventArgs
    End Class
    Public Class RowHeightChangeEventArgs : Inherits EnterRowEventArgs
    End Class
    Public Class ColWidthChangeEventArgs : Inherits EventArgs
        Public Property Col As Integer
    End Class

    Public Event CellChange(Sender As Object, e As CellChangeEventArgs)
    Public Event CellChanging(Sender As Object, e As CellChangingEventArgs)
    Public Event RowColChange(Sender As Object, e As RowColChangeEventArgs)
    Public Event ButtonClick(Sender As Object, e As ButtonClickEventArgs)
    Public Event ComboDropDown(Sender As Object, e As ComboDropDownEventArgs)
    Public Event ComboClick(Sender As Object, e As ComboClickEventArgs)
    Public Event HyperLinkClick(Sender As Object, e As HyperLinkClickEventArgs)
    Public Event SetCellText(Sender As Object, e As SetCellTextEventArgs)
    Public Event LeaveCell(Sender As Object, e As LeaveCellEventArgs)
    Public Event SelChange(Sender As Object, e As SelChangeEventArgs)
    Public Event EnterRow(Sender As Object, e As EnterRowEventArgs)
    Public Event LeaveRow(Sender As Object, e As LeaveRowEventArgs)
    Public Event RowHeightChange(Sender As Object, e As RowHeightChangeEventArgs)
    Public Event ColWidthChange(Sender As Object, e As ColWidthChangeEventArgs)
#End Region

    Friend Const DefRowHeight As Integer = 20, DefColWidth As Integer = 72
    Private ReadOnly rowL As New List(Of LineData)
    Private ReadOnly colL As New List(Of LineData)
    Private ReadOnly grid As New List(Of List(Of CellData))
    Private ReadOnly merges As New List(Of Rectangle) ' X/Y = first col/row
    Private ReadOnly combos As New Dictionary(Of Integer, ComboBox)
    Private ReadOnly charts As New Dictionary(Of Point, Chart)
    Private mFixedRows As Integer = 1, mFixedCols As Integer = 1
    Private actRow As Integer = 1, actCol As Integer = 1
    Private selR1 As Integer = 1, selC1 As Integer = 1, selR2 As Integer = 1, selC2 As Integer = 1
    Private mAutoRedraw As Boolean = True
    Private mFont As Font = New Font("宋体", 9)
    Friend ClipText As String
    Private scrollDirty As Boolean = True

    Public Sub New()
        SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer Or System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.Selectable, True)
        BackColor = SystemColors.Window
        Rows = 10
        Cols = 5
        InitView()
    End Sub

#Region "Storage"
    Friend Function Data(r As Integer, c As Integer, create As Boolean) As CellData
        If r < 0 OrElse c < 0 OrElse r >= grid.Count OrElse c >= colL.Count Then Return If(create, New CellData, Nothing)
        Dim line = grid(r)
        Dim d = line(c)
        If d Is Nothing AndAlso create Then
            d = New CellData : line(c) = d
        End If
        Return d
    End Function
    Friend Sub PutData(r As Integer, c As Integer, d As CellData)
        If r >= 0 AndAlso c >= 0 AndAlso r < grid.Count AndAlso c < colL.Count Then grid(r)(c) = d
    End Sub
    Friend Function RowData(r As Integer) As LineData
        Return If(r >= 0 AndAlso r < rowL.Count, rowL(r), New LineData(DefRowHeight))
    End Function
    Friend Function ColData(c As Integer) As LineData
        Return If(c >= 0 AndAlso c < colL.Count, colL(c), New LineData(DefColWidth))
    End Function
    Private Function NewLine() As List(Of CellData)
        Dim l As New List(Of CellData)(colL.Count)
        For i = 1 To colL.Count : l.Add(Nothing) : Next
        Return l
    End Function

    ' Sets a cell's text; CellChange follows when it differs (user = from the editor or a click).
    Friend Sub SetText(r As Integer, c As Integer, value As String, user As Boolean)
        value = If(value, "")
        Dim d = Data(r, c, False)
        If If(d Is Nothing, "", d.Text) = value Then Return
        If d Is Nothing Then d = Data(r, c, True)
        d.Text = value
        Redraw()
        If r < grid.Count AndAlso c < colL.Count Then RaiseEvent CellChange(Me, New CellChangeEventArgs With {.Row = r, .Col = c})
    End Sub

    Friend Function IsLocked(r As Integer, c As Integer) As Boolean
        Dim d = Data(r, c, False)
        If d IsNot Nothing AndAlso d.Locked.HasValue Then Return d.Locked.Value
        Return ColData(c).Locked OrElse RowData(r).Locked
    End Function
    Friend Function CellTypeAt(r As Integer, c As Integer) As CellTypeEnum
        Dim d = Data(r, c, False)
        If d IsNot Nothing AndAlso d.CellType.HasValue Then Return d.CellType.Value
        Return ColData(c).CellType
    End Function
    Friend Function MaskAt(r As Integer, c As Integer) As MaskEnum
        Dim d = Data(r, c, False)
        If d IsNot Nothing AndAlso d.Mask.HasValue Then Return d.Mask.Value
        Return ColData(c).Mask
    End Function
    Friend Function CellAlign(r As Integer, c As Integer) As AlignmentEnum
        Dim d = Data(r, c, False)
        If d IsNot Nothing AndAlso d.Alignment.HasValue Then Return d.Alignment.Value
        Return ColData(c).Alignment
    End Function
    Friend Function CellFont(r As Integer, c As Integer) As Font
        Dim d = Data(r, c, False)
        Return If(d IsNot Nothing AndAlso d.Font IsNot Nothing, d.Font, mFont)
    End Function
    Friend Function CellFore(r As Integer, c As Integer) As Color
        Dim d = Data(r, c, False)
        Return If(d IsNot Nothing AndAlso Not d.ForeColor.IsEmpty, d.ForeColor, ForeColor)
    End Function
    Friend Function CellBack(r As Integer, c As Integer) As Color
        Dim d = Data(r, c, False)
        If d IsNot Nothing AndAlso Not d.BackColor.IsEmpty Then Return d.BackColor
        If r < mFixedRows OrElse c < mFixedCols Then Return BackColorFixed
        If Not BackColor2.IsEmpty AndAlso (r - mFixedRows) Mod 2 = 1 Then Return BackColor2
        Return If(BackColor1.IsEmpty, BackColor, BackColor1)
    End Function

    Friend Function MergeAt(r As Integer, c As Integer) As Rectangle?
        For Each m In merges
            If r >= m.Y AndAlso r < m.Bottom AndAlso c >= m.X AndAlso c < m.Right Then Return m
        Next
        Return Nothing
    End Function
    Friend Sub MergeRange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, merge As Boolean)
        Dim area = New Rectangle(c1, r1, c2 - c1 + 1, r2 - r1 + 1)
        merges.RemoveAll(Function(m) m.IntersectsWith(area))
        If merge AndAlso (r2 > r1 OrElse c2 > c1) Then merges.Add(area)
        Redraw()
    End Sub
#End Region

#Region "Rows and columns"
    Public Property Rows As Integer
        Get
            Return rowL.Count
        End Get
        Set(value As Integer)
            value = Math.Max(0, value)
            If value = rowL.Count Then Return
            If value < rowL.Count Then
                DeleteRows(value, rowL.Count - value)
            Else
                InsertRow(rowL.Count, value - rowL.Count)
            End If
        End Set
    End Property
    Public Property Cols As Integer
        Get
            Return colL.Count
        End Get
        Set(value As Integer)
            value = Math.Max(0, value)
            If value = colL.Count Then Return
            If value < colL.Count Then
                DeleteCols(value, colL.Count - value)
            Else
                InsertCol(colL.Count, value - colL.Count)
            End If
        End Set
    End Property
    Public Sub InsertRow(row As Integer, count As Integer)
        row = Math.Max(0, Math.Min(row, rowL.Count))
        For i = 0 To count - 1
            rowL.Insert(row + i, New LineData(DefRowHeight))
            grid.Insert(row + i, NewLine())
        Next
        ShiftMerges(True, row, count)
        If actRow >= row AndAlso rowL.Count > count Then actRow += count : selR1 += count : selR2 += count
        AfterResize()
    End Sub
    Public Sub InsertCol(col As Integer, count As Integer)
        col = Math.Max(0, Math.Min(col, colL.Count))
        For i = 0 To count - 1
            colL.Insert(col + i, New LineData(If(col + i = 0 AndAlso colL.Count = 0, 30, DefColWidth)))
            For Each l In grid : l.Insert(col + i, Nothing) : Next
        Next
        ShiftMerges(False, col, count)
        AfterResize()
    End Sub
    Friend Sub DeleteRows(row As Integer, count As Integer)
        If row < 0 OrElse row >= rowL.Count Then Return
        count = Math.Min(count, rowL.Count - row)
        rowL.RemoveRange(row, count)
        grid.RemoveRange(row, count)
        ShiftMerges(True, row, -count)
        AfterResize()
    End Sub
    Friend Sub DeleteCols(col As Integer, count As Integer)
        If col < 0 OrElse col >= colL.Count Then Return
        count = Math.Min(count, colL.Count - col)
        colL.RemoveRange(col, count)
        For Each l In grid : l.RemoveRange(col, count) : Next
        ShiftMerges(False, col, -count)
        AfterResize()
    End Sub
    Public Sub RemoveItem(row As Integer)
        DeleteRows(row, 1)
    End Sub
    ' Moves merged areas after rows/cols were inserted (n > 0) or deleted (n < 0) at index at.
    Private Sub ShiftMerges(rowsAxis As Boolean, at As Integer, n As Integer)
        For i = merges.Count - 1 To 0 Step -1
            Dim m = merges(i)
            Dim a = If(rowsAxis, m.Y, m.X), e = If(rowsAxis, m.Bottom, m.Right)
            If n < 0 AndAlso a < at - n AndAlso e > at Then merges.RemoveAt(i) : Continue For
            If a >= at Then
                If rowsAxis Then m.Y += n Else m.X += n
                merges(i) = m
            End If
        Next
    End Sub
    Private Sub AfterResize()
        For Each k In charts.Keys.Where(Function(p) p.Y >= rowL.Count OrElse p.X >= colL.Count).ToList()
            charts.Remove(k)
        Next
        ' A grid emptied to its fixed rows keeps its active cell there when rows come again, so that
        ' picking the first row raises RowColChange (frm管理权, frm权限共享 load a row's data on it).
        Dim r = Math.Min(actRow, rowL.Count - 1)
        Dim c = Math.Max(Math.Min(actCol, colL.Count - 1), Math.Min(mFixedCols, colL.Count - 1))
        actRow = Math.Max(r, 0) : actCol = Math.Max(c, 0)
        selR1 = actRow : selR2 = actRow : selC1 = actCol : selC2 = actCol
        If IsHandleCreated Then EndEdit(False)
        Redraw()
    End Sub

    Public Property FixedRows As Integer
        Get
            Return mFixedRows
        End Get
        Set(value As Integer)
            mFixedRows = Math.Max(0, value) : AfterResize()
        End Set
    End Property
    Public Property FixedCols As Integer
        Get
            Return mFixedCols
        End Get
        Set(value As Integer)
            mFixedCols = Math.Max(0, value) : AfterResize()
        End Set
    End Property
    Public Property FrozenRows As Integer
    Public Property FrozenCols As Integer
    Public Property FrozenBottomRows As Integer
#End Region

#Region "Objects"
    Public Function Cell(row As Integer, col As Integer) As Cell
        Return New Cell(Me, row, col)
    End Function
    Public Function Column(col As Integer) As Column
        Return New Column(Me, col)
    End Function
    Public Function Row(r As Integer) As Row
        Return New Row(Me, r)
    End Function
    Public Function Range(firstRow As Integer, firstCol As Integer, lastRow As Integer, lastCol As Integer) As Range
        Return New Range(Me, firstRow, firstCol, lastRow, lastCol)
    End Function
    Public Function ComboBox(col As Integer) As ComboBox
        If Not combos.ContainsKey(col) Then combos(col) = New ComboBox
        Return combos(col)
    End Function
    Public ReadOnly Property Selection As Range
        Get
            Return New Range(Me, selR1, selC1, selR2, selC2)
        End Get
    End Property
    Public ReadOnly Property ActiveCell As Cell
        Get
            Return New Cell(Me, actRow, actCol)
        End Get
    End Property
    Public Sub AddChart(row As Integer, col As Integer)
        charts(New Point(col, row)) = New Chart(Me)
        Redraw()
    End Sub
    Public Function Chart(row As Integer, col As Integer) As Chart
        Dim ch As Chart = Nothing
        charts.TryGetValue(New Point(col, row), ch)
        Return ch
    End Function
    Friend ReadOnly Property ChartList As Dictionary(Of Point, Chart)
        Get
            Return charts
        End Get
    End Property
    Friend ReadOnly Property MergeList As List(Of Rectangle)
        Get
            Return merges
        End Get
    End Property
    Friend ReadOnly Property ComboList As Dictionary(Of Integer, ComboBox)
        Get
            Return combos
        End Get
    End Property
    Public ReadOnly Property Images As New ImageCollection
    Public ReadOnly Property PageSetup As New PageSetup
#End Region

#Region "Appearance and behaviour settings"
    Public Property AutoRedraw As Boolean
        Get
            Return mAutoRedraw
        End Get
        Set(value As Boolean)
            mAutoRedraw = value
            If value Then Redraw()
        End Set
    End Property
    Friend Sub Redraw()
        If mAutoRedraw Then
            scrollDirty = True
            Invalidate()
        End If
    End Sub
    Public Overrides Sub Refresh()
        scrollDirty = True
        MyBase.Refresh()
    End Sub
    Public Shadows Property DefaultFont As Font
        Get
            Return mFont
        End Get
        Set(value As Font)
            If value IsNot Nothing Then mFont = value : Redraw()
        End Set
    End Property
    Public Shadows Property BorderStyle As BorderStyleEnum
        Get
            Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None, BorderStyleEnum.None, BorderStyleEnum.FixedSingle)
        End Get
        Set(value As BorderStyleEnum)
            MyBase.BorderStyle = If(value = BorderStyleEnum.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
        End Set
    End Property
    Public Property SelectionMode As SelectionModeEnum
    Public Property MultiSelect As Boolean = True
    Public Property Locked As Boolean
    Public Property LockButton As Boolean
    Public Property ExtendLastCol As Boolean
    Public Property DisplayRowNumber As Boolean
    Public Property DisplayFocusRect As Boolean = True
    Public Property AllowUserSort As Boolean
    Public Property AllowUserResizing As ResizeEnum = ResizeEnum.Both
    Public Property EnterKeyMoveTo As MoveToEnum = MoveToEnum.NextCol
    Public Property CheckedImage As Image
    Public Property UncheckedImage As Image
    Public Property GridColor As Color = Color.FromArgb(192, 192, 192)
    Public Property BackColorBkg As Color = SystemColors.AppWorkspace
    Public Property BackColorFixed As Color = SystemColors.Control
    Public Property BackColorFixedSel As Color = Color.FromArgb(255, 220, 160)
    Public Property BackColorSel As Color = Color.FromArgb(200, 220, 255)
    Public Property BackColor1 As Color = Color.Empty
    Public Property BackColor2 As Color = Color.Empty
    Public Property CellBorderColor As Color = Color.Black
    Public Property CellBorderColorFixed As Color = Color.Gray
    Public Property BorderColor As Color = Color.Gray
    Public Property SelectionBorderColor As Color = Color.Black
    Public ReadOnly Property MouseRow As Integer
        Get
            Return mMouseRow
        End Get
    End Property
    Public ReadOnly Property MouseCol As Integer
        Get
            Return mMouseCol
        End Get
    End Property
    Private mMouseRow As Integer = -1, mMouseCol As Integer = -1
#End Region

#Region "Selection"
    ' Makes (r, c) the active cell and r1..r2 x c1..c2 the selection, raising LeaveCell, LeaveRow,
    ' RowColChange, EnterRow and SelChange for what changed.
    Friend Sub SelectRange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional ar As Integer = -1, Optional ac As Integer = -1)
        If rowL.Count = 0 OrElse colL.Count = 0 Then Return
        If ar < 0 Then ar = r1
        If ac < 0 Then ac = c1
        ar = Math.Max(0, Math.Min(ar, rowL.Count - 1)) : ac = Math.Max(0, Math.Min(ac, colL.Count - 1))
        If SelectionMode = SelectionModeEnum.ByRow Then c1 = mFixedCols : c2 = colL.Count - 1
        If SelectionMode = SelectionModeEnum.ByColumn Then r1 = mFixedRows : r2 = rowL.Count - 1
        If Not MultiSelect OrElse SelectionMode = SelectionModeEnum.ByCell Then r1 = ar : r2 = ar : If SelectionMode <> SelectionModeEnum.ByRow Then c1 = ac : c2 = ac
        EndEdit(True)
        Dim oldR = actRow, oldC = actCol
        If ar <> oldR OrElse ac <> oldC Then
            RaiseEvent LeaveCell(Me, New LeaveCellEventArgs With {.Row = oldR, .Col = oldC, .NewRow = ar, .NewCol = ac})
            If ar <> oldR Then RaiseEvent LeaveRow(Me, New LeaveRowEventArgs With {.Row = oldR})
        End If
        Dim sel = {Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2)}
        Dim selChanged = sel(0) <> selR1 OrElse sel(1) <> selC1 OrElse sel(2) <> selR2 OrElse sel(3) <> selC2
        actRow = ar : actCol = ac
        selR1 = sel(0) : selC1 = sel(1) : selR2 = sel(2) : selC2 = sel(3)
        ScrollIntoView(ar, ac)
        Redraw()
        If ar <> oldR OrElse ac <> oldC Then
            RaiseEvent RowColChange(Me, New RowColChangeEventArgs With {.Row = ar, .Col = ac})
            If ar <> oldR Then RaiseEvent EnterRow(Me, New EnterRowEventArgs With {.Row = ar})
        End If
        If selChanged OrElse ar <> oldR OrElse ac <> oldC Then
            RaiseEvent SelChange(Me, New SelChangeEventArgs With {.FirstRow = selR1, .FirstCol = selC1, .LastRow = selR2, .LastCol = selC2})
        End If
    End Sub
    Friend ReadOnly Property ActRowIndex As Integer
        Get
            Return actRow
        End Get
    End Property
    Friend ReadOnly Property ActColIndex As Integer
        Get
            Return actCol
        End Get
    End Property
    Friend Function InSelection(r As Integer, c As Integer) As Boolean
        Return r >= selR1 AndAlso r <= selR2 AndAlso c >= selC1 AndAlso c <= selC2
    End Function
#End Region

    ' Widens a column to its longest text.
    Friend Sub AutoFitCol(c As Integer)
        Dim w = 20
        Using gr = CreateGraphics()
            For r = 0 To rowL.Count - 1
                Dim t = Cell(r, c).Text
                If t <> "" Then w = Math.Max(w, CInt(gr.MeasureString(t, CellFont(r, c)).Width) + 8)
            Next
        End Using
        ColData(c).Size = w
        Redraw()
    End Sub

    ' Sorts the rows below the fixed rows by a column's text, numbers by value.
    Friend Sub SortBy(c As Integer, descending As Boolean)
        Dim n = rowL.Count - mFixedRows
        If n < 2 Then Return
        Dim idx = Enumerable.Range(mFixedRows, n).ToList()
        Dim key = Function(r As Integer) As String
                      Dim d = grid(r)(c)
                      Return If(d Is Nothing, "", d.Text)
                  End Function
        Dim cmp = Function(a As Integer, b As Integer) As Integer
                      Dim x As Double, y As Double
                      Dim ka = key(a), kb = key(b)
                      Dim res = If(Double.TryParse(ka, x) AndAlso Double.TryParse(kb, y), x.CompareTo(y), String.Compare(ka, kb, StringComparison.CurrentCulture))
                      If res = 0 Then res = a.CompareTo(b)
                      Return If(descending, -res, res)
                  End Function
        idx.Sort(Function(a, b) cmp(a, b))
        Dim rows2 = idx.Select(Function(i) rowL(i)).ToList()
        Dim data2 = idx.Select(Function(i) grid(i)).ToList()
        For i = 0 To n - 1
            rowL(mFixedRows + i) = rows2(i) : grid(mFixedRows + i) = data2(i)
        Next
        Redraw()
    End Sub

    Friend Sub RaiseButtonClick(r As Integer, c As Integer)
        RaiseEvent ButtonClick(Me, New ButtonClickEventArgs With {.Row = r, .Col = c})
    End Sub
    Friend Sub RaiseComboDropDown(r As Integer, c As Integer)
        RaiseEvent ComboDropDown(Me, New ComboDropDownEventArgs With {.Row = r, .Col = c})
    End Sub
    Friend Sub RaiseComboClick(r As Integer, c As Integer)
        RaiseEvent ComboClick(Me, New ComboClickEventArgs With {.Row = r, .Col = c})
    End Sub
    Friend Function RaiseCellChanging(r As Integer, c As Integer) As Boolean
        Dim e As New CellChangingEventArgs With {.Row = r, .Col = c}
        RaiseEvent CellChanging(Me, e)
        Return Not e.Cancel
    End Function
    Friend Function RaiseSetCellText(r As Integer, c As Integer, text As String) As String
        Dim e As New SetCellTextEventArgs With {.Row = r, .Col = c, .Text = text}
        RaiseEvent SetCellText(Me, e)
        Return e.Text
    End Function
    Friend Function RaiseHyperLink(r As Integer, c As Integer) As HyperLinkClickEventArgs
        Dim e As New HyperLinkClickEventArgs With {.Row = r, .Col = c, .URL = Cell(r, c).Text}
        RaiseEvent HyperLinkClick(Me, e)
        Return e
    End Function
    Friend Sub RaiseColWidth(c As Integer)
        RaiseEvent ColWidthChange(Me, New ColWidthChangeEventArgs With {.Col = c})
    End Sub
    Friend Sub RaiseRowHeight(r As Integer)
        RaiseEvent RowHeightChange(Me, New RowHeightChangeEventArgs With {.Row = r})
    End Sub
    Friend Sub SetMouseCell(r As Integer, c As Integer)
        mMouseRow = r : mMouseCol = c
    End Sub
End Class
