#Region "引用声明"
Imports System.Math
#End Region

Partial Public Class Calculator
    ''' <summary>
    ''' Evaluates one function call. The function name is in 括号类型 and the arguments are in M(0) to
    ''' M(n). n is the highest argument index, not the count, so a call with five arguments arrives
    ''' with n = 4. On any error it sets ERRORTF and ERRORN and returns Nothing.
    ''' </summary>
    Private Function 解括号002(ByRef n As Int32, ByRef T4 As String, ByRef 括号类型 As String) As Object
        Dim i As Int32, 返Value As Object = Nothing
        Dim 数1 As Double = 0, 数2 As Double = 0
        Select Case 括号类型
            Case NTN("DDB")
                ' Code 5 means too many arguments and code 10 too few. DDB accepts four or five
                ' arguments (n = 3 or 4).
                If n > 4 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                If n < 3 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True
                ' An empty last argument, as left by a trailing comma, is code 14. Only the last
                ' argument is checked this way.
                If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    ' Each argument has to be resolved here before the library call below reads M.
                    Call 解括号辅助(i)
                Next i
                ' With four arguments the Factor is passed as 2, the double-declining rate.
                If n = 3 Then
                    返Value = DDB(M(0), M(1), M(2), M(3), 2)
                ElseIf n = 4 Then
                    返Value = DDB(M(0), M(1), M(2), M(3), M(4))
                End If
            Case NTN("FORMATCURRENCY")   '货币格式
                '说明：FormatCurrency(Expression[, NumDigitsAfterDecimal[, IncludeLeadingDigit[, UseParensForNegativeNumbers[, GroupDigits]]]]) 

                '本函数用到的合用的数据形式：表达式和数值型数据
                If n > 4 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' FormatCurrency is accepted here with three to five arguments (n from 2 to 4), so
                ' the digit count is always given.
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i


                ' The formatted text is not returned directly. The lines after this block
                ' increment StrN, grow StrV, store the text in StrV(StrN) and return the token
                ' "<StrN>$", for example "3$" for the third stored string. Trim removes the
                ' leading space that Str puts before a positive number.
                If n = 4 Then
                    'FormatCurrency(Expression[, NumDigitsAfterDecimal[, IncludeLeadingDigit[, UseParensForNegativeNumbers[, GroupDigits]]]]) 
                    返Value = FormatCurrency(M(0), M(1), M(2), M(3), M(4))
                ElseIf n = 3 Then
                    返Value = FormatCurrency(M(0), M(1), M(2), M(3))
                ElseIf n = 2 Then
                    返Value = FormatCurrency(M(0), M(1), M(2))
                End If
                '声明一个字符串变量，将FormatCurrency(M(0), M(1), M(2), M(3))所输出的字符串变量的内容存到数组StrV中（语法要求）
                StrN = StrN + 1 : ReDim Preserve StrV(StrN) : StrV(StrN) = 返Value
                '实现FormatCurrency(M(0), M(1), M(2), M(3))向字符串的转换过程
                返Value = Microsoft.VisualBasic.Trim(Str(StrN)) + "$"  '实现函数值从对象型到字符串型的转化 
            Case NTN("FV")
                '语法:FV(Rate,NPer,Pmt,[FV],[Due-Type])
                If n > 4 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' Rate, NPer and Pmt are required (n >= 2). An omitted FV is passed as 0.
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                If n = 4 Then
                    返Value = FV(M(0), M(1), M(2), M(3), M(4))
                ElseIf n = 3 Then
                    返Value = FV(M(0), M(1), M(2), M(3))
                ElseIf n = 2 Then
                    返Value = FV(M(0), M(1), M(2), 0)
                End If
            Case NTN("IPMT")
                '语法　　：IPmt(Rate, Per, NPer, PV, [FV, Due-Type])
                '例子　　：IPMT(B,A,C,D,E,F)
                '计算意义：返回根据期间定期的期初定额支付以及不变的利率计算出的给定投资在某一段时间内的利息支出。
                '参数　　：Rate, Per, NPer, PV, [FV, Due-Type]　　
                ' Rate 必要参数。一个数值表达式，表示各期的利率。
                ' Per 必要参数。整数表达式，表示付款期次，并且必需在 1 到 NPer 范围之内。
                '　NPer 必要参数。一个数值表达式，表示投资的总付款期数。
                ' PV 必要参数。数值表达式。表示复利率的年金的当前值，即截至目前的总共金额。
                '　FV 可选参数。数值表达式。表示当付清贷款后的未来值，或在余额为预期的现金余额时的当前现金余额。
                '　　　省略 FV 时，按 0 (零，意味着贷款的 FV，例如，30 年后贷款全部偿清时的值)。
                ' Due-Type　可选参数。指定付款到期时间的变体 (Integer) 值。如果付款时间为每期末，则为 0 (默认值)；
                ' 如果付款时间为每期初，则为 1。
                If n > 5 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' IPMT needs Rate, Per, NPer and PV (n >= 3). An omitted FV and Due-Type are
                ' passed as 0, which means payment at the end of each period.
                If n < 3 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                If n = 5 Then
                    返Value = IPmt(M(0), M(1), M(2), M(3), M(4), M(5))
                ElseIf n = 4 Then
                    返Value = IPmt(M(0), M(1), M(2), M(3), M(4), 0)
                ElseIf n = 3 Then
                    返Value = IPmt(M(0), M(1), M(2), M(3), 0, 0)
                End If
            Case NTN("IRR")
                '语法　　：Irr(ValueArray()[, Guess])
                '例子　　：Irr(A(),B)
                '计算意义：对于由?ValueArray? 中的数值类型的现金流所代表的一系列定期支付，返回投资的内部返回率。
                '参数　　：ValueArray()[, Guess]
                ' ValueArray() 对数字数组的引用，这些数值代表着一系列的支付(负值)和收入(正值)。
                ' 数组必须至少包含一个负值和一个正值，以便计算内部返回率。Irr 按照数组的顺序来解释支付和收入的顺序，
                ' 所以，必须按照正确的顺序来输入支付和收入的值。
                ' Guess　可选参数,是一个估计值，该估计值接近于 Irr 的结果。如果省略，Guess 的默认值为 0.1 (10%)。
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True
                ' All arguments except the last are cash flows, and the last one, M(n), is the
                ' Guess. So at least two cash flows plus a guess (n >= 2) are required.
                Dim 数组1d(n) As Double
                If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                    If i < n Then 数组1d(i) = M(i)
                Next i
                返Value = IRR(数组1d, M(n))
            Case NTN("MIRR")
                '语法　：MIrr(ValueArray(), FinanceRate, ReinvestRate)
                '例子　：MIrr(a(),B,C)
                '计算意义：对于由 ValueArray() 中的数值类型的现金流所代表的一系列定期支付，返回修订的内含的返回率。
                '参数　：ValueArray(), FinanceRate, ReinvestRate
                ' ValueArray() 必要参数。对数组的引用，数组中包含作为一个周期性支付序列的付款数(负值)和收入(正值)现金流的数字。
                ' 数组必须至少包含一个负值和一个正值，以便计算内部返回率。 Irr 按照数组的顺序来解释支付和收入的顺序，
                ' 所以，须按照正确的顺序输入支付和收入的值。
                ' FinanceRate　必要参数，为投入的周期性支付所支付利率。
                'ReinvestRate　必要参数，作为再投资收入的下一时期利率。
                If n < 3 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True
                ' All arguments except the last two are cash flows. MIRR(a,b,c,d,e) arrives with n
                ' = 4, so the array holds a, b and c in indexes 0 to 2, and d and e are the
                ' finance and reinvest rates.
                Dim 数组1d(n - 2) As Double
                If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                    If i < (n - 1) Then 数组1d(i) = M(i)
                Next i
                返Value = MIRR(数组1d, M(n - 1), M(n))
            Case NTN("NPER")
                '语法　：NPer(Rate, Pmt, PV[, FV, Due-Type])
                '例子　：NPer(B,A,C,D,E)
                '计算意义：返回一项投资的期数(该投资基于固定的定期支付和固定的利率)。
                '参数　：Rate, Pmt, PV[, FV, Due-Type]
                ' Rate 必要参数。一个数值表达式，表示各期的利率。
                ' Pmt 　必要参数。一个数值表达式，表示各期所应支付的固定金额。必须在整个年金生命期都不改变。
                ' PV 必要参数。数值表达式。表示复利率的年金的当前值，即截至目前的总共金额。
                '　FV 可选参数。数值表达式。表示当付清贷款后的未来值，或在余额为预期的现金余额时的当前现金余额。
                '　　　省略 FV 时，按 0 (零，意味着贷款的 FV，例如，30 年后贷款全部偿清时的值)。
                ' Due-Type　可选参数。指定付款到期时间的变体 (Integer) 值。如果付款时间为每期末，则为 0 (默认值)；
                ' 如果付款时间为每期初，则为 1。
                If n > 4 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' NPER needs Rate, Pmt and PV. An omitted FV is passed as 0.
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                If n = 4 Then
                    返Value = NPer(M(0), M(1), M(2), M(3), M(4))
                ElseIf n = 3 Then
                    返Value = NPer(M(0), M(1), M(2), M(3))
                ElseIf n = 2 Then
                    返Value = NPer(M(0), M(1), M(2), 0)
                End If
            Case NTN("NPV")
                '语法　：NPv(Rate, ValueArray())
                '例子　：NPv(B,A())
                '计算意义：基于定期的定额现金流和折扣率返回一项投资的净现值 NPv。
                '参数　：Rate, ValueArray()
                ' Rate 在一个时期中的折现率，为一个数值表达式。
                ' ValueArray()　引用包含未来付款数(负值)和收入(正值)的一个数组。
                ' 数组索引必须是按定期支付(支出)或收入的先后次序排列的数值。第一个值是在投资开始时进行的支付。若以后要返回
                ' 该项投资在第一期期中的期初支付，须把该值直接加到 NPv 的结果上。
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True
                Dim 数组1d(n) As Double
                If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                    ' The first argument is the rate, so arguments 1 to n shift down by one into
                    ' the cash-flow array.
                    If i > 0 Then 数组1d(i - 1) = M(i)
                Next i
                返Value = NPV(M(0), 数组1d)
            Case NTN("PMT")
                '语法　：Pmt(Rate, NPer, PV, [FV, Due-Type])
                '例子　：Pmt(B,A,C,D,E)
                '计算意义：返回在固定利率下，投资或贷款的等额分期偿还额。
                '参数　：Rate, NPer, PV, [FV, Due-Type]
                ' Rate 必要参数。一个数值表达式，表示各期的利率。
                ' NPer 必要参数。整数表达式，表示付款期次，并且必需在 1 到 NPer 范围之内。
                ' PV 必要参数。数值表达式。表示复利率的年金的当前值，即截至目前的总共金额。
                ' FV 可选参数。数值表达式。表示当付清贷款后的未来值，或在余额为预期的现金余额时的当前现金余额。
                '　　　省略 FV 时，按 0 (零，意味着贷款的 FV，例如，30 年后贷款全部偿清时的值)。
                ' Due-Type　可选参数。指定付款到期时间的变体 (Integer) 值。如果付款时间为每期末，则为 0 (默认值)；
                ' 如果付款时间为每期初，则为 1。
                If n > 4 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' An omitted FV and Due-Type are passed as 0.
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                If n = 4 Then
                    返Value = PMT(M(0), M(1), M(2), M(3), M(4))
                ElseIf n = 3 Then
                    返Value = PMT(M(0), M(1), M(2), M(3), 0)
                ElseIf n = 2 Then
                    返Value = PMT(M(0), M(1), M(2), 0, 0)
                End If
            Case NTN("PPMT")
                '语法　：PPmt(Rate, Per, NPer, PV, [FV, Due-Type])
                '例子　：PPmt(B,A,C,D,E,F)
                '计算意义：在固定定期支付和固定利率的影响下，返回投资在某一给定期间的本金偿还额。
                '参数　：Rate, Per, NPer, PV, [FV, Due-Type]　　
                ' Rate 必要参数。一个数值表达式，表示各期的利率。
                ' Per 必要参数。整数表达式，表示付款期次，并且必需在 1 到 NPer 范围之内。
                '　NPer 必要参数。一个数值表达式，表示投资的总付款期数。
                ' PV 必要参数。数值表达式。表示复利率的年金的当前值，即截至目前的总共金额。
                '　FV 可选参数。数值表达式。表示当付清贷款后的未来值，或在余额为预期的现金余额时的当前现金余额。
                '　　　省略 FV 时，按 0 (零，意味着贷款的 FV，例如，30 年后贷款全部偿清时的值)。
                ' Due-Type　可选参数。指定付款到期时间的变体 (Integer) 值。如果付款时间为每期末，则为 0 (默认值)；
                ' 如果付款时间为每期初，则为 1。
                If n > 5 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' PPMT follows the same argument rules and defaults as IPMT.
                If n < 3 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                If n = 5 Then
                    返Value = PPmt(M(0), M(1), M(2), M(3), M(4), M(5))
                ElseIf n = 4 Then
                    返Value = PPmt(M(0), M(1), M(2), M(3), M(4), 0)
                ElseIf n = 3 Then
                    返Value = PPmt(M(0), M(1), M(2), M(3), 0, 0)
                End If
            Case NTN("PV")
                '语法　：Pv(Rate, NPer, Pmt[, FV, Due-Type])
                '例子　：Pv(B,A,C,D,E)
                '计算意义：返回基于定期定额支付和固定利率的投资的现值。
                '参数　：Rate, NPer, Pmt[, FV, Due-Type]
                ' Rate 必要参数。一个数值表达式，表示各期的利率。
                ' NPer 必要参数。整数表达式，表示付款期次，并且必需在 1 到 NPer 范围之内。
                ' Pmt 必要参数。数值表达式。表示各期所付的款额。在年金的有效期内，它保持不变。通常情况下，Pmt 包括本金和利息，
                ' 但却不含其它的费用或税款。
                ' FV 可选参数。数值表达式。表示当付清贷款后的未来值，或在余额为预期的现金余额时的当前现金余额。
                '　　　省略 FV 时，按 0 (零，意味着贷款的 FV，例如，30 年后贷款全部偿清时的值)。
                ' Due-Type　可选参数。指定付款到期时间的变体 (Integer) 值。如果付款时间为每期末，则为 0 (默认值)；
                ' 如果付款时间为每期初，则为 1。
                If n > 4 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' An omitted FV and Due-Type are passed as 0.
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                If n = 4 Then
                    返Value = PV(M(0), M(1), M(2), M(3), M(4))
                ElseIf n = 3 Then
                    返Value = PV(M(0), M(1), M(2), M(3), 0)
                ElseIf n = 2 Then
                    返Value = PV(M(0), M(1), M(2), 0, 0)
                End If
            Case NTN("RATE")
                '语法　：Rate(NPer, Pmt, PV[, FV, Due-Type, Guess])
                '例子　：Rate(A,B,C,D,E,F)
                '计算意义：返回年金中每一期的利率。
                '参数　：NPer, Pmt, PV[, FV, Due-Type, Guess]
                ' NPer 必要参数。整数表达式，表示付款期次，并且必需在 1 到 NPer 范围之内。
                ' Pmt 必要参数。数值表达式。表示各期所付的款额。在年金的有效期内，它保持不变。通常情况下，Pmt 包括本金和利息，
                ' 但却不含其它的费用或税款。
                ' PV 必要参数。数值表达式。表示复利率的年金的当前值，即截至目前的总共金额。
                ' FV 可选参数。数值表达式。表示当付清贷款后的未来值，或在余额为预期的现金余额时的当前现金余额。省略 FV
                ' 时，按 0 (零，意味着贷款的 FV，例如，30 年后贷款全部偿清时的值)。
                ' Due-Type　可选参数。指定付款到期时间的变体 (Integer) 值。如果付款时间为每期末，则为 0 (默认值)；
                ' 如果付款时间为每期初，则为 1。
                ' Guess 可选参数。用于准确计算投资的利率的可选参数，表示预期的利率。
                '　如果省略，利率预值为 10% (0.1)。
                If n > 5 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                ' With fewer than six arguments, Due-Type defaults to 0 and Guess to 0.1.
                If n = 5 Then
                    返Value = Rate(M(0), M(1), M(2), M(3), M(4), M(5))
                ElseIf n = 4 Then
                    返Value = Rate(M(0), M(1), M(2), M(3), M(4), 0.1)
                ElseIf n = 3 Then
                    返Value = Rate(M(0), M(1), M(2), M(3), 0, 0.1)
                ElseIf n = 2 Then
                    返Value = Rate(M(0), M(1), M(2), 0, 0, 0.1)
                End If
            Case NTN("SLN")
                '语法　：Sln(Cost, Salvage, Life)
                '例子　：Sln(A,B,C)
                '计算意义：返回资产的每期线性折旧费。
                '参数　：Cost, Salvage, Life
                ' Cost 必要参数。数值表达式，表示资产的初始成本。
                ' Salvage 必要参数。数值表达式，表示资产在使用年限后末尾的值。
                ' Life 必要参数。数值表达式，表示资产的折旧期数。
                If n > 2 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' SLN takes exactly three arguments (n = 2).
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                返Value = SLN(M(0), M(1), M(2))
            Case NTN("SYD")
                '语法　：Syd(Cost, Salvage, Life, Period)
                '例子　：Syd(A,B,C,D)
                '计算意义：按照年限总和求和法，返回某一个时期的资产折旧：SYD = (Cost ? Salvage) * (Life ? Period + 1) /
                ' (Life * (Life + 1)/2)。
                '参数　：Cost, Salvage, Life, Period
                ' Cost 必要参数。数值表达式，表示资产的初始成本。
                ' Salvage 必要参数。数值表达式，表示资产在使用年限后末尾的值。
                ' Life 必要参数。数值表达式，表示资产的折旧期数，也称为资产的使用年限。
                ' Period 必要参数。数值表达式，表示折旧期数，并使用与 Life 相同的单位。
                If n > 3 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' SYD takes exactly four arguments (n = 3).
                If n < 3 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                返Value = SYD(M(0), M(1), M(2), M(3))
            ' IIF takes exactly three arguments: condition, true value and false value.
            Case NTN("IIF")
                If n > 2 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                If n < 2 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True
                ' Only the condition goes through 解括号辅助. The chosen branch is returned from M as
                ' it stands, and the empty-last-argument check used elsewhere is not applied here.
                Me.解括号辅助(0)
                If M(0) Then
                    返Value = M(1)
                Else
                    返Value = M(2)
                End If
                '----------------------------
            Case NTN("INPUTBOX")
                '语法: InputBox(prompt,title,default, xpos, ypos)
                If n > 4 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO
                ' Only the prompt is required, so n = 0 (one argument) is valid.
                If n < 0 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO
                HS = True
                If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                ' As with FORMATCURRENCY, the typed text is stored in StrV and the call returns
                ' its "<StrN>$" token instead of the text. A position of -1 lets the library place
                ' the box at its default position.
                If n = 4 Then
                    返Value = InputBox(M(0), M(1), M(2), M(3), M(4))
                ElseIf n = 3 Then
                    返Value = InputBox(M(0), M(1), M(2), M(3), -1)
                ElseIf n = 2 Then
                    返Value = InputBox(M(0), M(1), M(2), -1, -1)
                ElseIf n = 1 Then
                    返Value = InputBox(M(0), M(1), "", -1, -1)
                ElseIf n = 0 Then
                    返Value = InputBox(M(0), "", "", -1, -1)
                End If

                '声明一个字符串变量，将InputBox(M(0), M(1), M(2), M(3))所输入的字符串变量的内容存到数组StrV中（语法要求）
                StrN = StrN + 1 : ReDim Preserve StrV(StrN) : StrV(StrN) = 返Value
                '实现InputBox(M(0), M(1), M(2), M(3))向字符串的转换过程
                返Value = Microsoft.VisualBasic.Trim(Str(StrN)) + "$"  '实现函数值从对象型到字符串型的转化

            Case NTN("ISDATE")
                If n > 0 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO '参数多了
                If n < 0 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO '参数少了
                HS = True: If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n
                    Call 解括号辅助(i)
                Next i
                If n = 4 Then
                    返Value = InputBox(M(0), M(1), M(2), M(3), M(4))

                ElseIf n = 3 Then
                    返Value = InputBox(M(0), M(1), M(2), M(3), -1)

                ElseIf n = 2 Then
                    返Value = InputBox(M(0), M(1), M(2), -1, -1)

                ElseIf n = 1 Then
                    返Value = InputBox(M(0), M(1), "", -1, -1)

                ElseIf n = 0 Then
                    返Value = IsDate(M(0))

                End If
                '----------------------------
            Case NTN("SWITCH")
                If n < 1 Then ERRORTF = True : ERRORN = 10 : GoTo ERRO '参数少了
                ' SWITCH takes condition/value pairs, so n must be odd. SWITCH(a,1,b,2) arrives
                ' with n = 3. An even n means the last condition has no value and is reported as
                ' code 5.
                If n Mod 2 = 0 Then ERRORTF = True : ERRORN = 5 : GoTo ERRO '参数多了
                HS = True
                If M(n) = "" Then ERRORTF = True : ERRORN = 14 : GoTo ERRO
                For i = 0 To n

                    ' Only even indexes are conditions, and only those are resolved here. The
                    ' first true one returns its partner M(i + 1) and leaves the loop, so later
                    ' pairs are never evaluated.
                    If i Mod 2 = 0 Then
                        解括号辅助(i)
                        If M(i) Then
                            返Value = M(i + 1)
                            Exit For
                        End If
                    End If
                Next i
                ' When no condition is true the loop runs out with i = n + 1, which is reported as
                ' code 5. An early Exit For leaves i at most n - 1, so a match never reaches this
                ' error.
                If i > n Then
                    ERRORTF = True : ERRORN = 5 : GoTo ERRO
                End If
        End Select

        解括号002 = 返Value
' Every error branch jumps here and skips the assignment above, so the result stays Nothing while
' ERRORTF and ERRORN hold the reason.
ERRO:
    End Function

End Class
