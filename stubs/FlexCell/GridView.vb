' Stand-in for the FlexCell .NET grid control (commercial WinForms grid): layout, painting,
' scrolling, mouse and keyboard, and editing a cell through its cell type.
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class Grid
    Private WithEvents vScroll As New VScrollBar
    Private WithEvents hScroll As New HScrollBar
    Private WithEvents tb As TextBox
    Private WithEvents cb As System.Windows.Forms.ComboBox
    Private WithEvents dtp As DateTimePicker
    Private editor As Control, editR, editC As Integer
    Private topRow, leftCol As Integer
    Private visR As New List(Of Integer()), visC As New List(Of Integer()) ' {index, start, size}
    Private dragSel As Boolean, resizeCol As Integer = -1, resizeRow As Integer = -1, resizeStart As Integer
    Private sortDesc As Boolean

    Private Sub InitView()
        vScroll.Dock = DockStyle.Right : hScroll.Dock = DockStyle.Bottom
        vScroll.Visible = False : hScroll.Visible = False
        Controls.Add(vScroll) : Controls.Add(hScroll)
    End Sub

#Region "Layout"
    Private ReadOnly Property NonScrollRows As Integer
        Get
            Return Math.Min(FixedRows + FrozenRows, Rows)
        End Get
    End Property
    Private ReadOnly Property NonScrollCols As Integer
        Get
            Return Math.Min(FixedCols + FrozenCols, Cols)
        End Get
    End Property
    Private Function ViewSize() As Size
        Return New Size(ClientSize.Width - If(vScroll.Visible, vScroll.Width, 0), ClientSize.Height - If(hScroll.Visible, hScroll.Height, 0))
    End Function
    ' Rebuilds the lists of shown rows and columns with their positions.
    Private Sub LayoutLines()
        Dim vs = ViewSize()
        visR = Lay(Rows, NonScrollRows, topRow, vs.Height, Function(i) RowData(i))
        visC = Lay(Cols, NonScrollCols, leftCol, vs.Width, Function(i) ColData(i))
        If ExtendLastCol AndAlso visC.Count > 0 AndAlso visC.Last()(0) = Cols - 1 Then
            Dim l = visC.Last()
            If l(1) + l(2) < vs.Width Then l(2) = vs.Width - l(1)
        End If
    End Sub
    Private Shared Function Lay(count As Integer, fixedN As Integer, first As Integer, limit As Integer, info As Func(Of Integer, LineData)) As List(Of Integer())
        Dim res As New List(Of Integer()), pos = 0
        For i = 0 To count - 1
            If i >= fixedN AndAlso i < first Then Continue For
            Dim l = info(i)
            If Not l.Visible OrElse l.Size <= 0 Then Continue For
            res.Add({i, pos, l.Size})
            pos += l.Size
            If pos > limit Then Exit For
        Next
        Return res
    End Function
    Private Shared Function Find(list As List(Of Integer()), index As Integer) As Integer()
        For Each l In list
            If l(0) = index Then Return l
        Next
        Return Nothing
    End Function
    Private Function SizeSum(rowsAxis As Boolean, a As Integer, b As Integer) As Integer
        Dim s = 0
        For i = a To b
            Dim l = If(rowsAxis, RowData(i), ColData(i))
            If l.Visible Then s += l.Size
        Next
        Return s
    End Function
    ' The area of a cell (of its whole merged area) in client coordinates; empty when not shown.
    Friend Function CellRect(r As Integer, c As Integer) As Rectangle
        LayoutLines()
        Dim m = MergeAt(r, c)
        Dim fr = r, fc = c, lr = r, lc = c
        If m.HasValue Then fr = m.Value.Y : fc = m.Value.X : lr = m.Value.Bottom - 1 : lc = m.Value.Right - 1
        Dim rr As Integer() = Nothing, cc As Integer() = Nothing, ri = 0, ci = 0
        For i = fr To lr
            rr = Find(visR, i) : ri = i
            If rr IsNot Nothing Then Exit For
        Next
        For i = fc To lc
            cc = Find(visC, i) : ci = i
            If cc IsNot Nothing Then Exit For
        Next
        If rr Is Nothing OrElse cc Is Nothing Then Return Rectangle.Empty
        Dim y = rr(1) - SizeSum(True, fr, ri - 1), x = cc(1) - SizeSum(False, fc, ci - 1)
        Dim w = SizeSum(False, fc, lc), h = SizeSum(True, fr, lr)
        If lc = Cols - 1 AndAlso ExtendLastCol Then
            Dim last = Find(visC, lc)
            If last IsNot Nothing Then w = last(1) + last(2) - x
        End If
        Return New Rectangle(x, y, w, h)
    End Function
    Private Function HitTest(p As Point, ByRef r As Integer, ByRef c As Integer) As Boolean
        LayoutLines()
        r = -1 : c = -1
        For Each l In visR
            If p.Y >= l(1) AndAlso p.Y < l(1) + l(2) Then r = l(0)
        Next
        For Each l In visC
            If p.X >= l(1) AndAlso p.X < l(1) + l(2) Then c = l(0)
        Next
        Return r >= 0 AndAlso c >= 0
    End Function
    Private Sub UpdateScroll()
        Dim vs = ClientSize
        Dim totalH = SizeSum(True, 0, Rows - 1), totalW = SizeSum(False, 0, Cols - 1)
        vScroll.Visible = totalH > vs.Height AndAlso Rows > NonScrollRows
        hScroll.Visible = totalW > vs.Width - If(vScroll.Visible, vScroll.Width, 0) AndAlso Cols > NonScrollCols
        vScroll.Minimum = NonScrollRows : vScroll.Maximum = Math.Max(NonScrollRows, Rows - 1) : vScroll.LargeChange = 1
        hScroll.Minimum = NonScrollCols : hScroll.Maximum = Math.Max(NonScrollCols, Cols - 1) : hScroll.LargeChange = 1
        topRow = Math.Max(NonScrollRows, Math.Min(topRow, Rows - 1))
        leftCol = Math.Max(NonScrollCols, Math.Min(leftCol, Cols - 1))
        If vScroll.Visible Then vScroll.Value = Math.Max(vScroll.Minimum, Math.Min(topRow, vScroll.Maximum))
        If hScroll.Visible Then hScroll.Value = Math.Max(hScroll.Minimum, Math.Min(leftCol, hScroll.Maximum))
    End Sub
    Private Sub ScrollIntoView(r As Integer, c As Integer)
        Dim vs = ViewSize()
        If r >= NonScrollRows Then
            If r < topRow Then topRow = r
            While topRow < r AndAlso SizeSum(True, 0, NonScrollRows - 1) + SizeSum(True, topRow, r) > vs.Height
                topRow += 1
            End While
        End If
        If c >= NonScrollCols Then
            If c < leftCol Then leftCol = c
            While leftCol < c AndAlso SizeSum(False, 0, NonScrollCols - 1) + SizeSum(False, leftCol, c) > vs.Width
                leftCol += 1
            End While
        End If
    End Sub
    Private Sub vScroll_Scroll(sender As Object, e As ScrollEventArgs) Handles vScroll.Scroll
        EndEdit(True) : topRow = e.NewValue : Invalidate()
    End Sub
    Private Sub hScroll_Scroll(sender As Object, e As ScrollEventArgs) Handles hScroll.Scroll
        EndEdit(True) : leftCol = e.NewValue : Invalidate()
    End Sub
    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        Redraw()
    End Sub
