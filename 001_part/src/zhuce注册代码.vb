''' <summary>
''' Builds a machine code from hardware identifiers, turns a machine code plus edition text into a
''' registration code, and checks a stored registration code and expiry to yield an edition level.
''' getJQ机器码 produces the machine code, and GetZhuCeMa encrypts with PassWordzh2 under key 1131
''' minus Miyao and swaps digits for letters. GetJiqiMa解密 undoes the swap and decrypts under the
''' same key, then GetBanBenHao返回版本号 splits the result on "$", checks the machine code and reads the
''' edition, and zhuce注册 stores the level in shared settings. Miyao counts digits before the first
''' "$" in GetZhuCeMa but of the whole machine code in GetJiqiMa解密, so both agree when the input is
''' the machine code, "$" and the edition.
''' </summary>
Module zhuce注册代码
    Public Function getJQ机器码() As String
        Dim ts As New TextSet.TextSet
        Dim zufuchuanA As String
        zufuchuanA = ""
        Dim zufuchuan As String
        Dim FlagP As Boolean
        Dim zushu As Integer
        Dim cpuid0 As Object
        Dim objdisk As Object
        Dim objcpuid As Object
        getJQ机器码 = ""
        Dim comp As String = Environ("ComputerName")
        Dim Diskdrv As Object
        '取ＨＤＤ的信息
        Try
            ' Queries WMI on the local computer name and swallows a failed query. Each signature
            ' read is guarded separately, and every value is appended with a leading comma, so two
            ' disks give ",sig1,sig2".
            Diskdrv = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & (comp) & "\root\cimv2").ExecQuery(("select   *   from   Win32_DiskDrive"))
        Catch ex As Exception

        End Try
        For Each objdisk In Diskdrv
            Try
                zufuchuanA = zufuchuanA & "," & objdisk.signature
            Catch ex As Exception

            End Try
        Next
        objdisk = Nothing
        Diskdrv = Nothing
        '取得ＣＰＵ的信息
        Try
            cpuid0 = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & (comp) & "\root\cimv2").ExecQuery(("SELECT * FROM Win32_Processor"))
        Catch ex As Exception

        End Try

        Try
            For Each objcpuid In cpuid0
                Try
                    ' CPU ProcessorId values are appended after the disk signatures in the same
                    ' list.
                    zufuchuanA = zufuchuanA & "," & objcpuid.ProcessorId '取得CPU的信息以相互验证
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try


        objcpuid = Nothing
        cpuid0 = Nothing
        '-----------------------------------------------------------------------------
        If zufuchuanA = "" Then
            getJQ机器码 = "Y07816395"
            Exit Function
        End If

        zushu = ts.ZuShu(zufuchuanA)
        zufuchuan = ""
        FlagP = False
        ' Takes the first trimmed segment that is longer than 3 characters and has a character
        ' differing from its first one within its first 19 positions. For example, "AAAA12" is
        ' taken at position 5, while "FFFFFFFF" is skipped.
        For I As Integer = 1 To zushu
            zufuchuan = Trim(ts.QuShu(zufuchuanA, I))
            If Len(zufuchuan) > 3 Then
                Dim fuzhu重复计数 As String
                fuzhu重复计数 = Mid(zufuchuan, 1, 1)
                For Ii As Integer = 2 To zufuchuan.Length
                    If Mid(zufuchuan, Ii, 1) <> fuzhu重复计数 And Ii < 20 Then
                        FlagP = True
                        Exit For
                    End If
                Next
            End If
            If FlagP Then
                Exit For
            End If
        Next
        ' The chosen value is cut to 20 characters. If no segment qualified, FlagP stays False and
        ' the second fixed code is returned even though zufuchuan holds the last segment.
        zufuchuan = Left(zufuchuan, 20)
        If zufuchuan <> "" And FlagP Then
            getJQ机器码 = zufuchuan
        Else
            getJQ机器码 = "Q55916215"
        End If


    End Function
    Public Function GetZhuCeMa(ByVal JiqiMa As String) As String
        Dim zifu As String
        GetZhuCeMa = ""
        If JiqiMa = "" Then
            GetZhuCeMa = ""
            Exit Function
        End If
        zifu = ""
        ' Miyao starts at 5 and adds each nonzero digit before the first "$". For "AB12$x9" it is
        ' 5+1+2=8, so the key is 1131-8=1123.
        Dim Miyao As Integer = 5
        Dim pass As New TextSet.PassWordzh2
        For I As Integer = 1 To JiqiMa.Length
            If Mid(JiqiMa, I, 1) = "$" Then
                Exit For
            Else
                Try
                    If Val(Mid(JiqiMa, I, 1)) > 0 Then
                        Miyao = Miyao + Val(Mid(JiqiMa, I, 1))
                    End If
                Catch ex As Exception

                End Try
            End If

        Next

        zifu = pass.Pass加密(JiqiMa, 1131 - Miyao)
        Dim ts As New TextSet.TextSet
        Dim zushu As Integer
        zushu = ts.ZuShu(zifu)
        ' An encrypted text with only one segment yields an empty registration code.
        If zushu = 1 Then
            GetZhuCeMa = ""
            Exit Function
        End If
        Dim LinShizifu As String
        LinShizifu = ""
        ' Commas become "-" and existing "-" become "X", so the separators pass unchanged through
        ' the digit-to-letter step.
        For I As Integer = 1 To zifu.Length
            If Mid(zifu, I, 1) = "," Then
                LinShizifu = LinShizifu + "-"
            ElseIf Mid(zifu, I, 1) = "-" Then
                LinShizifu = LinShizifu + "X"
            Else
                LinShizifu = LinShizifu + Mid(zifu, I, 1)
            End If
        Next
        Dim zifuchuan As String
        zifuchuan = ""
        ' Each position that is a multiple of Miyao keeps its raw character. With Miyao 8,
        ' positions 8, 16 and so on are copied, and the rest go through ShuZitoziMu转换.
        For I As Integer = 1 To LinShizifu.Length
            If (I Mod Miyao) <> 0 Then
                zifuchuan = zifuchuan + ShuZitoziMu转换(Mid(LinShizifu, I, 1))
            Else
                zifuchuan = zifuchuan + Mid(LinShizifu, I, 1)
            End If
        Next
        GetZhuCeMa = zifuchuan
    End Function
    ''' <summary>
    ''' Maps one character: digits 1 to 9 become fixed letters, while "0" and any other character
    ''' whose Val is 0 become "R". "X" and "-" pass through, so an input letter such as "A" also
    ''' becomes "R".
    ''' </summary>
    Private Function ShuZitoziMu转换(ByVal zifu As String) As String
        ShuZitoziMu转换 = ""
        If zifu = "0" Then
            ShuZitoziMu转换 = "R"
            Exit Function
        End If
        Try
            If zifu = "X" Then
                ShuZitoziMu转换 = "X"
                Exit Function

            End If
            If zifu = "-" Then
                ShuZitoziMu转换 = "-"
                Exit Function

            End If
            If Val(zifu) = 0 Then
                ShuZitoziMu转换 = "R"
                Exit Function
            End If

            Select Case Val(zifu)
                Case 1
                    ShuZitoziMu转换 = "A"
                    Exit Function
                Case 2
                    ShuZitoziMu转换 = "C"
                    Exit Function

                Case 3
                    ShuZitoziMu转换 = "B"
                    Exit Function
                Case 4
                    ShuZitoziMu转换 = "H"
                    Exit Function
                Case 5
                    ShuZitoziMu转换 = "Q"
                    Exit Function
                Case 6
                    ShuZitoziMu转换 = "J"
                    Exit Function
                Case 7
                    ShuZitoziMu转换 = "G"
                    Exit Function
                Case 8
                    ShuZitoziMu转换 = "T"
                    Exit Function
                Case 9
                    ShuZitoziMu转换 = "Z"
                    Exit Function

            End Select
        Catch ex As Exception
            ShuZitoziMu转换 = "R"
        End Try

    End Function
    Public Function GetJiqiMa解密(ByVal JiaMiMa加密 As String, ByVal jq机器码 As String) As String
        If Trim(JiaMiMa加密) = "" Then
            GetJiqiMa解密 = ""
            Exit Function
        End If

        ' Trimming and upper-casing let lower-case input map through zhuanhuan字符到数字 the same way.
        JiaMiMa加密 = Trim(JiaMiMa加密).ToUpper
        Dim Miyao As Integer = 5
        ' Unlike in GetZhuCeMa, every digit of the machine code counts here, with no stop at "$".
        For I As Integer = 1 To jq机器码.Length
            Try
                If Val(Mid(jq机器码, I, 1)) > 0 Then
                    Miyao = Miyao + Val(Mid(jq机器码, I, 1))
                End If
            Catch ex As Exception

            End Try

        Next

        Dim jiayi As String
        jiayi = ""
        For I As Integer = 1 To JiaMiMa加密.Length
            jiayi = jiayi + zhuanhuan字符到数字(Mid(JiaMiMa加密, I, 1))
        Next
        Dim pass As New TextSet.PassWordzh2
        Try
            ' A decryption failure gives an empty string instead of an exception.
            GetJiqiMa解密 = pass.Pass解密(jiayi, 1131 - Miyao)
        Catch ex As Exception
            GetJiqiMa解密 = ""
        End Try

    End Function
    ''' <summary>
    ''' Reverses the letter table of ShuZitoziMu转换: "-" becomes ",", "X" becomes "-", "R" becomes
    ''' "0" and the letters become digits. Anything else is left unchanged.
    ''' </summary>
    Private Function zhuanhuan字符到数字(ByVal zifu As String) As String
        zhuanhuan字符到数字 = ""
        If zifu = "" Then
            zhuanhuan字符到数字 = ""
            Exit Function
        End If
        Select Case zifu
            Case "-"
                zhuanhuan字符到数字 = ","
            Case "X"
                zhuanhuan字符到数字 = "-"
            Case "R"
                zhuanhuan字符到数字 = "0"
            Case "A"
                zhuanhuan字符到数字 = 1
            Case "C"
                zhuanhuan字符到数字 = 2
            Case "B"
                zhuanhuan字符到数字 = 3
            Case "H"
                zhuanhuan字符到数字 = 4
            Case "Q"
                zhuanhuan字符到数字 = 5
            Case "J"
                zhuanhuan字符到数字 = 6
            Case "G"
                zhuanhuan字符到数字 = 7
            Case "T"
                zhuanhuan字符到数字 = 8
            Case "Z"
                zhuanhuan字符到数字 = 9
            Case Else
                zhuanhuan字符到数字 = zifu
        End Select


    End Function
    Public Function GetBanBenHao返回版本号(ByVal JiQiHao机器码 As String, ByVal ZhuCe注册号 As String, ByVal ShiJian有效时间 As String) As gl.gl.BanBen版本说明
        If JiQiHao机器码 = "" Or ZhuCe注册号 = "" Or ShiJian有效时间 = "" Then
            Return 0
        End If
        Dim TempZhuce As String
        TempZhuce = ""
        TempZhuce = GetJiqiMa解密(ZhuCe注册号, JiQiHao机器码)
        Dim ts As New TextSet.ZhiFu任意字符分段("$")
        ' The decrypted text is split on "$". Its first part must equal the machine code, and its
        ' second part names the edition.
        If ts.QuShu(TempZhuce, 1) <> JiQiHao机器码 Then
            Return 0
        End If
        Dim Temp版本 As String
        Temp版本 = ""

        Temp版本 = ts.QuShu(TempZhuce, 2)
        If Temp版本 = "" Then
            Return 0
        End If
        GetBanBenHao返回版本号 = 0
        ' The five known edition names map to levels 0 to 4, and an unknown name leaves 0.
        Select Case Temp版本
            Case "免费版"
                GetBanBenHao返回版本号 = 0
            Case "6人版"
                GetBanBenHao返回版本号 = 1
            Case "20人版"
                GetBanBenHao返回版本号 = 2
            Case "50人版"
                GetBanBenHao返回版本号 = 3
            Case "无限版"
                GetBanBenHao返回版本号 = 4
        End Select

        Dim pass As New TextSet.PassWordzh2
        Dim Tempjiami As Date


        ' The expiry text is decrypted with key 500 plus the digit sum of the machine code, so
        ' "A3B07" gives 510.
        Tempjiami = pass.Pass解密(ShiJian有效时间, GetTextsub(JiQiHao机器码) + 500)
        ' The level drops to 0 when the expiry date is before G_sqlTime or more than 368 days
        ' after it.
        If DateDiff(DateInterval.Day, G_sqlTime, Tempjiami) > 368 Or DateDiff(DateInterval.Day, G_sqlTime, Tempjiami) < 0 Then
            GetBanBenHao返回版本号 = 0
        End If

    End Function
    ''' <summary>
    ''' Sums the nonzero digits of the trimmed text; unlike Miyao, it has no base of 5.
    ''' </summary>
    Private Function GetTextsub(ByVal TextT As String) As Integer
        TextT = Trim(TextT)
        If TextT = "" Then
            Return 0
        End If

        GetTextsub = 0
        For I As Integer = 1 To TextT.Length
            Try
                If Val(Mid(TextT, I, 1)) > 0 Then
                    GetTextsub = GetTextsub + Val(Mid(TextT, I, 1))
                End If
            Catch ex As Exception

            End Try

        Next
    End Function
    Public Sub zhuce注册()
        Dim lei As New gl.gl(True)
        ' Runs only when G_GongGongOrKaifa is "1". Settings are loaded first, then the level is
        ' written into them, and SetG_Shezhi赋值设置 is called last.
        If lei.gShezhi公设置.G_GongGongOrKaifa = "1" Then
            lei.GetG_SheZhi得到设置()
            Dim dt As New DataTable
            dt = lei.GetDataTable("select zhi1,zhi3,zhi6 from edit where Lei='系统设置' and name='20141109214432705547'")
            ' A missing settings row sets level 0. Otherwise zhi1, zhi3 and zhi6 are passed as the
            ' machine code, registration code and expiry text.
            If dt.Rows.Count = 0 Then
                lei.gShezhi公设置.G_bb版本ForGongGong = 0
            Else
                lei.gShezhi公设置.G_bb版本ForGongGong = GetBanBenHao返回版本号(dt.Rows(0).Item("zhi1").ToString, dt.Rows(0).Item("zhi3").ToString, dt.Rows(0).Item("zhi6").ToString)
            End If
            lei.SetG_Shezhi赋值设置()
        End If
    End Sub
End Module
