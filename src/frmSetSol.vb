' Implements the form for editing, saving, deleting, creating and applying measurement solutions,
' each stored as a ".Sol" file under SolutionPathDefaults. Selecting a name in cmbSolution loads
' that file into tmpSol and the controls, and keeps a copy in tmpSol_Backup. VolidateSolution
' checks the controls and copies them back into tmpSol. CheckSolutionChange then compares tmpSol
' with tmpSol_Backup to decide whether to offer a save when the selection changes or the form
' closes. The change handlers enable or disable dependent controls so that validation only demands
' the inputs the chosen options use.
Imports SysMod
Imports System.IO

Public Class frmSetSol
    ''' <summary>
    ''' Written by VolidateSolution and by loading a file, and read by SaveSolution,
    ''' CheckSolutionChange and the well-layout dialog. Its contents only match the controls right
    ''' after one of those two steps.
    ''' </summary>
    Private tmpSol As stSysSolution         '用于保存的任何方案设置
    ''' <summary>
    ''' Set after each load and each successful save. CheckSolutionChange compares tmpSol with it
    ''' field by field.
    ''' </summary>
    Private tmpSol_Backup As stSysSolution  '用于判断是否有改动
    Private tmpStdList() As stStd           '标准曲线表格
    ''' <summary>
    ''' Set by BtnNewSolution_Click and cleared on load and after a save. While it is True,
    ''' CheckSolutionChange reports a change whatever the fields hold.
    ''' </summary>
    Private IsNewSolution As Boolean        '标定该方案是否为新建的
    ''' <summary>
    ''' Set after any save. Closing then offers to apply the solution even when its name already
    ''' equals CurrentSolutionName.
    ''' </summary>
    Private qryApplySolution As Boolean     '标示是否询问了是否应用
    ''' <summary>
    ''' Starts empty at load, so the first automatic selection is not validated or offered for
    ''' saving.
    ''' </summary>
    Private ShownSolution As String         'The solution whose values the controls hold

    '检查样品列表格式是否正确
    Public Function CheckSampleList(ByVal str As String) As Boolean
        ' Accepts a comma-separated list of wells A1 to H12 on an 8 x 12 plate; an empty or blank
        ' list is valid. For example, "H12" gives x = 7 and y = 11. Any failing token jumps to
        ' Invalid and returns False: an empty token from "A1,,B2" or a trailing comma, a lowercase
        ' letter, or a space after a comma. Repeated wells are not rejected.
        On Error GoTo Invalid
        Dim s() As String = Nothing, i As Integer
        Dim x, y As Integer
        str = str.Trim
        If str.Length < 1 Then
            Return True
        End If
        s = str.Split(",")
        For i = 0 To s.Length - 1
            x = Asc(s(i)(0)) - 65 '得到X位置
            ' Column number 1 to 12 maps to 0 to 11. Non-numeric text makes CInt throw and lands
            ' on Invalid.
            y = CInt(Mid(s(i), 2)) - 1
            ' Row letters map A to 0 through H to 7. "I1" gives x = 8 and "A0" gives y = -1, both
            ' rejected. A lone letter such as "A" makes Mid return "", so CInt throws and the
            ' token is invalid.
            If x < 0 OrElse x > 7 OrElse y < 0 OrElse y > 11 Then GoTo Invalid
        Next
        Return True
Invalid:
        Return False
    End Function

    '检查CO表达式是否正确
    Public Function CheckCoExpression(ByVal str As String) As Boolean
        ' Callers replace the letters B, N, P and C with "1" before calling and pass non-empty
        ' text. Only digits, '.', the four operators and brackets can pass.
        Dim InBracket As Boolean
        Dim BracketLeft As Integer, BracketRight As Integer
        Dim ArithmeticOperators As String
        Dim OperandChars As String
        Dim ChildExpression As String
        Dim i As Integer
        Dim Operand As String
        Dim IsOK As Boolean

        ArithmeticOperators = "*+-/"
        OperandChars = "0123456789."
        ChildExpression = ""
        InBracket = False

        ' Bracketed text is reduced one outermost group at a time: the group's inner text is
        ' checked on its own, then the group is replaced by "1" and the whole string is checked
        ' again. For example, "(1+2)*3" checks "1+2" and then "1*3", and both pass.
        If InStr(str, "(") Then '判断是否含有()
            For i = 0 To str.Length - 1
                Select Case str(i)
                    Case "("
                        InBracket = True
                        BracketLeft += 1
                        ' Only the first '(' is left out of ChildExpression. Deeper ones are kept,
                        ' so "((1+2))" collects "(1+2)" and checks it recursively.
                        If BracketLeft > 1 Then
                            ChildExpression += str(i)
                        End If

                    Case ")"
                        BracketRight += 1
                        ' Equal counts mean the outermost open group has just closed. For
                        ' "(1)+(2)", the first group becomes "1" to give "1+(2)", and the
                        ' recursive call handles the second group.
                        If BracketLeft > 0 AndAlso BracketLeft = BracketRight Then
                            InBracket = False
                            If ChildExpression.Length > 0 AndAlso CheckCoExpression(ChildExpression) Then
                                Return CheckCoExpression(str.Replace("(" & ChildExpression & ")", "1"))
                            Else
                                Return False
                            End If
                        Else
                            ' A ')' that closes an inner group stays in the child text. A ')' that
                            ' comes before any '(' is also added here.
                            ChildExpression += str(i)
                        End If

                    Case Else
                        ' Characters outside brackets are not collected. They are checked only
                        ' after the group is replaced and the function is called again.
                        If InBracket Then
                            ChildExpression += str(i)
                        End If
                End Select
            Next
            ' Reached only when no group was closed. Unbalanced brackets fail here, and balanced
            ' but misordered ones such as ")(" fall through to Invalid and also return False.
            If BracketLeft <> BracketRight Then
                Return False
            End If
        Else
            '字符检查
            Operand = ""
            ' '*', '+' and '/' may not start the expression, and no operator may end it. A leading
            ' '-' is allowed and is skipped by starting at index 1.
            If InStr("*+/", str(0)) OrElse InStr(ArithmeticOperators, str(str.Length - 1)) Then
                Return False
            End If
            If str(0) = "-" Then i = 1 Else i = 0
            For i = i To str.Length - 1
                ' Two operators in a row fail. The operand before each operator, and the last one,
                ' must pass IsNumeric, so "1..2+1" and "1+1..2" fail.
                If InStr(ArithmeticOperators, str(i)) Then
                    ' str(i + 1) is always in range here, because a trailing operator was already
                    ' rejected. The check rejects sequences such as "1*-2".
                    If InStr(ArithmeticOperators, str(i + 1)) Then
                        Return False
                    Else
                        Try
                            ' An operator with no digits before it fails. For example, "-+1" skips
                            ' the leading '-', then reaches '+' with an empty operand.
                            If Operand.Length < 1 OrElse Not IsNumeric(Operand) Then
                                Return False
                            Else
                                Operand = ""
                            End If
                        Catch ex As Exception
                            Return False
                        End Try
                    End If

                ElseIf InStr(OperandChars, str(i)) Then
                    Operand += str(i)
                Else
                    Return False
                End If
            Next
            ' The last operand has no operator after it, so it is checked here. "1+2" passes with
            ' the final operand "2".
            Return Operand.Length > 0 AndAlso IsNumeric(Operand)

        End If

' Reached only from the bracket branch when no group was closed. IsOK is never set, so the result
' is False.
Invalid:
        Return IsOK
    End Function

    '检查界面参数并写入方案
    Public Function VolidateSolution() As Boolean
        ' Checks the controls in screen order, focuses the first invalid one and returns False.
        ' Only when every check passes are all fields copied into tmpSol. Any exception shows its
        ' message and returns False. CheckSolutionChange, SaveSolution and the well-layout dialog
        ' all read tmpSol.
        Dim DataFitting As Integer
        Try
            ' Each failed check shows a message, focuses the offending control and stops, so the
            ' user fixes one problem at a time.
            If cmbMeasureMod.SelectedIndex < 0 Then
                MsgBox("请选择测量方法!", MsgBoxStyle.Critical, "参数无效")
                cmbMeasureMod.Focus()
                Return False
            End If
            tmpSol.MeasureMod = cmbMeasureMod.SelectedIndex
            If CmbFilter1.SelectedIndex < 0 Then
                MsgBox("请选择第一波长!", MsgBoxStyle.Critical, "参数无效")
                CmbFilter1.Focus()
                Return False
            End If
            Select Case cmbMeasureMod.SelectedIndex
                ' Dual-wavelength mode needs a second filter. The control is enabled first so that
                ' it can take focus and be edited.
                Case 1 '双波长
                    If Not CmbFilter2.Enabled Then
                        CmbFilter2.Enabled = True
                    End If
                    If CmbFilter2.SelectedIndex < 0 Then
                        MsgBox("请选择第二波长!", MsgBoxStyle.Critical, "参数无效")
                        CmbFilter2.Focus()
                        Return False
                    End If
                Case 2 '定时测量
                    If Not NumSpanTime.Enabled Then
                        NumSpanTime.Enabled = True
                    End If
                    ' Timed mode requires an interval of at least 5 seconds. Single and dual modes
                    ' ignore NumSpanTime.
                    If NumSpanTime.Value < 5 Then
                        MsgBox("间隔时间不能小于5秒!", MsgBoxStyle.Critical, "参数无效")
                        NumSpanTime.Focus()
                        Return False
                    End If
            End Select
            Select Case cmbShakeIntensity.SelectedIndex
                Case -1
                    MsgBox("请选择振荡强度!", MsgBoxStyle.Critical, "参数无效")
                    cmbShakeIntensity.Focus()
                    Return False
                ' Intensity index 0 needs no shake time, which matches
                ' cmbShakeIntensity_SelectedIndexChanged disabling CmbShakeTime for that index.
                Case 0

                Case Else '1 2 3 强 中 弱
                    If CmbShakeTime.SelectedIndex < 0 Then
                        MsgBox("请选择振荡时间!", MsgBoxStyle.Critical, "参数无效")
                        CmbShakeTime.Focus()
                        Return False
                    End If
            End Select

            ' Only index -1 (nothing chosen) fails. The second Select Case below does nothing for
            ' either option.
            Select Case CmbDataFitting.SelectedIndex
                Case -1
                    MsgBox("请选择结果的处理方式!", MsgBoxStyle.Critical, "参数无效")
                    CmbDataFitting.Focus()
                    Return False
            End Select
            Select Case CmbDataFitting.SelectedIndex
                Case 0 'OD
                Case 1 'CO
            End Select

            ' Each of the five well lists is checked with CheckSampleList. An empty list passes.
            If Not CheckSampleList(txtABSList.Text) Then
                MsgBox("空白对照列表格式有误!" & vbCrLf & "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                txtABSList.Focus()
                Return False
            End If
            If Not CheckSampleList(txtNCList.Text) Then
                MsgBox("阴性对照列表格式有误!" & vbCrLf & "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                txtNCList.Focus()
                Return False
            End If
            If Not CheckSampleList(txtPCList.Text) Then
                MsgBox("阳性对照列表格式有误!" & vbCrLf & "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                txtPCList.Focus()
                Return False
            End If
            If Not CheckSampleList(txtQCList.Text) Then
                MsgBox("质控品列表格式有误!" & vbCrLf & "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                txtQCList.Focus()
                Return False
            End If
            If Not CheckSampleList(txtCVList.Text) Then
                MsgBox("变异系数列表格式有误!" & vbCrLf & "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                txtCVList.Focus()
                Return False
            End If
            Dim aa As String
            aa = txtCOExpression.Text + txtPCExpression.Text + txtNCExpression.Text
            ' The letters B, N and P in any of the three expressions show which control groups the
            ' expressions use. Each group that is used must have a well list and a chosen
            ' operator.
            If aa <> "" Then
                ' For example, a cut-off expression "B*2" needs a non-empty blank list and a blank
                ' operator. A limit value is also needed when the operator index is above 0.
                If InStr(aa, "B") > 0 Then
                    If txtABSList.Text = "" Then
                        MsgBox("空白对照限值不能为空!", MsgBoxStyle.Critical, "参数无效")
                        txtABSLtdValue.Focus()
                        Return False
                    Else
                        Select Case cmbABSOperator.SelectedIndex
                            Case -1
                                MsgBox("请选择空白对照的判断条件!", MsgBoxStyle.Critical, "参数无效")
                                cmbABSOperator.Focus()
                                Return False
                            ' Operator index 0 uses no limit value, so the limit text is not
                            ' checked.
                            Case 0
                            Case Else
                                ' Assigning the text to a Double is the numeric test. Non-numeric
                                ' text throws and is caught just below.
                                Try
                                    Dim ss As Double = txtABSLtdValue.Text
                                Catch ex As Exception
                                    MsgBox("空白对照限值必须为数值!", MsgBoxStyle.Critical, "参数无效")
                                    txtABSLtdValue.Focus()
                                    Return False
                                End Try
                        End Select
                    End If
                End If

                If InStr(aa, "N") > 0 Then
                    If Trim(txtNCList.Text) = "" Then
                        MsgBox("阴性对照限值不能为空!", MsgBoxStyle.Critical, "参数无效")
                        txtNCLtdValue.Focus()
                        Return False
                    Else
                        Select Case cmbNCOperator.SelectedIndex
                            Case -1
                                MsgBox("请选择阴性对照的判断条件!", MsgBoxStyle.Critical, "参数无效")
                                cmbNCOperator.Focus()
                                Return False
                            Case 0

                            Case Else
                                Try
                                    Dim ss As Double = txtNCLtdValue.Text
                                Catch ex As Exception
                                    MsgBox("阴性对照限值必须为数值!", MsgBoxStyle.Critical, "参数无效")
                                    txtNCLtdValue.Focus()
                                    Return False
                                End Try
                        End Select
                    End If
                End If

                If InStr(aa, "P") > 0 Then
                    If Trim(txtPCList.Text) = "" Then
                        MsgBox("阳性对照限值不能为空!", MsgBoxStyle.Critical, "参数无效")
                        txtPCLtdValue.Focus()
                        Return False
                    Else
                        Select Case cmbPCOperator.SelectedIndex
                            Case -1
                                MsgBox("请选择阳性对照的判断条件!", MsgBoxStyle.Critical, "参数无效")
                                cmbPCOperator.Focus()
                                Return False
                            Case 0
                            Case Else
                                Try
                                    Dim ss As Double = txtPCLtdValue.Text
                                Catch ex As Exception
                                    MsgBox("阳性对照限值必须为数值!", MsgBoxStyle.Critical, "参数无效")
                                    txtPCLtdValue.Focus()
                                    Return False
                                End Try
                        End Select
                    End If
                End If

            End If

            ' Both sample judgement operators must be chosen, even when no expression is used.
            Select Case cmbPositiveOperator.SelectedIndex
                Case -1
                    MsgBox("请选择阳性标本的判断条件!", MsgBoxStyle.Critical, "参数无效")
                    cmbPositiveOperator.Focus()
                    Return False
            End Select
            Select Case cmbNegativeOperator.SelectedIndex
                Case -1
                    MsgBox("请选择阴性标本的判断条件!", MsgBoxStyle.Critical, "参数无效")
                    cmbNegativeOperator.Focus()
                    Return False
            End Select
            ' The letter C in the positive or negative expression refers to the cut-off value, so
            ' a cut-off expression is then required and must parse.
            If (InStr(txtPCExpression.Text + txtNCExpression.Text, "C")) > 0 Then
                '如果CO参与了阳性或者阴性判断则要检查CO的值或表达式
                If txtCOExpression.Text = "" Then
                    MsgBox("CO值表达式不能为空!", MsgBoxStyle.Critical, "参数无效")
                    txtCOExpression.Focus()
                    Return False
                Else
                    '检查表达式的正确性
                    Dim str As String
                    ' Each placeholder letter is replaced by "1" so that CheckCoExpression sees
                    ' only numbers and operators. For example, "N*2.1+B" becomes "1*2.1+1".
                    str = txtCOExpression.Text.Replace("B", "1")
                    str = str.Replace("N", "1")
                    str = str.Replace("P", "1")
                    If Not CheckCoExpression(str) Then
                        MsgBox("请设置CO值表达式!" & vbCrLf & _
                               "N代表阴性均值，P代表阳性均值，B代表空白均值，+-*/为运算符" & vbCrLf & _
                               "如果为固定值，请直接填入该值！" & vbCrLf & _
                               "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                        txtCOExpression.Focus()
                        Return False
                    End If
                End If

            End If
            ' Operator index 0 means no positive expression is needed. Any higher index requires a
            ' non-empty expression that parses after B, N, P and C are replaced.
            If cmbPositiveOperator.SelectedIndex > 0 Then
                Dim bl As Boolean = False
                If txtPCExpression.Text <> "" Then
                    Dim str As String
                    str = txtPCExpression.Text.Replace("B", "1")
                    str = str.Replace("N", "1")
                    str = str.Replace("P", "1")
                    str = str.Replace("C", "1")
                    bl = CheckCoExpression(str)
                Else
                    bl = False
                End If
                If bl = False Then
                    MsgBox("请设置阳性判断表达式!" & vbCrLf & _
                           "N代表阴性均值，P代表阳性均值，B代表空白均值，C代表Co值，+-*/为运算符" & vbCrLf & _
                           "如果为固定值，请直接填入该值！" & vbCrLf & _
                           "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                    txtPCExpression.Focus()
                    Return False
                End If
            End If
            If cmbNegativeOperator.SelectedIndex > 0 Then
                Dim bl As Boolean = False
                If txtNCExpression.Text <> "" Then
                    Dim str As String
                    str = txtNCExpression.Text.Replace("B", "1")
                    str = str.Replace("N", "1")
                    str = str.Replace("P", "1")
                    str = str.Replace("C", "1")
                    bl = CheckCoExpression(str)
                Else
                    bl = False
                End If
                If bl = False Then
                    MsgBox("请设置阴性判断表达式!" & vbCrLf & _
                           "N代表阴性均值，P代表阳性均值，B代表空白均值，C代表Co值，+-*/为运算符" & vbCrLf & _
                           "如果为固定值，请直接填入该值！" & vbCrLf & _
                           "如果不需要请留空！", MsgBoxStyle.Critical, "参数无效")
                    txtNCExpression.Focus()
                    Return False
                End If
            End If
            '检查比较值是否正确
            Dim ctl As Control
            Dim cmbTmp As ComboBox
            ' Every enabled ComboBox inside GroupBox2 must have a selection. Disabled ones, such
            ' as an operator with an empty well list, are skipped.
            For Each ctl In GroupBox2.Controls
                If ctl.Enabled Then
                    ' The type name is compared, so only controls whose exact type is ComboBox are
                    ' checked.
                    Select Case ctl.GetType().Name
                        Case GetType(ComboBox).Name
                            cmbTmp = ctl
                            If cmbTmp.SelectedIndex < 0 Then
                                MsgBox("对照的取值方式不能为空!", MsgBoxStyle.Critical, "取值方式错误")
                                ctl.Focus()
                                Return False
                            End If
                    End Select
                End If
            Next

            ' The standard list is checked only while its box is enabled. On failure
            ' CheckStdList's result is returned as is, with no message from this method.
            If txtStdList.Enabled Then
                '检查标准品浓度列表
                DataFitting = GetMethodIndexByFullName(CmbDataFitting.GetItemText(CmbDataFitting.SelectedItem))
                If Not CheckStdList(txtStdList.Text, chkB_B0.Checked, MethodsList(DataFitting).Index) Then '检查浓度列表并转换
                    Return False
                End If
            End If

            ' Reached only after every check has passed, so tmpSol is never left half-written by a
            ' failed check.
            tmpSol.FileType = SolutionFileType
            tmpSol.Version = SolutionFileVersion
            tmpSol.MeasureMod = cmbMeasureMod.SelectedIndex
            tmpSol.MeasureSpanTime = CShort(NumSpanTime.Value)
            tmpSol.Filter1 = CmbFilter1.SelectedIndex
            tmpSol.Filter2 = CmbFilter2.SelectedIndex
            tmpSol.ShakeIntensity = cmbShakeIntensity.SelectedIndex
            tmpSol.ShakeTime = CmbShakeTime.SelectedIndex
            ' The combo position is turned into a MethodsList entry by full name, and the entry's
            ' Index is stored, not the combo position. Loading maps it back by searching
            ' MethodsList.
            DataFitting = GetMethodIndexByFullName(CmbDataFitting.GetItemText(CmbDataFitting.SelectedItem))
            tmpSol.DataFitting = MethodsList(DataFitting).Index
            tmpSol.WithB_B0 = chkB_B0.Checked
            tmpSol.LogFormat = cmbLogFormat.SelectedIndex
            tmpSol.ABSList = txtABSList.Text
            tmpSol.ABSLtdValue = txtABSLtdValue.Text
            tmpSol.ABSOperator = cmbABSOperator.SelectedIndex
            ' Colours are stored as ARGB integers. cmbSolution_SelectedIndexChanged turns them
            ' back with Color.FromArgb.
            tmpSol.ABSColor = lblAbs.ForeColor.ToArgb
            tmpSol.NCList = txtNCList.Text
            tmpSol.NCLtdValue = txtNCLtdValue.Text
            tmpSol.NCOperator = cmbNCOperator.SelectedIndex
            tmpSol.NCColor = lblNc.ForeColor.ToArgb
            tmpSol.PCList = txtPCList.Text
            tmpSol.PCLtdValue = txtPCLtdValue.Text
            tmpSol.PCOperator = cmbPCOperator.SelectedIndex
            tmpSol.PCColor = lblPc.ForeColor.ToArgb
            tmpSol.PositiveOperator = cmbPositiveOperator.SelectedIndex
            tmpSol.NegativeOperator = cmbNegativeOperator.SelectedIndex
            tmpSol.CutOffExpression = txtCOExpression.Text
            tmpSol.PCExpression = txtPCExpression.Text
            tmpSol.NCExpression = txtNCExpression.Text
            tmpSol.StdList = txtStdList.Text
            tmpSol.StdColor = lblStd.ForeColor.ToArgb
            tmpSol.QCList = txtQCList.Text
            tmpSol.QCColor = lblQC.ForeColor.ToArgb
            tmpSol.CVList = txtCVList.Text
            tmpSol.CVColor = lblCV.ForeColor.ToArgb
            tmpSol.GrayColor = lblGray.ForeColor.ToArgb
            tmpSol.DefColor = lblDef.ForeColor.ToArgb
            tmpSol.IsAutoDeductBlank = chkAutoABS.Checked


        Catch ex As Exception
            ' Any exception thrown by a step above ends validation here with its message and a
            ' False result. tmpSol may then hold only part of the new values.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "参数无效")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Enables only the input that the chosen mode uses: the second filter for dual wavelength, the
    ''' interval for timed measurement. VolidateSolution relies on the same indexes.
    ''' </summary>
    Private Sub cmbMeasureMod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMeasureMod.SelectedIndexChanged
        Select Case cmbMeasureMod.SelectedIndex
            Case 0 '单波长
                CmbFilter2.Enabled = False
                NumSpanTime.Enabled = False
            Case 1 '双波长
                CmbFilter2.Enabled = True
                NumSpanTime.Enabled = False
            Case 2 '间隔时间
                CmbFilter2.Enabled = False
                NumSpanTime.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Index 0 is taken as no shaking, so a shake time is only editable for higher intensities.
    ''' </summary>
    Private Sub cmbShakeIntensity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShakeIntensity.SelectedIndexChanged
        If cmbShakeIntensity.SelectedIndex > 0 Then
            CmbShakeTime.Enabled = True
        Else
            CmbShakeTime.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Switches the controls that the chosen fitting method uses. The switch is keyed on
    ''' MethodsList(...).Index, not on the combo position.
    ''' </summary>
    Private Sub CmbDataFitting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDataFitting.SelectedIndexChanged
        Dim CurrentIndex As Integer
        CurrentIndex = GetMethodIndexByFullName(CmbDataFitting.GetItemText(CmbDataFitting.SelectedItem))
        ' A name not found in MethodsList gives a negative index, and the controls are left as
        ' they are.
        If CurrentIndex < 0 Then
            Exit Sub
        End If
        Select Case MethodsList(CurrentIndex).Index
            ' Methods 0 and 1 clear and lock the standard list and turn off B/B0 and log format.
            ' Loading sets the standard list after the fitting method for this reason.
            Case 0, 1 '选直线和曲线时不可选指数变换
                cmbLogFormat.Enabled = False
                chkB_B0.Checked = False
                chkB_B0.Enabled = False
                txtStdList.ReadOnly = True
                txtStdList.Text = ""
                txtGongShi.Text = MethodsList(CurrentIndex).Memo
            ' Method 2 is the only one that enables log format and B/B0.
            Case 2
                cmbLogFormat.Enabled = True
                chkB_B0.Enabled = True
                txtStdList.ReadOnly = False
                txtGongShi.Text = MethodsList(CurrentIndex).Memo
            ' All other methods allow a standard list but turn off B/B0 and log format.
            Case Else
                cmbLogFormat.Enabled = False
                chkB_B0.Checked = False
                chkB_B0.Enabled = False
                txtStdList.ReadOnly = False
                txtGongShi.Text = MethodsList(CurrentIndex).Memo
        End Select
    End Sub

    Private Sub txtABSList_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtABSList.TextChanged
        ' Setting Text raises TextChanged again; the second pass finds the text already
        ' upper-cased and trimmed and sets the same value. Upper case is needed because
        ' CheckSampleList accepts only 'A' to 'H'. The caret is put back where the user typed.
        Dim p As Integer = txtABSList.SelectionStart
        txtABSList.Text = txtABSList.Text.ToUpper.Trim
        txtABSList.SelectionStart = p
        ' An empty list disables the operator and its limit value, so the GroupBox2 check in
        ' VolidateSolution skips them.
        If txtABSList.Text = "" Then
            cmbABSOperator.Enabled = False
            txtABSLtdValue.Enabled = False
        Else
            cmbABSOperator.Enabled = True
        End If
    End Sub

    Private Sub cmbABSOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbABSOperator.SelectedIndexChanged
        ' Operator index 0 takes no limit value. The same rule holds for the NC and PC operators
        ' below.
        If cmbABSOperator.SelectedIndex > 0 Then
            txtABSLtdValue.Enabled = True
        Else
            txtABSLtdValue.Enabled = False
        End If
    End Sub

    Private Sub txtPCList_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPCList.TextChanged
        Dim p As Integer = txtPCList.SelectionStart
        txtPCList.Text = txtPCList.Text.ToUpper.Trim
        txtPCList.SelectionStart = p
        If txtPCList.Text = "" Then
            cmbPCOperator.Enabled = False
            txtPCLtdValue.Enabled = False
        Else
            cmbPCOperator.Enabled = True
        End If
    End Sub

    Private Sub cmbPCOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPCOperator.SelectedIndexChanged
        If cmbPCOperator.SelectedIndex > 0 Then
            txtPCLtdValue.Enabled = True
        Else
            txtPCLtdValue.Enabled = False
        End If
    End Sub

    Private Sub txtNCList_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNCList.TextChanged
        Dim p As Integer = txtNCList.SelectionStart
        txtNCList.Text = txtNCList.Text.ToUpper.Trim
        txtNCList.SelectionStart = p
        If txtNCList.Text = "" Then
            cmbNCOperator.Enabled = False
            txtNCLtdValue.Enabled = False
        Else
            cmbNCOperator.Enabled = True
        End If
    End Sub

    Private Sub cmbNCOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNCOperator.SelectedIndexChanged
        If cmbNCOperator.SelectedIndex > 0 Then
            txtNCLtdValue.Enabled = True
        Else
            txtNCLtdValue.Enabled = False
        End If
    End Sub

    Private Sub frmSetSol_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim rt As MsgBoxResult
        Dim sn As String

        Try
            ' An invalid form cannot be closed: the close is cancelled and the focused control
            ' shows the problem.
            If VolidateSolution() Then
                ' A change offers Yes to save and go on, No to close without the apply prompt, and
                ' Cancel to stay open.
                If CheckSolutionChange() Then
                    rt = MsgBox("是否保存当前方案设置？", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "方案已更改")
                    Select Case rt
                        Case MsgBoxResult.Yes
                            ' Saved under the name now selected in cmbSolution, which is the
                            ' solution the controls hold.
                            SaveSolution(tmpSol, SolutionPathDefaults & cmbSolution.GetItemText(cmbSolution.SelectedItem) & ".Sol")
                            qryApplySolution = True
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        ' Choosing No closes the form without asking about applying.
                        Case Else
                            Exit Sub
                    End Select
                End If
                '是否应用当前方案
                sn = cmbSolution.GetItemText(cmbSolution.SelectedItem)
                ' Applying is offered when a different solution is selected than the current one,
                ' or when a save happened in this session.
                If CurrentSolutionName <> sn OrElse qryApplySolution Then
                    rt = MsgBox("是否应用当前方案？", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "方案应用")
                    If rt = MsgBoxResult.Yes Then
                        ' Applying stores the name in the application settings and then has the
                        ' main form reload its solution.
                        Dim Cls As New clsSettings
                        Cls.ApplicationSettings.SolutionName = sn
                        Cls.SaveSettings()
                        frmMain.LoadSolution(False)
                    ElseIf rt = MsgBoxResult.Cancel Then
                        ' Cancel keeps the form open. No closes it without applying.
                        e.Cancel = True
                    End If
                End If
            Else
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            ' An exception does not cancel the close, so the form closes after this message.
            MsgBox("保存方案时发生未知错误！", MsgBoxStyle.Critical, "错误")
            Exit Sub
        End Try
    End Sub

    Private Sub frmSetSol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim di As DirectoryInfo
        Dim fi() As FileInfo
        Dim i As Integer
        Dim fil() As String
        Dim fis As FileInfo
        Dim stmp As String
        Dim s As String
        Try
            ' The fitting names are added in MethodsList order, so combo position i matches
            ' MethodsList(i).
            With CmbDataFitting
                .Items.Clear()
                For i = 0 To MethodsList.Length - 1
                    .Items.Add(MethodsList(i).FullName)
                Next
            End With

            Try
                ' The filter names are on the second line of the file, separated by ';'; the first
                ' line is skipped. A file without the second line counts as missing.
                Using sr As New StreamReader(FilterSettingsFileName)
                    sr.ReadLine()
                    s = sr.ReadLine
                    If s Is Nothing Then Throw New EndOfStreamException()
                    sr.Close()
                End Using
            Catch ex As Exception
                MsgBox("滤光片配置文件丢失!", MsgBoxStyle.Critical, "配置读取错误")
                ' When the file cannot be read, eight default filter names are used instead, so
                ' both filter combos still fill.
                s = "F1(405);F2(450);F3(492);F4(630);F5;F6;F7;F8"
            End Try
            ' Both filter combos get the same list. Their positions are what tmpSol.Filter1 and
            ' Filter2 store.
            fil = s.Split(";")
            CmbFilter1.Items.Clear()
            CmbFilter1.Items.AddRange(fil)
            CmbFilter2.Items.Clear()
            CmbFilter2.Items.AddRange(fil)
            '初始化参数
            IsNewSolution = False
            qryApplySolution = False
            tmpSol = Nothing
            ShownSolution = ""
            tmpSol_Backup = tmpSol
            ' Each "*.Sol" file in the folder becomes one entry, named without its four-character
            ' extension.
            di = New DirectoryInfo(SolutionPathDefaults)
            fi = di.GetFiles("*.Sol")
            With cmbSolution
                .Items.Clear()
                For Each fis In fi
                    stmp = Strings.Left(fis.Name, Len(fis.Name) - 4)
                    .Items.Add(stmp)
                Next
                For i = 0 To .Items.Count - 1
                    ' The current solution is found by name, ignoring case. Setting SelectedIndex
                    ' raises cmbSolution_SelectedIndexChanged, which loads that file into the
                    ' controls. If no name matches, nothing is selected.
                    If String.Compare(.GetItemText(.Items(i)), CurrentSolutionName, True) = 0 Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "方案读取错误")
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' Saves under the selected name only when validation passes. Failed validation has
            ' already shown its own message.
            If VolidateSolution() Then
                SaveSolution(tmpSol, SolutionPathDefaults & cmbSolution.GetItemText(cmbSolution.SelectedItem) & ".Sol")
                MsgBox("方案保存成功！", MsgBoxStyle.Information, "方案保存")
                ' The saved values become the new baseline, so CheckSolutionChange reports no
                ' change until the next edit.
                tmpSol_Backup = tmpSol
                IsNewSolution = False
                ' Marks a save so that closing offers to apply this solution.
                qryApplySolution = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "方案保存")
        End Try
    End Sub

    Private Sub BtnNewSolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNewSolution.Click
        Dim str As String
        Dim fs As FileInfo
        Dim bl As MsgBoxResult
        Dim i As Integer
        Try
            str = ""
            ' The suggested name is "新方案" followed by today's date. Cancelling the InputBox
            ' returns "", which is handled as an empty name.
            str = InputBox("请输入方案名称", "新建方案", "新方案" & Today.ToString("yyyy-MM-dd")).Trim
            If str = "" Then
                MsgBox("方案名称不能为空,请重新输入!", MsgBoxStyle.Critical, "名称错误")
                Exit Sub
            End If
            fs = New FileInfo(SolutionPathDefaults & str & ".Sol")
            ' An existing file is never overwritten here. Choosing Yes selects it, which loads its
            ' contents, and then flags it as new so closing offers a save.
            If fs.Exists Then
                bl = MsgBox(str & "此方案已经存在,是否覆盖？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "名称错误")
                If bl = MsgBoxResult.Yes Then
                    With cmbSolution
                        For i = 0 To .Items.Count - 1
                            If .GetItemText(.Items(i)) = str Then
                                .SelectedIndex = i
                                Exit For
                            End If
                        Next
                    End With
                    ' Set after the selection, so the save prompt in
                    ' cmbSolution_SelectedIndexChanged for the previous solution still uses the
                    ' old flag.
                    IsNewSolution = True
                    Exit Sub
                End If
            Else
                ' A new name has no file, so selecting it keeps the previous solution's values in
                ' the controls as the start of the new one. IsNewSolution makes
                ' CheckSolutionChange report a change.
                cmbSolution.Items.Add(str)
                cmbSolution.SelectedIndex = cmbSolution.Items.Count - 1
                IsNewSolution = True
            End If

        Catch ex As Exception
            ' An exception here, such as one raised while building a FileInfo from the typed name,
            ' is only shown.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtCOExpression_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCOExpression.LostFocus, txtStdList.LostFocus, txtCVList.LostFocus, txtQCList.LostFocus, txtPCExpression.LostFocus, txtNCExpression.LostFocus
        ' sender is late-bound. Upper case is needed because VolidateSolution looks only for the
        ' upper-case letters B, N, P and C.
        sender.Text = sender.Text.Trim.ToUpper
    End Sub

    Private Sub cmbSolution_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSolution.SelectedIndexChanged
        ' With On Error Resume Next, a failing statement is skipped and the next one runs. For
        ' example, a stored index out of range for its combo leaves that combo as it was.
        On Error Resume Next
        Dim bl As Boolean
        Dim rt As MsgBoxResult
        Dim sn As String
        Dim fs As FileInfo

        ' The controls still hold the solution selected before, ShownSolution: they are validated
        ' into tmpSol to be compared, and saved under that name.
        bl = ShownSolution <> "" AndAlso VolidateSolution() AndAlso CheckSolutionChange()
        If bl Then
            '如果已更改则问是否要保存
            rt = MsgBox("是否保存当前方案设置？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "方案已更改")
            If rt = MsgBoxResult.Yes Then
                SaveSolution(tmpSol, SolutionPathDefaults & ShownSolution & ".Sol")
            End If
        End If
        ' ShownSolution is updated before loading, so a later change saves under this name.
        sn = cmbSolution.GetItemText(cmbSolution.SelectedItem)
        ShownSolution = sn
        fs = New FileInfo(SolutionPathDefaults & sn & ".Sol")
        ' If the selected name has no file, as for a new solution, the controls and tmpSol_Backup
        ' stay as they were.
        If fs.Exists Then
            stSysSolution.LoadSolution(tmpSol, tmpStdList, fs.FullName)
            '装载数据到界面
            cmbMeasureMod.SelectedIndex = tmpSol.MeasureMod
            NumSpanTime.Value = tmpSol.MeasureSpanTime
            cmbShakeIntensity.SelectedIndex = tmpSol.ShakeIntensity
            CmbShakeTime.SelectedIndex = tmpSol.ShakeTime
            CmbFilter1.SelectedIndex = tmpSol.Filter1
            CmbFilter2.SelectedIndex = tmpSol.Filter2
            ' Each well list is set before its operator, because the list's TextChanged handler
            ' enables the operator combo.
            txtABSList.Text = tmpSol.ABSList
            lblAbs.ForeColor = Color.FromArgb(tmpSol.ABSColor)
            txtABSLtdValue.Text = tmpSol.ABSLtdValue
            cmbABSOperator.SelectedIndex = tmpSol.ABSOperator
            txtNCList.Text = tmpSol.NCList
            lblNc.ForeColor = Color.FromArgb(tmpSol.NCColor)
            txtNCLtdValue.Text = tmpSol.NCLtdValue
            cmbNCOperator.SelectedIndex = tmpSol.NCOperator
            txtPCList.Text = tmpSol.PCList
            lblPc.ForeColor = Color.FromArgb(tmpSol.PCColor)
            txtPCLtdValue.Text = tmpSol.PCLtdValue
            cmbPCOperator.SelectedIndex = tmpSol.PCOperator
            cmbPositiveOperator.SelectedIndex = tmpSol.PositiveOperator
            cmbNegativeOperator.SelectedIndex = tmpSol.NegativeOperator
            Dim i As Integer
            ' Finds the combo position whose method Index equals the stored DataFitting, the
            ' reverse of the mapping in VolidateSolution.
            For i = 0 To MethodsList.Length - 1
                If tmpSol.DataFitting = MethodsList(i).Index Then
                    CmbDataFitting.SelectedIndex = i
                    Exit For
                End If
            Next
            ' Log format and B/B0 are set after the fitting method, whose handler may disable or
            ' uncheck them.
            cmbLogFormat.SelectedIndex = tmpSol.LogFormat
            chkB_B0.Checked = tmpSol.WithB_B0
            txtCOExpression.Text = tmpSol.CutOffExpression
            txtPCExpression.Text = tmpSol.PCExpression
            txtNCExpression.Text = tmpSol.NCExpression
            ' Set after the fitting method, because methods 0 and 1 clear this box in
            ' CmbDataFitting_SelectedIndexChanged.
            txtStdList.Text = tmpSol.StdList
            txtCVList.Text = tmpSol.CVList
            txtQCList.Text = tmpSol.QCList
            lblStd.ForeColor = Color.FromArgb(tmpSol.StdColor)
            lblDef.ForeColor = Color.FromArgb(tmpSol.DefColor)
            lblQC.ForeColor = Color.FromArgb(tmpSol.QCColor)
            lblCV.ForeColor = Color.FromArgb(tmpSol.CVColor)
            lblGray.ForeColor = Color.FromArgb(tmpSol.GrayColor)
            chkAutoABS.Checked = tmpSol.IsAutoDeductBlank
            '记录副本
            tmpSol_Backup = tmpSol
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing goes through frmSetSol_FormClosing, so Cancel still validates and may ask to
        ' save.
        Me.Close()
    End Sub

    Private Sub lblAbs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAbs.DoubleClick, _
        lblNc.DoubleClick, lblPc.DoubleClick, lblDef.DoubleClick, lblStd.DoubleClick, lblQC.DoubleClick, lblCV.DoubleClick, _
        lblGray.DoubleClick
        Dim rt As DialogResult
        Try
            ' One handler serves all eight colour labels. The labels' ForeColor values are what
            ' VolidateSolution saves.
            rt = ColorDlg.ShowDialog()
            ' The chosen colour goes into the label's ForeColor, which is what VolidateSolution
            ' saves.
            If rt = DialogResult.OK Then
                sender.forecolor = ColorDlg.Color
            End If
        Catch ex As Exception

        End Try
    End Sub

    '判断方案是否更改
    Private Function CheckSolutionChange() As Boolean
        ' A new solution always counts as changed, so it is offered for saving even when no field
        ' differs.
        If IsNewSolution Then Return True
        ' Checks groups of fields in turn and returns True at the first difference. For example, a
        ' new colour picked for the blank label makes ABSColor differ and returns True.
        If tmpSol.MeasureMod <> tmpSol_Backup.MeasureMod OrElse _
           tmpSol.MeasureSpanTime <> tmpSol_Backup.MeasureSpanTime Then
            Return True
        End If
        If tmpSol.Filter1 <> tmpSol_Backup.Filter1 OrElse _
            tmpSol.Filter2 <> tmpSol_Backup.Filter2 Then
            Return True
        End If
        If tmpSol.ShakeIntensity <> tmpSol_Backup.ShakeIntensity OrElse _
            tmpSol.ShakeTime <> tmpSol_Backup.ShakeTime Then
            Return True
        End If
        If tmpSol.DataFitting <> tmpSol_Backup.DataFitting OrElse tmpSol.LogFormat <> tmpSol_Backup.LogFormat Then
            Return True
        End If
        If tmpSol.WithB_B0 <> tmpSol_Backup.WithB_B0 OrElse tmpSol.IsAutoDeductBlank <> tmpSol_Backup.IsAutoDeductBlank Then
            Return True
        End If

        ' A control group counts as changed when its list, limit, operator or colour differs. The
        ' NC and PC groups below follow the same rule.
        If tmpSol.ABSList = tmpSol_Backup.ABSList Then
            If tmpSol.ABSLtdValue = tmpSol_Backup.ABSLtdValue AndAlso _
                tmpSol.ABSOperator = tmpSol_Backup.ABSOperator AndAlso _
                tmpSol.ABSColor = tmpSol_Backup.ABSColor Then
            Else
                Return True
            End If
        Else
            Return True
        End If

        If tmpSol.NCList = tmpSol_Backup.NCList Then
            If tmpSol.NCLtdValue = tmpSol_Backup.NCLtdValue AndAlso _
                tmpSol.NCOperator = tmpSol_Backup.NCOperator AndAlso _
                tmpSol.NCColor = tmpSol_Backup.NCColor Then
            Else
                Return True
            End If
        Else
            Return True
        End If

        If tmpSol.PCList = tmpSol_Backup.PCList Then
            If tmpSol.PCLtdValue = tmpSol_Backup.PCLtdValue AndAlso _
                tmpSol.PCOperator = tmpSol_Backup.PCOperator AndAlso _
                tmpSol.PCColor = tmpSol_Backup.PCColor Then
            Else
                Return True
            End If
        Else
            Return True
        End If

        ' The remaining lists, colours and the cut-off expression are compared together. Any
        ' single difference returns True.
        If tmpSol.CutOffExpression = tmpSol_Backup.CutOffExpression AndAlso _
            tmpSol.StdList = tmpSol_Backup.StdList AndAlso _
            tmpSol.StdColor = tmpSol_Backup.StdColor AndAlso _
            tmpSol.DefColor = tmpSol_Backup.DefColor AndAlso _
            tmpSol.QCList = tmpSol_Backup.QCList AndAlso _
            tmpSol.QCColor = tmpSol_Backup.QCColor AndAlso _
            tmpSol.GrayColor = tmpSol_Backup.GrayColor AndAlso _
            tmpSol.CVList = tmpSol_Backup.CVList AndAlso _
            tmpSol.CVColor = tmpSol_Backup.CVColor Then

        Else
            Return True
        End If

        If tmpSol.PositiveOperator <> tmpSol_Backup.PositiveOperator OrElse _
            tmpSol.NegativeOperator <> tmpSol_Backup.NegativeOperator Then
            Return True
        End If
        If tmpSol.PCExpression <> tmpSol_Backup.PCExpression OrElse _
            tmpSol.NCExpression <> tmpSol_Backup.NCExpression Then
            Return True
        End If
        ' FileType and Version are not compared, so they never count as a change on their own.
        Return False
    End Function

    Private Sub BtnDelSolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelSolution.Click
        Dim rt As MsgBoxResult
        Dim sn As String
        Dim fs As FileInfo
        Try
            sn = cmbSolution.GetItemText(cmbSolution.SelectedItem)
            rt = MsgBox("确实要删除方案[" & sn & "]？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "方案删除")
            If rt = MsgBoxResult.Yes Then
                ' At least one solution must remain, so the last entry cannot be deleted.
                If cmbSolution.Items.Count > 1 Then
                    fs = New FileInfo(SolutionPathDefaults & sn & ".Sol")
                    fs.Delete()
                    cmbSolution.Items.Remove(cmbSolution.SelectedItem)
                    ' Selecting the first remaining entry loads it through
                    ' cmbSolution_SelectedIndexChanged.
                    cmbSolution.SelectedIndex = 0
                    MsgBox("方案[" & sn & "]已经删除！")
                Else
                    MsgBox("方案至少要保留1个！", MsgBoxStyle.Critical, "方案删除失败！")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "方案删除失败！")
        End Try
    End Sub

    Private Sub txtABSLtdValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtABSLtdValue.TextChanged
        ' Previews the value used when the blank condition holds: the limit while the limit box is
        ' enabled, otherwise the mean. The NC and PC handlers below do the same.
        If txtABSLtdValue.Enabled Then
            lblABSValue.Text = "则取" & txtABSLtdValue.Text
        Else
            lblABSValue.Text = "则取均值"
        End If
    End Sub

    Private Sub txtNCLtdValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNCLtdValue.TextChanged
        If txtNCLtdValue.Enabled Then
            lblNCValue.Text = "则取" & txtNCLtdValue.Text
        Else
            lblNCValue.Text = "则取均值"
        End If
    End Sub

    Private Sub txtPCLtdValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPCLtdValue.TextChanged
        If txtPCLtdValue.Enabled Then
            lblPCValue.Text = "则取" & txtPCLtdValue.Text
        Else
            lblPCValue.Text = "则取均值"
        End If
    End Sub

    '打开孔位布局设置
    Private Sub txtStdList_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtStdList.MouseDoubleClick, txtABSList.MouseDoubleClick, txtNCList.MouseDoubleClick, txtPCList.MouseDoubleClick, txtQCList.MouseDoubleClick, txtCVList.MouseDoubleClick
        ' Passes tmpSol as last loaded or validated, so control edits made since then are not in
        ' what the dialog receives.
        frmWellSettings.LoadSolution(tmpSol)
        frmWellSettings.ShowDialog()
    End Sub

End Class
