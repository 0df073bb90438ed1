' Drives a measuring device over a serial port by sending text commands one at a time from a queue
' and parsing each reply as it arrives. ConnectReader, MeasurePlate, GetReaderInfo and
' DisConnectReader fill strCmdList and start ExecuteCmdList. The DataReceived handler appends
' incoming text to strRsData and calls AnalysisData, which waits for a complete reply carrying its
' status, stores any results and calls OneCmdFinished to dispatch the next entry. A TimerSpan
' entry is never sent; it only delays the next entry through a Threading.Timer. The MStatus
' property tracks DisConnect, Waiting and Ready, closes the port on DisConnect and reports each
' change through ReaderStatusChanged, while plate readings end in the shared 8 by 12 array
' FinialData_OD followed by the MeasureFinished event.
Imports LabMgr.SysMod

Public Class clsBioRad
    Inherits IO.Ports.SerialPort
    ''' <summary>
    ''' Put in front of every command by SendCmd, which sends, for example, EIA.READER GSN followed
    ''' by a carriage return.
    ''' </summary>
    Private DeviceName As String = "EIA.READER"
    Private Const DataLenTobeReceived As Integer = 577
    ''' <summary>
    ''' Matches one reading with an optional minus sign, one digit and three decimals, such as 0.734
    ''' or -0.012; a data row is stored only when it yields exactly 12 matches.
    ''' </summary>
    Private Const DataRegExStr As String = "(-?\d)\.\d{3}"
    ''' <summary>
    ''' Reply buffer: DataReceived appends to it, and SendCmd and OneCmdFinished empty it, so it
    ''' holds only the reply to the current command.
    ''' </summary>
    Private strRsData As String = ""
    ''' <summary>
    ''' Built up by the ID and GSN replies; GetReaderInfo empties it before queueing those commands.
    ''' </summary>
    Public strReaderInfo As String
    Public Enum enuMStatus
        DisConnect = 0
        Waiting = 1
        Ready = 2
    End Enum
    ''' <summary>
    ''' Backing field for MStatus; MeasurePlate and GetReaderInfo also write it directly, which
    ''' skips the port closing and the ReaderStatusChanged event in the property setter.
    ''' </summary>
    Private pMStatus As enuMStatus
    Public Event MeasureFinished()
    Public Event ReaderConnected()
    Public Event ReaderDisConnected()
    Public Event UpdataProcess(ByVal Percent As Integer)
    Public Event ReaderStatusChanged(ByVal MStatus As Integer)
    ' 酶标仪命令集合
    Private Sub SendCmd(ByVal StrCmd As String)
        ' Clearing the buffer before writing keeps leftovers of an earlier reply from being parsed
        ' as this command's reply. A failed write only shows a message, and the queue is not
        ' advanced, so the state stays Waiting.
        Try
            strRsData = ""
            Me.Write(DeviceName & " " & StrCmd & vbCr)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "命令发送错误")
        End Try
    End Sub
    Public Function ResetPort() As Boolean
        ' The port is closed first so the settings are applied to a closed port; values come from
        ' clsSettings.SpSettings. If reading or applying them throws, the port falls back to COM1,
        ' 9600 baud, 8 data bits, one stop bit, DTR on and RTS off.
        Try
            If Me.IsOpen = True Then Me.Close()
            Dim oSettings As New clsSettings
            With oSettings
                Me.PortName = .SpSettings.SpPortName
                Me.BaudRate = .SpSettings.SpBaudRate
                Me.ReadTimeout = .SpSettings.SpReadTimeout
                Me.DtrEnable = .SpSettings.SpDtrEnable
                Me.RtsEnable = .SpSettings.SpRtsEnable
                Me.StopBits = .SpSettings.SpStopBits
                Me.DataBits = .SpSettings.SpDataBits
            End With
            oSettings = Nothing
            ' Setting DisConnect through the property runs Close again and raises
            ' ReaderStatusChanged, so listeners see the reader as offline after a reset.
            Me.MStatus = enuMStatus.DisConnect
            Return True
        Catch ex As Exception
            Me.PortName = "COM1"
            Me.BaudRate = 9600
            Me.ReadTimeout = 1000
            Me.StopBits = IO.Ports.StopBits.One
            Me.DataBits = 8
            Me.DtrEnable = True
            Me.RtsEnable = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
            Me.MStatus = enuMStatus.DisConnect
        End Try
    End Function

    ' 数据分析
    Private Sub AnalysisData()
        ' Runs after every received chunk, so it must return quietly until a full reply is
        ' present. The reply is matched to the command at CmdIndex by that command's first word,
        ' and any parsing error ends in a message box rather than escaping into the DataReceived
        ' handler.
        Try
            If strRsData.Length = 0 Then Exit Sub
            ' A reply can come in chunks: it is parsed once its status (ERE and four digits) is in.
            If Not strRsData Like "*ERE ####*" Then Exit Sub
            ' A CmdIndex outside the list means no command is pending, for example after the queue
            ' has finished, so stray data is ignored.
            If CmdIndex >= strCmdList.Count OrElse CmdIndex < 0 Then Exit Sub
            Dim curCmd As String = strCmdList(CmdIndex)
            Dim Words() As String = curCmd.Split(" "c)
            Select Case Words(0)
                Case "RPLATE"
                    '------------- 初始化读板数据 --------------------
                    Dim rdResult As New Text.RegularExpressions.Regex(DataRegExStr, Text.RegularExpressions.RegexOptions.IgnoreCase)
                    Dim stringReader As New IO.StringReader(strRsData)
                    Dim NewLine As String
                    ' Skips lines up to the first one holding the status text. The reader is then
                    ' positioned just after it, so the data blocks are expected to follow the
                    ' status line.
                    Do
                        NewLine = stringReader.ReadLine
                    Loop While NewLine IsNot Nothing AndAlso InStr(NewLine, "ERE ") <= 0
                    ' ERE 0000 means the read succeeded; any other ERE code is shown by its first
                    ' eight characters in the ElseIf branch.
                    If InStr(NewLine, "ERE 0000") > 0 Then '读板完成需要分析数据
                        Select Case CurrentSolution.MeasureMod
                            Case enuMeasureMod.MonoChromatic ' 单波长读板
                                ' 初始化数据---------------------
                                Dim BeginIndex As Integer = strRsData.IndexOf(".begin")
                                Dim EndIndex As Integer = strRsData.LastIndexOf(".end")
                                If EndIndex > 0 AndAlso EndIndex > BeginIndex Then
                                    Do
                                        NewLine = stringReader.ReadLine
                                        If InStr(NewLine, ".begin") > 0 Then
                                            ' Reads the eight rows after .begin, and each row
                                            ' needs exactly 12 values. Cells printed as *.***
                                            ' become 9.999 so they still match and keep later
                                            ' values in their columns.
                                            For i As Integer = 0 To 7
                                                NewLine = stringReader.ReadLine
                                                NewLine = NewLine.Replace("*.***", "9.999")
                                                Dim mtResult As Text.RegularExpressions.MatchCollection = rdResult.Matches(NewLine)
                                                If mtResult.Count = 12 Then
                                                    For j As Integer = 0 To 11
                                                        Try
                                                            ' The matched text is converted on assignment; if
                                                            ' that conversion fails, the cell gets 9.999, the
                                                            ' same value used for *.***.
                                                            FinialData_OD(i, j) = mtResult(j).Value
                                                        Catch ex As Exception
                                                            FinialData_OD(i, j) = 9.999
                                                        End Try
                                                    Next
                                                End If
                                            Next
                                            ' Finishing advances the queue before MeasureFinished
                                            ' is raised, so by the time listeners run, the
                                            ' single-command queue has ended and the state is
                                            ' already Ready.
                                            MeasureTimeIndex = 0
                                            Call OneCmdFinished()
                                            RaiseEvent MeasureFinished()
                                            Exit Do
                                        End If
                                    Loop Until NewLine Is Nothing
                                End If
                            Case enuMeasureMod.DC ' 双波长读板
                                ' MeasureStep picks the slot of OrigenData: the first .begin block
                                ' fills slot 0 and the second fills slot 1.
                                Dim MeasureStep As Integer = 0
                                Dim BeginIndex0 = strRsData.IndexOf(".begin")
                                Dim EndIndex0 As Integer = strRsData.IndexOf(".end")
                                Dim BeginIndex1 = strRsData.LastIndexOf(".begin")
                                Dim EndIndex1 As Integer = strRsData.LastIndexOf(".end")
                                ' Both blocks must be present in the order begin, end, begin, end
                                ' before parsing starts, and the first .begin must lie past the
                                ' first character of the buffer.
                                If (BeginIndex0 > 0 AndAlso EndIndex0 > BeginIndex0 AndAlso BeginIndex1 > EndIndex0 AndAlso EndIndex1 > BeginIndex1) Then
                                    ' 初始化数据---------------------
                                    Do
                                        NewLine = stringReader.ReadLine
                                        If InStr(NewLine, ".begin") > 0 Then
                                            For i As Integer = 0 To 7
                                                NewLine = stringReader.ReadLine
                                                NewLine = NewLine.Replace("*.***", "9.999")
                                                Dim mtResult As Text.RegularExpressions.MatchCollection = rdResult.Matches(NewLine)
                                                If mtResult.Count = 12 Then
                                                    For j As Integer = 0 To 11
                                                        Try
                                                            OrigenData(MeasureStep, i, j) = mtResult(j).Value
                                                        Catch ex As Exception
                                                            OrigenData(MeasureStep, i, j) = 9.999
                                                        End Try
                                                    Next
                                                End If
                                            Next
                                            MeasureStep += 1
                                            If MeasureStep > 1 Then
                                                For x As Integer = 0 To 7
                                                    For y As Integer = 0 To 11
                                                        ' Each well gets the first block minus the second;
                                                        ' for example, 0.850 and 0.120 give 0.730.
                                                        FinialData_OD(x, y) = OrigenData(0, x, y) - OrigenData(1, x, y)
                                                    Next
                                                Next
                                                MeasureTimeIndex = 0
                                                Call OneCmdFinished()
                                                RaiseEvent MeasureFinished()
                                                Exit Do
                                            End If
                                        End If
                                    Loop Until NewLine Is Nothing
                                End If
                            Case enuMeasureMod.CD ' 时间波长读板
                                ' Only the last five characters are checked, so the reply must end
                                ' with .end, or with .end and one more character.
                                NewLine = Right(strRsData, 5)
                                If InStr(NewLine, ".end") > 0 Then '该次读板完成需要分析数据
                                    ' Each of the two RPLATE replies carries one block.
                                    ' MeasureTimeIndex keeps its value across replies and is reset
                                    ' by MeasurePlate, so it selects which OrigenData slot this
                                    ' reply fills.
                                    Do
                                        NewLine = stringReader.ReadLine
                                        If InStr(NewLine, ".begin") > 0 Then
                                            For i As Integer = 0 To 7
                                                NewLine = stringReader.ReadLine
                                                NewLine = NewLine.Replace("*.***", "9.999")
                                                Dim mtResult As Text.RegularExpressions.MatchCollection = rdResult.Matches(NewLine)
                                                If mtResult.Count = 12 Then
                                                    For j As Integer = 0 To 11
                                                        Try
                                                            OrigenData(MeasureTimeIndex, i, j) = mtResult(j).Value
                                                        Catch ex As Exception
                                                            OrigenData(MeasureTimeIndex, i, j) = 9.999
                                                        End Try
                                                    Next
                                                End If
                                            Next
                                            MeasureTimeIndex += 1
                                            ' After the second read each well gets the second
                                            ' value minus the first; for example, 0.640 after the
                                            ' delay and 0.210 before give 0.430. After the first
                                            ' read, OneCmdFinished moves on to the TimerSpan
                                            ' entry, which waits before the second RPLATE is sent.
                                            If MeasureTimeIndex > 1 Then
                                                For x As Integer = 0 To 7
                                                    For y As Integer = 0 To 11
                                                        FinialData_OD(x, y) = OrigenData(1, x, y) - OrigenData(0, x, y)
                                                    Next
                                                Next
                                                MeasureTimeIndex = 0
                                                Call OneCmdFinished()
                                                RaiseEvent MeasureFinished()
                                            Else
                                                Call OneCmdFinished()
                                            End If
                                            Exit Do
                                        End If
                                    Loop Until NewLine Is Nothing
                                End If
                        End Select
                        stringReader.Close()
                    ElseIf InStr(NewLine, "ERE") > 0 Then
                        MsgBox(Mid(NewLine, 1, 8), MsgBoxStyle.Critical, "发生读板错误")
                    End If
                Case "AQ"
                    ' On success, AQ sets Ready. OneCmdFinished then runs past the end of the
                    ' queue, and ExecuteCmdList sets Ready again and reports 100 percent.
                    If InStr(strRsData, "ERE 0000") > 0 Then '初始化完成
                        MStatus = enuMStatus.Ready
                        Call OneCmdFinished()
                    Else
                        MsgBox(strRsData, MsgBoxStyle.Critical, "联机返回值异常")
                    End If
                Case "RL"
                    ' On success, RL sets DisConnect, which closes the port through the property;
                    ' the explicit Close below runs whether the reply succeeded or not.
                    If InStr(strRsData, "ERE 0000") > 0 Then '断开初始化完成
                        MStatus = enuMStatus.DisConnect
                        Call OneCmdFinished()
                    Else
                        MsgBox(strRsData, MsgBoxStyle.Critical, "联机返回值异常")
                    End If
                    Try
                        Me.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case "ID"
                    If InStr(strRsData, "ERE 0000") > 0 Then
                        ' The whole ID reply is appended. For GSN, Mid(s, 8) starts at the eighth
                        ' character because Mid is 1-based, so the first seven characters are
                        ' dropped; error replies lose their first three. An error does not advance
                        ' the queue, so after a failed ID this code never sends GSN.
                        strReaderInfo &= "设备ID：" & vbNewLine & strRsData
                        Call OneCmdFinished()
                    Else
                        strReaderInfo &= "设备ID获取错误：" & vbNewLine & Mid(strRsData, 4)
                    End If
                Case "GSN"
                    If InStr(strRsData, "ERE 0000") > 0 Then
                        strReaderInfo &= "序列号：" & vbNewLine & Mid(strRsData, 8)
                        Call OneCmdFinished()
                    Else
                        strReaderInfo &= "序列号获取错误：" & vbNewLine & Mid(strRsData, 4)
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' 命令列表
    Private Const EiaCmd_TimerSpan As String = "TimerSpan" '定时器
    ''' <summary>
    ''' Position in strCmdList of the command whose reply is awaited; OneCmdFinished raises it after
    ''' a reply and TimerMethod after a delay.
    ''' </summary>
    Private CmdIndex As Integer
    ''' <summary>
    ''' Command queue in which each entry is a command text or the TimerSpan marker; every method
    ''' that fills it calls ClearCmdList first.
    ''' </summary>
    Private strCmdList As New ArrayList
    Private TottleMeasureTimes As Integer
    Private MeasureTimeIndex As Integer = 0 '时间波长读板的第几次读板
    Private EiaRowIndex As Integer = 0
    Private EiaColIndex As Integer
    ' 定时器
    Private ticker As Threading.Timer
    ''' <summary>
    ''' Disposing the timer cancels a pending TimerSpan delay, so it cannot advance a queue that has
    ''' since been replaced.
    ''' </summary>
    Private Sub ClearCmdList()
        If ticker IsNot Nothing Then ticker.Dispose()
        CmdIndex = 0
        strCmdList.Clear()
    End Sub
    ''' <summary>
    ''' Called by AnalysisData once a reply is handled. It moves to the next entry and empties the
    ''' buffer so the next reply starts fresh, then dispatches that entry.
    ''' </summary>
    Private Sub OneCmdFinished()
        CmdIndex += 1
        strRsData = ""
        ExecuteCmdList()
    End Sub
    ''' <summary>
    ''' Sends the entry at CmdIndex, or starts the delay for a TimerSpan entry. Progress is reported
    ''' as (CmdIndex + 1) * 100 / Count, converted to Integer; for the three-entry CD list that
    ''' gives 33, 67 and 100.
    ''' </summary>
    Private Sub ExecuteCmdList()
        Try
            If CmdIndex <= strCmdList.Count - 1 Then
                If strCmdList(CmdIndex) <> EiaCmd_TimerSpan Then
                    SendCmd(strCmdList(CmdIndex))
                Else
                    TimerStart(CurrentSolution.MeasureSpanTime)
                End If
                RaiseEvent UpdataProcess((CmdIndex + 1) * 100 / strCmdList.Count)
            Else
                ' Past the end, the final state depends on the last command: RL leaves DisConnect
                ' and anything else gives Ready.
                If strCmdList(CmdIndex - 1) <> "RL" Then
                    MStatus = enuMStatus.Ready
                Else
                    MStatus = enuMStatus.DisConnect
                End If
                RaiseEvent UpdataProcess(100)
            End If
        Catch ex As Exception
            MsgBox("联机命令失败！", MsgBoxStyle.Critical, "联机错误")
        End Try
    End Sub
    ' Connect Reader
    Public Function ConnectReader() As enuMStatus
        ' Opens the port if needed and refuses unless the state is DisConnect. It then queues AQ
        ' and moves to Waiting, returning the state right after sending; Ready is set later by
        ' AnalysisData when the reply arrives. If opening or sending fails, the function returns
        ' the enum default, DisConnect.
        Try
            With Me
                If Not .IsOpen Then
                    Try
                        .Open()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
                        Exit Function
                    End Try
                End If
            End With
            If MStatus <> enuMStatus.DisConnect Then
                MsgBox("当前任务正在执行中，若进行此操作请先断开联机！", MsgBoxStyle.Critical, "联机错误")
                Exit Function
            End If
            ClearCmdList()
            strCmdList.Add("AQ")
            MStatus = enuMStatus.Waiting
            Call ExecuteCmdList()
            Return MStatus
        Catch ex As Exception
            MsgBox("命令发送失败！", MsgBoxStyle.Critical, "联机错误")
            Exit Function
        End Try
    End Function
    Public Function DisConnectReader() As enuMStatus
        ' From Ready, RL is sent and the reply decides the state. While Waiting, a running
        ' measurement or info task (first entry neither RL nor AQ) is cancelled only if the user
        ' agrees, and RL is then queued. A pending AQ or RL is dropped without sending anything,
        ' forcing DisConnect. With the port closed, only the queue and state are reset.
        Try
            If Me.IsOpen Then
                Select Case MStatus
                    Case enuMStatus.Ready
                        ClearCmdList()
                        strCmdList.Add("RL")
                        MStatus = enuMStatus.Waiting
                        Call ExecuteCmdList()
                    Case enuMStatus.DisConnect
                        MsgBox("设备已经处于断开状态！", MsgBoxStyle.Information, "联机错误")
                    Case Else
                        If strCmdList(0) <> "RL" And strCmdList(0) <> "AQ" Then
                            Dim Re As MsgBoxResult = MsgBox("当前任务正在执行中，是否取消当前任务？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "联机错误")
                            If Re = MsgBoxResult.Yes Then
                                ClearCmdList()
                                strCmdList.Add("RL")
                                MStatus = enuMStatus.Waiting
                                Call ExecuteCmdList()
                            End If
                        Else
                            Dim Re As MsgBoxResult = MsgBox("设备处于等待状态，是否强制断开？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "联机错误")
                            If Re = MsgBoxResult.Yes Then
                                ClearCmdList()
                                MStatus = enuMStatus.DisConnect
                            End If
                        End If
                End Select
            Else
                ClearCmdList()
                MStatus = enuMStatus.DisConnect
            End If
        Catch ex As Exception
            MsgBox("命令发送失败！", MsgBoxStyle.Critical, "联机错误")
            Exit Function
        End Try
    End Function
    Public Property MStatus() As enuMStatus
        Get
            Return pMStatus
        End Get
        Set(ByVal value As enuMStatus)
            ' Every change to DisConnect closes the port, so callers must not expect to keep using
            ' it. The event passes the enum as its Integer value, 0 to 2.
            If value = enuMStatus.DisConnect Then
                Try
                    Me.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "关闭端口时出错")
                End Try
            End If
            pMStatus = value
            RaiseEvent ReaderStatusChanged(value)
        End Set
    End Property
    Sub New()
        ' Starts in DisConnect through the property, so Close runs on a port that was never
        ' opened.
        MStatus = enuMStatus.DisConnect
    End Sub
    ' Measure Plate
    Public Function MeasurePlate() As Boolean
        ' Only Ready starts a read. From DisConnect, agreeing starts ConnectReader and the
        ' function exits with its default False without measuring, so the caller must call again
        ' once the state is Ready.
        Try
            Select Case pMStatus
                Case enuMStatus.DisConnect
                    Dim Re As MsgBoxResult = MsgBox("酶标仪未连接！是否联机？", MsgBoxStyle.YesNo, "联机错误")
                    If Re = MsgBoxResult.Yes Then
                        pMStatus = enuMStatus.DisConnect
                        Call ConnectReader()
                        Exit Function
                    Else
                        Return False
                    End If
                Case enuMStatus.Waiting
                    MsgBox("设备正处于等待状态，暂时不能执行其他任务", MsgBoxStyle.Critical, "执行错误")
                    Return False
                Case enuMStatus.Ready
                    '------------------------- 准备阶段 ---------------------------
                    ClearCmdList()
                    ClearResultData()
                    MeasureTimeIndex = 0 '当前第几次时间波长读板
                    EiaRowIndex = 0
                    '--------------------------------------------------------------
                    Dim ReadCmd As String = "RPLATE 2 "
                    Select Case CurrentSolution.ShakeIntensity
                        Case 0 '震荡0秒
                            ReadCmd &= "0 L"
                        Case 1 '震荡低速
                            ReadCmd &= ((CurrentSolution.ShakeTime + 1) * 5) & " L"
                        Case 3 '震荡高速
                            ReadCmd &= ((CurrentSolution.ShakeTime + 1) * 5) & " H"
                        Case Else
                            ReadCmd &= ((CurrentSolution.ShakeTime + 1) * 5) & " M"
                    End Select
                    ' + binds tighter than &, so the index plus one is appended; a Filter1 of 0 is
                    ' sent as 1.
                    ReadCmd &= " " & CurrentSolution.Filter1 + 1  '第一参考滤光片
                    Select Case CurrentSolution.MeasureMod
                        Case enuMeasureMod.MonoChromatic '单波长读板
                            TottleMeasureTimes = 1
                            strCmdList.Add(ReadCmd)
                        Case enuMeasureMod.DC '双波长读板
                            TottleMeasureTimes = 1
                            ' DC sends a single command naming both filters, for example RPLATE 2
                            ' 15 L 1 4 for a Filter2 of 3, and its reply holds two blocks.
                            strCmdList.Add(ReadCmd & " " & CurrentSolution.Filter2 + 1) '第二参考滤光片
                        Case enuMeasureMod.CD '时间波长读板
                            TottleMeasureTimes = 2 '发几次读板命令
                            ' CD queues read, delay, read; the delay length is
                            ' CurrentSolution.MeasureSpanTime seconds, read only when the marker
                            ' is reached.
                            strCmdList.Add(ReadCmd)
                            strCmdList.Add(EiaCmd_TimerSpan)
                            strCmdList.Add(ReadCmd)
                    End Select
                    MStatus = enuMStatus.Waiting
                    Call ExecuteCmdList()
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "读板发生错误")
            Return False
        End Try
    End Function
    '获取读板机序列号信息
    Public Function GetReaderInfo() As Boolean
        ' Any runtime error jumps to ErrExit, which puts a failure text in strReaderInfo and
        ' returns False.
        On Error GoTo ErrExit
        Select Case pMStatus
            Case enuMStatus.DisConnect
                Dim Re As MsgBoxResult = MsgBox("酶标仪未连接！是否联机？", MsgBoxStyle.YesNo, "联机错误")
                If Re = MsgBoxResult.Yes Then
                    Call ConnectReader()
                    Return False
                Else
                    Return False
                End If
            Case enuMStatus.Waiting
                MsgBox("设备正处于等待状态，暂时不能执行其他任务", MsgBoxStyle.Critical, "执行错误")
                Return False
            Case enuMStatus.Ready
                ' --- Ready ---
                ClearCmdList()
                ' Waiting is written to the field, so no ReaderStatusChanged is raised when this
                ' task starts; one is raised when the queue ends and ExecuteCmdList sets Ready.
                pMStatus = enuMStatus.Waiting
                strReaderInfo = ""
                With strCmdList
                    .Add("ID")
                    .Add("GSN")
                End With
                Call ExecuteCmdList()
                Return True
            Case Else
                Return False
        End Select
        Exit Function
ErrExit:
        strReaderInfo = "获取信息失败"
        Return False
    End Function
    Private Sub ReaderDataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Me.DataReceived
        ' Reads every character available now and hands the growing buffer to AnalysisData, so a
        ' reply split over several events is reparsed as each piece arrives. Exceptions here are
        ' discarded.
        If BytesToRead > 0 Then
            Try
                Dim Buffer(BytesToRead - 1) As Char
                Read(Buffer, 0, Buffer.Length)
                strRsData &= New String(Buffer)
                Call AnalysisData()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub TimerMethod(ByVal state As Object)
        ' Fires once, because the timer was created with a zero period. Advancing CmdIndex moves
        ' past the TimerSpan entry and sends the next command.
        CmdIndex += 1
        ticker.Dispose()
        Call ExecuteCmdList()
    End Sub
    Private Sub TimerStart(ByVal Sec As Integer)
        ' Sec is in seconds; for example, 30 gives a single callback after 30000 ms on a
        ' thread-pool thread.
        ticker = New Threading.Timer(AddressOf TimerMethod, Nothing, Sec * 1000, 0)
    End Sub
End Class
