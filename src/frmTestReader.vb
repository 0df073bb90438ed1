' Serial-port test form that collects text or bytes from a device, parses eight rows of twelve
' numbers into FinialData_OD, and can save, reload or send data. Received data builds up in two
' shared buffers: strRsData holds text and byteRsData holds raw bytes. mySp_DataReceived fills
' these buffers in the way set by cmbDataReceived. AnalysisData and the file loader in
' Button1_Click read the buffers. Clearing, a successful analysis and saving each empty strRsData,
' so analysis works on what arrived since the last of these actions.
Imports System.IO.Ports
Imports System.Text
Imports System.Text.RegularExpressions

Public Class frmTestReader
    ''' <summary>
    ''' Received text, appended by every receive mode; mode 4 instead replaces it with a full decode
    ''' of byteRsData.
    ''' </summary>
    Private strRsData As String = ""
    ''' <summary>
    ''' Raw received or loaded bytes, filled by receive modes 3 and 4 and by Button1_Click; only
    ''' btnClear empties it.
    ''' </summary>
    Private byteRsData(-1) As Byte
#Region "串口设置"

    Private Sub mySp_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles mySp.DataReceived
        Dim str As String
        Try
            If mySp.BytesToRead > 0 Then
                Dim m As Integer
                ' The selected receive mode decides how bytes leave the port buffer and which
                ' shared buffers grow.
                Select Case cmbDataReceived.SelectedIndex

                    Case 0
                        str = mySp.ReadExisting
                        strRsData = strRsData & str
                        txtInfo.Text = txtInfo.Text & str & "数据接受[" & str.Length & "][" & Now & "]" & vbCrLf
                    Case 1
                        str = ""
                        Dim teststr As String
                        ' ReadLine drops the newline, and the loop ends only when ReadLine throws,
                        ' normally on a timeout after ReadTimeout milliseconds with no complete
                        ' line.
                        Try : Do
                                teststr = mySp.ReadLine
                                If teststr Is Nothing Then
                                    Exit Do
                                Else
                                    str += teststr
                                End If
                            Loop : Catch ex As Exception
                            '用通读到超时的方法读取
                        End Try
                        txtInfo.Text = txtInfo.Text & str & "数据接受[" & str.Length & "][" & Now & "]" & vbCrLf
                        strRsData = strRsData & str
                    ' Takes what is buffered, then waits for one more full line; unlike the other
                    ' modes it writes nothing to txtInfo.
                    Case 2
                        str = mySp.ReadExisting
                        strRsData = strRsData & str
                        Try
                            str = mySp.ReadLine
                            If str IsNot Nothing Then
                                strRsData = strRsData & str
                            End If
                        Catch ex As Exception

                        End Try
                    Case 3
                        Dim t(0) As Char
                        ReDim t(mySp.BytesToRead - 1)
                        mySp.Read(t, 0, t.Length)
                        m = byteRsData.Length
                        ReDim Preserve byteRsData(m + t.Length - 1)
                        ' The chars are re-encoded with the port encoding before being appended,
                        ' so both buffers grow from the same read.
                        Array.Copy(mySp.Encoding.GetBytes(t), 0, byteRsData, m, t.Length)
                        str = New String(t)
                        strRsData = strRsData & str
                        txtInfo.Text = txtInfo.Text & str & "数据接受[" & str.Length & "][" & Now & "]" & vbCrLf
                    Case 4
                        Dim strData(-1) As Byte
                        Dim nCount As Integer = mySp.BytesToRead
                        Dim m1 As Integer
                        ReDim strData(nCount - 1)
                        mySp.Read(strData, 0, nCount)
                        m1 = byteRsData.Length
                        ReDim Preserve byteRsData(m1 + nCount - 1)
                        Array.Copy(strData, 0, byteRsData, m1, nCount)
                        ' The whole byte buffer is decoded again on each event, so a multibyte
                        ' character split over two events decodes correctly once its second half
                        ' arrives; txtInfo is replaced, not appended to.
                        Dim rEncode As Encoding = Encoding.GetEncoding(CmbEncoding.SelectedValue)

                        strRsData = rEncode.GetString(byteRsData)
                        txtInfo.Text = strRsData
                End Select

            End If

        Catch ex As Exception
            MsgBox(Err.Description)

        End Try
    End Sub

#End Region

