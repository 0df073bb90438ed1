' Turns the 8×12 OD readings of a plate into results for the current solution. CalculateFinialData
' resets the shared results and averages the standard wells into StdList. It then fits the curve
' chosen by CurrentSolution.DataFitting (linear, logit-log, cubic, or four-parameter logistic by
' Levenberg–Marquardt) and writes each well's concentration into FinialData_VL. The fit class's
' coefficients are copied into the module fields a(), OD_0, R2, SSE and GongShi before CalCutOff
' runs, because CalCutOff turns the control means into concentrations through CalSingleValue,
' which reads those fields. CalCutOff substitutes the control values into the cutoff expressions
' and evaluates them with a small recursive parser. Finally the CV of the quality-control wells
' and a text summary are built into CalInfo.
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Every Public field of this module is shared state: CalculateFinialData clears several of them at
''' the start of each run and the fit branches refill them, so between runs they hold the last run's
''' values.
''' </summary>
Module ModCalculate
    '四参数法前三个计算所得参数，a.NC:阴性平均值; PC:阳性平均值; ABS: 空白平均值；CutOffValue: 阴阳性cutOff值
    Public NC, PC, ABS, CutOffValue, PositiveMinValue, NegativeMaxValue As Double

    ''' <summary>
    ''' Reset to "" at the start of CalculateFinialData and then copied from the fit object; a
    ''' non-empty value is what makes CalculateFinialData add the curve section to CalInfo.
    ''' </summary>
    Public GongShi As String            '拟合曲线的公式，用于标准曲线打印等
    Public GongShiMemo As String        '拟合曲线的说明，用于标准曲线打印等
    Public OtherMemo As String
    Public AxisNameX As String          '在标准曲线中，X轴坐标名称
    Public AxisNameY As String          '在标准曲线中，y轴坐标名称
    Public R2 As Double                 '拟合的相关系数
    Public SSE As Double                '拟合残差平方和
    ''' <summary>
    ''' The layout depends on the fit that filled it. The linear and logit-log fits put the
    ''' intercept in a(0) and the slope in a(1), and the cubic fits hold four coefficients from the
    ''' constant up. The four-parameter fits keep A, B, C, D in a(1) to a(4), with a(0) unused. The
    ''' array is the fit object's own, assigned by reference.
    ''' </summary>
    Public a() As Double                '拟合后的多项式系数数组，第一项是常数项。按照列升幂排列
    ''' <summary>
    ''' This is set from the logit-log fit. CalSingleValue uses it as the upper bound in OD/(OD_0 -
    ''' OD), and as the zero standard's OD for the linear fit with B/B0.
    ''' </summary>
    Public OD_0 As Double
    ''' <summary>
    ''' Points of the most recent fit, 0-based. Linear and logit-log fits store only the standards
    ''' they could transform, the cubic fits the whole input array, and the four-parameter fits the
    ''' standards sorted by concentration. CalculateFinialData reads it to print the fitted X and Y
    ''' rows.
    ''' </summary>
    Public FittingData() As System.Drawing.PointF
    ''' <summary>
    ''' Rebuilt by every CalculateFinialData run: control means and cutoff first, then the CV line,
    ''' then the curve section, then OtherMemo.
    ''' </summary>
    Public CalInfo As String
    ''' <summary>
    ''' Decimal places used when rounding ODs, concentrations and fitted points for CalInfo and the
    ''' logit-log memo.
    ''' </summary>
    Public EPS_OD As Integer = 3
    ''' <summary>
    ''' Decimal places used for fit coefficients in the formula strings and for R2 and SSE in
    ''' CalInfo.
    ''' </summary>
    Public EPS_Num As Integer = 5

    '计算方法的定义
    Public Structure stMethod
        Dim ShortName As String     '只在用户界面中出现的方法的简单称谓
        Dim FullName As String      '用户易读的方法名称，也在用户界面中出现
        Dim Index As Integer        '方法的序号，用于切换方法时确定方法的执行代码
        Dim Memo As String          '方法的说明，用于标准曲线层打印
        ''' <summary>
        ''' Every entry of MethodsList passes an empty string here.
        ''' </summary>
        Dim ClassName As String
        Public Sub New(ByVal MethodShortName As String, ByVal MethodFullName As String, _
                       ByVal MethodIndex As Integer, ByVal MethodMemo As String, _
                       ByVal MethodClassName As String)   '构造函数
            ShortName = MethodShortName
            FullName = MethodFullName
            Index = MethodIndex
            Memo = MethodMemo
            ClassName = MethodClassName
        End Sub

    End Structure
    ''' <summary>
    ''' Each entry sits at the position equal to its enum value (M_None at 0 through M_4PL_B at 7),
    ''' so a position found in this array can be used directly as an enuCalMethod value.
    ''' </summary>
    Public MethodsList() As stMethod = {New stMethod("M_None", "无计算", enuCalMethod.M_None, "", ""), _
    New stMethod("M_S_CO", "S/CO", enuCalMethod.M_S_CO, "", ""), _
    New stMethod("M_Linear", "直线回归", enuCalMethod.M_Linear, "Y=aX+b", ""), _
    New stMethod("M_LogitLog", "Logit-Log回归", enuCalMethod.M_LogitLog, "ln(y) = alg(x) + b", ""), _
    New stMethod("M_Polynomial_A", "三次曲线A", enuCalMethod.M_Polynomial_A, "Y = aX^3 + bX^2 + cX + d(纵轴为浓度)", ""), _
    New stMethod("M_Polynomial_B", "三次曲线B", enuCalMethod.M_Polynomial_B, "Y = aX^3 + bX^2 + cX + d(横轴为浓度)", ""), _
    New stMethod("M_4PL_A", "四参数A", enuCalMethod.M_4PL_A, "Y = A + C / [1 + exp{-B(X - D)}]", ""), _
    New stMethod("M_4PL_B", "四参数B", enuCalMethod.M_4PL_B, "Y =(A - D)/[1 + (X/C)^B] + D", "")}

    '定性范围->无、+、-、偏+、偏-、可疑
    '定量计算方式->无、Cutoff法、线性回归法、Logit-log法、4参数法

    '将方法的全名（FullName)转换成Index
    Public Function GetMethodIndexByFullName(ByVal MethodFullName As String) As Integer
        ' -1 is returned when no entry has this FullName; the loop stops at the first match, and
        ' because positions equal enum values the result is the method's enuCalMethod value.
        GetMethodIndexByFullName = -1
        For i As Integer = 0 To MethodsList.Length - 1
            If MethodsList(i).FullName = MethodFullName Then
                GetMethodIndexByFullName = i
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Coefficient of variation as sample standard deviation over mean, from one pass of sums:
    ''' variance = (Σx² − (Σx)²/n)/(n − 1). For {1, 2, 3}: Σx² = 14, Σx = 6, variance (14 − 12)/2 =
    ''' 1, sd 1, mean 2, CV 0.5; callers multiply by 100 for a percent.
    ''' </summary>
    Public Function CalculateCV(ByVal x() As Double) As Double
        Dim SumSqrt, SumNum As Double
        Dim n As Integer
        SumSqrt = 0.0
        SumNum = 0.0
        n = x.Length
        '计算方差
        If n < 1 Then
            SumSqrt = 0.0
        Else
            For j As Integer = 0 To n - 1
                SumSqrt += (x(j) ^ 2)
                SumNum += x(j)
            Next j
            '方差
            SumSqrt = (SumSqrt - SumNum ^ 2 / n) / ((n - 1))
            SumNum = SumNum / n
            'sd
            SumSqrt = Math.Sqrt(SumSqrt)
            'CV
            CalculateCV = SumSqrt / SumNum
        End If
    End Function
    ''' <summary>
    ''' Converts one OD with the shared results of the last fit (a(), OD_0, CutOffValue); CalCutOff
    ''' uses it for the control means. Each branch repeats the per-well conversion of the matching
    ''' fit class, so the two must change together.
    ''' </summary>
    Public Function CalSingleValue(ByVal OD As Double) As Double
        Dim Value, Temp As Double
        Dim j, k As Integer
        Dim f As Double

        ' Any exception, including a() not yet set by a fit, makes the result 0 instead of
        ' propagating.
        Try
            Select Case CurrentSolution.DataFitting
                ' With no calculation method the OD passes through unchanged.
                Case enuCalMethod.M_None
                    Value = OD
                Case enuCalMethod.M_S_CO   'VL/CO
                    ' With a zero cutoff Value keeps its default 0, so the ratio is reported as 0.
                    If CutOffValue <> 0 Then
                        Value = OD / (CutOffValue)
                    End If
                Case enuCalMethod.M_Linear '线性回归
                    ' The fit is Y = a(1)·X + a(0) with X from the concentration and Y from the OD
                    ' (percent of OD_0 with B/B0), inverted as clsLinearFitting.CalculateFinialData.
                    If CurrentSolution.WithB_B0 Then OD = OD * 100 / OD_0
                    ' LogFormat codes 0 to 8 follow enuLogFlag, the same codes
                    ' clsLinearFitting.CurveFit used to transform X and Y; each case applies the
                    ' inverse transform to the solved X. Example, code 0 with a(0) = 0.1 and a(1)
                    ' = 0.02: OD 0.5 gives (0.5 − 0.1)/0.02 = 20.
                    Select Case CurrentSolution.LogFormat
                        Case 0 'X=c,Y=OD
                            Value = (OD - a(0)) / a(1)
                        Case 1 'X=lgc,Y=OD
                            Value = 10.0 ^ ((OD - a(0)) / a(1))
                        Case 2 'X=c,Y=lgOD
                            Value = (Math.Log10(OD) - a(0)) / a(1)
                        Case 3 'X=lgc,Y=lgOD
                            Value = 10.0 ^ ((Math.Log10(OD) - a(0)) / a(1))
                        Case 4 'X=lnc,Y=OD
                            Value = Math.E ^ ((OD - a(0)) / a(1))
                        Case 5 'X=c,Y=lnOD
                            Value = (Math.Log(OD) - a(0)) / a(1)
                        Case 6 'X=lnc,Y=lnOD
                            Value = Math.E ^ ((Math.Log(OD) - a(0)) / a(1))
                        Case 7 'X=lgc,Y=lnOD
                            Value = 10 ^ ((Math.Log(OD) - a(0)) / a(1))
                        Case 8 'X=lnc,Y=lgOD
                            Value = Math.E ^ ((Math.Log10(OD) - a(0)) / a(1))
                    End Select
                Case enuCalMethod.M_Polynomial_A   '三次曲线A
                    'Y = aX^3 + bX^2 + cX + d(纵轴为浓度)
                    For j = 0 To a.Length - 1
                        Value = Value + a(j) * OD ^ j
                    Next
                Case enuCalMethod.M_Polynomial_B   '三次曲线B
                    'Y = aX^3 + bX^2 + cX + d(横轴为浓度), solved for X as clsPolynomial.CalculateFinialData does
                    Value = New clsShengjin(a(3), a(2), a(1), a(0) - OD).X1
                Case enuCalMethod.M_LogitLog
                    ' Ratio of the OD to its distance below the zero-standard OD; with positive
                    ' OD_0, an OD above OD_0 or below 0 makes it negative and gives 0.
                    Temp = OD / (OD_0 - OD)
                    If Temp < 0 Then
                        Value = 0
                    Else
                        Temp = Math.Log(Temp) '老的自然对数
                        ' Inverse of ln(OD/(OD_0 − OD)) = a(1)·lg(c) + a(0). Example OD_0 = 2, OD
                        ' = 1: Temp = 1 and ln 1 = 0; with a(0) = 1 and a(1) = −2 the result is
                        ' 10^0.5 ≈ 3.16.
                        Value = 10 ^ ((Temp - a(0)) / a(1))
                    End If

                Case enuCalMethod.M_4PL_A   ' 四参数
                    ' Inverts Y = A + C/(1 + exp(−B(X − D))) with A..D in a(1)..a(4); an OD equal
                    ' to A would divide by zero, so it is reported as 0.
                    If OD = a(1) Then
                        Value = 0
                    Else
                        ' f = exp(−B(X − D)) must be positive for its log, which holds only for an
                        ' OD between A and A + C; otherwise 0. Example A = 0.1, B = 1, C = 2, D =
                        ' 5, OD 1.1: f = 2/1 − 1 = 1, ln 1 = 0, so X = D = 5.
                        f = (a(3) / (OD - a(1)) - 1)
                        If f > 0 Then
                            Value = -Math.Log(f) / a(2) + a(4)
                        Else
                            Value = 0
                        End If
                    End If

                Case enuCalMethod.M_4PL_B   ' 四参数
                    'y = (a-d)/[1+ (x/c)^b] +d
                    If OD = a(4) Then
                        Value = 0
                    Else
                        ' f = (X/C)^B must be positive, which holds only for an OD between A and
                        ' D. Example A = 2, D = 0.1, B = 1, C = 10, OD 1.05: f = 0.95/0.95 = 1, so
                        ' X = C = 10.
                        f = ((a(1) - OD) / (OD - a(4)))
                        If f > 0 Then
                            Value = f ^ (1 / a(2)) * a(3)
                        Else
                            Value = 0
                        End If
                    End If

            End Select
            CalSingleValue = Value
        Catch ex As Exception
            CalSingleValue = 0
        End Try
    End Function
    ''' <summary>
    ''' Computes the blank (ABS), negative (NC) and positive (PC) control means, then evaluates the
    ''' solution's cutoff, positive-limit and negative-limit expressions with those values
    ''' substituted. For curve methods the controls are first converted into concentrations, so it
    ''' must run after the fit fields are set.
    ''' </summary>
    Public Sub CalCutOff()
        Dim CutOff As String = CurrentSolution.CutOffExpression
        Dim PCExp As String = CurrentSolution.PCExpression
        Dim NCExp As String = CurrentSolution.NCExpression
        Dim ABSValue, NCValue, PCValue As String

        ' VB compares an empty string equal to Nothing, so this also holds for ""; either way
        ' CutOff ends up "".
        If CutOff = Nothing Then
            CutOff = ""
        End If
        If PCExp = Nothing Then PCExp = ""
        If NCExp = Nothing Then NCExp = ""
        '计算ABS,NC,PC的值，并替换掉CutOff表达式中的B,N,P
        'CutOffExpression 计算方式         / 计算式     / 备注说明             / 回归规格
        'Note: 20070814
        '目前存在的情况：
        '1) CutOffExpression 对应 aryODCutOff\IQCaryODCutOff\CSValDeal -> CalCutOff 
        '2) PCExpression 对应 EiaTBPC  \ IQC PBOD        \ DeamonSender -> BiaoQing 
        '3) NCExpression 对应 EiaTBNC  \ IQC NoPBOD     \ DeamonSender -> BiaoQing
        '它们对应的三个数据，是作为CO值、阳性定性、阴性定性的依据数据，而不是独立的三个计算结果
        'END 20070814
        'Some PC, NC might need futher calculation e.g. 阳性均值*0.9
        'Calculate ABS, PC, and NC
        ABS = CalSpeacial(CurrentSolution.ABSList, FinialData_OD, CurrentSolution.ABSOperator, CurrentSolution.ABSLtdValue)
        ' Like ABS, each control is the mean OD of its well list, clamped by its operator and
        ' limit in CalSpeacial; a list it cannot read gives 0.
        NC = CalSpeacial(CurrentSolution.NCList, FinialData_OD, CurrentSolution.NCOperator, CurrentSolution.NCLtdValue)
        PC = CalSpeacial(CurrentSolution.PCList, FinialData_OD, CurrentSolution.PCOperator, CurrentSolution.PCLtdValue)
        'OD Value
        ABSValue = ""
        NCValue = ""
        PCValue = ""

        Select Case CurrentSolution.DataFitting
            Case enuCalMethod.M_None, enuCalMethod.M_S_CO
                ' Values are rounded to 4 places and kept as strings, since they are pasted into
                ' the expression text.
                ABSValue = Math.Round(ABS, 4)
                NCValue = Math.Round(NC, 4)
                PCValue = Math.Round(PC, 4)
            Case Else
                'Calculate the concentration value
                'See definitions of CalSingleValue
                ABSValue = Math.Round(CalSingleValue(ABS), 4)
                NCValue = Math.Round(CalSingleValue(NC), 4)
                PCValue = Math.Round(CalSingleValue(PC), 4)
        End Select

        'Calculate the CutOff Value
        'Replace those letters in CutOffExpression
        CutOff = CutOff.Replace("B", ABSValue)
        CutOff = CutOff.Replace("N", NCValue)
        CutOff = CutOff.Replace("P", PCValue)
        '计算出CutOffValue
        If CutOff = Nothing OrElse CutOff.Length > 0 Then
            CutOffValue = EvaluateExpression(CutOff)
        Else
            CutOffValue = 0
        End If
        'Calculate Positive Min PC value
        PCExp = PCExp.Replace("B", ABSValue)
        PCExp = PCExp.Replace("N", NCValue)
        PCExp = PCExp.Replace("P", PCValue)
        ' The limit expressions may also use C for the cutoff just computed, rounded to 4 places.
        ' Example: PCExpression "C*1.1" with cutoff 0.1092 gives 0.12012.
        PCExp = PCExp.Replace("C", Math.Round(CutOffValue, 4))
        If PCExp = Nothing OrElse PCExp.Length > 0 Then
            PositiveMinValue = EvaluateExpression(PCExp)
        Else
            PositiveMinValue = 0
        End If

        'Calculate Negative Max NC value
        NCExp = NCExp.Replace("B", ABSValue)
        NCExp = NCExp.Replace("N", NCValue)
        NCExp = NCExp.Replace("P", PCValue)
        NCExp = NCExp.Replace("C", Math.Round(CutOffValue, 4))
        If NCExp = Nothing OrElse NCExp.Length > 0 Then
            NegativeMaxValue = EvaluateExpression(NCExp)
        Else
            NegativeMaxValue = 0
        End If

    End Sub
    '分析特殊计算公式中特殊的计算式，找出相应参数的值
    Public Function CalSpeacial(ByVal AryLst As String, ByVal EiaData(,) As Double, ByVal Op As Short, ByVal ReLtdV As Single) As Double
        ' Any runtime error below (an empty or malformed well name, a row letter outside A–H, a
        ' column outside the data array) jumps to LocalERR and returns 0.
        On Error GoTo LocalERR
        ' AryLst is a comma-separated well list such as "A1,A2"; Split returns one empty element
        ' for an empty list, which then fails on Chars(0) and ends at LocalERR.
        Dim SoloList() As String = Split(AryLst, ",")
        If SoloList.Length > 0 Then
            Dim i, r, c As Integer
            For i = 0 To SoloList.Length - 1
                ' The letter's position in "ABCDEFGH" minus 1 is the row and the number after it
                ' minus 1 is the column, so A1 is (0, 0); a letter not in the string gives row −1
                ' and an index error.
                r = InStr("ABCDEFGH", SoloList(i).Chars(0)) - 1
                c = CDbl(Mid(SoloList(i), 2)) - 1
                CalSpeacial = CalSpeacial + EiaData(r, c)
            Next i
            ' Mean of the listed wells. Example "A1,A2" with ODs 0.1 and 0.3 gives 0.2.
            CalSpeacial = CalSpeacial / SoloList.Length

            ' Op clamps the mean against ReLtdV: 1 and 2 cap it from above (2 also on equality), 3
            ' and 4 raise it from below (4 also on equality), any other Op leaves it. Example:
            ' mean 0.2, Op 3, limit 0.25 gives 0.25.
            Select Case Op
                Case 1
                    If CalSpeacial > ReLtdV Then
                        CalSpeacial = ReLtdV
                    End If
                Case 2
                    If CalSpeacial >= ReLtdV Then
                        CalSpeacial = ReLtdV
                    End If
                Case 3
                    If CalSpeacial < ReLtdV Then
                        CalSpeacial = ReLtdV
                    End If
                Case 4
                    If CalSpeacial <= ReLtdV Then
                        CalSpeacial = ReLtdV
                    End If
            End Select
            ' Leaves before the error label so a normal result is not overwritten with 0.
            Exit Function
        End If


