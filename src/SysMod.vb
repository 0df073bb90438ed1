''' <summary>
''' Holds the program-wide state of one measurement: the current solution record, the raw and final
''' 8 by 12 plate arrays, and the parsed standard list. Solutions are stored as one binary record
''' through the Visual Basic file-number functions. SaveSolution stamps the type and version
''' constants before writing, and LoadSolution accepts a file only when both match exactly.
''' CheckStdList checks a solution's standards text against the fitting method and resizes the
''' shared StdList as it goes. ClearResultData resets the result arrays and the fitted flag before a
''' new reply is parsed.
''' </summary>
Module SysMod

    ''' <summary>
    ''' SaveSolution writes this into every record, and LoadSolution refuses both lower and higher
    ''' values. A change to the stSysSolution layout therefore needs a new value, so that older
    ''' files are refused instead of being read into the wrong fields.
    ''' </summary>
    Public Const SolutionFileVersion As Short = 4
    Public Const SolutionFileType As Short = 20307

    Public CurrentSolutionName As String '当前方案的名称
    Public CurrentSolution As stSysSolution '当前实验方案
    Public OutputSettings As clsSettings.stOutputSettings    '计算输出参数设定
    Public CurrentDataFileName As String   '当前数据文件路径及其名称

    Public SysSettingsFileName As String = Application.StartupPath & "\Sys.set"
    Public FilterSettingsFileName As String = Application.StartupPath & "\Filter.txt"

    Public SolutionPathDefaults As String = Application.StartupPath & "\Solutions\"
    Public DataPathDefaults As String = Application.StartupPath & "\Data\"

    Public DataHistoryList As String = Application.StartupPath & "\History.txt"

    Public Const FileType_TXT As Byte = 0
    Public Const FileType_XLS As Byte = 1

    ''' <summary>
    ''' These are upper bounds, not counts. Arrays declared with them have 8 rows (A to H) and 12
    ''' columns (1 to 12), and CheckStdList maps A to row 0 and 1 to column 0 against them.
    ''' </summary>
    Public Const Axis_Row As Integer = 7
    Public Const Axis_Col As Integer = 11

    Public OrigenData(1, Axis_Row, Axis_Col) As Double '酶标仪原始数据
    Public FinialData_OD(Axis_Row, Axis_Col) As Double
    Public FinialData_VL(Axis_Row, Axis_Col) As Double

    Public IsRegisted As Boolean

    Public IsDataFitted As Boolean '是否已经拟合数据。
    Public StdList() As stStd '标准品列表

    ''' <summary>
    ''' The structure is saved and loaded as one binary record, so field order and types define the
    ''' file layout. FileType and Version come first and are checked on load.
    ''' </summary>
    Public Structure stSysSolution
        Public FileType As Short
        Public Version As Short
        Public MeasureMod As Short              '    Measure 测定方式 0 是终点测定， 1 是动态测定
        Public Filter1 As Short     '    Default 滤波片1
        Public Filter2 As Short     '    Default 滤波片2
        Public ShakeIntensity As Short   ' 震荡强度设置
        Public ShakeTime As Short '震荡时间设置
        Public MeasureSpanTime As Short '测量间隔时间设置
        Public DataFitting As Short '数据拟合方式
        Public WithB_B0 As Boolean '使用B/B0？

        Public LogFormat As Short    '    For LogData
        Public ABSList As String       '    For ABSRange
        Public ABSOperator As Short     '    For ABSRange
        Public ABSLtdValue As Single    '    For ABSRange
        Public ABSColor As Integer          '    For ABSRange
        Public PCList As String        '    For PCeck
        Public PCOperator As Short
        Public PCLtdValue As Single
        Public PCColor As Integer
        Public NCList As String        '    For PCeck
        Public NCOperator As Short
        Public NCLtdValue As Single
        Public NCColor As Integer
        Public PositiveOperator As Short
        Public NegativeOperator As Short
        Public CutOffExpression As String '用于临界值计算的公式
        Public PCExpression As String '用于阳性对照计算的公式
        Public NCExpression As String '用于阴性计算的公式

        ''' <summary>
        ''' CheckStdList parses this text. Groups are split by '|', and each group is a
        ''' concentration, a colon, then comma-separated wells, e.g. 0:A1,A2|10:B1.
        ''' </summary>
        Public StdList As String       '    For StdCurves 标准品列表
        Public StdColor As Integer
        Public IsAutoDeductBlank As Boolean      '是否自动扣空白
        Public QCList As String
        Public QCColor As Integer
        Public CVList As String
        Public CVColor As Integer
        Public GrayColor As Integer
        Public DefColor As Integer
        ''' <summary>
        ''' Reads the record from the start of the file into Sol and returns True only when both
        ''' Version and FileType match the constants. Any other case shows a message and returns
        ''' False. Because Sol is ByRef, the caller's structure holds the bytes read even when the
        ''' load is refused.
        ''' </summary>
        Public Shared Function LoadSolution(ByRef Sol As stSysSolution, ByRef StdList() As stStd, ByVal DataFileName As String) As Boolean
            Dim iErr As Integer
            On Error GoTo err_handle
            iErr = 0
            ' Fixed file number 1 is shared with SaveSolution, so neither can run while number 1
            ' is already open.
            FileOpen(1, DataFileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
            Seek(1, 1)
            FileGet(1, Sol, 1)
            ' Version is tested before FileType, so a foreign file whose version bytes differ is
            ' reported as a version problem, not as damage.
            If Sol.Version < SolutionFileVersion Then
                iErr = 1
            ElseIf Sol.Version > SolutionFileVersion Then
                iErr = 2
            ElseIf Sol.FileType <> SolutionFileType Then
                iErr = 3
            Else
                FileClose(1)
                Return True
            End If

' This is reached by fall-through after a failed check and by any runtime error. A runtime error
' leaves iErr at 0, so it gets the same damaged-data message as iErr 3.
err_handle:
            Select Case iErr
                Case Is = 1
                    MsgBox("方案版本号太低，不能载入!", MsgBoxStyle.Critical, "方案错误")
                Case Is = 2
                    MsgBox("方案版本号过高，不能载入!", MsgBoxStyle.Critical, "方案错误")
                Case Else
                    MsgBox("数据可能已经损坏!", MsgBoxStyle.Critical, "方案载入错误")
            End Select
            FileClose(1)
            Return False
        End Function
    End Structure

    ''' <summary>
    ''' Reader status codes that frmMain.ReaderStatusChanged shows; the readers' enuMStatus
    ''' (DisConnect, Waiting, Ready) raises the same numbers.
    ''' </summary>
    Public Enum MK3Status As Integer
        eErrOffline = 0
        eActive = 1
        eNoError = 2
    End Enum

    ''' <summary>
    ''' Values of stSysSolution.MeasureMod: one read; two filters, first minus second; two timed
    ''' reads, later minus earlier.
    ''' </summary>
    Public Enum enuMeasureMod As Short
        MonoChromatic = 0
        DC = 1
        CD = 2
    End Enum

    Public Structure stCmd
        Public CmdStr As String '命令本身
        Public MaxExeTime As Integer '最大执行时间。
        Public CmdDescribe As String
    End Structure


    Public Structure stStd
        Public TargetValue As Double
        Public ODValue As Double
    End Structure

    ''' <summary>
    ''' Returns True when strStdList holds enough groups for the fitting method and every group is a
    ''' number, a colon and wells from A1 to H12; each failure shows its own message and returns
    ''' False. Example: DataFitting 2 with '0:A1|10:B1' has 2 groups, meets the minimum of 2 and
    ''' passes.
    ''' </summary>
    Public Function CheckStdList(ByVal strStdList As String, ByVal IsWithB_B0 As Boolean, ByVal DataFitting As Short) As Boolean
        Dim MinStds As Integer
        Select Case DataFitting
            Case 0, 1 '点到点
                Return True
            Case 2 '线性回归
                MinStds = 2
            Case 4, 5 ' 4平行线测定 5用平行线测定法来计算样品
                MinStds = 4
            Case 3 'Logit-Log回归
                MinStds = 3
                '必须包括0浓度表准品
                Dim strTmp As String = "|" & strStdList
                ' Prefixing '|' lets the first group pass the same '|0:' test as later ones. A
                ' zero written as '0.0:' or '00:' does not count.
                If InStr(strTmp, "|0:") < 1 Then
                    MsgBox("做Logit-Log回归必须包含0浓度标准品！", MsgBoxStyle.Critical, "标准品参数错误")
                    Return False
                End If
            Case 6, 7 'Logit-Log拟合， 四参数拟合， 四参数,log-log拟合
                MinStds = 4

            Case Else '曲线拟合至少需要3个标准品
                MinStds = 3
        End Select
        If IsWithB_B0 Then
            Dim strTmp As String = "|" & strStdList
            If InStr(strTmp, "|0:") < 1 Then
                MsgBox("若包含B/B0选项,则标准品中必须包含0浓度标准品！", MsgBoxStyle.Critical, "标准品参数错误")
                Return False
            End If
        End If
        Try
            Dim strStds() As String = strStdList.Split("|"c)
            ' A trailing '|' adds an empty group that counts toward the minimum but then fails the
            ' ':' check below.
            If strStds.Length < MinStds Then
                MsgBox("标准品之间请用'|'隔开，并且不能少于" & MinStds & "个，否则无法完成数据的拟合，同一个标准品的复孔间用','隔开！" & vbCrLf & "例如：0:A1,A2,A3|10:B1,B2|20:C1|50:D1,D2|100:E1|200:F1", MsgBoxStyle.Critical, "标准品参数错误")
                Return False
            End If
            ' Resizes the module-level StdList without Preserve, so earlier entries are discarded
            ' and the new ones hold zeros.
            ReDim StdList(strStds.Length - 1)
            For I As Integer = 0 To StdList.Length - 1
                Dim strPoses() As String
                Dim str As String = strStds(I)
                Dim iM As Integer = InStr(str, ":")
                If iM < 1 Then
                    MsgBox("标准品前必须输入其标准浓度并且用':'与坐标位置隔开！" & vbCrLf & "例如：0:A1 或 1.5:A2 etc.", MsgBoxStyle.Critical, "标准品参数错误")
                    Return False
                End If
                Try
                    Dim dblConc As Double = Convert.ToDouble(Left(strStds(I), iM - 1))
                Catch ex As Exception
                    MsgBox("标准品浓度只能为整数或小数！" & vbCrLf & "例如：0:A1 或 1.5:A2 etc.", MsgBoxStyle.Critical, "标准品参数错误")
                    Return False
                End Try
                str = Mid(str, iM + 1)
                strPoses = str.Split(","c)
                Dim Row, Col As Integer
                For j As Integer = 0 To strPoses.Length - 1
                    Try
                        ' The row is the first character's offset from 'A', so lowercase letters
                        ' land above 7 and are rejected; 'B12' gives row 1, column 11. An empty
                        ' position, as after a trailing comma, throws and is reported as a format
                        ' error.
                        Row = Asc(strPoses(j)(0)) - Asc("A")
                        Col = Convert.ToInt32(Mid(strPoses(j), 2)) - 1
                        If Row < 0 OrElse Row > Axis_Row OrElse Col < 0 OrElse Col > Axis_Col Then
                            MsgBox("标准品坐标超出有效范围！", MsgBoxStyle.Critical, "标准品参数错误")
                            Return False
                        End If
                    Catch ex As Exception
                        MsgBox("标准品坐标格式有误！", MsgBoxStyle.Critical, "标准品参数错误")
                        Return False
                    End Try
                Next
            Next
            Return True
        Catch ex As Exception
            MsgBox("标准品之间请用'|'隔开，并且不能少于" & MinStds & "个，否则无法完成数据的拟合！" & vbCrLf & "例如：0:A1,A2,A3|10:B1,B2|20:C1|50:D1,D2|100:E1|200:F1", MsgBoxStyle.Critical, "标准品参数错误")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sol is passed by value, so stamping FileType and Version here leaves the caller's copy
    ''' unchanged. On error the function shows the error text and returns False.
    ''' </summary>
    Public Function SaveSolution(ByVal Sol As stSysSolution, ByVal StrFileName As String) As Boolean
        On Error GoTo err_handle
        Sol.FileType = SolutionFileType
        Sol.Version = SolutionFileVersion
        ' Opening for Output and closing at once empties an existing file, so a shorter record
        ' leaves none of the old bytes behind.
        FileOpen(1, StrFileName, OpenMode.Output)
        FileClose(1)
        FileOpen(1, StrFileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        FilePut(1, Sol, 1)
        FileClose(1)
        SaveSolution = True
        Exit Function
err_handle:
        FileClose(1)
        MsgBox(Err.Description, MsgBoxStyle.Critical, "方案保存出错")
        SaveSolution = False
    End Function

    ''' <summary>
    ''' Assigns new zeroed arrays rather than clearing in place, so code still holding the old
    ''' references keeps the previous values.
    ''' </summary>
    Public Sub ClearResultData()
        IsDataFitted = False
        OrigenData = New Double(1, Axis_Row, Axis_Col) {}
        FinialData_OD = New Double(Axis_Row, Axis_Col) {}
        FinialData_VL = New Double(Axis_Row, Axis_Col) {}
    End Sub
End Module
