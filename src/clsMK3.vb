' Drives an instrument over a serial port by working through a queue of short text commands, each
' sent with a line feed. ConnectReader, DisConnectReader, MeasurePlate and GetReaderInfo each fill
' strCmdList and call ExecuteCmdList. ExecuteCmdList sends the entry at CmdIndex, or starts a
' one-shot timer for the TimerSpan marker. Incoming text builds up in strRsData through the
' DataReceived handler, and AnalysisData decides whether the current reply is complete. A complete
' reply advances CmdIndex and sends the next command. MStatus tracks the link, closes the port
' when set to DisConnect, and raises ReaderStatusChanged.
Imports System.IO.Ports

Public Class clsMK3
    Inherits System.IO.Ports.SerialPort

  ''' <summary>
  ''' Length of a complete "P" reply; AnalysisData waits until strRsData holds at least this many
  ''' characters before parsing the 8 by 12 values.
  ''' </summary>
  Private Const DataLenTobeReceived = 577
  ''' <summary>
  ''' Text received for the current command; it is cleared only when AnalysisData advances the
  ''' queue.
  ''' </summary>
  Dim strRsData As String = ""
  Public strReaderInfo As String
  Public Enum enuMStatus As Integer
    DisConnect
    Waiting
    Ready
  End Enum
  ''' <summary>
  ''' Backing field for MStatus; MeasurePlate and GetReaderInfo also write it directly, which skips
  ''' the setter's port closing and ReaderStatusChanged event.
  ''' </summary>
  Private pMStatus As enuMStatus
  Public Event MeasureFinished()
  Public Event ReaderConnected()
  Public Event ReaderDisConnected()
  Public Event UpdataProcess(Percent As Integer)
  Public Event ReaderStatusChanged(MStatus As Integer)

  ''' <summary>
  ''' A write failure is shown and swallowed, so the queue stays on this entry waiting for a reply.
  ''' </summary>
  Private Sub SendCmd(StrCmd As String)         '通过串口发送命令
    Try
      Me.Write(StrCmd & vbLf)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical, "命令发送错误")
    End Try
  End Sub
  ''' <summary>
  ''' On success returns True; on any exception falls back to fixed defaults (COM1, 9600 baud, one
  ''' stop bit) and returns the default False. Both paths set DisConnect, which closes the port
  ''' through the setter.
  ''' </summary>
  Public Function ResetPort() As Boolean           '初始化串口
    Try
      If Me.IsOpen Then
        Me.Close()
      End If
      Dim st As New clsSettings()
      With st
        Me.PortName = .SpSettings.SpPortName
        Me.BaudRate = .SpSettings.SpBaudRate
        Me.ReadTimeout = .SpSettings.SpReadTimeout
        Me.DtrEnable = .SpSettings.SpDtrEnable
        Me.RtsEnable = .SpSettings.SpRtsEnable
        Me.StopBits = .SpSettings.SpStopBits
        Me.DataBits = .SpSettings.SpDataBits
      End With
      st = Nothing
      MStatus = enuMStatus.DisConnect
      Return True
    Catch ex As Exception
      Me.PortName = "COM1"
      Me.BaudRate = 9600
      Me.ReadTimeout = 1000
      Me.StopBits = StopBits.One
      Me.DataBits = 8
      Me.DtrEnable = True
      Me.RtsEnable = False
      MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
      MStatus = enuMStatus.DisConnect
    End Try

  End Function

  ''' <summary>
  ''' Queue entry that is never sent; it starts a wait of CurrentSolution.MeasureSpanTime seconds
  ''' instead.
  ''' </summary>
  Const EiaCmd_TimerSpan As String = "TimerSpan"
  Dim CmdIndex As Integer
  Dim strCmdList As New ArrayList
  Dim TottleMeasureTimes As Integer
  Dim MeasureTimeIndex As Integer = 0
  ''' <summary>
  ''' Timer callback runs on a thread-pool thread: it steps past the marker, disposes the one-shot
  ''' timer and resumes the queue from there.
  ''' </summary>
  Private Sub TimerMethod(ByVal state As [Object])
    CmdIndex = CmdIndex + 1
    ticker.Dispose()
    ExecuteCmdList()
  End Sub
  Private ticker As System.Threading.Timer
  Private Sub TimerStart(Sec As Integer)
    ' A period of 0 makes the timer fire once; e.g. Sec = 30 fires after 30000 ms.
    ticker = New System.Threading.Timer(AddressOf TimerMethod, Nothing, Sec * 1000, 0)
  End Sub   '开始一个计时器，超时执行备用命令
  ''' <summary>
  ''' Called after every port read. Parses strRsData according to the first letter of the current
  ''' command. An incomplete reply exits early, leaving CmdIndex and strRsData as they are so the
  ''' next read appends to them. A complete reply falls through to advancing the queue.
  ''' </summary>
  Private Sub AnalysisData()
    Try
      Dim ThisCmd As String
      Dim OD As Double
      Dim bufInt As Integer, i As Integer, j As Integer
      If strRsData.Length = 0 Then Exit Sub
      If CmdIndex >= strCmdList.Count OrElse CmdIndex < 0 Then Exit Sub
      ThisCmd = strCmdList(CmdIndex)
      Select Case ThisCmd.Substring(0, 1)
        Case "P"                    'Ready is ok now only wait read finish
          If strRsData.Length < DataLenTobeReceived Then Exit Sub
          i = 1  'read OD
          ' Skips to the first space or minus sign, where the fixed-width values begin; if neither
          ' exists, Substring throws, the outer handler shows the message and the queue still
          ' advances.
          Do Until (strRsData.Substring(i - 1, 1) = " " Or strRsData.Substring(i - 1, 1) = "-")
            i = i + 1
          Loop
          ' Eight rows of twelve 6-character fields, plus one separator character after each row;
          ' e.g. starting at i = 2, row 0 ends at i = 74 and row 1 starts at 75.
          For j = 0 To 7
            For bufInt = 0 To 11
              Try
                ' Stops the row early if fewer than i + 6 characters remain; a field that does not
                ' convert is stored as 9.999.
                If strRsData.Length >= (i + 6) Then
                  OD = Convert.ToDouble(Mid(strRsData, i, 6))
                Else
                  Exit For
                End If
              Catch ex As Exception
                OD = 9.999
              End Try
              ' The first index of OrigenData is the pass: 0 for the first P reply, 1 for the
              ' second in two-pass modes.
              OrigenData(MeasureTimeIndex, j, bufInt) = OD
              i = i + 6
            Next
            i = i + 1
          Next
          ' Combines results only after the last pass; e.g. DC with TottleMeasureTimes = 2 stores
          ' pass 0, moves MeasureTimeIndex to 1, and combines after pass 1.
          If TottleMeasureTimes = (MeasureTimeIndex + 1) Then

            '填入数据列表最后处理
            Select Case CurrentSolution.MeasureMod
              Case enuMeasureMod.MonoChromatic
                For i = 0 To 7
                  For j = 0 To 11
                    FinialData_OD(i, j) = OrigenData(0, i, j)
                  Next j
                Next i
              Case enuMeasureMod.DC
                For i = 0 To 7
                  For j = 0 To 11
                    ' DC subtracts the second-filter pass from the first; CD below takes the later
                    ' pass (after the timed wait) minus the first.
                    FinialData_OD(i, j) = OrigenData(0, i, j) - OrigenData(1, i, j)
                  Next j
                Next i
              Case enuMeasureMod.CD
                For i = 0 To 7
                  For j = 0 To 11
                    FinialData_OD(i, j) = OrigenData(1, i, j) - OrigenData(0, i, j)
                  Next j
                Next i
            End Select
            RaiseEvent MeasureFinished()
            ' Resets so the next measurement writes pass 0 again.
            MeasureTimeIndex = 0
          Else
            MeasureTimeIndex = MeasureTimeIndex + 1
          End If
        Case "Q"
          ' Once "OK" arrives, DisConnect also closes the port through the setter.
          If InStr(strRsData, "OK") > 0 Then
            MStatus = enuMStatus.DisConnect  'complete
          Else
            Exit Sub
          End If
        Case "T"
          ' T, V and N replies count as complete only above fixed lengths (21, 44 and 16
          ' characters), then are appended to strReaderInfo under a heading.
          If strRsData.Length > 20 Then
            strReaderInfo = strReaderInfo & "当前时刻：" & vbCrLf & strRsData
          Else
            Exit Sub
          End If
        Case "V"
          If strRsData.Length > 43 Then
            strReaderInfo = strReaderInfo & "版本信息：" & vbCrLf & strRsData
          Else
            Exit Sub
          End If
        Case "N"
          If strRsData.Length > 15 Then
            strReaderInfo = strReaderInfo & "序 列 号：" & vbCrLf & strRsData
          Else
            Exit Sub
          End If
        Case "R"
          If InStr(strRsData, "OK") > 0 Then
            MStatus = enuMStatus.Ready    'complete
          Else
            ' A reply without OK is shown, and the queue is not advanced.
            MsgBox(strRsData, MsgBoxStyle.Critical, "启动控制时发生意外")
            Exit Sub
          End If
        ' These commands are complete as soon as the reply contains "OK".
        Case "E", "F", "I", "M", "O", "S", "X", "Z"
          If InStr(strRsData, "OK") < 1 Then Exit Sub
      End Select

    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
    ' Reached after a complete reply or a caught exception: move to the next entry, drop the
    ' consumed text and continue.
    CmdIndex = CmdIndex + 1
    strRsData = ""
    ExecuteCmdList()
  End Sub
  ''' <summary>
  ''' Cancels any pending wait and empties the queue; every new command sequence starts here.
  ''' </summary>
  Private Sub ClearCmdList()
    If ticker IsNot Nothing Then ticker.Dispose()
    CmdIndex = 0
    strCmdList.Clear()
  End Sub
  ''' <summary>
  ''' Sends the entry at CmdIndex and reports progress as the share of entries started; e.g. the
  ''' third of four gives (2 + 1) * 100 / 4 = 75. Past the end, it sets the final status and clears
  ''' the queue.
  ''' </summary>
  Private Sub ExecuteCmdList()
    Try
      If CmdIndex <= strCmdList.Count - 1 Then
        If strCmdList(CmdIndex) <> EiaCmd_TimerSpan Then
          SendCmd(strCmdList(CmdIndex))
        Else
          TimerStart(CurrentSolution.MeasureSpanTime)
        End If
        Dim buf As Integer
        If strCmdList.Count > 0 Then
          buf = (CmdIndex + 1) * 100 / strCmdList.Count
          If buf > 100 Then buf = 100
        Else
          buf = 100
        End If
        RaiseEvent UpdataProcess(buf)
      Else
        ' The last entry decides the final status: a finished Q means disconnected, anything else
        ' Ready. This relies on CmdIndex being at least 1 here.
        If strCmdList(CmdIndex - 1) <> "Q" Then
          MStatus = enuMStatus.Ready
        Else
          MStatus = enuMStatus.DisConnect
        End If
        ClearCmdList()
        RaiseEvent UpdataProcess(100)
      End If
    Catch ex As Exception
      MsgBox(ex.Message)
      MsgBox("联机命令失败！", MsgBoxStyle.Critical, "联机错误")
    End Try
  End Sub
  ''' <summary>
  ''' Opens the port if needed, then queues a single R, but only from DisConnect. Returns Waiting;
  ''' the OK reply to R later sets Ready. Early exits return the default first enum member,
  ''' DisConnect.
  ''' </summary>
  Public Function ConnectReader() As enuMStatus
    Try
      If Not IsOpen Then
        Try
          Me.Open()
        Catch ex As Exception
          MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
          Exit Function
        End Try
      End If
      If MStatus <> enuMStatus.DisConnect Then
        MsgBox("当前任务正在执行中，若进行此操作请先断开联机！", _
               MsgBoxStyle.Critical, "联机错误")
        Exit Function
      End If
      ClearCmdList()
      strCmdList.Add("R")
      MStatus = enuMStatus.Waiting
      ExecuteCmdList()
      Return MStatus
    Catch ex As Exception
      MsgBox("命令发送失败！", MsgBoxStyle.Critical, "联机错误")
    End Try
  End Function
  ''' <summary>
  ''' Ready sends Q. Waiting with several queued entries offers to cancel and send Q. Waiting with
  ''' one entry offers a forced disconnect without sending anything. An empty queue or a closed port
  ''' disconnects directly.
  ''' </summary>
  Public Function DisConnectReader() As enuMStatus
    Try
      If Me.IsOpen Then
        Select Case MStatus
          Case enuMStatus.Ready
            ClearCmdList()
            strCmdList.Add("Q")
            MStatus = enuMStatus.Waiting
            ExecuteCmdList()
          Case enuMStatus.DisConnect
            MsgBox("设备已经处于断开状态！", MsgBoxStyle.Information, "联机错误")
          Case enuMStatus.Waiting
            If strCmdList.Count > 1 Then
              Dim mr As MsgBoxResult = MsgBox("当前任务正在执行中，是否取消当前任务？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "联机错误")
              If mr = MsgBoxResult.Yes Then
                ClearCmdList()
                strCmdList.Add("Q")
                MStatus = enuMStatus.Waiting
                ExecuteCmdList()
              End If
            ElseIf strCmdList.Count = 1 Then
              Dim mr As MsgBoxResult = MsgBox("设备处于等待状态，是否强制断开？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "联机错误")
              If mr = MsgBoxResult.Yes Then
                ClearCmdList()
                MStatus = enuMStatus.DisConnect
              End If
            Else
              ClearCmdList()
              MStatus = enuMStatus.DisConnect
            End If
        End Select
      Else
        ClearCmdList()
        MStatus = enuMStatus.DisConnect
      End If
    Catch ex As Exception
      MsgBox("命令发送失败！", MsgBoxStyle.Critical, "联机错误")
    End Try
  End Function

  ''' <summary>
  ''' Builds the measurement queue from CurrentSolution: optional X intensity and Z time, F filter,
  ''' P read, then a second F and P for DC or the timer marker and P for CD. Returns True once
  ''' sending starts.
  ''' </summary>
  Public Function MeasurePlate() As Boolean
    Try
      Select Case pMStatus
        Case enuMStatus.DisConnect
          Dim mr As MsgBoxResult = MsgBox("酶标仪未连接！是否联机？", MsgBoxStyle.YesNo, "联机错误")
          If mr = MsgBoxResult.Yes Then
            pMStatus = enuMStatus.DisConnect
            ConnectReader()
          Else
            MeasurePlate = False
          End If
        Case enuMStatus.Waiting
          MsgBox("设备正处于等待状态，暂时不能执行其他任务", _
                  MsgBoxStyle.Critical, "执行错误")
          MeasurePlate = False
        Case enuMStatus.Ready
          '发送命令读板
          ClearCmdList()
          ClearResultData()
          With strCmdList
            If CurrentSolution.ShakeIntensity > 0 Then
              strCmdList.Add("X" & CurrentSolution.ShakeIntensity)
              If CurrentSolution.ShakeTime = 0 Then
                strCmdList.Add("Z05")
              Else
                ' ShakeTime 0 sends Z05; otherwise (ShakeTime + 1) * 5, e.g. ShakeTime 2 sends
                ' Z15.
                strCmdList.Add("Z" & (CurrentSolution.ShakeTime + 1) * 5)
              End If
            End If
            ' Filter indexes are zero-based in CurrentSolution but sent one-based: Filter1 = 0
            ' sends F1.
            strCmdList.Add("F" & (CurrentSolution.Filter1 + 1).ToString)
            strCmdList.Add("P")
            Select Case CurrentSolution.MeasureMod
              Case enuMeasureMod.MonoChromatic
                TottleMeasureTimes = 1
              Case enuMeasureMod.DC
                TottleMeasureTimes = 2
                strCmdList.Add("F" & (CurrentSolution.Filter2 + 1).ToString)
                strCmdList.Add("P")
              Case enuMeasureMod.CD
                ' CD reads twice at the same filter, separated by the timed wait.
                strCmdList.Add(EiaCmd_TimerSpan)
                TottleMeasureTimes = 2
                strCmdList.Add("P")
            End Select
          End With
          MStatus = enuMStatus.Waiting
          ExecuteCmdList()
          MeasurePlate = True
      End Select
    Catch
      MsgBox(Err.Description, MsgBoxStyle.Critical, "读板发生错误")
      MeasurePlate = False
    End Try
  End Function
  ''' <summary>
  ''' Queues T, V and N from Ready; AnalysisData appends each reply to strReaderInfo. Any error
  ''' replaces strReaderInfo with a failure text and returns False.
  ''' </summary>
  Public Function GetReaderInfo() As Boolean
    On Error GoTo err_handle
    Select Case pMStatus
      Case enuMStatus.DisConnect
        Dim mr As MsgBoxResult = MsgBox("酶标仪未连接！是否联机？", MsgBoxStyle.YesNo, "联机错误")
        If mr = MsgBoxResult.Yes Then
          ConnectReader()
          Exit Function
        Else
          Exit Function
        End If
      Case enuMStatus.Waiting
        MsgBox("设备正处于等待状态，暂时不能执行其他任务", MsgBoxStyle.Critical, "执行错误")
        Exit Function
      Case enuMStatus.Ready
        ClearCmdList()
        pMStatus = enuMStatus.Waiting
        strReaderInfo = "正在获取信息……" & vbCrLf
        With strCmdList
          .Add("T")
          .Add("V")
          .Add("N")
        End With
        ExecuteCmdList()
        GetReaderInfo = True
    End Select
    Exit Function
err_handle:
    strReaderInfo = "获取信息失败"
    GetReaderInfo = False

  End Function
  ''' <summary>
  ''' Appends whole lines without their line feed until ReadLine times out. The timeout exception
  ''' lands in the empty Catch, and AnalysisData then runs on every event, even when nothing was
  ''' read.
  ''' </summary>
  Private Sub ReaderDataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Me.DataReceived
    Try
      If Me.BytesToRead > 0 Then
        Dim strTmp As String
        Do
          strTmp = Me.ReadLine
          If strTmp Is Nothing Then
            Exit Do
          Else
            strRsData &= strTmp
          End If
        Loop
        strRsData &= strTmp
      End If
    Catch ex As Exception
    End Try
    AnalysisData()
  End Sub
  ''' <summary>
  ''' Every assignment raises ReaderStatusChanged with the enum's integer value; DisConnect closes
  ''' the port first.
  ''' </summary>
  Public Property MStatus As enuMStatus
    Get
      Return pMStatus
    End Get
    Set(ByVal value As enuMStatus)
      If value = enuMStatus.DisConnect Then  'disconnect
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

  Public Sub New()
    MStatus = enuMStatus.DisConnect
  End Sub
End Class