#Region "数据分析"
    Private Function AnalysisData() As Boolean
        Try
            ' Needs at least txtbytes characters of text, e.g. 800 needs strRsData.Length of 800
            ' or more; btnAnalysis_Click first sets txtbytes to the current length, so this check
            ' passes from there.
            If Not strRsData.Length >= CDbl(txtbytes.Text) Then Return False
            ReDim FinialData_OD(7, 11)
            Dim reader As New System.IO.StringReader(strRsData)
            Dim myRegex As New Regex(txtDataRegEx.Text, RegexOptions.IgnoreCase)
            Dim teststr As String = ""
            Dim matchResult As MatchCollection
            Dim i As Integer
            Dim k As Integer
            Dim Multiplier As Single
            ' A pattern with a literal "\." captures decimals as they are; otherwise the capture
            ' is read as thousandths, e.g. "1234" becomes 1.234.
            If InStr(txtDataRegEx.Text, "\.") > 0 Then
                Multiplier = 1
            Else
                Multiplier = 0.001
            End If
            k = 0
            ' Only lines with exactly twelve matches count as rows, and k advances only for those,
            ' so headers and other lines are skipped; reading stops after eight rows or at the end
            ' of text.
            Do While k <= 7
                teststr = reader.ReadLine
                If teststr Is Nothing Then Exit Do
                matchResult = myRegex.Matches(teststr) '取得12个数字
                If matchResult.Count = 12 Then
                    For i = 0 To 11
                        Try
                            FinialData_OD(k, i) = CDbl(matchResult.Item(i).Groups.Item(1).Value()) * Multiplier
                        Catch ex As Exception
                            ' A capture that will not convert is stored as 9.999, so one bad value
                            ' does not lose the row.
                            FinialData_OD(k, i) = 9.999
                        End Try
                    Next
                    k += 1
                End If
            Loop

            reader.Close()
            ' The text is consumed only on success; byteRsData is kept.
            strRsData = ""
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

