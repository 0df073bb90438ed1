' Reads a plate of readings from a text reply on a serial port. Each chunk is appended to
' strRsData and progress is reported against 651 expected characters. AnalysisData runs after
' every chunk, so parsing is retried until eight full rows of twelve values land in FinialData_OD.
' MeasureFinished is then raised and the buffer is emptied. Port settings come from clsSettings,
' but the expected length and the value pattern are fixed in the constructor.
Imports System.IO.Ports
Imports System.Text.RegularExpressions
Imports System.IO

Public Class clsBioTek
    Inherits clsGeneralReader

    ''' <summary>
    ''' The port is closed first because SerialPort rejects a PortName change while it is open.
    ''' Unlike the base version, this does not load DataLen or the value pattern, so the
    ''' constructor's 651 and pattern stay in force. If reading settings fails, fixed defaults
    ''' (COM1, 2400 baud, two stop bits) are applied and the error is shown.
    ''' </summary>
    Public Overrides Sub ResetPort()
        Dim MySettings As clsSettings
        Try
            If Me.IsOpen Then Me.Close()
            MySettings = New clsSettings
            With MySettings
                Me.PortName = .SpSettings.SpPortName
                Me.BaudRate = .SpSettings.SpBaudRate
                Me.ReadTimeout = .SpSettings.SpReadTimeout
                Me.DtrEnable = .SpSettings.SpDtrEnable
                Me.RtsEnable = .SpSettings.SpRtsEnable
                Me.StopBits = .SpSettings.SpStopBits
                Me.DataBits = .SpSettings.SpDataBits
            End With
            MySettings = Nothing
            Me.MStatus = enuMStatus.DisConnect
        Catch ex As Exception
            Me.PortName = "COM1"
            Me.BaudRate = 2400
            Me.ReadTimeout = 1000
            Me.StopBits = StopBits.Two
            Me.DataBits = 8
            Me.DtrEnable = True
            Me.RtsEnable = False
            Me.MStatus = enuMStatus.DisConnect
            MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
        End Try
    End Sub


    ''' <summary>
    ''' Runs on the SerialPort event thread for each chunk, so handlers of events raised here run on
    ''' that thread too. Progress is length times 95 divided by 651: for example, 325 characters
    ''' give 30875 \ 651 = 47. It reaches 95 only when the full reply is in, leaving 100 for a
    ''' successful parse. Read errors are swallowed, but AnalysisData is still tried on what has
    ''' accumulated.
    ''' </summary>
    Public Overrides Sub ReaderDataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) _
    Handles Me.DataReceived
        Dim strTemp As String
        Try
            Me.MStatus = enuMStatus.Waiting
            If Me.BytesToRead > 0 Then
                strTemp = Me.ReadExisting
                Me.strRsData &= strTemp
                RaiseEvents(enuMEvents.UpdataProcess, (Me.strRsData.Length * 95) \ DataLenTobeReceived)
            End If
        Catch ex As Exception
        End Try
        If Me.AnalysisData Then RaiseEvents(enuMEvents.MeasureFinished)
        Me.MStatus = enuMStatus.Ready
    End Sub

    Public Overrides Function AnalysisData() As Boolean
        Try
            ' Nothing is parsed until at least DataLenTobeReceived characters have arrived.
            If Me.strRsData.Length >= DataLenTobeReceived Then
                Call ClearResultData()

                Dim mRegPara As New Regex(DataRegExStr, RegexOptions.IgnoreCase)
                Dim strPartData As String = ""
                Dim MReader As New StringReader(strRsData)
                Dim myMatches As MatchCollection
                Dim i As Integer = 0
                ' i counts plate rows filled. Only lines with exactly twelve values advance it, so
                ' header and blank lines are passed over without using a row.
                While i <= 7

                    strPartData = MReader.ReadLine()
                    If strPartData Is Nothing Then Exit While
                    ' Overflowed wells arrive as four asterisks; turning them into 9999 lets the
                    ' pattern match them, giving 9.999 after scaling.
                    strPartData = strPartData.Replace("****", "9999")
                    myMatches = mRegPara.Matches(strPartData)
                    If myMatches.Count = 12 Then
                        For j As Integer = 0 To 11
                            Try
                                ' Values are integer thousandths: ",0123" captures 0123 and stores
                                ' 0.123. A capture that does not convert also stores 9.999.
                                FinialData_OD(i, j) = CDbl(myMatches(j).Groups(1).Value) * 0.001
                            Catch ex As Exception
                                FinialData_OD(i, j) = 9.999
                            End Try
                        Next
                        i += 1
                    End If
                End While
                ' Fewer than eight rows: the rest of the reply is still to come.
                If i <= 7 Then Return False
                If i > 7 Then RaiseEvents(enuMEvents.UpdataProcess, 100)
                MReader.Close()

                ' The buffer is cleared only after a full plate, so the next measurement starts
                ' empty.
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

    Public Sub New()
        MyBase.New()
        ' Each match is a comma, then an optional sign or comma, then four digits captured in
        ' group 1. The expected length drives both the parse threshold and the progress figure.
        DataLenTobeReceived = 651
        DataRegExStr = "\,([+,-]?\d{4})"
    End Sub

End Class
