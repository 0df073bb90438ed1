''' <summary>
''' Reads a bulk text transfer from the serial port, reporting up to 95 percent progress by received
''' length. Once the buffer ends with a finish marker, it parses 96 well values into FinialData_OD.
''' strRsData, DataLenTobeReceived, status and RaiseEvents come from clsGeneralReader. Each
''' DataReceived event sets Waiting, appends bytes, tries AnalysisData, raises MeasureFinished on
''' success, then sets Ready.
''' </summary>
Public Class clsRayto
  Inherits clsGeneralReader
  ''' <summary>
  ''' Same flow as the other reader, but the fallback is 2400 baud with two stop bits.
  ''' </summary>
  Public Overrides Sub ResetPort()           '初始化串口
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
    Catch ex As Exception
      Me.PortName = "COM1"
      Me.BaudRate = 2400
      Me.ReadTimeout = 1000
      Me.StopBits = StopBits.Two
      Me.DataBits = 8
      Me.DtrEnable = True
      Me.RtsEnable = False
      MStatus = enuMStatus.DisConnect
      MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")
    End Try

  End Sub
  Public Overrides Sub ReaderDataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Me.DataReceived
    Try
      MStatus = enuMStatus.Waiting
      Dim bufInt As Integer
      bufInt = Me.BytesToRead
      If bufInt > 0 Then
        Dim bufByte(0 To bufInt - 1) As Byte
        '　串口接受数据，填入字节数组中，清空缓存区
        bufInt = Me.Read(bufByte, 0, bufInt)
        '　字节转换为unicode代码文本
        strRsData &= System.Text.Encoding.UTF8.GetString(bufByte)
        ' Progress scales to 95 percent of DataLenTobeReceived; e.g. 5120 of 10240 characters
        ' gives 5120 * 95 \ 10240 = 47.
        RaiseEvents(enuMEvents.UpdataProcess, strRsData.Length * 95 \ DataLenTobeReceived)
      End If
    Catch ex As Exception

    End Try
    If AnalysisData() Then
      RaiseEvents(enuMEvents.MeasureFinished, 0)
    End If
    MStatus = enuMStatus.Ready
  End Sub
  Public Overrides Function AnalysisData() As Boolean

    Try

      ' Parses only when the last 17 characters contain the finish marker; otherwise it waits for
      ' more data.
      If InStr(Right(strRsData, 17), "TRANSFER FINISH") > 0 Then
        Dim i As Integer, j As Integer, startpos As Integer
        Dim OD As String
        Dim k As Integer
        k = strRsData.Length / 96
        Dim RowLetters As String = "ABCDEFGH"
        Dim sPos As Integer, ePos As Integer
        sPos = 1 : ePos = 1
        ClearResultData()
        Dim WellLabel As String
        For j = 0 To 7
          For i = 0 To 11
            WellLabel = "," & RowLetters.Chars(j) & (i + 1).ToString & ","
            ' Searches forward from the previous value for labels like ",A1,", and falls back to
            ' the whole buffer; a well whose label is missing is skipped.
            sPos = FindPos(strRsData, WellLabel, ePos + 1)
            If sPos < 1 Then
              sPos = FindPos(strRsData, WellLabel, 1)
              If sPos < 1 Then GoTo NextWell
            End If
            ' The value is the 5 characters after the 7th comma found from the label's letter
            ' onward, counting the label's closing comma as the first.
            ePos = FindPos(strRsData, ",", sPos + 1, 7)
            If ePos > 0 Then
              Try
                OD = Mid(strRsData, ePos + 1, 5)
                ' "*.***" becomes 9.999 and other asterisks are dropped; text that still fails to
                ' convert is stored as 9.999.
                OD = OD.Replace("*.***", "9.999")
                OD = OD.Replace("*", "")
                FinialData_OD(j, i) = CDbl(OD)
              Catch ex As Exception
                FinialData_OD(j, i) = 9.999
              End Try
            End If
NextWell:
          Next
        Next
        If j > 7 Then
          RaiseEvents(enuMEvents.UpdataProcess, 100)
        End If
        ' Clears the buffer so the next transfer starts empty.
        strRsData = ""
        AnalysisData = True
      Else
        AnalysisData = False
      End If
    Catch ex As Exception
      MsgBox(ex.Message)
      AnalysisData = False
    End Try
  End Function
  ''' <summary>
  ''' Returns the 1-based position of the nth match at or after StartPos, or 0 if there are fewer;
  ''' e.g. "a,b,c" with "," from 1 and n = 2 finds 2, then searches from 3 and returns 4.
  ''' </summary>
  Private Function FindPos(ByRef Str As String, ByVal SubStr As String, ByVal StartPos As Integer, Optional ByVal n As Integer = 1) As Integer
    Try
      Dim spos As Integer = StartPos - 1
      For i As Integer = 1 To n
        spos = spos + 1
        spos = InStr(spos, Str, SubStr, CompareMethod.Binary)
        If spos < 1 Then Exit For
      Next
      FindPos = spos
    Catch ex As Exception
      FindPos = 0
    End Try
  End Function
  Public Sub New()
    ' Expected transfer length used only for the progress percentage.
    DataLenTobeReceived = 10240
  End Sub
End Class