#End Region


    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtInfo.Text = ""
        strRsData = ""
        ReDim byteRsData(-1)
    End Sub

    Private Sub frmTestReader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' DataReceived runs on a worker thread, and this setting lets it write to txtInfo without
        ' marshalling.
        CheckForIllegalCrossThreadCalls = False
        ' The pattern box and GroupBox1 stay hidden until txtInfo_TextChanged sees its trigger
        ' text.
        txtDataRegEx.Visible = False
        GroupBox1.Visible = False
        Dim i As Integer
        For i = 1 To 10
            cmbPortSelector.Items.Add("COM" & i)
        Next
        cmbDataReceived.SelectedIndex = 0
        ' Index 6 is "9600", index 3 picks "8" data bits and index 1 picks "1" stop bit.
        cmbBaudRate.SelectedIndex = 6
        cmbDataBits.SelectedIndex = 3
        cmbStopBits.SelectedIndex = 1
        cmbDataReceived.SelectedIndex = 0
        cmbDataRegEx.Items.Clear()
        Dim j As Integer
        ' Setting index 0 fires cmbDataRegEx_SelectedIndexChanged, which loads the matching
        ' pattern into txtDataRegEx.
        For j = 0 To clsSupportReaderList.DataStrSamples.Length - 1
            cmbDataRegEx.Items.Add(clsSupportReaderList.DataStrSamples(j))
            cmbDataRegEx.SelectedIndex = 0
        Next
        ' Lists every installed encoding with its code page as the value, which GetEncoding uses
        ' later; the system default ANSI code page is preselected.
        Dim o As New DataTable()
        o.Columns.Add("DisplayName")
        o.Columns.Add("CodePage", GetType(Integer))
        For Each info As EncodingInfo In Encoding.GetEncodings()
            o.Rows.Add(info.DisplayName, info.CodePage)
        Next
        With CmbEncoding
            .DataSource = o
            .DisplayMember = "DisplayName"
            .ValueMember = "CodePage"
            .SelectedValue = System.Text.Encoding.Default.CodePage
        End With

    End Sub

    ''' <summary>
    ''' This also handles a port change, so picking a port reopens at once with the current
    ''' settings.
    ''' </summary>
    Private Sub btnOpenPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenPort.Click, cmbPortSelector.SelectedIndexChanged
        Try
            ' With no port chosen, setting index 0 re-enters this handler through
            ' SelectedIndexChanged and opens COM1; Exit Sub stops a second open here.
            If cmbPortSelector.SelectedIndex < 0 Then
                cmbPortSelector.SelectedIndex = 0
                Exit Sub
            End If
            ' The port is closed first because PortName cannot be changed while the port is open.
            If mySp.IsOpen Then mySp.Close()
            mySp.PortName = cmbPortSelector.GetItemText(cmbPortSelector.SelectedItem)
            mySp.BaudRate = CInt(cmbBaudRate.GetItemText(cmbBaudRate.SelectedItem))
            ' The data-bit list starts at 5, so index 3 gives 8.
            mySp.DataBits = cmbDataBits.SelectedIndex + 5

            ' The list text is the StopBits value, e.g. "1" gives StopBits.One.
            mySp.StopBits = CInt(cmbStopBits.GetItemText(cmbStopBits.SelectedItem))
            mySp.ReadTimeout = CInt(txtTimeOut.Text)
            mySp.DtrEnable = ChkDtr.Checked
            mySp.RtsEnable = ChkRts.Checked

            mySp.Open()
            txtInfo.Text = txtInfo.Text & "打开端口：" & mySp.PortName & ";" & mySp.BaudRate & ";" & mySp.DataBits & ";" & mySp.StopBits & ";" & mySp.ReadTimeout & ";" & mySp.DtrEnable & ";" & mySp.RtsEnable & vbCrLf
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnClosePort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClosePort.Click
        Try
            mySp.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub btnAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnalysis.Click
        Try
            txtInfo.Text = txtInfo.Text & "开始分析数据：" & vbCrLf
            txtInfo.Text = txtInfo.Text & "收到数据的长度：" & strRsData.Length & vbCrLf & "使用的数据格式：[" & txtDataRegEx.Text & "]" & vbCrLf

            ' Makes the length check in AnalysisData match the data now held.
            txtbytes.Text = strRsData.Length
            If AnalysisData() Then
                txtInfo.Text = txtInfo.Text & "分析到数据：" & vbCrLf
                Dim myRow As Integer
                Dim myCol As Integer
                ' Writes the full 8 by 12 array, one row per line and values separated by ";",
                ' whatever number of rows were parsed.
                For myRow = 0 To 7
                    For myCol = 0 To 11
                        txtInfo.Text = txtInfo.Text & FinialData_OD(myRow, myCol) & ";"
                    Next
                    txtInfo.Text = txtInfo.Text & vbCrLf
                Next
                txtInfo.Text = txtInfo.Text & "分析数据完成！" & vbCrLf
                MsgBox("请检查分析到的数据是否正确！", MsgBoxStyle.Information, "分析数据完成！")


            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub btnSaveData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveData.Click
        On Error GoTo Errorhandler
        Dim dlgRst As DialogResult = dlgSave.ShowDialog
        If dlgRst = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = dlgSave.FileName
            Select Case cmbDataReceived.SelectedIndex
                Case 0, 1, 2, 3
                    ' Opening for Output and closing at once empties any existing file before the
                    ' binary write.
                    FileOpen(1, FileName, OpenMode.Output)
                    FileClose(1)

                    FileOpen(1, FileName, OpenMode.Binary)
                    FilePut(1, strRsData)
                    strRsData = ""
                    FileClose(1)
                    ' The log is saved beside the data with ".txt" added, e.g. "run.dat" gives
                    ' "run.dat.txt".
                    txtInfo.SaveFile(FileName & ".txt", RichTextBoxStreamType.TextTextOleObjs)
                ' Modes 4 and above save the raw byte buffer instead of the text.
                Case Else
                    FileOpen(1, FileName, OpenMode.Output)
                    FileClose(1)

                    FileOpen(1, FileName, OpenMode.Binary)
                    FilePut(1, byteRsData)
                    strRsData = ""
                    FileClose(1)
                    txtInfo.SaveFile(FileName & ".txt", RichTextBoxStreamType.TextTextOleObjs)
            End Select
        End If
        Exit Sub
