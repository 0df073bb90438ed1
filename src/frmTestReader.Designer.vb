<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestReader
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTestReader))
        Me.cmbStopBits = New System.Windows.Forms.ComboBox
        Me.ChkRts = New System.Windows.Forms.CheckBox
        Me.ChkDtr = New System.Windows.Forms.CheckBox
        Me.txtTimeOut = New System.Windows.Forms.TextBox
        Me.cmbDataBits = New System.Windows.Forms.ComboBox
        Me.cmbPortSelector = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox
        Me.lblBaudRate = New System.Windows.Forms.Label
        Me.lblSelectPorts = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTimeOut = New System.Windows.Forms.Label
        Me.btnClosePort = New System.Windows.Forms.Button
        Me.btnOpenPort = New System.Windows.Forms.Button
        Me.txtInfo = New System.Windows.Forms.RichTextBox
        Me.mySp = New System.IO.Ports.SerialPort(Me.components)
        Me.cmbDataReceived = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnAnalysis = New System.Windows.Forms.Button
        Me.txtbytes = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDataRegEx = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSaveData = New System.Windows.Forms.Button
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.btnValidateRegex = New System.Windows.Forms.Button
        Me.cmbDataRegEx = New System.Windows.Forms.ComboBox
        Me.btnSendCmd = New System.Windows.Forms.Button
        Me.txtCmd = New System.Windows.Forms.TextBox
        Me.RadCR = New System.Windows.Forms.RadioButton
        Me.RadCRLF = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.CmbEncoding = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbStopBits
        '
        Me.cmbStopBits.FormattingEnabled = True
        Me.cmbStopBits.Items.AddRange(New Object() {"0", "1", "1.5", "2"})
        Me.cmbStopBits.Location = New System.Drawing.Point(352, 5)
        Me.cmbStopBits.Name = "cmbStopBits"
        Me.cmbStopBits.Size = New System.Drawing.Size(40, 20)
        Me.cmbStopBits.TabIndex = 57
        Me.cmbStopBits.Text = "1"
        '
        'ChkRts
        '
        Me.ChkRts.AutoSize = True
        Me.ChkRts.Location = New System.Drawing.Point(519, 7)
        Me.ChkRts.Name = "ChkRts"
        Me.ChkRts.Size = New System.Drawing.Size(42, 16)
        Me.ChkRts.TabIndex = 54
        Me.ChkRts.Text = "Rts"
        Me.ChkRts.UseVisualStyleBackColor = True
        '
        'ChkDtr
        '
        Me.ChkDtr.AutoSize = True
        Me.ChkDtr.Checked = True
        Me.ChkDtr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkDtr.Location = New System.Drawing.Point(476, 7)
        Me.ChkDtr.Name = "ChkDtr"
        Me.ChkDtr.Size = New System.Drawing.Size(42, 16)
        Me.ChkDtr.TabIndex = 53
        Me.ChkDtr.Text = "Dtr"
        Me.ChkDtr.UseVisualStyleBackColor = True
        '
        'txtTimeOut
        '
        Me.txtTimeOut.Location = New System.Drawing.Point(435, 5)
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(37, 21)
        Me.txtTimeOut.TabIndex = 52
        Me.txtTimeOut.Text = "500"
        '
        'cmbDataBits
        '
        Me.cmbDataBits.FormattingEnabled = True
        Me.cmbDataBits.Items.AddRange(New Object() {"5", "6", "7", "8"})
        Me.cmbDataBits.Location = New System.Drawing.Point(263, 5)
        Me.cmbDataBits.Name = "cmbDataBits"
        Me.cmbDataBits.Size = New System.Drawing.Size(34, 20)
        Me.cmbDataBits.TabIndex = 55
        Me.cmbDataBits.Text = "8"
        '
        'cmbPortSelector
        '
        Me.cmbPortSelector.FormattingEnabled = True
        Me.cmbPortSelector.Location = New System.Drawing.Point(42, 5)
        Me.cmbPortSelector.Name = "cmbPortSelector"
        Me.cmbPortSelector.Size = New System.Drawing.Size(53, 20)
        Me.cmbPortSelector.TabIndex = 49
        Me.cmbPortSelector.Text = "COM1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(209, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "数据位："
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"150", "300", "600", "1200", "2400", "4800", "9600", "19200"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(150, 5)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(58, 20)
        Me.cmbBaudRate.TabIndex = 50
        Me.cmbBaudRate.Text = "9600"
        '
        'lblBaudRate
        '
        Me.lblBaudRate.AutoSize = True
        Me.lblBaudRate.Location = New System.Drawing.Point(96, 9)
        Me.lblBaudRate.Name = "lblBaudRate"
        Me.lblBaudRate.Size = New System.Drawing.Size(53, 12)
        Me.lblBaudRate.TabIndex = 51
        Me.lblBaudRate.Text = "波特率："
        '
        'lblSelectPorts
        '
        Me.lblSelectPorts.AutoSize = True
        Me.lblSelectPorts.Location = New System.Drawing.Point(0, 9)
        Me.lblSelectPorts.Name = "lblSelectPorts"
        Me.lblSelectPorts.Size = New System.Drawing.Size(41, 12)
        Me.lblSelectPorts.TabIndex = 48
        Me.lblSelectPorts.Text = "端口："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(298, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "停止位："
        '
        'lblTimeOut
        '
        Me.lblTimeOut.AutoSize = True
        Me.lblTimeOut.Location = New System.Drawing.Point(393, 9)
        Me.lblTimeOut.Name = "lblTimeOut"
        Me.lblTimeOut.Size = New System.Drawing.Size(41, 12)
        Me.lblTimeOut.TabIndex = 58
        Me.lblTimeOut.Text = "超时："
        '
        'btnClosePort
        '
        Me.btnClosePort.Location = New System.Drawing.Point(101, 89)
        Me.btnClosePort.Name = "btnClosePort"
        Me.btnClosePort.Size = New System.Drawing.Size(75, 23)
        Me.btnClosePort.TabIndex = 61
        Me.btnClosePort.Text = "关闭端口"
        Me.btnClosePort.UseVisualStyleBackColor = True
        '
        'btnOpenPort
        '
        Me.btnOpenPort.Location = New System.Drawing.Point(2, 89)
        Me.btnOpenPort.Name = "btnOpenPort"
        Me.btnOpenPort.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenPort.TabIndex = 60
        Me.btnOpenPort.Text = "打开端口"
        Me.btnOpenPort.UseVisualStyleBackColor = True
        '
        'txtInfo
        '
        Me.txtInfo.Location = New System.Drawing.Point(2, 133)
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Size = New System.Drawing.Size(576, 330)
        Me.txtInfo.TabIndex = 62
        Me.txtInfo.Text = ""
        '
        'mySp
        '
        Me.mySp.PortName = "COM4"
        Me.mySp.ReadTimeout = 1
        '
        'cmbDataReceived
        '
        Me.cmbDataReceived.FormattingEnabled = True
        Me.cmbDataReceived.Items.AddRange(New Object() {"默认", "方法1", "方法2", "方法3", "方法4"})
        Me.cmbDataReceived.Location = New System.Drawing.Point(88, 31)
        Me.cmbDataReceived.Name = "cmbDataReceived"
        Me.cmbDataReceived.Size = New System.Drawing.Size(93, 20)
        Me.cmbDataReceived.TabIndex = 63
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "数据接收方法："
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(398, 89)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 67
        Me.btnClear.Text = "清除数据"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnAnalysis
        '
        Me.btnAnalysis.Location = New System.Drawing.Point(299, 89)
        Me.btnAnalysis.Name = "btnAnalysis"
        Me.btnAnalysis.Size = New System.Drawing.Size(75, 23)
        Me.btnAnalysis.TabIndex = 60
        Me.btnAnalysis.Text = "分析数据"
        Me.btnAnalysis.UseVisualStyleBackColor = True
        '
        'txtbytes
        '
        Me.txtbytes.Location = New System.Drawing.Point(467, 31)
        Me.txtbytes.Name = "txtbytes"
        Me.txtbytes.Size = New System.Drawing.Size(47, 21)
        Me.txtbytes.TabIndex = 71
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(396, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 70
        Me.Label6.Text = "数据长度："
        '
        'txtDataRegEx
        '
        Me.txtDataRegEx.Location = New System.Drawing.Point(187, 59)
        Me.txtDataRegEx.Name = "txtDataRegEx"
        Me.txtDataRegEx.Size = New System.Drawing.Size(92, 21)
        Me.txtDataRegEx.TabIndex = 73
        Me.txtDataRegEx.Text = "(-?\d\.\d{3})"
        Me.txtDataRegEx.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "数据格式："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(0, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 12)
        Me.Label7.TabIndex = 74
        Me.Label7.Text = "接受到的数据："
        '
        'btnSaveData
        '
        Me.btnSaveData.Location = New System.Drawing.Point(497, 89)
        Me.btnSaveData.Name = "btnSaveData"
        Me.btnSaveData.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveData.TabIndex = 76
        Me.btnSaveData.Text = "保存"
        Me.btnSaveData.UseVisualStyleBackColor = True
        '
        'dlgSave
        '
        Me.dlgSave.Filter = "*.dat|*.dat"
        '
        'btnValidateRegex
        '
        Me.btnValidateRegex.Location = New System.Drawing.Point(200, 89)
        Me.btnValidateRegex.Name = "btnValidateRegex"
        Me.btnValidateRegex.Size = New System.Drawing.Size(75, 23)
        Me.btnValidateRegex.TabIndex = 77
        Me.btnValidateRegex.Text = "格式验证"
        Me.btnValidateRegex.UseVisualStyleBackColor = True
        '
        'cmbDataRegEx
        '
        Me.cmbDataRegEx.FormattingEnabled = True
        Me.cmbDataRegEx.Location = New System.Drawing.Point(88, 59)
        Me.cmbDataRegEx.Name = "cmbDataRegEx"
        Me.cmbDataRegEx.Size = New System.Drawing.Size(93, 20)
        Me.cmbDataRegEx.TabIndex = 78
        '
        'btnSendCmd
        '
        Me.btnSendCmd.Location = New System.Drawing.Point(416, 12)
        Me.btnSendCmd.Name = "btnSendCmd"
        Me.btnSendCmd.Size = New System.Drawing.Size(75, 23)
        Me.btnSendCmd.TabIndex = 79
        Me.btnSendCmd.Text = "发送命令"
        Me.btnSendCmd.UseVisualStyleBackColor = True
        '
        'txtCmd
        '
        Me.txtCmd.Location = New System.Drawing.Point(65, 13)
        Me.txtCmd.Name = "txtCmd"
        Me.txtCmd.Size = New System.Drawing.Size(254, 21)
        Me.txtCmd.TabIndex = 80
        '
        'RadCR
        '
        Me.RadCR.AutoSize = True
        Me.RadCR.Location = New System.Drawing.Point(375, 15)
        Me.RadCR.Name = "RadCR"
        Me.RadCR.Size = New System.Drawing.Size(35, 16)
        Me.RadCR.TabIndex = 81
        Me.RadCR.Text = "CR"
        Me.RadCR.UseVisualStyleBackColor = True
        '
        'RadCRLF
        '
        Me.RadCRLF.AutoSize = True
        Me.RadCRLF.Checked = True
        Me.RadCRLF.Location = New System.Drawing.Point(324, 15)
        Me.RadCRLF.Name = "RadCRLF"
        Me.RadCRLF.Size = New System.Drawing.Size(47, 16)
        Me.RadCRLF.TabIndex = 82
        Me.RadCRLF.TabStop = True
        Me.RadCRLF.Text = "CRLF"
        Me.RadCRLF.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "命令行："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(198, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "数据编码："
        '
        'CmbEncoding
        '
        Me.CmbEncoding.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbEncoding.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbEncoding.FormattingEnabled = True
        Me.CmbEncoding.Location = New System.Drawing.Point(263, 31)
        Me.CmbEncoding.Name = "CmbEncoding"
        Me.CmbEncoding.Size = New System.Drawing.Size(123, 20)
        Me.CmbEncoding.TabIndex = 84
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(496, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 23)
        Me.Button1.TabIndex = 86
        Me.Button1.Text = "打开文件"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnSendCmd)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.txtCmd)
        Me.GroupBox1.Controls.Add(Me.RadCR)
        Me.GroupBox1.Controls.Add(Me.RadCRLF)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 423)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(576, 40)
        Me.GroupBox1.TabIndex = 87
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "高级命令"
        Me.GroupBox1.Visible = False
        '
        'frmTestReader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 467)
        Me.Controls.Add(Me.cmbDataReceived)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CmbEncoding)
        Me.Controls.Add(Me.cmbDataRegEx)
        Me.Controls.Add(Me.btnValidateRegex)
        Me.Controls.Add(Me.btnSaveData)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDataRegEx)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtbytes)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClosePort)
        Me.Controls.Add(Me.btnAnalysis)
        Me.Controls.Add(Me.btnOpenPort)
        Me.Controls.Add(Me.cmbStopBits)
        Me.Controls.Add(Me.ChkRts)
        Me.Controls.Add(Me.ChkDtr)
        Me.Controls.Add(Me.txtTimeOut)
        Me.Controls.Add(Me.cmbDataBits)
        Me.Controls.Add(Me.cmbPortSelector)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbBaudRate)
        Me.Controls.Add(Me.lblBaudRate)
        Me.Controls.Add(Me.lblSelectPorts)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblTimeOut)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmTestReader"
        Me.Text = "酶标仪测试"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents ChkRts As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDtr As System.Windows.Forms.CheckBox
    Friend WithEvents txtTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents cmbDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPortSelector As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblBaudRate As System.Windows.Forms.Label
    Friend WithEvents lblSelectPorts As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTimeOut As System.Windows.Forms.Label
    Friend WithEvents btnClosePort As System.Windows.Forms.Button
    Friend WithEvents btnOpenPort As System.Windows.Forms.Button
    Friend WithEvents txtInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents mySp As System.IO.Ports.SerialPort
    Friend WithEvents cmbDataReceived As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnAnalysis As System.Windows.Forms.Button
    Friend WithEvents txtbytes As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDataRegEx As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSaveData As System.Windows.Forms.Button
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnValidateRegex As System.Windows.Forms.Button
    Friend WithEvents cmbDataRegEx As System.Windows.Forms.ComboBox
    Friend WithEvents btnSendCmd As System.Windows.Forms.Button
    Friend WithEvents txtCmd As System.Windows.Forms.TextBox
    Friend WithEvents RadCR As System.Windows.Forms.RadioButton
    Friend WithEvents RadCRLF As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