#End Region

#Region "Painting"
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If scrollDirty Then scrollDirty = False : UpdateScroll()
        Dim g = e.Graphics
        g.Clear(BackColorBkg)
        LayoutLines()
        DrawCells(g, visR, visC, True)
        For Each kv In ChartList
            Dim rc = CellRect(kv.Key.Y, kv.Key.X)
            If Not rc.IsEmpty Then g.FillRectangle(Brushes.White, rc) : kv.Value.Draw(g, rc, DefaultFont)
        Next
        If Focused AndAlso DisplayFocusRect Then
            Dim rc = CellRect(ActRowIndex, ActColIndex)
            If Not rc.IsEmpty Then
                Using p As New Pen(SelectionBorderColor, 2)
                    g.DrawRectangle(p, rc.X + 1, rc.Y + 1, rc.Width - 2, rc.Height - 2)
                End Using
            End If
        End If
        MyBase.OnPaint(e)
    End Sub

    ' Draws the given rows x columns ({index, position, size} lists); screen = with selection colours.
    Friend Sub DrawCells(g As Graphics, rws As List(Of Integer()), cls As List(Of Integer()), screen As Boolean)
        Dim done As New HashSet(Of Rectangle)
        For Each rr In rws
            For Each cc In cls
                Dim r = rr(0), c = cc(0)
                Dim rc = New Rectangle(cc(1), rr(1), cc(2), rr(2))
                Dim m = MergeAt(r, c)
                If m.HasValue Then
                    If done.Contains(m.Value) Then Continue For
                    done.Add(m.Value)
                    Dim fr = Math.Max(m.Value.Y, rws(0)(0)), fc = Math.Max(m.Value.X, cls(0)(0))
                    rc = New Rectangle(cc(1) - SizeSum(False, m.Value.X, c - 1), rr(1) - SizeSum(True, m.Value.Y, r - 1),
                                       SizeSum(False, m.Value.X, m.Value.Right - 1), SizeSum(True, m.Value.Y, m.Value.Bottom - 1))
                    If screen AndAlso m.Value.Right - 1 = Cols - 1 AndAlso ExtendLastCol Then rc.Width = Math.Max(rc.Width, cls.Last()(1) + cls.Last()(2) - rc.X)
                    r = m.Value.Y : c = m.Value.X
                ElseIf screen AndAlso c = Cols - 1 AndAlso ExtendLastCol Then
                    rc.Width = cls.Last()(1) + cls.Last()(2) - rc.X
                End If
                DrawCell(g, r, c, rc, screen)
            Next
        Next
    End Sub

    Private Sub DrawCell(g As Graphics, r As Integer, c As Integer, rc As Rectangle, screen As Boolean)
        Dim d = Data(r, c, False)
        Dim isFixed = r < FixedRows OrElse c < FixedCols
        Dim back = CellBack(r, c)
        If screen Then
            If isFixed AndAlso ((r < FixedRows AndAlso c >= selC1 AndAlso c <= selC2) OrElse (c < FixedCols AndAlso r >= selR1 AndAlso r <= selR2)) AndAlso Not (r < FixedRows AndAlso c < FixedCols) Then
                back = BackColorFixedSel
            ElseIf Not isFixed AndAlso InSelection(r, c) AndAlso Not (r = ActRowIndex AndAlso c = ActColIndex AndAlso SelectionMode = SelectionModeEnum.Free) Then
                back = BackColorSel
            End If
        End If
        Using b As New SolidBrush(back)
            g.FillRectangle(b, rc)
        End Using
        Using p As New Pen(If(isFixed, CellBorderColorFixed, GridColor))
            g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
            g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
        End Using
        Dim text = If(d Is Nothing, "", d.Text)
        If DisplayRowNumber AndAlso c = 0 AndAlso r >= FixedRows AndAlso text = "" Then text = (r - FixedRows + 1).ToString()
        Dim font = CellFont(r, c), fore = CellFore(r, c)
        Dim inner = Rectangle.Inflate(rc, -2, -1)
        Dim img = If(d Is Nothing, Nothing, Images.Find(d.ImageKey))
        If img IsNot Nothing Then
            Dim s = Math.Min(img.Height, inner.Height)
            g.DrawImage(img, inner.X, inner.Y + (inner.Height - s) \ 2, s * img.Width \ Math.Max(1, img.Height), s)
            inner.X += s + 2 : inner.Width -= s + 2
        End If
        Dim align = ShownAlign(r, c)
        Select Case If(isFixed, CellTypeEnum.Label, CellTypeAt(r, c))
            Case CellTypeEnum.CheckBox
                Dim isOn = text = "1" OrElse String.Equals(text, "True", StringComparison.OrdinalIgnoreCase)
                Dim pic = If(isOn, CheckedImage, UncheckedImage)
                Dim box = New Rectangle(rc.X + (rc.Width - 13) \ 2, rc.Y + (rc.Height - 13) \ 2, 13, 13)
                If pic IsNot Nothing Then
                    g.DrawImage(pic, box)
                Else
                    ControlPaint.DrawCheckBox(g, box, If(isOn, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                End If
                text = ""
            Case CellTypeEnum.Button
                ControlPaint.DrawButton(g, Rectangle.Inflate(rc, -1, -1), ButtonState.Normal)
                If d Is Nothing OrElse Not d.Alignment.HasValue Then align = AlignmentEnum.CenterCenter
            Case CellTypeEnum.CellTypeHyperLink
                fore = Color.Blue : font = New Font(font, font.Style Or FontStyle.Underline)
            Case CellTypeEnum.ComboBox, CellTypeEnum.PopList, CellTypeEnum.Calendar
                If screen AndAlso r = ActRowIndex AndAlso c = ActColIndex AndAlso Not IsLocked(r, c) AndAlso Not Locked Then
                    Dim btn = New Rectangle(rc.Right - 17, rc.Y + 1, 16, rc.Height - 3)
                    ControlPaint.DrawComboButton(g, btn, ButtonState.Flat)
                    inner.Width -= 17
                End If
        End Select
        If text <> "" Then
            Using sf = MakeFormat(align, text, d)
                Using b As New SolidBrush(fore)
                    g.DrawString(text, font, b, inner, sf)
                End Using
            End Using
        End If
        If d IsNot Nothing Then
            Dim ln = d.Borders
            Dim pts = {({rc.Left, rc.Top, rc.Left, rc.Bottom - 1}), ({rc.Left, rc.Top, rc.Right - 1, rc.Top}), ({rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1}),
                       ({rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1}), ({rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Top}), ({rc.Left, rc.Top, rc.Right - 1, rc.Bottom - 1})}
            For i = 0 To 5
                If ln(i) <> LineStyleEnum.none Then
                    Using p As New Pen(CellBorderColor, If(ln(i) = LineStyleEnum.thicker, 2, 1))
                        g.DrawLine(p, pts(i)(0), pts(i)(1), pts(i)(2), pts(i)(3))
                    End Using
                End If
            Next
            If d.Comment <> "" Then g.FillPolygon(Brushes.Red, {New Point(rc.Right - 6, rc.Top), New Point(rc.Right - 1, rc.Top), New Point(rc.Right - 1, rc.Top + 5)})
        End If
    End Sub

    ' Fixed cells centre their text unless given an alignment of their own.
    Friend Function ShownAlign(r As Integer, c As Integer) As AlignmentEnum
        Dim d = Data(r, c, False)
        Return If((r < FixedRows OrElse c < FixedCols) AndAlso (d Is Nothing OrElse Not d.Alignment.HasValue), AlignmentEnum.CenterCenter, CellAlign(r, c))
    End Function

    Friend Shared Function MakeFormat(a As AlignmentEnum, text As String, d As CellData) As StringFormat
        Dim sf As New StringFormat
        Dim isNum As Double
        Select Case a
            Case AlignmentEnum.LeftTop, AlignmentEnum.LeftCenter, AlignmentEnum.LeftBottom : sf.Alignment = StringAlignment.Near
            Case AlignmentEnum.CenterTop, AlignmentEnum.CenterCenter, AlignmentEnum.CenterBottom : sf.Alignment = StringAlignment.Center
            Case AlignmentEnum.RightTop, AlignmentEnum.RightCenter, AlignmentEnum.RightBottom : sf.Alignment = StringAlignment.Far
            Case Else : sf.Alignment = If(Double.TryParse(text, isNum), StringAlignment.Far, StringAlignment.Near)
        End Select
        Select Case a
            Case AlignmentEnum.LeftTop, AlignmentEnum.CenterTop, AlignmentEnum.RightTop : sf.LineAlignment = StringAlignment.Near
            Case AlignmentEnum.LeftBottom, AlignmentEnum.CenterBottom, AlignmentEnum.RightBottom : sf.LineAlignment = StringAlignment.Far
            Case Else : sf.LineAlignment = StringAlignment.Center
        End Select
        If d Is Nothing OrElse Not d.WrapText Then sf.FormatFlags = StringFormatFlags.NoWrap
        If d IsNot Nothing AndAlso d.Orientation = TextOrientationEnum.Rotate90 Then sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.DirectionVertical
        sf.Trimming = StringTrimming.None
        Return sf
    End Function
#End Region

#Region "Mouse and keys"
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        EndEdit(True)
        ActiveControl = Nothing
        Focus()
        Dim r, c As Integer
        If Not HitTest(e.Location, r, c) Then MyBase.OnMouseDown(e) : Return
        SetMouseCell(r, c)
        If e.Button = MouseButtons.Left Then
            Dim rc = CellRect(r, c)
            If AllowUserResizing <> ResizeEnum.None AndAlso r < FixedRows AndAlso e.X >= rc.Right - 4 Then
                resizeCol = c : resizeStart = e.X - ColData(c).Size
            ElseIf AllowUserResizing <> ResizeEnum.None AndAlso c < FixedCols AndAlso e.Y >= rc.Bottom - 3 Then
                resizeRow = r : resizeStart = e.Y - RowData(r).Size
            ElseIf r < FixedRows AndAlso c >= FixedCols Then
                If AllowUserSort Then
                    SortBy(c, sortDesc) : sortDesc = Not sortDesc
                Else
                    SelectRange(FixedRows, c, Rows - 1, c, Math.Max(ActRowIndex, FixedRows), c)
                End If
            ElseIf c < FixedCols AndAlso r >= FixedRows Then
                SelectRange(r, FixedCols, r, Cols - 1, r, Math.Max(ActColIndex, FixedCols))
            ElseIf r >= FixedRows AndAlso c >= FixedCols Then
                Dim wasActive = r = ActRowIndex AndAlso c = ActColIndex
                If (ModifierKeys And Keys.Shift) <> 0 AndAlso MultiSelect Then
                    SelectRange(ActRowIndex, ActColIndex, r, c, ActRowIndex, ActColIndex)
                Else
                    SelectRange(r, c, r, c)
                    dragSel = MultiSelect
                End If
                If r = ActRowIndex AndAlso c = ActColIndex Then CellClicked(r, c, wasActive)
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    ' What a click does by the cell's type: toggle a check box, press a button, follow a link,
    ' drop a combo or calendar, or press the pop-up list button of the cell that was already active.
    Private Sub CellClicked(r As Integer, c As Integer, wasActive As Boolean)
        Dim editable = Not Locked AndAlso Not IsLocked(r, c)
        Select Case CellTypeAt(r, c)
            Case CellTypeEnum.CheckBox
                If editable AndAlso RaiseCellChanging(r, c) Then
                    Dim t = Cell(r, c).Text
                    SetText(r, c, If(t = "1" OrElse String.Equals(t, "True", StringComparison.OrdinalIgnoreCase), "0", "1"), True)
                End If
            Case CellTypeEnum.Button
                If Not (LockButton AndAlso Not editable) Then RaiseButtonClick(r, c)
            Case CellTypeEnum.CellTypeHyperLink, CellTypeEnum.Label
                Dim e = RaiseHyperLink(r, c)
                If Not String.IsNullOrEmpty(e.URL) Then
                    Try
                        Process.Start(e.URL)
                    Catch
                    End Try
                End If
            Case CellTypeEnum.PopList
                If wasActive AndAlso editable Then RaiseButtonClick(r, c)
            Case CellTypeEnum.ComboBox, CellTypeEnum.Calendar
                If wasActive Then BeginEdit(Nothing)
        End Select
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        Dim r, c As Integer
        HitTest(e.Location, r, c)
        SetMouseCell(r, c)
        If resizeCol >= 0 Then
            ColData(resizeCol).Size = Math.Max(2, e.X - resizeStart) : Invalidate()
        ElseIf resizeRow >= 0 Then
            RowData(resizeRow).Size = Math.Max(2, e.Y - resizeStart) : Invalidate()
        ElseIf dragSel AndAlso e.Button = MouseButtons.Left AndAlso r >= FixedRows AndAlso c >= FixedCols Then
            If Not InSelection(r, c) OrElse r <> selR2 OrElse c <> selC2 Then SelectRange(ActRowIndex, ActColIndex, r, c, ActRowIndex, ActColIndex)
        Else
            Dim rc = If(r >= 0 AndAlso c >= 0, CellRect(r, c), Rectangle.Empty)
            Cursor = If(AllowUserResizing <> ResizeEnum.None AndAlso r >= 0 AndAlso r < FixedRows AndAlso e.X >= rc.Right - 4, Cursors.VSplit,
                     If(AllowUserResizing <> ResizeEnum.None AndAlso c >= 0 AndAlso c < FixedCols AndAlso e.Y >= rc.Bottom - 3, Cursors.HSplit, Cursors.Default))
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        dragSel = False
        If resizeCol >= 0 Then Dim c = resizeCol : resizeCol = -1 : Redraw() : RaiseColWidth(c)
        If resizeRow >= 0 Then Dim r = resizeRow : resizeRow = -1 : Redraw() : RaiseRowHeight(r)
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        EndEdit(True)
        topRow = Math.Max(NonScrollRows, Math.Min(Rows - 1, topRow - Math.Sign(e.Delta) * 3))
        Redraw()
        MyBase.OnMouseWheel(e)
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        Dim p = PointToClient(MousePosition), r, c As Integer
        If HitTest(p, r, c) AndAlso r = ActRowIndex AndAlso c = ActColIndex AndAlso r >= FixedRows AndAlso c >= FixedCols Then
            Select Case CellTypeAt(r, c)
                Case CellTypeEnum.TextBox, CellTypeEnum.ComboBox, CellTypeEnum.Calendar : BeginEdit(Nothing)
            End Select
        End If
        MyBase.OnDoubleClick(e)
    End Sub

    Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e) : Invalidate()
    End Sub
    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e) : Invalidate()
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Handled OrElse Rows = 0 OrElse Cols = 0 Then Return
        Dim r = ActRowIndex, c = ActColIndex, page = Math.Max(1, visR.Count - NonScrollRows - 1)
        Select Case e.KeyCode
            Case Keys.Up : r -= 1
            Case Keys.Down : r += 1
            Case Keys.Left : c -= 1
            Case Keys.Right : c += 1
            Case Keys.PageUp : r -= page
            Case Keys.PageDown : r += page
            Case Keys.Home : c = FixedCols
            Case Keys.End : c = Cols - 1
            Case Keys.Enter
                If EnterKeyMoveTo = MoveToEnum.NextRow Then r += 1 Else c += 1
            Case Keys.F2 : BeginEdit(Nothing) : Return
            Case Keys.Space
                If CellTypeAt(r, c) = CellTypeEnum.CheckBox OrElse CellTypeAt(r, c) = CellTypeEnum.Button OrElse CellTypeAt(r, c) = CellTypeEnum.PopList Then CellClicked(r, c, True)
                Return
            Case Keys.Delete
                If Not Locked Then
                    For rr = selR1 To selR2
                        For cc = selC1 To selC2
                            If rr >= FixedRows AndAlso cc >= FixedCols AndAlso Not IsLocked(rr, cc) Then SetText(rr, cc, "", True)
                        Next
                    Next
                End If
                Return
            Case Else : Return
        End Select
        r = Math.Max(FixedRows, Math.Min(Rows - 1, r)) : c = Math.Max(FixedCols, Math.Min(Cols - 1, c))
        If e.Shift AndAlso MultiSelect AndAlso e.KeyCode <> Keys.Enter Then
            Dim ar = ActRowIndex, ac = ActColIndex
            SelectRange(ar, ac, r, c, ar, ac)
        Else
            SelectRange(r, c, r, c)
        End If
        e.Handled = True
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = " "c AndAlso CellTypeAt(ActRowIndex, ActColIndex) = CellTypeEnum.CheckBox Then Return
        If CellTypeAt(ActRowIndex, ActColIndex) = CellTypeEnum.TextBox AndAlso MaskAllows(MaskAt(ActRowIndex, ActColIndex), e.KeyChar) Then
            BeginEdit(e.KeyChar.ToString())
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Editing"
    Public ReadOnly Property EditorVisible As Boolean
        Get
            Return editor IsNot Nothing AndAlso editor.Visible
        End Get
    End Property

    Private Shared Function MaskAllows(m As MaskEnum, ch As Char) As Boolean
        Select Case m
            Case MaskEnum.Digital : Return Char.IsDigit(ch)
            Case MaskEnum.IntegerMask : Return Char.IsDigit(ch) OrElse ch = "-"c
            Case MaskEnum.Numeric, MaskEnum.Real : Return Char.IsDigit(ch) OrElse ch = "-"c OrElse ch = "."c
            Case MaskEnum.Letter : Return Char.IsLetterOrDigit(ch) AndAlso ch < ChrW(128)
        End Select
        Return True
    End Function

    ' Opens the editor of the active cell's type over it; CellChanging may refuse.
    Private Sub BeginEdit(initial As String)
        Dim r = ActRowIndex, c = ActColIndex
        If r < FixedRows OrElse c < FixedCols OrElse Locked OrElse IsLocked(r, c) Then Return
        Dim type = CellTypeAt(r, c)
        If type <> CellTypeEnum.TextBox AndAlso type <> CellTypeEnum.ComboBox AndAlso type <> CellTypeEnum.Calendar Then Return
        If Not RaiseCellChanging(r, c) Then Return
        Dim rc = CellRect(r, c)
        If rc.IsEmpty Then Return
        editR = r : editC = c
        Dim text = Cell(r, c).Text
        Select Case type
            Case CellTypeEnum.ComboBox
                RaiseComboDropDown(r, c)
                If cb Is Nothing Then cb = New System.Windows.Forms.ComboBox With {.Visible = False} : Controls.Add(cb)
                Dim src = ComboBox(c)
                If src.Items.Count = 0 Then src = ComboBox(0)
                cb.DropDownStyle = If(src.Locked, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
                cb.Items.Clear()
                For Each it In src.Items.List : cb.Items.Add(If(it, "").ToString()) : Next
                cb.DropDownWidth = If(src.DropDownWidth > 0, src.DropDownWidth, rc.Width)
                cb.SelectedIndex = cb.Items.IndexOf(text)
                If cb.DropDownStyle = ComboBoxStyle.DropDown Then cb.Text = text
                editor = cb
            Case CellTypeEnum.Calendar
                If dtp Is Nothing Then dtp = New DateTimePicker With {.Visible = False, .Format = DateTimePickerFormat.Short} : Controls.Add(dtp)
                Dim dt As Date
                dtp.Value = If(Date.TryParse(text, dt), dt, Date.Today)
                editor = dtp
            Case Else
                If tb Is Nothing Then tb = New TextBox With {.Visible = False, .BorderStyle = System.Windows.Forms.BorderStyle.None} : Controls.Add(tb)
                tb.MaxLength = If(ColData(c).MaxLength > 0, ColData(c).MaxLength, 32767)
                tb.Text = If(initial, text)
                tb.SelectionStart = tb.Text.Length
                If initial Is Nothing Then tb.SelectAll()
                editor = tb
                If initial IsNot Nothing Then RaiseCellChanging(r, c)
        End Select
        editor.Font = CellFont(r, c)
        editor.Bounds = If(editor Is tb, New Rectangle(rc.X + 2, rc.Y + Math.Max(1, (rc.Height - tb.PreferredHeight) \ 2), rc.Width - 4, rc.Height - 2), rc)
        If Not Controls.Contains(editor) Then Controls.Add(editor)
        editor.Visible = True
        editor.BringToFront()
        editor.Focus()
        If editor Is cb Then cb.DroppedDown = True
    End Sub

    ' Closes the editor; commit writes its text (masked, SetCellText may alter it) into the cell.
    Friend Sub EndEdit(commit As Boolean)
        If editor Is Nothing OrElse Not editor.Visible Then Return
        Dim ed = editor
        editor = Nothing
        Dim text As String
        If ed Is dtp Then
            text = dtp.Value.ToString("yyyy-MM-dd")
        Else
            text = ed.Text
        End If
        Dim hadFocus = ContainsFocus
        ed.Visible = False
        Controls.Remove(ed)
        If commit AndAlso text <> Cell(editR, editC).Text Then
            Dim m = MaskAt(editR, editC)
            If m <> MaskEnum.None AndAlso ed Is tb Then text = New String(text.Where(Function(ch) MaskAllows(m, ch)).ToArray())
            Dim dl = ColData(editC).DecimalLength, v As Double
            If dl >= 0 AndAlso text <> "" AndAlso Double.TryParse(text, v) Then text = Math.Round(v, dl).ToString("F" & dl)
            text = RaiseSetCellText(editR, editC, text)
            SetText(editR, editC, text, True)
        End If
        ' Focus comes back once the hidden editor has let it go (Mono moves it on afterwards).
        If hadFocus AndAlso IsHandleCreated Then BeginInvoke(New Action(AddressOf FocusGrid))
        Invalidate()
    End Sub

    Private Sub FocusGrid()
        If EditorVisible Then Return
        ActiveControl = Nothing
        Focus()
    End Sub

    Private Sub tb_KeyDown(sender As Object, e As KeyEventArgs) Handles tb.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape : EndEdit(False) : e.Handled = True
            Case Keys.Enter, Keys.Up, Keys.Down, Keys.Tab
                EndEdit(True)
                OnKeyDown(e)
                e.Handled = True : e.SuppressKeyPress = True
        End Select
    End Sub
    ' While the text box edits a cell, each change raises CellChanging and Cell.Text reads the editor.
    Private Sub tb_TextChanged(sender As Object, e As EventArgs) Handles tb.TextChanged
        If editor Is tb Then RaiseCellChanging(editR, editC)
    End Sub
    Friend Function EditingText(r As Integer, c As Integer, ByRef text As String) As Boolean
        If editor IsNot tb OrElse tb Is Nothing OrElse r <> editR OrElse c <> editC Then Return False
        text = tb.Text
        Return True
    End Function
    Private Sub tb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tb.KeyPress
        If Not Char.IsControl(e.KeyChar) AndAlso Not MaskAllows(MaskAt(editR, editC), e.KeyChar) Then e.Handled = True
    End Sub
    Private Sub editor_Leave(sender As Object, e As EventArgs) Handles tb.Leave, dtp.Leave, cb.Leave
        If sender IsNot editor OrElse sender Is cb AndAlso cb.DroppedDown Then Return
        EndEdit(True)
    End Sub
    Private Sub cb_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cb.SelectionChangeCommitted
        If editor IsNot cb Then Return
        RaiseComboClick(editR, editC)
        If cb.SelectedIndex >= 0 Then cb.Text = cb.SelectedItem.ToString()
        EndEdit(True)
    End Sub
    Private Sub cb_KeyDown(sender As Object, e As KeyEventArgs) Handles cb.KeyDown, dtp.KeyDown
        If e.KeyCode = Keys.Escape Then EndEdit(False) : e.Handled = True
        If e.KeyCode = Keys.Enter AndAlso Not (sender Is cb AndAlso cb.DroppedDown) Then EndEdit(True) : e.Handled = True
    End Sub
    Private Sub dtp_CloseUp(sender As Object, e As EventArgs) Handles dtp.CloseUp
        EndEdit(True)
    End Sub
#End Region
End Class
