' Acts as the common serial reader: it extends SerialPort, keeps the reply in strRsData or
' byteRsData, and parses lines of twelve values into eight rows of FinialData_OD. ResetPort loads
' settings, and ConnectReader clears the buffers and opens the port. Each DataReceived chunk is
' appended and AnalysisData is tried; a successful parse raises MeasureFinished. MStatus moves
' between DisConnect, Ready and Waiting, announcing every change through ReaderStatusChanged.
' Derived readers override the receive and parse steps and use RaiseEvents to fire the events
' declared here.
Imports System.IO.Ports
Imports System.Text.RegularExpressions


Public Class clsGeneralReader
    Inherits SerialPort

    ''' <summary>
    ''' Expected reply size. It is the divisor of the progress figure and, in AnalysisData, the
    ''' minimum length before parsing. A zero value makes the progress division throw, which the
    ''' receive handler swallows.
    ''' </summary>
    Public DataLenTobeReceived As Integer '数据接受字节数
    ''' <summary>
    ''' Pattern whose first group holds one well value. Whether it contains an escaped dot decides
    ''' the value scale in AnalysisData.
    ''' </summary>
    Public DataRegExStr As String
    Public strRsData As String
    Public byteRsData() As Byte

    Public Event ReaderConnected()
    Public Event ReaderDisConnected()
    Public Event UpdataProcess(ByVal Percent As Integer)
    Public Event MeasureFinished()
    Public Event ReaderStatusChanged(ByVal MStatus As Integer)

    Private pMStatus As enuMStatus
    Public Enum enuMEvents
        ReaderDisConnected
        ReaderConnected
        UpdataProcess
        MeasureFinished
        ReaderStatusChanged
    End Enum

    Public Enum enuMStatus
        DisConnect = 0
        Waiting = 1
        Ready = 2
    End Enum

    Public Property MStatus() As enuMStatus
        Get
            Return pMStatus
        End Get
        Set(ByVal Value As enuMStatus)
            pMStatus = Value
            ' Raised on every assignment, even when the value is unchanged, so listeners see each
            ' Waiting and Ready pass per chunk.
            RaiseEvent ReaderStatusChanged(Value)
        End Set
    End Property

    ''' <summary>
    ''' Visual Basic lets only the declaring class raise its events, so derived readers call this to
    ''' fire the events declared here. Val carries the percentage or status and is ignored by the
    ''' other cases.
    ''' </summary>
    Public Sub RaiseEvents(ByVal EventName As enuMEvents, Optional ByVal Val As Integer = 0)
        Select Case EventName
            Case enuMEvents.MeasureFinished
                RaiseEvent MeasureFinished()
            Case enuMEvents.ReaderConnected
                RaiseEvent ReaderConnected()
            Case enuMEvents.ReaderDisConnected
                RaiseEvent ReaderDisConnected()
            Case enuMEvents.ReaderStatusChanged
                RaiseEvent ReaderStatusChanged(Val)
            Case enuMEvents.UpdataProcess
                RaiseEvent UpdataProcess(Val)
        End Select
    End Sub


    Public Sub ClearBufferdata()
        strRsData = ""
        ' ReDim to -1 leaves an empty array rather than Nothing, so byte-based readers can read
        ' its Length and append to it. ConnectReader calls this before opening.
        ReDim byteRsData(-1)
    End Sub

    ''' <summary>
    ''' The port is closed first because SerialPort rejects a PortName change while it is open. On
    ''' any settings error, fixed defaults (COM1, 9600 baud, one stop bit) are used, while DataLen
    ''' and the pattern keep their previous values.
    ''' </summary>
    Public Overridable Sub ResetPort()
        Try
            If Me.IsOpen Then Me.Close()
            Dim mySettings As New clsSettings
            With mySettings
                Me.PortName = .SpSettings.SpPortName
                Me.BaudRate = .SpSettings.SpBaudRate
                Me.ReadTimeout = .SpSettings.SpReadTimeout
                Me.DtrEnable = .SpSettings.SpDtrEnable
                Me.RtsEnable = .SpSettings.SpRtsEnable
                Me.StopBits = .SpSettings.SpStopBits
                Me.DataBits = .SpSettings.SpDataBits
                Me.DataLenTobeReceived = .SpSettings.DataLen
                Me.DataRegExStr = .SpSettings.DataRegExStr
            End With
            mySettings = Nothing
            Me.MStatus = enuMStatus.DisConnect
        Catch ex As Exception
            Me.PortName = "COM1"
            Me.BaudRate = 9600
            Me.ReadTimeout = 1000
            Me.StopBits = StopBits.One
            Me.DataBits = 8
            Me.DtrEnable = True
            Me.RtsEnable = False
            Me.MStatus = enuMStatus.DisConnect
            MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
        End Try
    End Sub

    ''' <summary>
    ''' Returns MStatus so the caller can check for Ready. If Open throws, the message is shown and
    ''' MStatus keeps its earlier value; an already open port is simply marked Ready.
    ''' </summary>
    Public Overridable Function ConnectReader() As enuMStatus
        Me.ClearBufferdata()
        If Not Me.IsOpen Then
            Try
                Me.Open()
                Me.MStatus = enuMStatus.Ready
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
            End Try
        Else
            Me.MStatus = enuMStatus.Ready
        End If
        Return Me.MStatus
    End Function
    Public Overridable Function DisConnectReader() As enuMStatus
        If Me.IsOpen Then
            Try
                Me.Close()
                Me.MStatus = enuMStatus.DisConnect
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
            End Try
        Else
            Me.MStatus = enuMStatus.DisConnect
        End If
    End Function

    ''' <summary>
    ''' Appends each chunk, reports length*95\DataLenTobeReceived, then tries to parse. For example,
    ''' with DataLen 700 and 350 characters in, progress is 33250 \ 700 = 47.
    ''' </summary>
    Public Overridable Sub ReaderDataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) _
    Handles Me.DataReceived
        Dim strTemp As String
        Try
            Me.MStatus = enuMStatus.Waiting
            If Me.BytesToRead > 0 Then
                strTemp = Me.ReadExisting
                Me.strRsData &= strTemp
                RaiseEvent UpdataProcess((Me.strRsData.Length * 95) \ DataLenTobeReceived)
            End If
        Catch ex As Exception
        End Try
        If Me.AnalysisData Then RaiseEvent MeasureFinished()
        Me.MStatus = enuMStatus.Ready
    End Sub

    Public Overridable Function AnalysisData() As Boolean
        Try
            If Me.strRsData.Length >= DataLenTobeReceived Then
                Call ClearResultData()
                Dim mRegPara As New Regex(DataRegExStr, RegexOptions.IgnoreCase)
                Dim strPartData As String = ""
                Dim MReader As New IO.StringReader(strRsData)
                Dim strOverflowText As String
                Dim strOverflowValue As String
                Dim sngMult As Single
                ' The scale is chosen from the pattern text. A pattern matching a literal dot
                ' means values already carry decimals and overflow reads "*.***". Otherwise values
                ' are integer thousandths with "****" overflow, so 1234 becomes 1.234.
                If InStr(DataRegExStr, "\.") <> 0 Then
                    sngMult = 1
                    strOverflowText = "*.***"
                    strOverflowValue = "9.999"
                Else
                    sngMult = 0.001
                    strOverflowText = "****"
                    strOverflowValue = "9999"
                End If

                Dim myMatches As MatchCollection
                Dim i As Integer = 0
                While i <= 7

                    strPartData = MReader.ReadLine()
                    If strPartData Is Nothing Then Exit While
                    ' Replacing the overflow marker with all nines lets the pattern match it, so
                    ' an overflowed well ends up as 9.999 in either scale.
                    strPartData = strPartData.Replace(strOverflowText, strOverflowValue)
                    myMatches = mRegPara.Matches(strPartData)
                    ' Only lines with exactly twelve matches count as a plate row and advance i;
                    ' at most eight such rows are taken.
                    If myMatches.Count = 12 Then
                        For j As Integer = 0 To 11
                            Try
                                FinialData_OD(i, j) = CDbl(myMatches(j).Groups(1).Value) * sngMult
                            Catch ex As Exception
                                ' A capture that does not convert to a number is stored as 9.999,
                                ' the same as an overflow.
                                FinialData_OD(i, j) = 9.999
                            End Try
                        Next
                        i += 1
                    End If
                End While
                ' Progress is set to 100 only once eight rows were filled.
                If i > 7 Then RaiseEvent UpdataProcess(100)
                MReader.Close()

                ' strRsData is emptied so the next reply starts fresh.
                Me.strRsData = ""
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
End Class