LocalERR:
        CalSpeacial = 0
        Exit Function
    End Function
    '计算CutOff值
    '计算CutOff值在传入的字符串中。此字符串中有四则运算，同时有括号。
    Public Function EvaluateExpression(ByRef Exp As String) As Double

        Dim RightValue, LeftValue As Double
        Dim InnerLength As Integer
        Dim pos As Integer
        Dim SubStr As String
        ' Nothing or "" yields 0 as a Double. Exp is ByRef, so the substitutions below also
        ' rewrite the caller's string variable.
        If Exp = Nothing Then EvaluateExpression = Nothing : Exit Function
        '查找括号,查到括号就递归计算包含的内容，并计算括号内的值，再次填入内容，继续计算
        pos = InStr(1, Exp, "(") '取得带括号内容中括号的具体位置

        ' Each bracket group is evaluated recursively and its value spliced back as text, so the
        ' operator splitting further down sees only bracket-free text. Example "(1+(2*3))+4": the
        ' inner text "1+(2*3)" evaluates to 7, leaving "7+4", which gives 11.
        Do While pos > 0 '包含括号
            '括号在最左边，或者左边紧邻的是运算符号，才计算括号内的值。
            If pos <= 1 OrElse InStr(1, "(*+-/", Mid(Exp, pos - 1, 1)) > 0 Then
                ' pos + 1 is the first character inside the bracket; GetInners returns the text up
                ' to the matching ')'.
                SubStr = GetInners(Exp, pos + 1)  '括号内容
                InnerLength = Len(SubStr) '括号内的长度
                SubStr = EvaluateExpression(SubStr) '再次计算括号内的内容
                ' The remainder starts after the pair: pos holds '(', the inner text takes
                ' InnerLength characters, and ')' sits at pos + InnerLength + 1.
                Exp = Mid(Exp, 1, pos - 1) & SubStr & Mid(Exp, pos + InnerLength + 2)
            End If
            ' The search resumes after the spliced value, which holds no '('.
            pos = InStr(pos + 1, Exp, "(") '取得带括号内容中括号的具体位置
        Loop

        'Int处理
        pos = InStrRev(Exp, "int(")
        Do While pos > 0
            SubStr = GetInners(Exp, pos + 4)  '括号内容
            InnerLength = Len(SubStr) '括号内的长度
            SubStr = Int(EvaluateExpression(SubStr)) '再次计算括号内的内容
            ' The splice drops the four characters "int(", the inner text and the closing ')'.
            Exp = Mid(Exp, 1, pos - 1) & SubStr & Mid(Exp, pos + InnerLength + 5)
            pos = InStrRev(Exp, "int(", pos)
        Loop


        '没有括号,利用递归函数，从左到右取各个项的计算结果
        pos = InStr(2, Exp, "+")
        If pos > 0 Then
            RightValue = EvaluateExpression(Mid(Exp, pos + 1))
            LeftValue = EvaluateExpression(Left(Exp, pos - 1))
            EvaluateExpression = RightValue + LeftValue
        Else
            pos = InStrRev(Exp, "-")
            ' A '-' right after an operator or bracket is a sign. The last other '-' splits, so
            ' a-b-c is (a-b)-c. In "2*-3" the only '-' follows '*', so the '*' split runs and gives
            ' 2 * -3 = -6.
            Do While pos > 1 AndAlso InStr(1, "(*+-/", Mid(Exp, pos - 1, 1)) > 0
                pos = InStrRev(Exp, "-", pos - 1)
            Loop
            If pos > 1 Then
                RightValue = EvaluateExpression(Mid(Exp, pos + 1))
                LeftValue = EvaluateExpression(Left(Exp, pos - 1))
                EvaluateExpression = LeftValue - RightValue
            Else
                ' '*' is split at its first occurrence, which gives the same value as any other;
                ' "a/b*c" is split here as (a/b)*c.
                pos = InStr(1, Exp, "*")
                If pos > 0 Then
                    RightValue = EvaluateExpression(Mid(Exp, pos + 1))
                    LeftValue = EvaluateExpression(Left(Exp, pos - 1))
                    EvaluateExpression = RightValue * LeftValue
                Else
                    ' '/' is split at its last occurrence, so a/b/c is (a/b)/c.
                    pos = InStrRev(Exp, "/")
                    If pos > 0 Then
                        RightValue = EvaluateExpression(Mid(Exp, pos + 1))
                        LeftValue = EvaluateExpression(Left(Exp, pos - 1))
                        EvaluateExpression = LeftValue / RightValue
                    Else
                        ' '^' is split at its first occurrence, so 2^3^2 is 2^(3^2) = 512.
                        pos = InStr(1, Exp, "^")
                        If pos > 0 Then
                            RightValue = EvaluateExpression(Mid(Exp, pos + 1))
                            LeftValue = EvaluateExpression(Left(Exp, pos - 1))
                            EvaluateExpression = LeftValue ^ RightValue
                        Else
                            ' What remains is a number, possibly signed; Val reads its leading
                            ' numeric part and gives 0 for text it cannot read.
                            If Left(Exp, 1) = "-" Then
                                EvaluateExpression = -1 * Val(Mid(Exp, 2))
                            Else
                                EvaluateExpression = Val(Exp)
                            End If
                        End If

                    End If
                End If
            End If
        End If


    End Function

    '取得括号内容
    Private Function GetInners(ByRef Str As String, ByRef lStart As Integer) As String
        Dim lEnd As Integer
        Dim lLen As Integer
        Dim lStack As Short
        ' Holds one character of the scan at a time.
        Dim xStr As New VB6.FixedLengthString(1)

        lLen = Len(Str)
        ' Scans from lStart with a depth count: each '(' adds 1, each ')' subtracts 1, and the ')'
        ' that takes it to −1 closes the bracket opened just before lStart. Example "(1+(2*3))+4"
        ' with lStart 2: depth is 1 at position 4, 0 at 8 and −1 at 9, so "1+(2*3)" is returned.
        For lEnd = lStart To lLen
            xStr.Value = Mid(Str, lEnd, 1)
            Select Case xStr.Value
                Case "("
                    lStack = lStack + 1
                Case ")"
                    lStack = lStack - 1
            End Select
            If lStack = -1 Then Exit For
        Next lEnd
        ' Without a matching ')' the loop runs past the end and the function returns "0", the
        ' integer 0 converted to a string.
        If lEnd <= lLen Then
            GetInners = Mid(Str, lStart, lEnd - lStart)
        Else
            GetInners = 0
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the shared StdList, one entry per standard with its concentration and the mean OD
    ''' of its wells. It returns False, and the caller then skips the fit, when CheckStdList rejects
    ''' the definition or an entry cannot be parsed.
    ''' </summary>
    Private Function LoadStd_OD(ByVal sol As SysMod.stSysSolution) As Boolean
        Dim StdEiaValue() As String  '标准EIA
        Dim StdEntry As String
        Dim StdNum, PosNum As Integer
        Dim EiaRow, EiaCol As Integer
        Dim Tmp As Double

        Try
            '检查方案标准中的数据及孔位是否正确，如果不正确返回失败信息
            If CheckStdList(sol.StdList, sol.WithB_B0, sol.DataFitting) = False Then
                Return False
            End If

            ' Entries are separated by '|', each "concentration:well,well,...". Example
            ' "0:A1,A2|10:B1,B2" gives two standards, 0 and 10, each averaged over two wells.
            StdEiaValue = CurrentSolution.StdList.Split("|"c)
            '定量定性生成标准曲线
            ReDim StdList(StdEiaValue.Length - 1)  '(2)存放对应浓度和OD的数组StdList.重载StdList
            For StdNum = 0 To StdList.Length - 1
                StdEntry = StdEiaValue(StdNum)
                PosNum = InStr(StdEntry, ":")
                Dim spanLst() As String 'EIA -> OD Start
                Tmp = 0                 'EIA->OD Init
                ' A missing ':' makes PosNum 0 and Left fails on the negative length, which the
                ' Catch turns into False.
                StdList(StdNum).TargetValue = Convert.ToDouble(Left(StdEiaValue(StdNum), PosNum - 1))
                StdEntry = Mid(StdEntry, PosNum + 1)
                spanLst = StdEntry.Split(","c)  '这里的par取标准值的EIA点位
                For i As Integer = 0 To spanLst.Length - 1
                    ' Asc minus 65 maps 'A' to row 0; the number after the letter minus 1 is the
                    ' column.
                    EiaRow = Asc(spanLst(i).Chars(0)) - 65
                    EiaCol = Convert.ToInt32(Mid(spanLst(i), 2)) - 1
                    Tmp += FinialData_OD(EiaRow, EiaCol)
                Next i
                ' The standard's OD is the plain mean of its wells.
                StdList(StdNum).ODValue = Tmp / spanLst.Length '基于平均值的标准曲线

            Next StdNum
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs the whole calculation in the order it needs: reset shared results, load standards, fit,
    ''' copy the fit results into the module fields, compute the cutoff, convert each well into
    ''' FinialData_VL, then build CV and CalInfo. It returns True even when the fit fails; the fit's
    ''' outcome goes to IsDataFitted.
    ''' </summary>
    Public Function CalculateFinialData() As Boolean
        Dim i, j As Integer
        Dim ODCV As Double
        Dim ConcentrationCV As Double
        Dim ConcentrationData() As Double
        Dim EiaData() As Double
        Dim CVWells() As String '质控值Data
        Dim CVCount As Integer
        Dim EiaRow, EiaCol As Integer

        NC = 0 'resetting intermediate value
        PC = 0 'resetting intermediate value
        ABS = 0 'resetting intermediate value
        CutOffValue = 0
        GongShi = "" '标准曲线公式,在标准曲线层中打印。需要与曲线拟合一起，需要计算或全新赋值
        R2 = 0
        SSE = 0
        CalInfo = ""
        OtherMemo = ""

        Select Case CurrentSolution.DataFitting
            Case enuCalMethod.M_None
                CalCutOff()     'CutOff值根据阴性阳性来计算，与OD值无关，不用先得到标准浓度值
                IsDataFitted = False
            Case enuCalMethod.M_S_CO 'S/CO
                CalCutOff()    'CutOff值根据阴性阳性来计算，与OD值无关，不用先得到标准浓度
                ' With a zero cutoff the division is skipped, leaving FinialData_VL and
                ' IsDataFitted as they were.
                If CutOffValue <> 0 Then
                    ' The plate is handled as 8 rows (A–H) by 12 columns here and in every
                    ' per-well loop of this module.
                    For i = 0 To 7
                        For j = 0 To 11
                            FinialData_VL(i, j) = FinialData_OD(i, j) / CutOffValue
                        Next j
                    Next i
                    IsDataFitted = True
                End If
            Case enuCalMethod.M_Linear '直线回归
                ' A failed load ends the branch before the fit and before CalCutOff, so the cutoff
                ' stays at the 0 set above and GongShi stays empty.
                If Not LoadStd_OD(CurrentSolution) Then IsDataFitted = False : Exit Select
                Dim lf As New clsLinearFitting
                Dim fl As ModCalculate.enuLogFlag
                ' LogFormat uses the same 0–8 numbering as enuLogFlag, so the cast keeps its
                ' meaning.
                fl = CType(CurrentSolution.LogFormat, ModCalculate.enuLogFlag)
                IsDataFitted = lf.CurveFit(StdList, CurrentSolution.WithB_B0, fl)
                R2 = lf.R2
                a = lf.a
                ' OD_0 is needed by CalSingleValue and by the per-well conversion when the fit
                ' works in percent of B0.
                OD_0 = lf.OD_0
                GongShi = lf.GongShi
                GongShiMemo = lf.GongShiMemo
                OtherMemo = ""
                AxisNameX = lf.AxisNameX
                AxisNameY = lf.AxisNameY
                SSE = lf.SSE
                CalCutOff()  'CO值的计算也依赖于标准浓度，因此放这儿
                '计算每个孔位的浓度, 我们放在特别的函数中执行
                If IsDataFitted = True Then
                    ' The per-well conversion runs only after a successful fit; otherwise
                    ' FinialData_VL keeps its earlier contents.
                    lf.CalculateFinialData(FinialData_OD, FinialData_VL, CurrentSolution.WithB_B0, fl)
                End If
            Case enuCalMethod.M_Polynomial_A '三次回归
                If Not LoadStd_OD(CurrentSolution) Then IsDataFitted = False : Exit Select
                Dim pf As New clsPolynomial
                Dim nStd As Integer
                nStd = StdList.Length
                ' PointF stores Single values, so the standards enter the cubic fit at single
                ' precision. Curve A puts the mean OD on X and the concentration on Y.
                Dim XY(nStd - 1) As System.Drawing.PointF
                For i = 0 To nStd - 1
                    XY(i).X = StdList(i).ODValue
                    XY(i).Y = StdList(i).TargetValue
                Next i
                ' 4 is the number of coefficients: a cubic with its constant term.
                IsDataFitted = pf.CurveFit(XY, enuCalMethod.M_Polynomial_A, 4)
                R2 = pf.R2
                a = pf.a
                GongShi = pf.GongShi
                GongShiMemo = pf.GongShiMemo
                OtherMemo = ""
                AxisNameX = pf.AxisNameX
                AxisNameY = pf.AxisNameY
                SSE = pf.SSE
                CalCutOff() 'CO值的计算也依赖于标准浓度，因此放这儿
                If IsDataFitted = True Then
                    pf.CalculateFinialData(FinialData_OD, FinialData_VL, enuCalMethod.M_Polynomial_A)
                End If
            Case enuCalMethod.M_Polynomial_B '三次回归
                If Not LoadStd_OD(CurrentSolution) Then IsDataFitted = False : Exit Select
                Dim pf As New clsPolynomial
                Dim nStd As Integer
                nStd = StdList.Length
                ' Curve B swaps the axes, concentration on X and OD on Y, so each well's
                ' concentration must later be found by solving the cubic.
                Dim XY(nStd - 1) As System.Drawing.PointF
                For i = 0 To nStd - 1
                    XY(i).X = StdList(i).TargetValue
                    XY(i).Y = StdList(i).ODValue
                Next i
                IsDataFitted = pf.CurveFit(XY, enuCalMethod.M_Polynomial_B, 4)
                R2 = pf.R2
                a = pf.a
                GongShi = pf.GongShi
                GongShiMemo = pf.GongShiMemo
                OtherMemo = ""
                AxisNameX = pf.AxisNameX
                AxisNameY = pf.AxisNameY
                SSE = pf.SSE
                CalCutOff() 'CO值的计算也依赖于标准浓度，因此放这儿
                If IsDataFitted = True Then
                    pf.CalculateFinialData(FinialData_OD, FinialData_VL, enuCalMethod.M_Polynomial_B)
                End If

            Case enuCalMethod.M_LogitLog
                If Not LoadStd_OD(CurrentSolution) Then IsDataFitted = False : Exit Select
                Dim lf As New clsLogit_logFitting
                IsDataFitted = lf.CurveFit(StdList)

                R2 = lf.R2
                a = lf.a
                OD_0 = lf.OD_0
                GongShi = lf.GongShi
                GongShiMemo = lf.GongShiMemo
                OtherMemo = ""
                AxisNameX = lf.AxisNameX
                AxisNameY = lf.AxisNameY
                SSE = lf.SSE
                CalCutOff() 'CO值的计算也依赖于标准浓度，因此放这儿
                '计算每个孔位的浓度
                If IsDataFitted = True Then
                    lf.CalculateFinialData(FinialData_OD, FinialData_VL)
                End If

            Case enuCalMethod.M_4PL_A
                If Not LoadStd_OD(CurrentSolution) Then IsDataFitted = False : Exit Select
                Dim lf4 As New clsLM_Logistic4_A
                ' 数据在这里提前存放就可以尽量和allfun函数原来类似方便手写
                Dim nStd As Integer = StdList.Length
                ' The arrays get nStd + 1 slots and are filled from index 1; index 0 stays 0 and
                ' unused, matching the 1-based indexing of the four-parameter classes.
                Dim StdX(nStd) As Double
                Dim StdY(nStd) As Double
                For i = 1 To nStd
                    StdX(i) = StdList(i - 1).TargetValue '浓度
                    StdY(i) = StdList(i - 1).ODValue '从0孔位开始计数
                Next i

                ' CurveFit sorts StdX and StdY in place by concentration, can show message boxes,
                ' and sets FittingData.
                IsDataFitted = lf4.CurveFit(StdX, StdY)

                R2 = lf4.R2
                a = lf4.a
                GongShi = lf4.GongShi
                GongShiMemo = lf4.GongShiMemo
                ' OtherMemo is read again after CalculateFinialData, which appends the wells whose
                ' concentration could not be computed.
                OtherMemo = lf4.OtherMemo
                AxisNameX = lf4.AxisNameX
                AxisNameY = lf4.AxisNameY
                SSE = lf4.SSE
                CalCutOff() 'CO值的计算也依赖于标准浓度，因此放这儿
                '计算每个孔位的浓度
                If IsDataFitted = True Then lf4.CalculateFinialData(FinialData_OD, FinialData_VL)
                OtherMemo = lf4.OtherMemo
            Case enuCalMethod.M_4PL_B

                If Not LoadStd_OD(CurrentSolution) Then IsDataFitted = False : Exit Select
                ' Same flow as four-parameter A with the B model; here OtherMemo is taken only
                ' after the per-well pass.
                Dim lf4 As New clsLM_Logistic4_B
                ' 数据在这里提前存放就可以尽量和allfun函数原来类似方便手写
                Dim nStd As Integer = StdList.Length
                Dim StdX(nStd) As Double
                Dim StdY(nStd) As Double
                For i = 1 To nStd
                    StdX(i) = StdList(i - 1).TargetValue '浓度
                    StdY(i) = StdList(i - 1).ODValue '从0孔位开始计数
                Next i
                IsDataFitted = lf4.CurveFit(StdX, StdY)

                R2 = lf4.R2
                a = lf4.a
                GongShi = lf4.GongShi
                GongShiMemo = lf4.GongShiMemo
                AxisNameX = lf4.AxisNameX
                AxisNameY = lf4.AxisNameY
                SSE = lf4.SSE
                CalCutOff() 'CO值的计算也依赖于标准浓度，因此放这儿
                '计算每个孔位的浓度
                If IsDataFitted = True Then lf4.CalculateFinialData(FinialData_OD, FinialData_VL)
                OtherMemo = lf4.OtherMemo
        End Select

        ' Stays empty when the solution lists no CV wells.
        Dim CVInfo As String = ""
        '所有内容已经计算出，下面是一些统计计算，不占用全局变量
        If CurrentSolution.CVList <> "" Then
            '计算CV值在拟合后，再计算
            'CV值计算
            CVWells = CurrentSolution.CVList.Split(","c)
            ' CVList is a comma-separated well list such as "A1,A2,A3", parsed like the standards:
            ' letter minus 'A' for the row, number minus 1 for the column.
            CVCount = CVWells.Length
            '提取质控品的AbsData
            ReDim EiaData(CVCount - 1)
            ReDim ConcentrationData(CVCount - 1)
            For i = 0 To CVCount - 1
                EiaRow = Asc(CVWells(i).Chars(0)) - 65
                EiaCol = Convert.ToInt32(Mid(CVWells(i), 2)) - 1
                EiaData(i) = FinialData_OD(EiaRow, EiaCol)
                ConcentrationData(i) = FinialData_VL(EiaRow, EiaCol)  '浓度数据
            Next i
            ' Example: ODs 1, 2 and 3 give CV 0.5, shown as "CV(OD)：50%".
            ODCV = CalculateCV(EiaData) * 100
            CVInfo = "CV(OD)：" & Math.Round(ODCV, 2) & "%"
            ' The concentration CV is added only for the curve methods, where FinialData_VL holds
            ' concentrations.
            If CurrentSolution.DataFitting <> enuCalMethod.M_None AndAlso CurrentSolution.DataFitting <> enuCalMethod.M_S_CO Then
                ConcentrationCV = CalculateCV(ConcentrationData) * 100
                CVInfo = CVInfo & vbTab & "CV(浓度)：" & Math.Round(ConcentrationCV, 2) & "%"
            End If
        End If
        '设置曲线层中的小窗口中显示的标准曲线说明信息（不算具体数据）
        If GongShi <> "" Then
            CalInfo = CalInfo & "标准曲线：" & GongShi & vbCrLf
            CalInfo = CalInfo & "R2=" & Math.Round(R2, EPS_Num) & vbTab & "SSE=" & Math.Round(SSE, EPS_Num) & vbCrLf
            CalInfo = CalInfo & "注：" & vbTab & GongShiMemo & vbCrLf
            CalInfo &= vbCrLf '两个换行

            Dim strStd As String = "标准浓度：   " & vbTab '如果改变后面的个数，必须同时改变前面的个数
            Dim strOD As String = "OD均值：     " & vbTab
            Dim strX As String = "曲线拟合X值：" & vbTab
            Dim strY As String = "曲线拟合Y值：" & vbTab

            Select Case CurrentSolution.DataFitting
                Case enuCalMethod.M_None, enuCalMethod.M_S_CO
                Case enuCalMethod.M_Linear, enuCalMethod.M_Polynomial_A, enuCalMethod.M_Polynomial_B
                    For i = 0 To StdList.Length - 1
                        strStd &= Math.Round(StdList(i).TargetValue, EPS_OD) & vbTab
                        strOD &= Math.Round(StdList(i).ODValue, EPS_OD) & vbTab
                        ' Linear fits leave out standards whose log transform is undefined, so
                        ' FittingData can be shorter than StdList; the guard stops at its end.
                        If i < FittingData.Length Then
                            strX &= Math.Round(FittingData(i).X, EPS_OD) & vbTab
                            strY &= Math.Round(FittingData(i).Y, EPS_OD) & vbTab
                        End If
                    Next
                Case enuCalMethod.M_LogitLog
                    ' Logit-log FittingData has one point per nonzero standard in StdList order,
                    ' so FitIndex advances only on nonzero standards and zero standards get empty
                    ' X and Y cells.
                    Dim FitIndex As Integer = 0
                    For i = 0 To StdList.Length - 1
                        strStd &= Math.Round(StdList(i).TargetValue, EPS_OD) & vbTab
                        strOD &= Math.Round(StdList(i).ODValue, EPS_OD) & vbTab
                        If StdList(i).TargetValue <> 0 Then
                            strX &= Math.Round(FittingData(FitIndex).X, EPS_OD) & vbTab
                            strY &= Math.Round(FittingData(FitIndex).Y, EPS_OD) & vbTab
                            FitIndex += 1
                        Else
                            strX &= vbTab
                            strY &= vbTab
                        End If
                    Next
                Case enuCalMethod.M_4PL_A, enuCalMethod.M_4PL_B
                    For i = 0 To StdList.Length - 1
                        strStd &= Math.Round(StdList(i).TargetValue, EPS_OD) & vbTab
                        strOD &= Math.Round(StdList(i).ODValue, EPS_OD) & vbTab
                        ' The four-parameter CurveFit sorted FittingData by concentration, while
                        ' StdList keeps its own order.
                        strX &= Math.Round(FittingData(i).X, EPS_OD) & vbTab
                        strY &= Math.Round(FittingData(i).Y, EPS_OD) & vbTab
                    Next
            End Select

            ' Trim removes the trailing tab of each row.
            CalInfo = CalInfo & strStd.Trim & vbCrLf
            CalInfo = CalInfo & strOD.Trim & vbCrLf
            CalInfo = CalInfo & strX.Trim & vbCrLf
            CalInfo &= strY.Trim
        End If


        ' The control means, cutoff and CV line are placed before the curve section built above.
        CalInfo = "阴性均值：" & Math.Round(NC, EPS_OD) & vbTab & _
                  "阳性均值：" & Math.Round(PC, EPS_OD) & vbTab & _
                  "空白均值：" & Math.Round(ABS, EPS_OD) & vbTab & _
                  "Cutoff值：" & Math.Round(CutOffValue, EPS_OD) & vbCrLf & _
                  CVInfo & vbCrLf & CalInfo

        ' OtherMemo carries the per-well warnings from the four-parameter classes.
        CalInfo = CalInfo & vbCrLf & OtherMemo
        Return True
    End Function

    '四参数拟合A: Y = A + C / [1 + exp{-B(X - D)}]，采用Levenberg-Marquardt算法
    Public Class clsLM_Logistic4_A
        ''' <summary>
        ''' Parameters A, B, C, D of the model in a(1)..a(4); a(0) is allocated but not used, like
        ''' every array in this class, which counts from 1.
        ''' </summary>
        Public a() As Double
        Public R2 As Double
        Public GongShi As String
        Public GongShiMemo As String
        ''' <summary>
        ''' Collects the list of wells whose concentration could not be computed;
        ''' CalculateFinialData appends to it.
        ''' </summary>
        Public OtherMemo As String
        Public AxisNameX As String
        Public AxisNameY As String
        Public SSE As Double
        Public R2_Adj As Double
        ''' <summary>
        ''' X and Y refer to the same arrays CurveFit received, after sorting, with data in slots
        ''' 1..m.
        ''' </summary>
        Friend X() As Double
        Friend Y() As Double
        ''' <summary>
        ''' m is the number of standards (points) and n the number of parameters, 4.
        ''' </summary>
        Friend m As Integer
        Friend n As Integer
        Friend Const one As Double = 1.0
        Friend Const p05 As Double = 0.05
        Friend Const p1 As Double = 0.1
        Friend Const p5 As Double = 0.5
        Friend Const p25 As Double = 0.25
        Friend Const p75 As Double = 0.75
        Friend Const p001 As Double = 0.001
        Friend Const p0001 As Double = 0.0001
        Friend Const zero As Double = 0.0
        ''' <summary>
        ''' 2^−52, the spacing of doubles near 1, used in the convergence and precision tests.
        ''' </summary>
        Friend Const MachineEpsilon As Double = 2.2204460492503131E-16
        ''' <summary>
        ''' Double.Epsilon is the smallest positive double, used as a floor for the damping
        ''' parameter.
        ''' </summary>
        Friend Const DoubleEpsilon As Double = Double.Epsilon

        ''' <summary>
        ''' Fits the model to 1-based DataX (concentration) and DataY (OD) by Levenberg–Marquardt
        ''' from the start values of InitialParameters. It returns True and fills R2, SSE and the
        ''' formula text only when the solver converged or hit its evaluation limit.
        ''' </summary>
        Public Function CurveFit(ByRef DataX() As Double, ByRef DataY() As Double) As Boolean
            ' Slot 0 is unused, so Length − 1 is the point count.
            m = DataX.Length - 1
            n = 4
            Dim fjac(,) As Double
            Dim fvec() As Double
            Dim info As Integer
            Dim ipvt(n) As Integer
            Dim temp, temp2 As Double
            ' 0.0001 becomes both the relative tolerance on the sum of squares and on the
            ' parameter step in lmder1.
            Dim tol As Double = p0001
            ReDim fvec(m)
            ReDim fjac(m, n)
            Dim i, j, k As Integer
            '按浓度从小到大排序
            For i = 1 To m
                For j = i + 1 To m
                    If DataX(j) < DataX(i) Then
                        temp = DataX(i)
                        DataX(i) = DataX(j)
                        DataX(j) = temp
                        temp2 = DataY(i)
                        DataY(i) = DataY(j)
                        DataY(j) = temp2
                    End If
                Next
            Next
            X = DataX
            Y = DataY
            ' FittingData is 0-based, so point k goes to slot k − 1.
            ReDim FittingData(m - 1)
            For k = 1 To m
                FittingData(k - 1).X = DataX(k)
                FittingData(k - 1).Y = DataY(k)
            Next
            ReDim a(n)
            ' InitialParameters is Overridable, so the B subclass supplies its own start values
            ' here.
            InitialParameters(a, DataX, DataY)
            ' lmder1 refines a() in place; info reports why it stopped.
            lmder1(m, n, a, fvec, fjac, tol, info, ipvt)
            Select Case info
                Case -1
                    MsgBox("Users FCN returned INFO = " & -info)
                    Return False
                ' info 0 also results when there are fewer standards than the four parameters,
                ' because lmder1 then returns before fitting.
                Case 0
                    MsgBox("拟合初始参数有误！", MsgBoxStyle.Information, "拟合出错")
                    Return False
                ' 1, 2 and 3 mean convergence on the sum of squares, on the parameter step, or
                ' both.
                Case 1, 2, 3
                    CalOtherParmaters()
                    Return True
                Case 4
                    MsgBox("Residuals orthogonal to the Jacobian" & vbCrLf & "There may be an error in FCN")
                    Return False
                Case 5
                    ' Hitting the evaluation limit still keeps the last parameters, after a
                    ' warning.
                    MsgBox("拟合次数超出上限，拟合结果可能不正确！", MsgBoxStyle.Information, "拟合出错")
                    CalOtherParmaters()
                    Return True
                ' 6 and 7 mean the tolerance is too small for further progress at double
                ' precision.
                Case 6, 7
                    MsgBox("TOL设置的值太小！")
                    Return False
                Case Else
                    MsgBox("INFO =" & info, MsgBoxStyle.Critical, "未知错误")
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Start values from the data range: A at the lowest OD, C spanning to the highest OD, D at
        ''' the middle of the concentrations and B = 2/range. Example: concentrations 0 to 100 and
        ''' ODs 0.05 to 2.05 give A = 0.05, C = 2, B = 0.02, D = 50.
        ''' </summary>
        Public Overridable Sub InitialParameters(ByRef P() As Double, ByRef DataX() As Double, ByRef DataY() As Double)
            Dim XMax, YMax As Double
            Dim XMin As Double = DataX(1)
            XMax = DataX(1)
            Dim YMin As Double = DataY(1)
            YMax = DataY(1)
            For i As Integer = 1 To m
                If XMin > DataX(i) Then XMin = DataX(i)
                If XMax < DataX(i) Then XMax = DataX(i)
                If YMin > DataY(i) Then YMin = DataY(i)
                If YMax < DataY(i) Then YMax = DataY(i)
            Next
            P(1) = YMin
            P(3) = YMax - P(1)
            P(2) = 2 / (XMax - XMin)
            P(4) = 0.5 * (XMax + XMin)
        End Sub

        ''' <summary>
        ''' Inverts the fitted model for each of the 96 wells into Con; wells where the inversion is
        ''' undefined get 0 and are listed in OtherMemo, which is shown once in a message box.
        ''' </summary>
        Public Overridable Function CalculateFinialData(ByRef OD(,) As Double, ByRef Con(,) As Double) As Boolean
            Dim Value As Double
            Dim ErrWells As String
            Dim ODValue As Double
            Dim RowName As String = "ABCDEFGH"
            ErrWells = ""
            Try
                Dim row, col As Integer
                For row = 0 To 7
                    For col = 0 To 11
                        ODValue = OD(row, col)
                        ' An OD equal to A would divide by zero.
                        If ODValue <> a(1) Then
                            Value = a(3) / (ODValue - a(1)) - 1
                            ' The log needs a positive argument, which holds for an OD between A
                            ' and A + C.
                            If Value > 0 Then
                                Value = -Math.Log(Value) / a(2) + a(4)
                            Else
                                Value = 0
                                ' RowName(row) is the row letter, so row 1, column 4 is listed as
                                ' "B5;".
                                ErrWells = ErrWells & RowName(row) & (col + 1) & ";"
                            End If
                        Else
                            Value = 0
                            ErrWells = ErrWells & RowName(row) & (col + 1) & ";"
                        End If
                        Con(row, col) = Value
                    Next
                Next
                If ErrWells.Length > 0 Then
                    OtherMemo = OtherMemo & "下列数值在计算过程中发生溢出，结果可能有误：" & vbCrLf & ErrWells
                    MsgBox(OtherMemo, MsgBoxStyle.Critical, "浓度计算出错")
                End If
                CalculateFinialData = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "浓度计算出错")
                CalculateFinialData = False
            End Try
        End Function

        '计算残差(iflag=1)或雅可比矩阵(iflag=2)
        Public Overridable Sub fcn(ByVal m As Integer, ByVal n As Integer, ByRef p() As Double, ByRef fvec() As Double, ByRef fjac(,) As Double, ByRef iflag As Integer)
            Dim ExpTerm As Double
            Dim i As Integer
            Dim Ratio As Double
            ' iflag 1 asks for residuals Y − model in fvec; iflag 2 asks for the Jacobian of those
            ' residuals in fjac, so each column is minus the model's derivative.
            If iflag = 1 Then
                For i = 1 To m
                    ' Residual for point i with A = p(1), B = p(2), C = p(3), D = p(4).
                    fvec(i) = Y(i) - p(1) - p(3) / (one + Math.Exp(-p(2) * (X(i) - p(4))))
                Next
            ElseIf iflag = 2 Then
                For i = 1 To m
                    ' With E = exp(−B(X − D)) and R = 1/(1 + E): ∂model/∂A = 1, ∂/∂B = C·R²·(X −
                    ' D)·E, ∂/∂C = R, ∂/∂D = −C·R²·B·E; the four columns are the negatives of
                    ' these.
                    fjac(i, 1) = -one
                    ExpTerm = Math.Exp(-p(2) * (X(i) - p(4)))
                    Ratio = one / (one + ExpTerm)
                    fjac(i, 2) = -p(3) * Ratio ^ 2 * (X(i) - p(4)) * ExpTerm
                    fjac(i, 3) = -Ratio
                    fjac(i, 4) = p(3) * Ratio ^ 2 * ExpTerm * p(2)
                Next
            End If
        End Sub

        ''' <summary>
        ''' R2 = 1 − SSE/SST over the m standards, then the formula text with the fitted numbers.
        ''' </summary>
        Public Overridable Sub CalOtherParmaters()
            Dim YMean, Residual, SST As Double
            Dim SSEValue As Double = 0
            R2 = 0
            YMean = 0
            SST = 0
            Dim YFit As Double
            Dim i As Integer
            For i = 1 To m
                YFit = a(1) + a(3) / (1 + Math.Exp(-a(2) * (X(i) - a(4))))
                Residual = YFit - Y(i)
                SSEValue += Residual ^ 2
                YMean += Y(i) / m
                SST += Y(i) * Y(i)
            Next
            ' Σy² − m·mean² equals the sum of squared deviations from the mean.
            SST -= YMean * YMean * m
            R2 = 1 - SSEValue / SST
            SSE = SSEValue
            GongShi = "Y = A + C / [1 + exp{-B(X - D)}]"
            ' The numbers contain no A–D letters, so replacing the placeholders one after another
            ' cannot clash.
            GongShi = GongShi.Replace("A", Math.Round(a(1), EPS_Num))
            GongShi = GongShi.Replace("B", Math.Round(a(2), EPS_Num))
            GongShi = GongShi.Replace("C", Math.Round(a(3), EPS_Num))
            GongShi = GongShi.Replace("D", Math.Round(a(4), EPS_Num))
            ' Tidies signs after substitution: "+ -" becomes a minus, "- -" a plus, and "--" (from
            ' −B with B negative) disappears, so B = −0.5 gives "exp{0.5(X - ...)}".
            GongShi = GongShi.Replace("+ -", " - ")
            GongShi = GongShi.Replace("- -", " + ")
            GongShi = GongShi.Replace("--", "")
            GongShiMemo = "X=浓度,Y=OD"
            AxisNameX = "X(浓度)"
            AxisNameY = "Y(OD)"
        End Sub

        ''' <summary>
        ''' Driver for lmder: evaluation limit 100·(n + 1) = 500 for four parameters, tol as both
        ''' ftol and xtol, gtol 0, automatic scaling (mode 1) and no progress calls.
        ''' </summary>
        Private Sub lmder1(ByVal m As Integer, ByVal n As Integer, ByRef xv() As Double, ByRef fvec() As Double, ByRef fjac(,) As Double, ByVal tol As Double, ByRef info As Integer, ByRef ipvt() As Integer)
            Dim factor As Double = 100.0
            Dim ftol, gtol As Double
            Dim maxfev, mode, nfev, njev, nprint As Integer
            Dim xtol As Double
            info = 0
            ' Bad input, including fewer points than parameters, returns with info 0.
            If n <= 0 Or m < n Or tol < zero Then
                Exit Sub
            End If
            maxfev = 100 * (n + 1)
            ftol = tol
            xtol = tol
            gtol = zero
            mode = 1
            nprint = 0
            lmder(m, n, xv, fvec, fjac, ftol, xtol, gtol, maxfev, mode, factor, nprint, info, nfev, njev, ipvt)
            ' lmder's 8 (gtol too small) is reported as 4.
            If info = 8 Then info = 4
        End Sub

        ''' <summary>
        ''' Levenberg–Marquardt with a trust region. Each outer pass takes a new Jacobian and its
        ''' pivoted QR factors; the inner loop asks lmpar for a step within the bound delta, tries
        ''' it, and shrinks or grows delta from the ratio of actual to predicted reduction until a
        ''' step is accepted or a stopping test sets info.
        ''' </summary>
        Private Sub lmder(ByVal m As Integer, ByVal n As Integer, ByRef xv() As Double, ByRef fvec() As Double, ByRef fjac(,) As Double, ByVal ftol As Double, ByVal xtol As Double, ByRef gtol As Double, ByRef maxfev As Integer, ByVal mode As Integer, ByVal factor As Double, ByVal nprint As Integer, ByRef info As Integer, ByRef nfev As Integer, ByRef njev As Integer, ByRef ipvt() As Integer)
            Dim delta, temp, xnorm As Double
            Dim actred As Double
            ' Work arrays are 1-based like the data; diag holds the scale of each parameter.
            Dim diag(n) As Double
            Dim dirder, epsmch, fnorm, fnorm1, gnorm As Double
            Dim i, iflag, iter, j, l As Integer
            Dim par, pnorm, prered As Double
            Dim qtf(n) As Double
            Dim ratio, sum, temp1, temp2 As Double
            Dim wa1(n) As Double
            Dim wa2(n) As Double
            Dim wa3(n) As Double
            Dim wa4(m) As Double
            epsmch = MachineEpsilon
            info = 0
            iflag = 0
            nfev = 0
            njev = 0
            If n <= 0 Or m < n Or ftol < 0 Or xtol < 0 Or gtol < 0 Or maxfev <= 0 Or factor <= 0 Then GoTo Finish
            ' lmder1 always passes mode 1, so the check on caller-supplied scales does not apply.
            If mode = 2 Then
                For j = 1 To n
                    If diag(j) <= 0 Then GoTo Finish
                Next
            End If
            iflag = 1
            ' Residuals at the starting parameters; fnorm is their Euclidean norm.
            fcn(m, n, xv, fvec, fjac, iflag)
            nfev = 1
            If iflag < 0 Then GoTo Finish
            fnorm = enorm(m, fvec)
            par = 0
            iter = 1
            Do
                iflag = 2
                ' With iflag 2 fcn fills fjac at xv and leaves fvec alone.
                fcn(m, n, xv, fvec, fjac, iflag)
                njev += 1
                If iflag < 0 Then Exit Do
                ' lmder1 passes nprint 0, so this block and the one at Finish do not run.
                If nprint > 0 Then
                    iflag = 0
                    If (iter - 1) Mod nprint = 0 Then fcn(m, n, xv, fvec, fjac, iflag)
                    If iflag < 0 Then Exit Do
                End If
                ' After qrfac, fjac holds R above the diagonal and the Householder vectors on and
                ' below it, wa1 holds R's diagonal and wa2 the Jacobian's column norms; ipvt
                ' records the column order.
                qrfac(m, n, fjac, True, ipvt, wa1, wa2)
                If iter = 1 Then
                    ' On the first pass each parameter's scale is its column norm (1 for a zero
                    ' column), and the initial bound delta is factor times the scaled parameter
                    ' norm, or factor itself when that norm is 0.
                    If mode <> 2 Then
                        For j = 1 To n
                            diag(j) = wa2(j)
                            If wa2(j) = 0 Then diag(j) = 1
                        Next
                    End If
                    For j = 1 To n
                        wa3(j) = diag(j) * xv(j)
                    Next
                    xnorm = enorm(n, wa3)
                    delta = factor * xnorm
                    If delta = 0 Then delta = factor
                End If
                ' Applies the stored Householder reflections to the residuals so that qtf holds
                ' the first n entries of Qᵀf; fjac(j, j) is then overwritten with R's diagonal,
                ' leaving R in the upper triangle.
                For i = 1 To m
                    wa4(i) = fvec(i)
                Next
                For j = 1 To n
                    If fjac(j, j) <> 0 Then
                        sum = 0
                        For i = j To m
                            sum += fjac(i, j) * wa4(i)
                        Next
                        temp = -sum / fjac(j, j)
                        For i = j To m
                            wa4(i) = wa4(i) + fjac(i, j) * temp
                        Next
                    End If
                    fjac(j, j) = wa1(j)
                    qtf(j) = wa4(j)
                Next
                ' gnorm is the largest cosine between the residual vector and a Jacobian column;
                ' with gtol 0 it stops the fit only when that is exactly 0 or the residual itself
                ' is 0.
                gnorm = 0
                If fnorm <> 0 Then
                    For j = 1 To n
                        l = ipvt(j)
                        If wa2(l) = 0 Then Continue For
                        sum = 0
                        For i = 1 To j
                            sum += fjac(i, j) * (qtf(i) / fnorm)
                        Next
                        gnorm = Math.Max(gnorm, Math.Abs(sum / wa2(l)))
                    Next
                End If
                If gnorm <= gtol Then info = 4
                If info <> 0 Then Exit Do
                ' Scales never shrink: each keeps the largest column norm seen.
                If mode <> 2 Then
                    For j = 1 To n
                        diag(j) = Math.Max(diag(j), wa2(j))
                    Next
                End If
                Do
                    ' lmpar returns the damping par and a step whose scaled length is close to
                    ' delta; negated it becomes the step p, and wa2 = x + p is the trial point.
                    lmpar(n, fjac, ipvt, diag, qtf, delta, par, wa1, wa2)
                    For j = 1 To n
                        wa1(j) = -wa1(j)
                        wa2(j) = xv(j) + wa1(j)
                        wa3(j) = diag(j) * wa1(j)
                    Next
                    pnorm = enorm(n, wa3)
                    ' On the first pass the bound is cut to the length of the first step.
                    If iter = 1 Then delta = Math.Min(delta, pnorm)
                    iflag = 1
                    ' Trial residuals go into wa4 so that fvec keeps the current ones until the
                    ' step is accepted.
                    fcn(m, n, wa2, wa4, fjac, iflag)
                    nfev += 1
                    If iflag < 0 Then GoTo Finish
                    fnorm1 = enorm(m, wa4)
                    actred = -1
                    ' Actual relative reduction of the squared residual norm; a trial norm ten or
                    ' more times the current one is scored −1 instead.
                    If p1 * fnorm1 < fnorm Then actred = 1 - (fnorm1 / fnorm) ^ 2
                    ' wa3 = R times the permuted step, so temp1² is the reduction predicted by the
                    ' linear model and temp2² the part due to damping.
                    For j = 1 To n
                        wa3(j) = 0
                        l = ipvt(j)
                        temp = wa1(l)
                        For i = 1 To j
                            wa3(i) = wa3(i) + fjac(i, j) * temp
                        Next
                    Next
                    temp1 = enorm(n, wa3) / fnorm
                    temp2 = Math.Sqrt(par) * pnorm / fnorm
                    ' prered is the predicted relative reduction and dirder the directional
                    ' derivative used to scale the bound when the actual reduction is negative.
                    prered = temp1 ^ 2 + temp2 ^ 2 / p5
                    dirder = -(temp1 ^ 2 + temp2 ^ 2)
                    ratio = 0
                    If prered <> 0 Then ratio = actred / prered
                    ' Poor agreement (ratio ≤ 0.25) shrinks delta and raises par by the same
                    ' factor, never below 0.1. Example: ratio 0.1 with actred ≥ 0 gives temp 0.5,
                    ' so delta becomes half of the smaller of delta and 10·pnorm and par doubles.
                    If ratio <= p25 Then
                        If actred >= 0 Then temp = p5
                        If actred < 0 Then temp = p5 * dirder / (dirder + p5 * actred)
                        If p1 * fnorm1 >= fnorm Or temp < p1 Then temp = p1
                        delta = temp * Math.Min(delta, pnorm / p1)
                        par = par / temp
                    ElseIf Not (par <> 0 And ratio < p75) Then
                        delta = pnorm / p5
                        par = p5 * par
                    End If
                    ' A step is accepted when it achieved at least 0.0001 of the predicted
                    ' reduction; only then are x, fvec, xnorm and fnorm updated and iter counted.
                    If Not (ratio < p0001) Then
                        For j = 1 To n
                            xv(j) = wa2(j)
                            wa2(j) = diag(j) * xv(j)
                        Next
                        For i = 1 To m
                            fvec(i) = wa4(i)
                        Next
                        xnorm = enorm(n, wa2)
                        fnorm = fnorm1
                        iter += 1
                    End If
                    ' info 1: actual and predicted relative reductions both within ftol; 2: the
                    ' bound within xtol of the scaled parameter norm; 3: both at once.
                    If Math.Abs(actred) <= ftol And prered <= ftol And p5 * ratio <= 1 Then info = 1
                    If delta <= xtol * xnorm Then info = 2
                    If Math.Abs(actred) <= ftol And prered <= ftol And p5 * ratio <= 1 And info = 2 Then info = 3
                    If info <> 0 Then GoTo Finish
                    ' 5 is the evaluation limit; 6, 7 and 8 mean ftol, xtol and gtol are below
                    ' machine precision.
                    If nfev >= maxfev Then info = 5
                    If Math.Abs(actred) <= epsmch And prered <= epsmch And p5 * ratio <= 1 Then info = 6
                    If delta <= epsmch * xnorm Then info = 7
                    If gnorm <= epsmch Then info = 8
                    If info <> 0 Then GoTo Finish
                Loop While ratio < p0001
            Loop
Finish:
            If iflag < 0 Then info = iflag
            iflag = 0
            If nprint > 0 Then
                fcn(m, n, xv, fvec, fjac, iflag)
            End If
        End Sub

        ''' <summary>
        ''' Finds the damping par for which the scaled step ‖D·x‖ is within 10% of delta, x solving
        ''' the damped least-squares problem built from R, Qᵀb and D. On return xv holds the step
        ''' and sdiag the diagonal from qrsolv.
        ''' </summary>
        Private Sub lmpar(ByRef n As Integer, ByRef r(,) As Double, ByRef ipvt() As Integer, ByRef diag() As Double, ByRef qtb() As Double, ByRef delta As Double, ByRef par As Double, ByRef xv() As Double, ByRef sdiag() As Double)
            Dim dwarf, dxnorm, fp, gnorm As Double
            Dim i, iter, j, jm1, jp1, k, l, nsing As Integer
            Dim parc, parl, paru, sum, temp As Double
            Dim wa1(n) As Double
            Dim wa2(n) As Double
            dwarf = DoubleEpsilon
            ' The undamped Gauss–Newton step comes first: back substitution with R on Qᵀb, where
            ' the first zero on R's diagonal makes the system rank-deficient and the components
            ' from there on are set to 0.
            nsing = n
            For j = 1 To n
                wa1(j) = qtb(j)
                If r(j, j) = 0 And nsing = n Then nsing = j - 1
                If nsing < n Then wa1(j) = 0
            Next
            For k = 1 To nsing
                j = nsing - k + 1
                wa1(j) = wa1(j) / r(j, j)
                temp = wa1(j)
                jm1 = j - 1
                For i = 1 To jm1
                    wa1(i) = wa1(i) - r(i, j) * temp
                Next
            Next
            ' ipvt maps the pivoted order back to parameter order.
            For j = 1 To n
                l = ipvt(j)
                xv(l) = wa1(j)
            Next
            iter = 0
            For j = 1 To n
                wa2(j) = diag(j) * xv(j)
            Next
            dxnorm = enorm(n, wa2)
            fp = dxnorm - delta
            ' When the undamped step already fits (‖D·x‖ − delta ≤ 0.1·delta) par is returned as
            ' 0.
            If Not (fp <= p1 * delta) Then
                parl = 0
                ' With R of full rank, a Newton step on fp gives a lower bound parl; otherwise
                ' parl stays 0.
                If nsing >= n Then
                    For j = 1 To n
                        l = ipvt(j)
                        wa1(j) = diag(l) * (wa2(l) / dxnorm)
                    Next
                    For j = 1 To n
                        sum = 0
                        For i = 1 To j - 1
                            sum += r(i, j) * wa1(i)
                        Next
                        wa1(j) = (wa1(j) - sum) / r(j, j)
                    Next
                    temp = enorm(n, wa1)
                    parl = fp / delta / temp / temp
                End If
                ' Upper bound paru = ‖(RᵀQᵀb) divided by D‖/delta, replaced by a tiny positive
                ' value when that norm is 0.
                For j = 1 To n
                    sum = 0
                    For i = 1 To j
                        sum += r(i, j) * qtb(i)
                    Next
                    l = ipvt(j)
                    wa1(j) = sum / diag(l)
                Next
                gnorm = enorm(n, wa1)
                paru = gnorm / delta
                If paru = 0 Then paru = dwarf / Math.Min(delta, p1)
                ' The incoming par is clamped into [parl, paru]; a zero result starts from
                ' gnorm/dxnorm.
                par = Math.Max(par, parl)
                par = Math.Min(par, paru)
                If par = 0 Then par = gnorm / dxnorm
                ' Each pass solves the damped problem with sqrt(par)·D through qrsolv, then
                ' applies a Newton correction parc and tightens parl or paru by the sign of fp.
                Do
                    iter += 1
                    If par = 0 Then par = Math.Max(dwarf, p001 * paru)
                    temp = Math.Sqrt(par)
                    For j = 1 To n
                        wa1(j) = temp * diag(j)
                    Next
                    qrsolv(n, r, ipvt, wa1, qtb, xv, sdiag)
                    For j = 1 To n
                        wa2(j) = diag(j) * xv(j)
                    Next
                    dxnorm = enorm(n, wa2)
                    temp = fp
                    fp = dxnorm - delta
                    ' And binds tighter than Or, so the middle condition is "parl = 0 And fp <=
                    ' temp And temp < 0"; the loop also ends after 10 passes.
                    If Math.Abs(fp) <= p1 * delta Or parl = 0 And fp <= temp And temp < 0 Or iter = 10 Then Exit Do
                    For j = 1 To n
                        l = ipvt(j)
                        wa1(j) = diag(l) * (wa2(l) / dxnorm)
                    Next
                    ' Here r's strict lower triangle holds the factor qrsolv just built, not R.
                    For j = 1 To n
                        wa1(j) = wa1(j) / sdiag(j)
                        temp = wa1(j)
                        jp1 = j + 1
                        For i = jp1 To n
                            wa1(i) = wa1(i) - r(i, j) * temp
                        Next
                    Next
                    temp = enorm(n, wa1)
                    parc = fp / delta / temp / temp
                    If fp > 0 Then parl = Math.Max(parl, par)
                    If fp < 0 Then paru = Math.Min(paru, par)
                    par = Math.Max(parl, par + parc)
                Loop
            End If
            ' iter 0 means the undamped step was used, so par is reported as 0.
            If iter = 0 Then par = 0
        End Sub

        ''' <summary>
        ''' Householder QR with optional column pivoting of the m×n matrix a, overwritten in place;
        ''' acnorm gets the original column norms, rdiag the diagonal of R and ipvt the column
        ''' order.
        ''' </summary>
        Private Sub qrfac(ByVal m As Integer, ByVal n As Integer, ByRef a(,) As Double, ByVal pivot As Boolean, ByRef ipvt() As Integer, ByRef rdiag() As Double, ByRef acnorm() As Double)
            Dim ajnorm, epsmch As Double
            Dim i, j, jp1, k, kmax, minmn As Integer
            Dim sum, temp As Double
            Dim col() As Double
            Dim wa(n) As Double
            epsmch = MachineEpsilon
            ReDim col(m)
            For j = 1 To n
                For i = 1 To m
                    col(i) = a(i, j)
                Next
                acnorm(j) = enorm(m, col)
                rdiag(j) = acnorm(j)
                wa(j) = rdiag(j)
                If pivot Then ipvt(j) = j
            Next
            minmn = Math.Min(m, n)
            ' With pivoting, the remaining column of largest norm is swapped into place j.
            For j = 1 To minmn
                If pivot Then
                    kmax = j
                    For k = j To n
                        If rdiag(k) > rdiag(kmax) Then kmax = k
                    Next
                    If kmax <> j Then
                        For i = 1 To m
                            temp = a(i, j)
                            a(i, j) = a(i, kmax)
                            a(i, kmax) = temp
                        Next
                        rdiag(kmax) = rdiag(j)
                        wa(kmax) = wa(j)
                        k = ipvt(j)
                        ipvt(j) = ipvt(kmax)
                        ipvt(kmax) = k
                    End If
                End If
                If m - j + 1 >= 1 Then
                    ReDim col(m - j + 1)
                    For i = 1 To m - j + 1
                        col(i) = a(j + i - 1, j)
                    Next
                End If
                ' Norm of column j from row j down; a zero column is left as it is.
                ajnorm = enorm(m - j + 1, col)
                If ajnorm = 0 Then Continue For
                ' The sign follows a(j, j) so that adding 1 below does not cancel.
                If a(j, j) < 0 Then ajnorm = -ajnorm
                For i = j To m
                    a(i, j) = a(i, j) / ajnorm
                Next
                ' The scaled column with 1 added on the diagonal is the Householder vector, stored
                ' in place; the loop over k applies the reflection to the later columns.
                a(j, j) = a(j, j) + 1
                jp1 = j + 1
                For k = jp1 To n
                    sum = 0
                    For i = j To m
                        sum += a(i, j) * a(i, k)
                    Next
                    temp = sum / a(j, j)
                    For i = j To m
                        a(i, k) = a(i, k) - temp * a(i, j)
                    Next
                    ' The remaining norms are downdated with the new row of R; when rounding has
                    ' lost most of a norm it is recomputed from the column itself.
                    If Not pivot Or rdiag(k) = 0 Then Continue For
                    temp = a(j, k) / rdiag(k)
                    rdiag(k) = rdiag(k) * Math.Sqrt(Math.Max(0.0, 1 - temp ^ 2))
                    If p05 * (rdiag(k) / wa(k)) ^ 2 > epsmch Then Continue For
                    ReDim col(m - j)
                    For i = 1 To m - j
                        col(i) = a(i + jp1 - 1, k)
                    Next
                    rdiag(k) = enorm(m - j, col)
                    wa(k) = rdiag(k)
                Next
                ' R's diagonal is −ajnorm because of the sign choice above.
                rdiag(j) = -ajnorm
            Next
        End Sub

        ''' <summary>
        ''' Given R from qrfac, the permutation, a diagonal D and Qᵀb, solves the least-squares
        ''' problem with D·x = 0 appended as extra rows by rotating D into R with Givens rotations.
        ''' sdiag returns the new factor's diagonal, and its other entries go to r's strict lower
        ''' triangle.
        ''' </summary>
        Private Sub qrsolv(ByRef n As Integer, ByRef r(,) As Double, ByRef ipvt() As Integer, ByRef diag() As Double, ByRef qtb() As Double, ByRef xv() As Double, ByRef sdiag() As Double)
            Dim cosine, cotangent As Double
            Dim i, j, k, kp1, l, nsing As Integer
            Dim qtbpj, sine, sum, tangent, temp As Double
            Dim wa(n) As Double
            ' Copies R's upper triangle into the lower one and saves the diagonal in xv and Qᵀb in
            ' wa, so R's upper part stays intact for the caller.
            For j = 1 To n
                For i = j To n
                    r(i, j) = r(j, i)
                Next
                xv(j) = r(j, j)
                wa(j) = qtb(j)
            Next
            For j = 1 To n
                l = ipvt(j)
                If diag(l) = 0 Then Continue For
                For i = j To n
                    sdiag(i) = 0
                Next
                sdiag(j) = diag(l)
                qtbpj = 0
                For k = j To n
                    If sdiag(k) = 0 Then Continue For
                    ' The rotation is computed from whichever ratio is at most 1, cotangent or
                    ' tangent, which keeps the square root from overflowing; p5/sqrt(p25 + p25·t²)
                    ' equals 1/sqrt(1 + t²).
                    If Math.Abs(r(k, k)) < Math.Abs(sdiag(k)) Then
                        cotangent = r(k, k) / sdiag(k)
                        sine = p5 / Math.Sqrt(p25 + p25 * cotangent ^ 2)
                        cosine = sine * cotangent
                    Else
                        tangent = sdiag(k) / r(k, k)
                        cosine = p5 / Math.Sqrt(p25 + p25 * tangent ^ 2)
                        sine = cosine * tangent
                    End If
                    r(k, k) = cosine * r(k, k) + sine * sdiag(k)
                    temp = cosine * wa(k) + sine * qtbpj
                    qtbpj = -sine * wa(k) + cosine * qtbpj
                    wa(k) = temp
                    kp1 = k + 1
                    For i = kp1 To n
                        temp = cosine * r(i, k) + sine * sdiag(i)
                        sdiag(i) = -sine * r(i, k) + cosine * sdiag(i)
                        r(i, k) = temp
                    Next
                Next
                ' sdiag takes the new diagonal and r(j, j) gets its original value back.
                sdiag(j) = r(j, j)
                r(j, j) = xv(j)
            Next
            ' Back substitution stops at the first zero in sdiag; the remaining components are set
            ' to 0, as in lmpar.
            nsing = n
            For j = 1 To n
                If sdiag(j) = 0 And nsing = n Then nsing = j - 1
                If nsing < n Then wa(j) = 0
            Next
            For k = 1 To nsing
                j = nsing - k + 1
                sum = 0
                For i = j + 1 To nsing
                    sum += r(i, j) * wa(i)
                Next
                wa(j) = (wa(j) - sum) / sdiag(j)
            Next
            ' Results are permuted back to parameter order.
            For j = 1 To n
                l = ipvt(j)
                xv(l) = wa(j)
            Next
        End Sub

        '计算向量的欧几里得范数
        Private Function enorm(ByVal n As Integer, ByRef vec() As Double) As Double
            Dim agiant, floatn As Double
            Dim i As Integer
            ' rdwarf and rgiant bound the components that can be squared without underflow or
            ' overflow; agiant divides rgiant by n so that summing n of them cannot overflow
            ' either.
            Dim rdwarf As Double = 3.834E-20
            Dim rgiant As Double = 1.304E+19
            Dim s1 As Double = 0
            Dim s2 As Double = 0
            Dim s3 As Double = 0
            Dim x1max As Double = 0
            Dim x3max As Double = 0
            floatn = n
            agiant = rgiant / floatn
            Dim xabs As Double
            For i = 1 To n
                xabs = Math.Abs(vec(i))
                ' Mid-range components go into s2 directly; small ones go into s3 and large ones
                ' into s1, each kept relative to its running maximum (x3max, x1max) and rescaled
                ' when a new maximum appears.
                If xabs > rdwarf And xabs < agiant Then
                    s2 += xabs ^ 2
                ElseIf xabs <= rdwarf Then
                    If xabs > x3max Then
                        s3 = 1 + s3 * (x3max / xabs) ^ 2
                        x3max = xabs
                    ElseIf xabs <> 0 Then
                        s3 += (xabs / x3max) ^ 2
                    End If
                Else
                    If xabs > x1max Then
                        s1 = 1 + s1 * (x1max / xabs) ^ 2
                        x1max = xabs
                    Else
                        s1 += (xabs / x1max) ^ 2
                    End If
                End If
            Next
            ' Any large component dominates the result; otherwise the mid sum is used, with the
            ' small sum added at the right scale. Example (3, 4) with n = 2: both are mid-range,
            ' s2 = 25 and the norm is 5.
            If s1 <> 0 Then
                enorm = x1max * Math.Sqrt(s1 + s2 / x1max / x1max)
            ElseIf s2 <> 0 Then
                If s2 >= x3max Then enorm = Math.Sqrt(s2 * (1 + x3max / s2 * (x3max * s3)))
                If s2 < x3max Then enorm = Math.Sqrt(x3max * (s2 / x3max + x3max * s3))
            Else
                enorm = x3max * Math.Sqrt(s3)
            End If
        End Function
    End Class

    '四参数拟合B: Y =(A - D)/[1 + (X/C)^B] + D
    Public Class clsLM_Logistic4_B
        Inherits clsLM_Logistic4_A

        ''' <summary>
        ''' Inverts the B model for each well; ODs equal to D, or outside the range between A and D,
        ''' give 0 and are listed in OtherMemo.
        ''' </summary>
        Public Overrides Function CalculateFinialData(ByRef OD(,) As Double, ByRef Con(,) As Double) As Boolean
            Dim Value As Double
            Dim ErrWells As String
            Dim ODValue As Double
            Dim RowName As String = "ABCDEFGH"
            ErrWells = ""
            Try
                Dim row, col As Integer
                For row = 0 To 7
                    For col = 0 To 11
                        ODValue = OD(row, col)
                        If ODValue <> a(4) Then
                            ' (A − OD)/(OD − D) equals (X/C)^B.
                            Value = (a(1) - ODValue) / (ODValue - a(4))
                            If Value > 0 Then
                                ' Example A = 2, D = 0.1, B = 1, C = 10: OD 1.05 gives 0.95/0.95 =
                                ' 1, so X = 10.
                                Value = Value ^ (1 / a(2)) * a(3)
                            Else
                                Value = 0
                                ErrWells = ErrWells & RowName(row) & (col + 1) & ";"
                            End If
                        Else
                            Value = 0
                            ErrWells = ErrWells & RowName(row) & (col + 1) & ";"
                        End If
                        Con(row, col) = Value
                    Next
                Next
                If ErrWells.Length > 0 Then
                    ' Same warning text as class A's, preceded by a line break.
                    OtherMemo = OtherMemo & vbCrLf & "下列数值在计算过程中发生溢出，结果可能有误：" & vbCrLf & ErrWells
                    MsgBox(OtherMemo, MsgBoxStyle.Critical, "浓度计算出错")
                End If
                CalculateFinialData = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "浓度计算出错")
                CalculateFinialData = False
            End Try
        End Function

        ''' <summary>
        ''' The model is Y = (A - D)/[1 + (X/C)^B] + D. With B > 0, A is the OD at zero
        ''' concentration (with B < 0, at high concentration), and Y equals (A + D)/2 at X = C.
        ''' </summary>
        Public Overrides Sub fcn(ByVal m As Integer, ByVal n As Integer, ByRef p() As Double, ByRef fvec() As Double, ByRef fjac(,) As Double, ByRef iflag As Integer)
            Dim i As Integer
            Dim Term, Weight, XLow As Double
            ' Residuals Y − model with A = p(1), B = p(2), C = p(3), D = p(4).
            If iflag = 1 Then
                For i = 1 To m
                    Term = X(i) / p(3)
                    Weight = Term ^ p(2)
                    fvec(i) = Y(i) - (p(1) - p(4)) / (1 + Weight) - p(4)
                Next
            ElseIf iflag = 2 Then
                For i = 1 To m
                    ' X·C is positive exactly when X/C is positive, which the logarithm in the B
                    ' column needs.
                    Term = X(i) * p(3)
                    If Term > 0 Then
                        Term = (X(i) / p(3)) ^ p(2)
                        ' With T = (X/C)^B and W = 1/(1 + T): ∂model/∂A = W, ∂/∂B = −(A −
                        ' D)·T·ln(X/C)·W², ∂/∂C = (A − D)·T·B/C·W², ∂/∂D = 1 − W; fjac holds their
                        ' negatives.
                        Weight = 1 / (1 + Term)
                        fjac(i, 1) = -Weight
                        fjac(i, 2) = (p(1) - p(4)) * Term * Math.Log(X(i) / p(3)) * Weight ^ 2
                        fjac(i, 3) = -(p(1) - p(4)) * Term * p(2) / p(3) * Weight ^ 2
                        fjac(i, 4) = -1 + Weight
                    Else
                        ' For a standard with X·C ≤ 0, such as a zero concentration, the
                        ' derivatives are taken at X = 0.001 instead.
                        XLow = p001
                        Term = (XLow / p(3)) ^ p(2)
                        Weight = 1 / (1 + Term)
                        fjac(i, 1) = -Weight
                        fjac(i, 2) = (p(1) - p(4)) * Term * Math.Log(XLow / p(3)) * Weight ^ 2
                        fjac(i, 3) = -(p(1) - p(4)) * Term * Weight ^ 2 / 1000
                        fjac(i, 4) = -1 + Weight
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same statistics and formula text as class A, for the B model; an error in the statistics
        ''' shows a message and the formula is still built.
        ''' </summary>
        Public Overrides Sub CalOtherParmaters()
            Dim YMean, Residual, SST, SSEValue, YFit As Double
            Dim i As Integer
            Try
                SSEValue = 0
                R2 = 0
                YMean = 0
                SST = 0
                For i = 1 To m
                    ' Model value at each standard with the fitted A..D.
                    YFit = (a(1) - a(4)) / (1 + (X(i) / a(3)) ^ a(2)) + a(4)
                    Residual = YFit - Y(i)
                    SSEValue += Residual ^ 2
                    YMean += Y(i) / m
                    SST += Y(i) * Y(i)
                Next
                SST -= YMean * YMean * m
                R2 = 1 - SSEValue / SST
                SSE = SSEValue
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "计算R值出现错误")
            End Try
            ' Placeholders are replaced one at a time; the numbers contain no A–D letters. Example
            ' A = 2, D = −0.1: "(2 - -0.1)" becomes "(2  + 0.1)".
            GongShi = "Y =(A - D)/[1 + (X/C)^B] + D"
            GongShi = GongShi.Replace("A", Math.Round(a(1), EPS_Num))
            GongShi = GongShi.Replace("B", Math.Round(a(2), EPS_Num))
            GongShi = GongShi.Replace("C", Math.Round(a(3), EPS_Num))
            GongShi = GongShi.Replace("D", Math.Round(a(4), EPS_Num))
            GongShi = GongShi.Replace("+ -", " - ")
            GongShi = GongShi.Replace("- -", " + ")
            GongShiMemo = "X=浓度,Y=OD"
            AxisNameX = "X(浓度)"
            AxisNameY = "Y(OD)"
        End Sub

        ''' <summary>
        ''' This runs after CurveFit's ascending sort, so DataY(1) and DataY(m) are the ODs of the
        ''' lowest and highest standard. B starts at 2/range, or -2/range when the OD rises (A, the
        ''' highest OD, then lies at high concentration), and C at the middle of the concentration
        ''' range.
        ''' </summary>
        Public Overrides Sub InitialParameters(ByRef P() As Double, ByRef DataX() As Double, ByRef DataY() As Double)
            ' Example after sorting: concentrations 0 to 100 with ODs falling from 2.0 to 0.1 take
            ' the Else branch: A = 2.0, B = 0.02, C = 50, D = 0.1.
            If DataY(1) <= DataY(m) Then
                P(1) = DataY(m)
                P(2) = -2 / (DataX(m) - DataX(1))
                P(3) = 0.5 * (DataX(m) + DataX(1))
                P(4) = DataY(1)
            Else
                P(1) = DataY(1)
                P(2) = 2 / (DataX(m) - DataX(1))
                P(3) = 0.5 * (DataX(m) + DataX(1))
                P(4) = DataY(m)
            End If
        End Sub
    End Class

    '三次多项式拟合
    Public Class clsPolynomial
        ''' <summary>
        ''' Polynomial coefficients from the constant term up; CurveFit sets their count.
        ''' </summary>
        Public a() As Double
        Public R2 As Double
        Public GongShi As String
        Public GongShiMemo As String
        Public AxisNameX As String
        Public AxisNameY As String
        Public SSE As Double
        Public R2_Adj As Double

        ''' <summary>
        ''' Fits a polynomial with m coefficients through Data and builds the formula text from the
        ''' highest power down; FitModule only chooses the axis labels. Returns False when Iapcir
        ''' signals failure with −2.
        ''' </summary>
        Public Function CurveFit(ByRef Data() As System.Drawing.PointF, ByVal FitModule As Integer, Optional ByVal m As Integer = 4) As Boolean
            ReDim a(m - 1)
            R2 = Iapcir(Data)
            GongShi = "Y="
            Dim i As Integer
            ' Zero coefficients are left out of the text. Example a = {0.5, −1.2, 0, 2}:
            ' "Y=+2X^3+-1.2X^1+0.5" becomes "Y=2X^3-1.2X^1+0.5" after the two replacements.
            For i = a.Length - 1 To 1 Step -1
                If a(i) <> 0 Then
                    GongShi &= "+" & Math.Round(a(i), EPS_Num) & "X^" & i
                End If
            Next
            ' The loop leaves i at 0, so this adds the constant term.
            If a(i) <> 0 Then
                GongShi = GongShi & "+" & Math.Round(a(i), EPS_Num)
            End If
            GongShi = Replace(GongShi, "=+", "=")
            GongShi = Replace(GongShi, "+-", "-")
            If FitModule <> enuCalMethod.M_Polynomial_B Then
                GongShiMemo = "X=OD,Y=浓度"
                AxisNameX = "X(OD)"
                AxisNameY = "Y(浓度)"
            Else
                GongShiMemo = "X=浓度,Y=OD"
                AxisNameX = "X(浓度)"
                AxisNameY = "Y(OD)"
            End If
            If R2 <> -2 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Least-squares polynomial through Data with a.Length coefficients, a(0) the constant term,
        ''' solved from the normal equations. Sets FittingData and SSE and returns R2, or -2 when
        ''' there are fewer points than coefficients or the system is singular.
        ''' </summary>
        Public Function Iapcir(ByRef Data() As System.Drawing.PointF) As Double
            Dim n As Integer = a.Length
            Dim np As Integer = Data.Length
            Dim i, j, k As Integer
            ' Augmented normal-equation matrix: n rows, the last column holding the right-hand
            ' side.
            Dim M(n - 1, n) As Double
            Dim Temp, YMean, SST, Scale As Double
            ' FittingData takes the caller's array itself, before any check, so it is set even
            ' when the fit fails.
            FittingData = Data
            If np < n Then Return -2
            '以最大的|X|把X缩到[-1,1]内解方程，各项量级相当，奇异的方程组才能从主元上看出来
            For k = 0 To np - 1
                Scale = Math.Max(Scale, Math.Abs(Data(k).X))
            Next
            ' When every X is 0 there is no scale and the fit fails.
            If Scale = 0 Then Return -2
            For k = 0 To np - 1
                For i = 0 To n - 1
                    For j = 0 To n - 1
                        ' Sums over the points of x^(i+j) and y·x^i with x = X/Scale.
                        M(i, j) += (Data(k).X / Scale) ^ (i + j)
                    Next
                    M(i, n) += Data(k).Y * (Data(k).X / Scale) ^ i
                Next
            Next
            '列主元高斯消元
            For i = 0 To n - 1
                k = i
                For j = i + 1 To n - 1
                    If Math.Abs(M(j, i)) > Math.Abs(M(k, i)) Then k = j
                Next
                ' A best pivot below 1e-10·np marks the system as singular.
                If Math.Abs(M(k, i)) < 1.0E-10 * np Then Return -2
                For j = i To n
                    Temp = M(i, j) : M(i, j) = M(k, j) : M(k, j) = Temp
                Next
                ' Eliminates column i below the pivot.
                For k = i + 1 To n - 1
                    Temp = M(k, i) / M(i, i)
                    For j = i To n
                        M(k, j) -= Temp * M(i, j)
                    Next
                Next
            Next
            ' Back substitution gives the coefficients for the scaled X.
            For i = n - 1 To 0 Step -1
                Temp = M(i, n)
                For j = i + 1 To n - 1
                    Temp -= M(i, j) * a(j)
                Next
                a(i) = Temp / M(i, i)
            Next
            For i = 0 To n - 1
                ' Undoes the scaling: a coefficient b on (X/Scale)^i is b/Scale^i on X^i. Example
                ' Scale 2, b = 3 for i = 1: a(1) = 1.5.
                a(i) = a(i) / Scale ^ i
            Next
            SSE = 0
            For k = 0 To np - 1
                Temp = 0
                For i = 0 To n - 1
                    Temp += a(i) * Data(k).X ^ i
                Next
                SSE += (Data(k).Y - Temp) ^ 2
                YMean += Data(k).Y / np
            Next
            For k = 0 To np - 1
                SST += (Data(k).Y - YMean) ^ 2
            Next
            ' When every Y is the same SST is 0 and R2 is reported as 1.
            If SST = 0 Then Return 1
            Return 1 - SSE / SST
        End Function

        ''' <summary>
        ''' Curve A evaluates the polynomial at each well's OD; curve B solves cubic = OD for the
        ''' concentration with clsShengjin, keeps its X1, and shows a message for each well where it
        ''' finds more than one solution.
        ''' </summary>
        Public Function CalculateFinialData(ByRef OD(,) As Double, ByRef Con(,) As Double, ByVal FitModule As Integer) As Boolean
            Dim col As Integer
            Dim ODValue As Double
            Dim row As Integer
            Dim Value As Double
            Dim k As Integer
            Dim Solver As clsShengjin
            Try
                If FitModule <> enuCalMethod.M_Polynomial_B Then
                    For row = 0 To 7
                        For col = 0 To 11
                            ODValue = OD(row, col)
                            Value = 0
                            For k = a.Length - 1 To 0 Step -1
                                Value += a(k) * ODValue ^ k
                            Next
                            Con(row, col) = Value
                        Next
                    Next
                Else
                    For row = 0 To 7
                        For col = 0 To 11
                            ' a(3)X³ + a(2)X² + a(1)X + a(0) − OD = 0 is the fitted curve set
                            ' equal to the well's OD; this needs at least four coefficients.
                            Solver = New clsShengjin(a(3), a(2), a(1), a(0) - OD(row, col))
                            If Solver.SolNum > 1 Then
                                MsgBox("在" & Chr(65 + row) & (col + 1) & "处有" & Solver.SolNum & "个值", MsgBoxStyle.Critical, "曲线并非单调函数")
                            End If
                            Con(row, col) = Solver.X1
                        Next
                    Next
                End If
                CalculateFinialData = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "浓度计算出错")
                CalculateFinialData = False
            End Try
        End Function
    End Class

    '盛金公式求解一元三次方程 aX^3 + bX^2 + cX + d = 0
    Public Class clsShengjin
        Public Fa As Double
        Public Fb As Double
        Public Fc As Double
        Public Fd As Double
        Public X1 As Double
        Public X2 As Double
        Public X3 As Double
        Public SolNum As Integer
        Private Deta_A As Double
        Private Deta_B As Double
        Private Deta_C As Double
        Private Deta As Double

        ''' <summary>
        ''' Computes the discriminants A = b² − 3ac, B = bc − 9ad, C = c² − 3bd and Δ = B² − 4AC and
        ''' solves at once, so the roots can be read right after New.
        ''' </summary>
        Public Sub New(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double)
            Fa = a
            Fb = b
            Fc = c
            Fd = d
            Deta_A = b ^ 2 - a * c * 3
            Deta_B = b * c - a * d * 9
            Deta_C = c ^ 2 - b * d * 3
            Deta = Deta_B ^ 2 - Deta_A * Deta_C * 4
            ShenjinCal()
        End Sub

        ''' <summary>
        ''' Example x³ − 6x² + 11x − 6: A = 3, B = −12, C = 13, Δ = −12 &lt; 0, so the trigonometric
        ''' branch gives X1 = 1, X2 = 3, X3 = 2.
        ''' </summary>
        Private Sub ShenjinCal()
            ' A = B = 0 means a triple root, −c/b.
            If Deta_A = 0 AndAlso Deta_B = 0 Then
                SolNum = 3
                X1 = -Fc / Fb
                X2 = X1
                X3 = X1
            ElseIf Deta > 0 Then
                SolNum = 1
                Dim CubeY1, CubeY2 As Double
                Dim Y1 As Double = Deta_A * Fb + 3 * Fa * (-Deta_B + Math.Sqrt(Deta)) / 2
                Dim Y2 As Double = Deta_A * Fb + 3 * Fa * (-Deta_B - Math.Sqrt(Deta)) / 2
                ' A negative Y takes its cube root through its absolute value so the root stays
                ' real.
                If Y1 >= 0 Then
                    CubeY1 = Y1 ^ (1.0F / 3)
                Else
                    CubeY1 = -(-Y1) ^ (1.0F / 3)
                End If
                If Y2 >= 0 Then
                    CubeY2 = Y2 ^ (1.0F / 3)
                Else
                    CubeY2 = -(-Y2) ^ (1.0F / 3)
                End If
                X1 = (-Fb - (CubeY1 + CubeY2)) / (3 * Fa)
                X2 = (-2 * Fb + CubeY1 + CubeY2 + 1.7320508075688772 * (CubeY1 - CubeY2)) / (6 * Fa)
                X3 = (-2 * Fb + CubeY1 + CubeY2 - 1.7320508075688772 * (CubeY1 - CubeY2)) / (6 * Fa)
            ElseIf Deta = 0 Then
                SolNum = 2
                Dim K As Double = Deta_B / Deta_A
                X1 = -Fb / Fa + K
                X2 = -K / 2
                X3 = X2
            ElseIf Deta < 0 Then
                SolNum = 3
                Dim T As Double = (2 * Deta_A * Fb - 3 * Fa * Deta_B) / (2 * Deta_A ^ 1.5)
                Dim Theta As Double = Math.Acos(T)
                X1 = (-Fb - 2 * Deta_A ^ 0.5 * Math.Cos(Theta / 3)) / (3 * Fa)
                X2 = (-Fb + Deta_A ^ 0.5 * (Math.Cos(Theta / 3) + 1.7320508075688772 * Math.Sin(Theta / 3))) / (3 * Fa)
                X3 = (-Fb + Deta_A ^ 0.5 * (Math.Cos(Theta / 3) - 1.7320508075688772 * Math.Sin(Theta / 3))) / (3 * Fa)
            Else
                MsgBox("此方程无解！", MsgBoxStyle.Critical, "三次方程求解")
            End If
        End Sub
    End Class

    '直线回归
    Public Class clsLinearFitting
        ''' <summary>
        ''' a(0) is the intercept and a(1) the slope of Y = a(1)·X + a(0) in the transformed axes.
        ''' </summary>
        Public a(1) As Double
        Public R2 As Double
        Public GongShi As String
        Public GongShiMemo As String
        Public AxisNameX As String
        Public AxisNameY As String
        Public SSE As Double
        Public R2_Adj As Double
        ''' <summary>
        ''' Mean OD of the zero-concentration standards, set only in B/B0 mode.
        ''' </summary>
        Public OD_0 As Double
        ''' <summary>
        ''' Running sums over the fitted points, and the centred sums Lxx, Lxy, Lyy derived from
        ''' them.
        ''' </summary>
        Private Sum_x As Double
        Private Sum_xx As Double
        Private Sum_y As Double
        Private Sum_yy As Double
        Private Sum_xy As Double
        Private Lxx As Double
        Private Lxy As Double
        Private Lyy As Double

        ''' <summary>
        ''' Fits Y = a(1)·X + a(0), X from each standard's concentration and Y from its OD (percent
        ''' of OD_0 with B/B0), both transformed as LogFlag says. Standards whose transform is
        ''' undefined are left out; FittingData holds the points fitted, in StdList order.
        ''' </summary>
        Public Function CurveFit(ByVal StdList() As stStd, ByVal IsWithB_B0 As Boolean, ByVal LogFlag As enuLogFlag) As Boolean
            Dim i, n As Integer
            Dim x, y As Double
            Dim XLog, YLog As Integer '0 不变换, 1 lg, 2 ln
            ' XLog and YLog: 0 none, 1 base-10 log, 2 natural log; an unknown flag fails the fit.
            Select Case LogFlag
                Case enuLogFlag.None : XLog = 0 : YLog = 0
                Case enuLogFlag.lgX : XLog = 1 : YLog = 0
                Case enuLogFlag.lgY : XLog = 0 : YLog = 1
                Case enuLogFlag.lgXY : XLog = 1 : YLog = 1
                Case enuLogFlag.lnX : XLog = 2 : YLog = 0
                Case enuLogFlag.LnY : XLog = 0 : YLog = 2
                Case enuLogFlag.lnXY : XLog = 2 : YLog = 2
                Case enuLogFlag.lgXlnY : XLog = 1 : YLog = 2
                Case enuLogFlag.lnXlgY : XLog = 2 : YLog = 1
                Case Else
                    Return False
            End Select
            ' B/B0 needs at least one zero standard with a nonzero mean OD; each Y then becomes
            ' its percent of that mean.
            If IsWithB_B0 Then
                OD_0 = 0
                For i = 0 To StdList.Length - 1
                    If StdList(i).TargetValue = 0 Then
                        OD_0 += StdList(i).ODValue
                        n += 1
                    End If
                Next
                If n = 0 OrElse OD_0 = 0 Then Return False
                OD_0 = OD_0 / n
            End If
            Sum_x = 0 : Sum_xx = 0 : Sum_y = 0 : Sum_yy = 0 : Sum_xy = 0
            n = 0
            ' FittingData restarts empty and grows by one point per standard used.
            ReDim FittingData(-1)
            For i = 0 To StdList.Length - 1
                x = StdList(i).TargetValue
                y = StdList(i).ODValue
                If IsWithB_B0 Then y = y * 100 / OD_0
                ' Standards with a nonpositive value on a log axis are skipped rather than failing
                ' the fit.
                If (XLog > 0 AndAlso x <= 0) OrElse (YLog > 0 AndAlso y <= 0) Then Continue For
                If XLog = 1 Then x = Math.Log10(x) Else If XLog = 2 Then x = Math.Log(x)
                If YLog = 1 Then y = Math.Log10(y) Else If YLog = 2 Then y = Math.Log(y)
                ReDim Preserve FittingData(n)
                FittingData(n) = New System.Drawing.PointF(x, y)
                n += 1
                Sum_x += x : Sum_xx += x * x : Sum_y += y : Sum_yy += y * y : Sum_xy += x * y
            Next
            ' A line needs at least two points.
            If n < 2 Then Return False
            Lxx = Sum_xx - Sum_x * Sum_x / n
            Lxy = Sum_xy - Sum_x * Sum_y / n
            Lyy = Sum_yy - Sum_y * Sum_y / n
            ' When every X is equal the slope is undefined.
            If Lxx = 0 Then Return False
            ' Example points (0, 0.1), (10, 0.3), (20, 0.5): Lxx = 500 − 900/3 = 200, Lxy = 13 −
            ' 30·0.9/3 = 4, so a(1) = 0.02 and a(0) = (0.9 − 0.6)/3 = 0.1.
            a(1) = Lxy / Lxx
            a(0) = (Sum_y - a(1) * Sum_x) / n
            ' Lyy − a(1)·Lxy is the residual sum of squares of the least-squares line.
            SSE = Lyy - a(1) * Lxy
            ' R2 is the squared correlation; when every Y is equal it is set to 1.
            If Lyy = 0 Then R2 = 1 Else R2 = Lxy * Lxy / (Lxx * Lyy)
            ' Choose is 1-based, hence XLog + 1.
            AxisNameX = Choose(XLog + 1, "X(浓度)", "X(lg浓度)", "X(ln浓度)")
            AxisNameY = Choose(YLog + 1, "Y(OD)", "Y(lgOD)", "Y(lnOD)")
            If IsWithB_B0 Then AxisNameY = AxisNameY.Replace("OD", "B/B0%")
            GongShi = ("Y=" & Math.Round(a(1), EPS_Num) & "X+" & Math.Round(a(0), EPS_Num)).Replace("+-", "-")
            ' Mid drops the "X(" or "Y(" prefix and the closing ")", so "X(lg浓度)" gives "lg浓度".
            GongShiMemo = "X=" & Mid(AxisNameX, 3, Len(AxisNameX) - 3) & ",Y=" & Mid(AxisNameY, 3, Len(AxisNameY) - 3)
            Return True
        End Function

        ''' <summary>
        ''' Inverts the line for each well: X = (Y − a(0))/a(1), with Y the well's OD (or percent of
        ''' OD_0) transformed like the Y axis, and X turned back into a concentration by 10^ or exp
        ''' as the flag says.
        ''' </summary>
        Public Function CalculateFinialData(ByRef OD(,) As Double, ByRef Con(,) As Double, ByVal IsWithB_B0 As Boolean, ByVal LogFlag As enuLogFlag) As Boolean
            Dim col As Integer
            ' Data is a copy of OD, so with IsWithB_B0 the percent-of-B0 values (an OD of 0.8
            ' with OD_0 of 1.6 becomes 50) leave the caller's OD array as it was.
            Dim Data(,) As Double = OD.Clone
            Dim row As Integer
            If IsWithB_B0 Then
                For row = 0 To 7
                    For col = 0 To 11
                        Data(row, col) = Data(row, col) * 100 / OD_0
                    Next
                Next
            End If
            Try
                Dim Inverse(1) As Double
                ' Example a(0) = 0.1, a(1) = 0.02: Inverse = (−5, 50), so OD 0.5 under None gives
                ' −5 + 50·0.5 = 20.
                Inverse(0) = -a(0) / a(1)
                Inverse(1) = 1 / a(1)
                Select Case LogFlag
                    Case enuLogFlag.None
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = Inverse(0) + Inverse(1) * Data(row, col)
                            Next
                        Next
                    Case enuLogFlag.lgX
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = 10 ^ (Inverse(0) + Inverse(1) * Data(row, col))
                            Next
                        Next
                    Case enuLogFlag.lgY
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = Inverse(0) + Inverse(1) * Math.Log10(Data(row, col))
                            Next
                        Next
                    Case enuLogFlag.lgXY
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = 10 ^ (Inverse(0) + Inverse(1) * Math.Log10(Data(row, col)))
                            Next
                        Next
                    Case enuLogFlag.lnX
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = Math.Exp(Inverse(0) + Inverse(1) * Data(row, col))
                            Next
                        Next
                    Case enuLogFlag.LnY
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = Inverse(0) + Inverse(1) * Math.Log(Data(row, col))
                            Next
                        Next
                    Case enuLogFlag.lnXY
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = Math.Exp(Inverse(0) + Inverse(1) * Math.Log(Data(row, col)))
                            Next
                        Next
                    Case enuLogFlag.lgXlnY
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = 10 ^ (Inverse(0) + Inverse(1) * Math.Log(Data(row, col)))
                            Next
                        Next
                    Case enuLogFlag.lnXlgY
                        For row = 0 To 7
                            For col = 0 To 11
                                Con(row, col) = Math.Exp(Inverse(0) + Inverse(1) * Math.Log10(Data(row, col)))
                            Next
                        Next
                    Case Else
                        Return False
                End Select
                CalculateFinialData = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "浓度计算错误")
                CalculateFinialData = False
            End Try
        End Function
    End Class

    'Logit-Log回归
    Public Class clsLogit_logFitting
        ''' <summary>
        ''' a(0) is the intercept and a(1) the slope of logit OD against lg concentration.
        ''' </summary>
        Public a(1) As Double
        Public R2 As Double
        Public GongShi As String
        Public GongShiMemo As String
        Public AxisNameX As String
        Public AxisNameY As String
        Public SSE As Double
        Public R2_Adj As Double
        ''' <summary>
        ''' Mean OD of the zero standards; it is also the reference for each well's logit.
        ''' </summary>
        Public OD_0 As Double
        Private Sum_x As Double
        Private Sum_xx As Double
        Private Sum_y As Double
        Private Sum_yy As Double
        Private Sum_xy As Double
        Private Lxx As Double
        Private Lxy As Double
        Private Lyy As Double

        ''' <summary>
        ''' OD_0 is the mean OD of the zero standard. Each nonzero standard, in StdList order, gives
        ''' X = lg(c) and Y = ln(OD/(OD_0 - OD)); the fit is Y = a(1)·X + a(0).
        ''' </summary>
        Public Function CurveFit(ByVal StdList() As stStd) As Boolean
            Dim i, n As Integer
            Dim x, y As Double
            OD_0 = 0
            For i = 0 To StdList.Length - 1
                If StdList(i).TargetValue = 0 Then
                    OD_0 += StdList(i).ODValue
                    n += 1
                End If
            Next
            ' Without a zero standard there is no OD_0 and the fit fails.
            If n = 0 Then Return False
            OD_0 = OD_0 / n
            Sum_x = 0 : Sum_xx = 0 : Sum_y = 0 : Sum_yy = 0 : Sum_xy = 0
            n = 0
            ReDim FittingData(-1)
            For i = 0 To StdList.Length - 1
                If StdList(i).TargetValue = 0 Then Continue For
                ' A nonzero standard with negative concentration, or an OD not strictly between 0
                ' and OD_0, fails the whole fit since its logit is undefined. Example OD_0 = 2.0
                ' and a standard of 10 with OD 1.0: x = 1, y = ln(1/1) = 0.
                If StdList(i).TargetValue < 0 OrElse StdList(i).ODValue <= 0 OrElse StdList(i).ODValue >= OD_0 Then Return False
                x = Math.Log10(StdList(i).TargetValue)
                y = Math.Log(StdList(i).ODValue / (OD_0 - StdList(i).ODValue))
                ReDim Preserve FittingData(n)
                FittingData(n) = New System.Drawing.PointF(x, y)
                n += 1
                Sum_x += x : Sum_xx += x * x : Sum_y += y : Sum_yy += y * y : Sum_xy += x * y
            Next
            If n < 2 Then Return False
            Lxx = Sum_xx - Sum_x * Sum_x / n
            Lxy = Sum_xy - Sum_x * Sum_y / n
            Lyy = Sum_yy - Sum_y * Sum_y / n
            If Lxx = 0 Then Return False
            ' Same least-squares line as clsLinearFitting, over the transformed points.
            a(1) = Lxy / Lxx
            a(0) = (Sum_y - a(1) * Sum_x) / n
            SSE = Lyy - a(1) * Lxy
            If Lyy = 0 Then R2 = 1 Else R2 = Lxy * Lxy / (Lxx * Lyy)
            GongShi = ("Y=" & Math.Round(a(1), EPS_Num) & "X+" & Math.Round(a(0), EPS_Num)).Replace("+-", "-")
            GongShiMemo = "X=lg(浓度),Y=ln(OD/(OD0-OD)),OD0=" & Math.Round(OD_0, EPS_OD)
            AxisNameX = "X(lg浓度)"
            AxisNameY = "Y(logit OD)"
            Return True
        End Function

        ''' <summary>
        ''' Converts each well as CalSingleValue's logit-log branch does: ratio OD/(OD_0 − OD), 0
        ''' for a negative ratio, otherwise 10^((ln ratio − a(0))/a(1)).
        ''' </summary>
        Public Function CalculateFinialData(ByRef OD(,) As Double, ByRef Con(,) As Double) As Boolean
            Try
                Dim row, col As Integer
                For row = 0 To 7
                    For col = 0 To 11
                        Dim ODValue As Double = OD(row, col)
                        Dim Ratio As Double = ODValue / (OD_0 - ODValue)
                        If Ratio < 0 Then
                            Con(row, col) = 0
                        Else
                            Ratio = Math.Log(Ratio)
                            Con(row, col) = 10 ^ ((Ratio - a(0)) / a(1))
                        End If
                    Next
                Next
                CalculateFinialData = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "浓度计算错误")
                CalculateFinialData = False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' The values are the positions in MethodsList and the codes read from
    ''' CurrentSolution.DataFitting.
    ''' </summary>
    Public Enum enuCalMethod As Integer
        M_None = 0
        M_S_CO = 1
        M_Linear = 2
        M_LogitLog = 3
        M_Polynomial_A = 4
        M_Polynomial_B = 5
        M_4PL_A = 6
        M_4PL_B = 7
    End Enum

    ''' <summary>
    ''' Values 0–8 match CurrentSolution.LogFormat and the cases in CalSingleValue; "lg" is base 10
    ''' and "ln" the natural log, applied to concentration (X), OD (Y) or both.
    ''' </summary>
    Public Enum enuLogFlag As Integer
        None = 0
        lgX = 1
        lgY = 2
        lgXY = 3
        lnX = 4
        LnY = 5
        lnXY = 6
        lgXlnY = 7
        lnXlgY = 8
    End Enum

End Module