Errorhandler:
        ' Closes file number 1 in case the error happened while it was open.
        FileClose(1)
        MsgBox(Err.Description, MsgBoxStyle.Critical, "数据保存出错")
    End Sub

    Private Sub btnValidateRegex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidateRegex.Click
        Try
            Dim myRegex As New Regex(txtDataRegEx.Text, RegexOptions.IgnoreCase)
            ' Checks the current pattern against a single value the user types in, using the same
            ' thousandths rule as AnalysisData, and shows the result rounded to three decimals.
            Dim strData As String = InputBox("请按您的酶标仪格式输入一个数据，例如【 1.234】或【-1.234】等", "数据测试", " 1.234")
            Dim Multiplier As Single
            If InStr(txtDataRegEx.Text, "\.") > 0 Then
                Multiplier = 1
            Else
                Multiplier = 0.001
            End If
            Dim result As Double = CDbl(myRegex.Match(strData).Groups(1).Value()) * Multiplier
            MsgBox("您输入的是：【" & strData & "】" & vbCrLf & "分析得到的数字是：【" & Math.Round(result, 3) & "】" & vbCrLf & "如果不正确请您检查输入的值或修改数据格式", MsgBoxStyle.Information, "该值是否正确?")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbDataReceived_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataReceived.SelectedIndexChanged
        txtInfo.Text = txtInfo.Text & "数据接收方法为：" & cmbDataReceived.GetItemText(cmbDataReceived.SelectedItem) & vbCrLf
    End Sub

    Private Sub cmbDataRegEx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataRegEx.SelectedIndexChanged
        Try
            txtDataRegEx.Text = clsSupportReaderList.DataRegExStrs(cmbDataRegEx.SelectedIndex)
        Catch ex As Exception
            ' Falls back to the first pattern when the index is out of range, e.g. -1 with nothing
            ' selected.
            txtDataRegEx.Text = clsSupportReaderList.DataRegExStrs(0)
        End Try
    End Sub

    Private Sub txtInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfo.TextChanged
        ' Entering exactly this text shows the hidden controls and shrinks txtInfo to make room;
        ' this happens again each time the text is entered.
        If sender.text = "ralnevan" Then
            GroupBox1.Visible = True
            txtInfo.Height -= GroupBox1.Height
            txtDataRegEx.Visible = True
        End If
    End Sub

    Private Sub btnSendCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendCmd.Click
        Dim dr As MsgBoxResult = MsgBox("警告：如果向设备发送错误命令，可能导致设备的损坏，您是否继续发送该命令？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "危险操作！")
        If dr = MsgBoxResult.Yes Then
            If Not txtCmd.Text = "" Then
                txtInfo.Text = txtInfo.Text & "执行命令[" & txtCmd.Text & "]" & vbCrLf
                If mySp.IsOpen Then
                    ' The command ends with CR alone or with CR LF, as the radio buttons choose.
                    If RadCR.Checked Then
                        mySp.Write(txtCmd.Text & vbCr)
                    Else
                        mySp.Write(txtCmd.Text & vbCrLf)
                    End If
                Else
                    MsgBox("命令无法发送，请先点击【打开端口】按钮以打开相应端口。", MsgBoxStyle.Critical, "端口未打开！")
                End If
            Else
                MsgBox("您不可以发送空命令！请在命令行中正确填写您的指令", MsgBoxStyle.Critical, "错误命令！")
            End If
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim dlgRst As DialogResult = OpenFileDialog1.ShowDialog()
            If dlgRst = DialogResult.OK Then
                Dim myFile As String = OpenFileDialog1.FileName
                byteRsData = My.Computer.FileSystem.ReadAllBytes(myFile)
                Dim rEncode As Encoding = Encoding.GetEncoding(CmbEncoding.SelectedValue)
                txtInfo.Text = rEncode.GetString(byteRsData)
            End If
            ' This runs even when the dialog is cancelled, and then the log text becomes the data.
            strRsData = txtInfo.Text
            ' Parsing runs only when "End of Run" appears in the last 100 characters.
            If InStr(Microsoft.VisualBasic.Right(strRsData, 100), "End of Run") > 0 Then
                Dim Recodes As Integer = strRsData.Length / 96
                Dim RsRow As Integer = 1
                Dim RsCol As Integer = 1
                ClearResultData()

                ' Matches labels such as "1A- 1" or "1H-12": a letter A–H and then a column of two
                ' characters.
                Dim Pattern As String = "1[A-H]-[ |1][1-2]"
                Dim Rgx As New Regex(Pattern, RegexOptions.IgnoreCase)
                Dim myRow As Integer
                Dim myCol As Integer
                Dim teststr As String = ""
                Dim matchResult As MatchCollection
                Dim i As Integer
                matchResult = Rgx.Matches(strRsData, i) '取得96个孔
                ' Each well is taken to give three label matches in a row, so only every third
                ' match is used and the three are logged together.
                For i = 0 To matchResult.Count - 1 Step 3
                    Try
                        teststr = matchResult.Item(i).Groups.Item(0).Value()
                        txtInfo.Text = txtInfo.Text & matchResult.Item(i).Groups.Item(0).Value() & matchResult.Item(i + 1).Groups.Item(0).Value() & matchResult.Item(i + 2).Groups.Item(0).Value() & ";"
                        ' The letter sets the row, 'A' giving 0 and 'C' giving 2; the last two
                        ' characters set the column, so " 2" gives 1 and "12" gives 11.
                        myRow = Asc(teststr.Chars(1)) - 65
                        myCol = CInt(Microsoft.VisualBasic.Right(teststr, 2)) - 1
                        ' Mid is 1-based and Index is 0-based, so the five-character value begins
                        ' 23 characters after the start of the label.
                        teststr = Microsoft.VisualBasic.Mid(strRsData, matchResult.Item(i).Index + 24, 5)
                        FinialData_OD(myRow, myCol) = CDbl(teststr)
                    Catch ex As Exception
                        FinialData_OD(myRow, myCol) = 9.999
                    End Try
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
End Class
