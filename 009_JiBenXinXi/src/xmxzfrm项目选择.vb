''' <summary>
''' Lets the user pick a value for each named item in a grid. The constructor splits the item list
''' into column 1 of a FlexCell grid, one item per row from row 1. Where a detail entry shares the
''' item's name, its second part is added after a colon. Changing the selected cell makes column 2 a
''' dropdown for the 年, 月 and 日 rows and a button for every other row. The dropdown lists dates. The
''' button opens a SelectGet picker and stores the chosen row's 编号 and ID.
''' </summary>
Public Class xmxzfrm项目选择
    Friend gllei As New gl.gl(True)

    Private Sub xmxzfrm项目选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub New(ByVal xmname项目名 As String, Optional ByVal MingXi As String = "")
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' Stays 0 when MingXi is empty, so the detail matching below is skipped.
        Dim MingXiZhuShu As Integer = 0


        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If xmname项目名 <> "" Then
            If MingXi <> "" Then
                MingXiZhuShu = gllei.ts.ZuShu(MingXi)
            End If

            Dim ts用 As New TextSet.ZhiFu任意字符分段(":")
            Dim zs As Integer = gllei.ts.ZuShu(xmname项目名)
            Grid1.Rows = zs + 1
            Grid1.Cols = 3

            Dim I项目, J明细 As Integer
            For I项目 = 1 To zs
                Grid1.Cell(I项目, 1).Text = gllei.ts.QuShu(xmname项目名, I项目)
                If MingXiZhuShu > 0 Then
                    For J明细 = 1 To MingXiZhuShu
                        ' The name part of each detail entry must equal the item name exactly. The
                        ' first match appends its second part, so item A with entry "A:x" shows
                        ' "A:x".
                        If ts用.QuShu(gllei.ts.QuShu(MingXi, J明细), 1) = Grid1.Cell(I项目, 1).Text Then
                            Grid1.Cell(I项目, 1).Text = Grid1.Cell(I项目, 1).Text & ":" & ts用.QuShu(gllei.ts.QuShu(MingXi, J明细), 2)
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
    End Sub


    Private Sub Grid1_ButtonClick(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid1.ButtonClick
        ' 当单元格显示的时候弹出弹出框
        If Grid1.Cell(e.Row, 1).Text <> "" Then
            Dim ts用 As New TextSet.ZhiFu任意字符分段(":")
            ' Column 1 text is split at the colon again, giving the item name and its detail as
            ' the picker's two arguments.
            Dim ggg As New SelectGet(ts用.QuShu(Grid1.Cell(e.Row, 1).Text, 1), ts用.QuShu(Grid1.Cell(e.Row, 1).Text, 2))
            ' The current column 2 text is passed as the starting value; a Nothing result leaves
            ' the cell unchanged.
            Dim dr As Data.DataRow = ggg.Gty.ShowForm(Grid1.Cell(e.Row, 2).Text)
            If Not dr Is Nothing Then
                Grid1.Cell(e.Row, 2).Text = dr(ggg.Gty.Col(TongYong.TongYongData.sx属性.编号)).ToString
                ' The visible text holds the 编号, while the Tag keeps the ID.
                Grid1.Cell(e.Row, 2).Tag = dr(ggg.Gty.Col(TongYong.TongYongData.sx属性.ID)).ToString
            End If
        End If
    End Sub

    Private Sub Grid1_ComboDropDown(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ComboDropDownEventArgs) Handles Grid1.ComboDropDown
        ' The list is cleared on every dropdown so entries from another row never pile up; rows
        ' not named 年, 月 or 日 get an empty list.
        Grid1.ComboBox(0).Items.Clear()
        Dim I用 As Integer
        Select Case Grid1.Cell(e.Row, 1).Text
            Case ("年")
                For I用 = 1 To 30
                    ' Lists the years 2011 to 2040.
                    Grid1.ComboBox(0).Items.Add(Trim(Str(2010 + I用)))
                Next
            Case ("月")
                For I用 = 1 To 12
                    Grid1.ComboBox(0).Items.Add(Trim(Str(I用)))
                Next
            Case ("日")
                For I用 = 1 To 31
                    Grid1.ComboBox(0).Items.Add(Trim(Str(I用)))
                Next

        End Select


    End Sub

    Private Sub Grid1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub Grid1_RowColChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        If Grid1.Selection.FirstRow > 0 Then
            ' Only the first selected row is checked. The match is exact, so a row showing "年:x"
            ' gets a button.
            If Grid1.Cell(Grid1.Selection.FirstRow, 1).Text = "年" Or Grid1.Cell(Grid1.Selection.FirstRow, 1).Text = "月" Or Grid1.Cell(Grid1.Selection.FirstRow, 1).Text = "日" Then
                Grid1.Cell(Grid1.Selection.FirstRow, 2).CellType = FlexCell.CellTypeEnum.ComboBox
            Else
                Grid1.Cell(Grid1.Selection.FirstRow, 2).CellType = FlexCell.CellTypeEnum.Button


            End If
        End If
    End Sub

End Class
