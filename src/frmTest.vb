''' <summary>
''' Drives a serial-connected device from a form: it lists the machine's COM ports, opens whichever
''' one is selected, and sends one-letter text commands followed by CRLF. Buttons and combo boxes
''' each write a command into txtCmd and then call AutoExeCmd. AutoExeCmd sends the command only
''' while ChkAutoExe is ticked; otherwise btnSendCmd sends it. Replies are read as lines and
''' appended to txtInf, either when data arrives or on demand through btnGetData. MySp is the one
''' port object that every handler shares.
''' </summary>
Public Class frmTest
    Public Sub GetSerialPortNames()
        Dim s As String
        LstComPorts.Items.Clear()
        For Each s In My.Computer.Ports.SerialPortNames
            LstComPorts.Items.Add(s)
        Next
        '选择第一个，这样可以避免当单击后，其它区域为空
        If LstComPorts.Items.Count > 0 Then
            ' Setting the index raises LstComPorts_SelectedIndexChanged, so the first listed port
            ' is opened as soon as the list is filled.
            LstComPorts.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns "" when nothing is buffered. Otherwise it keeps calling ReadLine, which drops each
    ''' newline, so the lines are joined with no separator. When a read fails, for example by timing
    ''' out, control jumps to Err_ and the text gathered so far is returned.
    ''' </summary>
    Public Function ReceiveSerialData() As String
        On Error GoTo Err_
        Dim Message, mstr As String
        If MySp.BytesToRead <= 0 Then Return ""
        Do
            Message = MySp.ReadLine
            If Message Is Nothing Then Exit Do
            mstr = mstr + Message
        Loop
Err_:
        Return mstr
    End Function
    Private Sub AutoExeCmd()
        ' Handlers only stage a command in txtCmd; it is logged and written, with a CRLF
        ' terminator, only while auto-execute is ticked.
        If ChkAutoExe.Checked = True Then
            txtInf.Text += "执行命令[" + txtCmd.Text + "]" + vbCrLf
            Try
                MySp.Write(txtCmd.Text & vbCrLf)
            Catch Ex As Exception
                MsgBox(Ex.Message)
            End Try
        End If
    End Sub
    Private Sub GetSpInf()
        ' Produces status text such as "COM3,9600,TimeOut:500,Dtr:True,Rts:False". It is refreshed
        ' whenever the port or a shown setting changes.
        TlblInf.Text = MySp.PortName & "," & MySp.BaudRate & ",TimeOut:" & MySp.ReadTimeout & ",Dtr:" & MySp.DtrEnable & ",Rts:" & MySp.RtsEnable
    End Sub
    Private Sub LstComPorts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstComPorts.SelectedIndexChanged
        '设置串口参数
        Try
            ' SerialPort does not allow PortName to change while the port is open, so the current
            ' port is closed first.
            If MySp.IsOpen Then MySp.Close()
            MySp.PortName = LstComPorts.GetItemText(LstComPorts.SelectedItem)
            MySp.Open()
            GetSpInf()
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Sub

    Private Sub btnSendCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendCmd.Click
        Me.txtInf.Text += "执行命令[" + txtCmd.Text + "]" + vbCrLf
        Try
            ' Sends whatever is in txtCmd, including a command that a button staged while
            ' auto-execute was off.
            MySp.Write(txtCmd.Text + vbCrLf)
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try

    End Sub

    Private Sub frmTest_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '关闭串口
        Try
            MySp.Close()
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Sub
    Private Sub frmTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DataReceived runs on a worker thread, and its handler writes to lblTS and txtInf
        ' directly; this switch lets those writes go ahead without the cross-thread check.
        CheckForIllegalCrossThreadCalls = False
        GetSerialPortNames()
    End Sub

    Private Sub btnGetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetData.Click
        txtInf.Text += ReceiveSerialData()
    End Sub

    ''' <summary>
    ''' Marks the status label red while the pending lines are read, then restores it to the form's
    ''' own background colour.
    ''' </summary>
    Private Sub MySp_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles MySp.DataReceived
        lblTS.Text = "接收数据中┅"
        lblTS.BackColor = Color.Red
        txtInf.Text += ReceiveSerialData()
        lblTS.Text = "就绪"
        lblTS.BackColor = BackColor

    End Sub

    Private Sub CmbFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFilter.SelectedIndexChanged
        If CmbFilter.SelectedIndex > -1 Then
            ' The command number is the list position plus one: the first item sends "F1" and the
            ' third sends "F3".
            txtCmd.Text = "F" + CStr(CmbFilter.SelectedIndex + 1)
            AutoExeCmd()
        End If
    End Sub

    Private Sub CmbLoadStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLoadStyle.SelectedIndexChanged
        ' Only index 1 gives "E1"; every other index, including no selection (-1), gives "E0".
        If CmbLoadStyle.SelectedIndex = 1 Then
            txtCmd.Text = "E1"
        Else
            txtCmd.Text = "E0"
        End If
        AutoExeCmd()
    End Sub

    Private Sub CmbSpeed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSpeed.SelectedIndexChanged
        ' Index 0 maps to "X1" and index 2 to "X3"; index 1, no selection and any later index all
        ' fall through to "X2".
        Select Case CmbSpeed.SelectedIndex
            Case 0
                txtCmd.Text = "X1"
            Case 2
                txtCmd.Text = "X3"
            Case Else
                txtCmd.Text = "X2"
        End Select
        AutoExeCmd()
    End Sub

    Private Sub CmbTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTime.SelectedIndexChanged
        If CmbTime.SelectedIndex > -1 Then
            ' The item's shown text becomes the argument, so an item reading "30" sends "Z30".
            txtCmd.Text = "Z" + CmbTime.GetItemText(CmbTime.SelectedItem)
            AutoExeCmd()
        End If
    End Sub

    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        txtCmd.Text = "R"
        AutoExeCmd()
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        txtCmd.Text = "Q"
        AutoExeCmd()
    End Sub

    Private Sub btnReturnTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturnTime.Click
        txtCmd.Text = "T"
        AutoExeCmd()
    End Sub

    Private Sub BtnReturnVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReturnVersion.Click
        txtCmd.Text = "V"
        AutoExeCmd()
    End Sub

    Private Sub BtnReturnSN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReturnSN.Click
        txtCmd.Text = "N"
        AutoExeCmd()
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        txtInf.Text = ""
    End Sub

    Private Sub BtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTest.Click
        txtCmd.Text = "P"
        AutoExeCmd()
    End Sub

    Private Sub ChkDtr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDtr.CheckedChanged
        MySp.DtrEnable = ChkDtr.Checked
        GetSpInf()
    End Sub

    Private Sub ChkRts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRts.CheckedChanged
        MySp.RtsEnable = ChkRts.Checked
        GetSpInf()
    End Sub

    Private Sub BtnOutPlate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOutPlate.Click
        txtCmd.Text = "O"
        AutoExeCmd()
    End Sub

    Private Sub cmbBaudRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBaudRate.SelectedIndexChanged
        ' The item text is converted implicitly to the integer baud rate, so "9600" becomes 9600.
        MySp.BaudRate = cmbBaudRate.GetItemText(cmbBaudRate.SelectedItem)
    End Sub

    Private Sub txtTimeOut_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTimeOut.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                ' Applied only when Enter is pressed. The box text is converted implicitly to
                ' milliseconds, and a conversion or property error is shown in a message box.
                MySp.ReadTimeout = txtTimeOut.Text
                GetSpInf()
            Catch Ex As Exception
                MsgBox(Ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Closes the current port before the list is rebuilt; the rebuild reselects the first
        ' entry, which opens it again.
        MySp.Close()
        GetSerialPortNames()
    End Sub

End Class
