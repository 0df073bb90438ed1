''' <summary>
''' Configures the reader's port from clsSettings and turns a received text block into
''' FinialData_OD. ResetPort closes any open connection and copies the port settings, the expected
''' reply length and the value pattern. If reading the settings throws, it falls back to fixed port
''' defaults. AnalysisData parses only once strRsData has reached the expected length: it clears old
''' results, normalizes each line and fills one plate row per line that yields exactly 12 pattern
''' matches, stopping after 8 rows. Full progress is reported only when all 8 rows were filled.
''' </summary>
Public Class clsSanco
    Inherits clsGeneralReader

    Public Overrides Sub ResetPort()

        Dim o As clsSettings
        Try
            ' Closes an open connection first so the settings below take effect on the next open.
            ' The status ends as disconnected either way.
            If IsOpen Then Close()
            o = New clsSettings
            With o
                PortName = .SpSettings.SpPortName
                BaudRate = .SpSettings.SpBaudRate
                ReadTimeout = .SpSettings.SpReadTimeout
                DtrEnable = .SpSettings.SpDtrEnable
                RtsEnable = .SpSettings.SpRtsEnable
                StopBits = .SpSettings.SpStopBits
                DataBits = .SpSettings.SpDataBits

                ' These set the minimum reply length before AnalysisData parses, and the pattern
                ' whose group 1 captures each value.
                DataLenTobeReceived = .SpSettings.DataLen '15 * 8
                DataRegExStr = .SpSettings.DataRegExStr '模式
            End With
            o = Nothing

            MStatus = enuMStatus.DisConnect

        Catch ex As Exception
            ' Fallback when clsSettings cannot be read: COM1, 4800 baud, 8 data bits, one stop
            ' bit, DTR on, RTS off. The data length and pattern keep their earlier values.
            PortName = "COM1"
            BaudRate = 4800
            ReadTimeout = 1000
            StopBits = IO.Ports.StopBits.One
            DataBits = 8
            DtrEnable = True
            RtsEnable = False
            MStatus = enuMStatus.DisConnect
            MsgBox(ex.Message, MsgBoxStyle.Critical, "端口错误")

        End Try

    End Sub

    ''' <summary>
    ''' A reply shorter than DataLenTobeReceived returns False and leaves both strRsData and the
    ''' previous results untouched. A long enough reply returns True even when fewer than 8 rows
    ''' matched.
    ''' </summary>
    Public Overrides Function AnalysisData() As Boolean
        Try
            '111.10,5.95,.565,.793,3.61,.542,.113,.736,3.94,.45,.091,.822,.532,.602,.714,.688,.685,.611,42.2,6.4,3.05,3.72,1.333,1.241,4.6,6.1,4.2,4.81,7.9,4.2
            MsgBox(strRsData, , "测量返回结果,数据长度：" & strRsData.Length)
            If strRsData.Length >= DataLenTobeReceived Then '15* 7*12
                Dim mStr As String
                Dim sr As IO.StringReader
                Dim j As Integer
                Dim I As Integer
                Dim MStrGroup As Text.RegularExpressions.MatchCollection
                ' Results are cleared only after the length check, so rows not found below stay
                ' zero rather than holding the last plate's values.
                ClearResultData()
                Dim MatchRegEx As New Text.RegularExpressions.Regex(DataRegExStr, Text.RegularExpressions.RegexOptions.IgnoreCase)
                ' Rewrites a digit, '*' and three digits as a decimal, e.g. '1*234' becomes
                ' '1.234', before the configured pattern runs on the line.
                Dim MatchRegEx_new As New Text.RegularExpressions.Regex("(\d)\*(\d{3})", Text.RegularExpressions.RegexOptions.IgnoreCase)
                mStr = ""
                sr = New IO.StringReader(strRsData)
                I = 0
                'DATA OH-05-12-07 15:03:27
                '+000.694 +000.479 +0000.413 +0000.377 +0000.369 +0000.369 +0000.396 +0000.303 +0000.421 +0000.487 +0000.572 +0000.665 
                '+000.883 +000.684 +0000.479 +0000.370 +0000.339 +0000.337 +0000.321 +0000.321 +0000.314 +0000.330 +0000.348 +0000.369 
                '+000.882 +000.938 +0000.737 +0000.400 +0000.299 +0000.298 +0000.259 +0000.249 +0000.275 +0000.256 +0000.279 +0000.290 
                '+000.895 +001.399 +0001.423 +0000.956 +0000.349 +0000.231 +0000.215 +0000.192 +0000.202 +0000.202 +0000.206 +0000.214 
                '+000.905 +001.188 +0001.423 +0001.438 +1.284 +0000.385 +0000.254 +0000.244 +0000.223 +0000.217 +0000.213 +0000.219 
                '+000.982 +001.267 +0001.172 +0001.401 +1.348 +0000.400 +0000.290 调 +0000.256 +0000.243 +0000.205 +0000.214 +0000.223 
                '+000.617 +001.352 -0001.473 +1.31 +0000.339 +0000.292 +0000.285 +0000.252 +0000.240 +0000.219 +0000.206 +0000.217 
                '3 发送中 001
                ' 3 接收： Preparing to send stop code,,,,,,,,
                'DATA OH-05-12-07 15:05:20
                '+000.666 +000.582 +0000.463 +0000.403 +0000.349 +0000.351 +0000.374 +0000.266 +0000.362 +0000.455 +0000.636 +0000.772 
                '+000.926 +000.
                '470 +0000.391 +0000.306 +0000.313 +0000.285 +0000.269 +0000.288 +0000.292 +0000.299 +0000.309 +0000.327 
                '+000.887 +000.700 +0000.528 +0000.344 +0000.253 +0000.259 +0000.241 +0000.240 +0000.217 +0000.225 +0000.227 +0000.223 
                '+000.836 +001.584 +0001.587 +0001.130 +0000.356 +0000.245 +0000.219 +0000.208 +0000.193 +0000.180 +0000.210 +0000.216 
                '+000.865 +001.291 +0001.5 +0001.545 +0000.892 +0000.395 +0000.261 +0000.256 +0000.238 +0000.234 +0000.229 +0000.231 
                '+000.848 +001.178 +0001.327 +0001.553 +1.490 +0000.403 +0000.289 +0000.260 +0000.250 +0000.217 +0000.240 +0000.248 +0000.587 +001.412 -0001.407 +1.88 +0000.373 +0000.295 +0000.301 +0000.270 +0000.251 +0000.256 +0000.228 +0000.245     

                '                FF FF 5 OH-11-13-07 16:14:22
                ' +00 0.967 +00 0.790 +00 0.732 +00 0.512 +00 0.334 +00 0.286 +00 0.273 +00 0.380 +00 0.371 +00 0.455 +00 0.502 +00 0.846 E1 
                '+00 0.954 +00 0.708 +00 0.622 +00 0.498 +00 0.355 +00 0.260 +00 0.285 +00 0.342 +00 0.361 +00 0.316 +00 0.292 +00 0.399 E2 
                '+00 0.946 +00 0.834 +00 0.722 +00 0.497 +00 0.411 +00 0.370 +00 0.259 +00 0.346 +00 0.231 +00 0.285 +00 0.335 +00 0.324 E3 
                '+00 0.936 +00 1.456 +00 1.507 +00 1.294 +00 0.487 +00 0.265 +00 0.277 +00 0.226 +00 0.206 +00 0.227 +00 0.305 +00 0.356 E4 
                '+00 0.963 +00 1.054 +00 1.326 +00 1.239 +00 1.347 +00 0.388 +00 0.334 +00 0.300 +00 0.218 +00 0.231 +00 0.231 +00 0.380 E5 
                '+00 0.941 +00 1.167 +00 1.378 +00 1.493 +00 1.315 +00 0.398 +00 0.262 +00 0.323 +00 0.383 +00 0.290 +00 0.309 +00 0.384 E6 
                '+00 0.927 +00 1.394 +00 1.418 +00 1.364 +00 1.438 +00 0.384 +00 0.357 +00 0.293                                                 

                '                    FF FF 5 OH-11-13-07 16:11:12
                ' +00 0.951 +00 0.802 +00 0.626 +00 0.417 +00 0.367 +00 0.335 +00 0.362 +00 0.266 +00 0.462 +00 0.659 +00 0.679 +00 0.8 E1 
                '+00 0.565 +00 0.395 +00 0.51 +00 0.592 +00 0.345 +00 0.341 +00 0.409 +00 0.382 +00 0.47 +00 0.562 +00 0.596 +00 0.879 E2 
                '+00 0.39 +00 0.321 +00 0.385 +00 0.255 +00 0.255 +00 0.32 +00 0.299 +00 0.311 +00 0.379 +00 0.283 +00 0.337 +00 0.358 E3 
                '+00 0.242 +00 0.245 +00 0.256 +00 0.321 +00 0.226 +00 0.251 +00 0.245 +00 0.254 +00 0.309 +00 0.272 +00 0.308 +00 0.355 E4 
                '+00 0.299 +00 0.285 +00 0.324 +00 0.209 +00 0.205 +00 0.185 +00 0.193 +00 0.199 +00 0.198 +00 0.207 +00 0.348 +00 0.349 E5 
                '+00 0.335 +00 0.268 +00 0.339 +00 0.288 +00 0.241 +00 0.306 +00 0.196 +00 0.322 +00 0.294 +00 0.299 +00 0.276 +00 0.395 E6 
                '+00 0.399 +00 0.286 +00 0.292 +00 0.331 +00 0.272 +00 0.307 +00 0.223 +00 0.258 +00 0.24 +00 0.235 +00 0.248 +00 0.338 E7 
                '+00 0.258 +00 0.229 +00 0.214 +00 0.235 +00 0.21 +00 0.239 +00 0.196 +00 0.209 +00 0.203 +00 0.226 +00 0.349 +00 0.343 E8 

                Do While I <= 7
                    mStr = sr.ReadLine
                    If mStr Is Nothing Then Exit Do

                    If MatchRegEx_new.IsMatch(mStr) Then
                        mStr = MatchRegEx_new.Replace(mStr, "$1.$2")
                    End If

                    MStrGroup = MatchRegEx.Matches(mStr)

                    ' Headers, status text and a row broken across two lines yield another match
                    ' count. They are skipped without using up a row index, so a reply may carry
                    ' extra lines around the data.
                    If MStrGroup.Count = 12 Then
                        j = 0
                        Do
                            Try
                                ' The group 1 text becomes a Double by implicit conversion. Text
                                ' that will not convert, including the empty group 1 of a pattern
                                ' with no capture group, is stored as 9.999 instead of aborting
                                ' the row.
                                FinialData_OD(I, j) = MStrGroup(j).Groups.Item(1).Value
                            Catch ex As Exception
                                FinialData_OD(I, j) = 9.999
                            End Try
                            j = j + 1
                        Loop Until j > 11
                        I = I + 1
                    End If
                Loop

                If I > 7 Then
                    Me.RaiseEvents(enuMEvents.UpdataProcess, 100)
                End If
                sr.Close()
                ' Emptied after parsing so the next call does not parse this reply again.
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

End Class
