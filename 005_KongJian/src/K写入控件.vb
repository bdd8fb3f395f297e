' Converts between three forms of layout data. A DataTable of control rows becomes labelled
' TextBoxes inside a container. A delimited string becomes such a DataTable. A FlexCell grid's
' cell tags become that delimited string. GridToText joins tags with "[<>]", the same separator
' TextToTab splits pieces on, so its output can feed TextToTab. tabToKongJian keeps the controls
' it creates in the bLabel and btext arrays, and each call replaces those arrays.
Imports System.Data
Imports System.Windows.Forms
Public Class K写入控件

    ''' <summary>
    ''' Reads columns 控件格式, bid, x, y, w, h and text from each row. Only rows whose 控件格式 is "文本框"
    ''' produce a Label/TextBox pair; other rows leave Nothing in both arrays at their index. Val
    ''' turns a missing or non-numeric coordinate into 0. A null table, or one with no rows, does
    ''' nothing.
    ''' </summary>
    Public Sub tabToKongJian表到控制(ByVal tab As DataTable, ByVal rongqi As Control)
        Dim i As Integer
        If Not (tab Is Nothing) Then
            If tab.Rows.Count > 0 Then
                ' ReDim gives an upper bound of Rows.Count, so each array has one slot more than
                ' there are rows. Controls from earlier calls stay in the container but are no
                ' longer referenced here.
                ReDim btext(tab.Rows.Count)
                ReDim bLabel(tab.Rows.Count)
                For i = 0 To tab.Rows.Count - 1
                    If tab.Rows(i)("控件格式").ToString = "文本框" Then
                        btext(i) = New TextBox
                        bLabel(i) = New Label

                        ' The label is parented and set to AutoSize before its Text is assigned,
                        ' so the Width read below is its auto-sized width for that text.
                        rongqi.Controls.Add(btext(i))
                        rongqi.Controls.Add(bLabel(i))
                        bLabel(i).AutoSize = True
                        btext(i).Name = "kt" & tab.Rows(i)("bid").ToString
                        bLabel(i).Name = "kl" & tab.Rows(i)("bid").ToString
                        bLabel(i).Top = Val(tab.Rows(i)("y").ToString)
                        bLabel(i).Left = Val(tab.Rows(i)("x").ToString)
                        bLabel(i).Text = tab.Rows(i)("text").ToString
                        bLabel(i).Height = Val(tab.Rows(i)("h").ToString)
                        btext(i).Top = Val(tab.Rows(i)("y").ToString)
                        ' With a caption, the TextBox starts after the label and shares the row's
                        ' w: x=10, w=200 and a 40-pixel label give Left 50 and Width 160. Without
                        ' a caption, the TextBox takes the full x and w.
                        If bLabel(i).Text <> "" Then
                            btext(i).Left = Val(tab.Rows(i)("x").ToString) + bLabel(i).Width
                            btext(i).Width = Val(tab.Rows(i)("w").ToString()) - bLabel(i).Width
                        Else
                            btext(i).Left = Val(tab.Rows(i)("x").ToString)
                            btext(i).Width = Val(tab.Rows(i)("w").ToString())
                        End If

                        btext(i).Height = Val(tab.Rows(i)("h").ToString)
                        btext(i).Visible = True
                        bLabel(i).Visible = True
                        btext(i).Text = ""
                    End If
                Next
            End If
        End If
    End Sub

    Private bLabel() As Label
    Private btext() As TextBox
    ''' <summary>
    ''' Splits Text into pieces on "[&lt;&gt;]" and each piece into parts on ",,", visiting both
    ''' with 1-based indexes from ZuShu and QuShu. Part 1 of a piece is its bid. Parts 2 onward each
    ''' give a column name (GetGangText树杠 with 树杠前) and a value (with 树杠后). Returns Nothing when
    ''' Text is empty.
    ''' </summary>
    Public Function TextToTab(ByVal Text As String) As DataTable
        Dim aCT, aCH As String
        Dim fenduan, fenduan2 As TextSet.ZhiFu任意字符分段
        Dim i, re As Integer
        Dim Re中 As Integer
        Dim j As Integer

        Dim dh As gl.gl
        Dim ss1, ss2 As String
        Dim DeNewRow As Boolean
        Dim DerCOw As DataRow
        Dim newD1 As DataTable
        Dim [tO] As TextSet.TextSet
        If Not Text = "" Then
            fenduan = New TextSet.ZhiFu任意字符分段("[<>]")
            fenduan2 = New TextSet.ZhiFu任意字符分段(",,")
            re = fenduan.ZuShu(Text)
            DeNewRow = False
            [tO] = New TextSet.TextSet
            dh = New gl.gl(False)
            newD1 = New DataTable
            ' These fixed columns are always present. The first pass appends each new name found
            ' in the parts through AddTextTo串中无就增加, so the table built from ss1 has a column for
            ' every name the second pass assigns to.
            ss1 = "bid,name,x,y,w,h,text,tag"
            ss2 = ""
            For i = 1 To re
                aCT = fenduan.QuShu(Text, i)
                If Not aCT = "" Then
                    Re中 = fenduan2.ZuShu(aCT)
                    If Re中 > 1 Then
                        For j = 2 To Re中
                            aCH = fenduan2.QuShu(aCT, j)
                            If Not aCH = "" Then
                                ss2 = dh.ts.GetGangText树杠(aCH, TextSet.TextSet.Gang树杠前后.树杠前)
                                If Not ss2 = "" Then
                                    ss1 = [tO].AddTextTo串中无就增加(ss1, ss2)
                                End If
                            End If
                        Next
                    End If
                End If
            Next


            If Not ss1 = "" Then
                newD1 = dh.GetNewDateTableStrOrDouble新表(ss1, "")
            End If


            For i = 1 To re
                aCT = fenduan.QuShu(Text, i)
                If Not aCT = "" Then
                    Re中 = fenduan2.ZuShu(aCT)
                    If Re中 > 1 Then
                        ' The row is created lazily on the first part with a non-empty name. If a
                        ' piece has none, DeNewRow stays True and no row is added for it.
                        DeNewRow = True

                        For j = 2 To Re中
                            aCH = fenduan2.QuShu(aCT, j)
                            If Not aCH = "" Then
                                ss2 = dh.ts.GetGangText树杠(aCH, TextSet.TextSet.Gang树杠前后.树杠前)
                                If Not ss2 = "" Then
                                    If DeNewRow Then
                                        DerCOw = newD1.NewRow
                                        DeNewRow = False
                                    End If
                                    DerCOw(ss2) = dh.ts.GetGangText树杠(aCH, TextSet.TextSet.Gang树杠前后.树杠后)

                                End If
                            End If
                        Next
                        If DeNewRow = False Then

                            ' bid is written after the parts, so it overrides any bid value a part
                            ' supplied.
                            DerCOw("bid") = fenduan2.QuShu(aCT, 1)
                            newD1.Rows.Add(DerCOw)
                        End If
                    End If
                End If
            Next
            TextToTab = newD1

        End If
    End Function

    ''' <summary>
    ''' Returns "" unless the grid has at least two rows and two columns; row 0 and column 0 are
    ''' skipped. Non-empty Tags are read row by row, left to right, and joined with "[&lt;&gt;]",
    ''' with no separator before the first.
    ''' </summary>
    Public Function GridToText(ByVal G As FlexCell.Grid) As String
        Dim I, j As Integer
        GridToText = ""
        If G.Rows > 1 And G.Cols > 1 Then

        Else
            GridToText = ""
            Exit Function
        End If

        For I = 1 To G.Rows - 1
            For j = 1 To G.Cols - 1
                If Not G.Cell(I, j).Tag = "" Then
                    If GridToText = "" Then
                        GridToText = G.Cell(I, j).Tag
                    Else
                        GridToText = GridToText & "[<>]" & G.Cell(I, j).Tag
                    End If
                End If
            Next
        Next
        GridToText = GridToText
    End Function

End Class
