' Reads a reply that arrives as raw bytes and parses it only once it is long enough and ends with
' an "End of Run" marker. Each chunk is appended to byteRsData, progress is reported against 10240
' bytes, and AnalysisData is tried after every chunk. Parsing finds well labels such as "A- 1" or
' "H-12" and reads a six-character value at a fixed offset from each label into FinialData_OD. The
' value pattern from settings is not used here.
Imports System.IO.Ports
Imports System.Text.RegularExpressions

Public Class clsHumaReader
    Inherits clsGeneralReader

    ''' <summary>
    ''' Loads only the port settings, so DataLenTobeReceived stays at the constructor's 10240. The
    ''' fallback defaults are COM1, 9600 baud and one stop bit.
    ''' </summary>
    Public Overrides Sub ResetPort()
        Try
            If Me.IsOpen Then Me.Close()
            Dim Settings As New clsSettings
            With Settings
                Me.PortName = .SpSettings.SpPortName
                Me.BaudRate = .SpSettings.SpBaudRate
                Me.ReadTimeout = .SpSettings.SpReadTimeout
                Me.DtrEnable = .SpSettings.SpDtrEnable
                Me.RtsEnable = .SpSettings.SpRtsEnable
                Me.StopBits = .SpSettings.SpStopBits
                Me.DataBits = .SpSettings.SpDataBits
            End With
            Settings = Nothing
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

    Public Overrides Function AnalysisData() As Boolean
        Dim mRegPara As Regex
        Dim RegStr As String
        Dim ColNum, RowNum As Integer
        Dim i, j As Integer
        Dim strTemp As String
        Dim strRsValue As String
        Dim ptl As Integer

        Try

            ' At least 8000 bytes are needed before any decoding; a smaller buffer returns False
            ' so more chunks can arrive.
            If Me.byteRsData.Length < 8000 Then Return False

            Me.strRsData = System.Text.Encoding.ASCII.GetString(Me.byteRsData)
            Me.strRsData = Me.strRsData.Trim
            ' Mid starts at position Length-100, so only the last 101 characters are searched for
            ' the end marker. Without the marker, the reply is treated as incomplete and kept.
            If InStr(Mid(Me.strRsData, Me.strRsData.Length - 100), "End of Run") <= 0 Then
                Return False
            End If
            j = Me.strRsData.Length / 96
            i = 1

            j = 1
            Call ClearResultData()

            ' Matches a row letter, a hyphen, then a space, "|" or "1", then a digit, as in "A- 1"
            ' or "C-12".
            RegStr = "[A-H]-[ |1]\d"
            mRegPara = New Regex(RegStr, RegexOptions.IgnoreCase)
            ColNum = 0
            RowNum = 0
            ptl = 0
            strTemp = ""
            Dim LabelMatches As MatchCollection = mRegPara.Matches(Me.strRsData, ptl)
            For i = 0 To LabelMatches.Count - 1
                Try
                    ' A label equal to the one just before it is skipped, so only the first of
                    ' consecutive repeats is read.
                    If strTemp = LabelMatches(i).Groups(0).Value Then

                    Else
                        strTemp = LabelMatches(i).Groups(0).Value
                        ' "A" gives row 0 and "H" row 7; because matching ignores case, a
                        ' lowercase letter gives 32 or more and is dropped by the range checks.
                        ' Right(...,2) of "C-12" is 12, giving column 11; of "A- 5" it is " 5",
                        ' giving column 4.
                        RowNum = Asc(strTemp(0)) - 65
                        ColNum = Val(Right(strTemp, 2)) - 1
                        If RowNum < 0 Then Continue For
                        If ColNum < 0 Then Continue For
                        If RowNum > 7 Then Continue For
                        If ColNum > 11 Then Continue For
                        ' Match.Index is zero-based and Mid one-based, so the six characters start
                        ' 21 after the label's first character. For example, a label at Index 100
                        ' reads zero-based characters 121 to 126. The value is stored unscaled.
                        strRsValue = Mid(strRsData, LabelMatches(i).Index + 22, 6)
                        FinialData_OD(RowNum, ColNum) = CDbl(strRsValue)
                    End If
                Catch ex As Exception
                    ' A value that does not convert is stored as 9.999 in the well last located.
                    FinialData_OD(RowNum, ColNum) = 9.999
                End Try
            Next
            RaiseEvents(enuMEvents.UpdataProcess, 100)

            ' Both buffers are emptied only after a complete parse.
            Call ClearBufferdata()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads into a temporary array and uses the count Read returns, which may be fewer than
    ''' requested. The buffer then grows by ReDim Preserve and the new bytes are copied to its end.
    ''' byteRsData must already be an array; ConnectReader makes it one.
    ''' </summary>
    Public Overrides Sub ReaderDataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) _
    Handles Me.DataReceived
        Dim newByte() As Byte
        Try
            Me.MStatus = enuMStatus.Waiting

            Dim bytetoread As Integer = BytesToRead
            If bytetoread > 0 Then

                ReDim newByte(bytetoread - 1)
                bytetoread = Read(newByte, 0, bytetoread)
                Dim lngOrg As Integer = Me.byteRsData.Length
                ReDim Preserve Me.byteRsData(lngOrg + bytetoread - 1)
                Array.Copy(newByte, 0, Me.byteRsData, lngOrg, bytetoread)
                ' Progress is bytes*95\10240: for example, 5120 bytes give 47. Parsing can start
                ' at 8000 bytes, about 74.
                RaiseEvents(enuMEvents.UpdataProcess, (Me.byteRsData.Length * 95) \ DataLenTobeReceived)
            End If
        Catch ex As Exception

        End Try
        If Me.AnalysisData Then RaiseEvents(enuMEvents.MeasureFinished)
        Me.MStatus = enuMStatus.Ready
    End Sub

    Public Sub New()
        MyBase.New()
        ' Used only for progress; the parse threshold is the fixed 8000 bytes in AnalysisData.
        DataLenTobeReceived = 10240
    End Sub
End Class
