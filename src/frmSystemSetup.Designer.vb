<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystemSetup
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmbStopBits = New System.Windows.Forms.ComboBox
        Me.cmbDataBits = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ChkRts = New System.Windows.Forms.CheckBox
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox
        Me.lblTimeOut = New System.Windows.Forms.Label
        Me.lblSelectPorts = New System.Windows.Forms.Label
        Me.ChkDtr = New System.Windows.Forms.CheckBox
        Me.cmbPortSelector = New System.Windows.Forms.ComboBox
        Me.txtTimeOut = New System.Windows.Forms.TextBox
        Me.lblBaudRate = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbDataRegEx = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtbyteLen = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbFilter = New System.Windows.Forms.ComboBox
        Me.cmbReaderType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnTestData = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnSelectPath = New System.Windows.Forms.Button
        Me.txtDefaultPath = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnEditExcelMod = New System.Windows.Forms.Button
        Me.chkIncludeTblTittle = New System.Windows.Forms.CheckBox
        Me.cmbTargetData = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.cmbTargetFiletype = New System.Windows.Forms.ComboBox
        Me.chkAutoOutput = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTongXun = New System.Windows.Forms.TextBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbStopBits)
        Me.GroupBox2.Controls.Add(Me.cmbDataBits)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ChkRts)
        Me.GroupBox2.Controls.Add(Me.cmbBaudRate)
        Me.GroupBox2.Controls.Add(Me.lblTimeOut)
        Me.GroupBox2.Controls.Add(Me.lblSelectPorts)
        Me.GroupBox2.Controls.Add(Me.ChkDtr)
        Me.GroupBox2.Controls.Add(Me.cmbPortSelector)
        Me.GroupBox2.Controls.Add(Me.txtTimeOut)
        Me.GroupBox2.Controls.Add(Me.lblBaudRate)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 109)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(277, 100)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "串口设置"
        '
        'cmbStopBits
        '
        Me.cmbStopBits.FormattingEnabled = True
        Me.cmbStopBits.Items.AddRange(New Object() {"0", "1", "1.5", "2"})
        Me.cmbStopBits.Location = New System.Drawing.Point(194, 42)
        Me.cmbStopBits.Name = "cmbStopBits"
        Me.cmbStopBits.Size = New System.Drawing.Size(75, 20)
        Me.cmbStopBits.TabIndex = 35
        Me.cmbStopBits.Text = "1"
        '
        'cmbDataBits
        '
        Me.cmbDataBits.FormattingEnabled = True
        Me.cmbDataBits.Items.AddRange(New Object() {"5", "6", "7", "8"})
        Me.cmbDataBits.Location = New System.Drawing.Point(58, 43)
        Me.cmbDataBits.Name = "cmbDataBits"
        Me.cmbDataBits.Size = New System.Drawing.Size(75, 20)
        Me.cmbDataBits.TabIndex = 33
        Me.cmbDataBits.Text = "8"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "数据位："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(143, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "停止位："
        '
        'ChkRts
        '
        Me.ChkRts.AutoSize = True
        Me.ChkRts.Location = New System.Drawing.Point(194, 73)
        Me.ChkRts.Name = "ChkRts"
        Me.ChkRts.Size = New System.Drawing.Size(42, 16)
        Me.ChkRts.TabIndex = 31
        Me.ChkRts.Text = "Rts"
        Me.ChkRts.UseVisualStyleBackColor = True
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"150", "300", "600", "1200", "2400", "4800", "9600", "19200"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(193, 15)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(75, 20)
        Me.cmbBaudRate.TabIndex = 26
        Me.cmbBaudRate.Text = "9600"
        '
        'lblTimeOut
        '
        Me.lblTimeOut.AutoSize = True
        Me.lblTimeOut.Location = New System.Drawing.Point(7, 74)
        Me.lblTimeOut.Name = "lblTimeOut"
        Me.lblTimeOut.Size = New System.Drawing.Size(41, 12)
        Me.lblTimeOut.TabIndex = 28
        Me.lblTimeOut.Text = "超时："
        '
        'lblSelectPorts
        '
        Me.lblSelectPorts.AutoSize = True
        Me.lblSelectPorts.Location = New System.Drawing.Point(7, 18)
        Me.lblSelectPorts.Name = "lblSelectPorts"
        Me.lblSelectPorts.Size = New System.Drawing.Size(41, 12)
        Me.lblSelectPorts.TabIndex = 2
        Me.lblSelectPorts.Text = "端口："
        '
        'ChkDtr
        '
        Me.ChkDtr.AutoSize = True
        Me.ChkDtr.Checked = True
        Me.ChkDtr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkDtr.Location = New System.Drawing.Point(146, 73)
        Me.ChkDtr.Name = "ChkDtr"
        Me.ChkDtr.Size = New System.Drawing.Size(42, 16)
        Me.ChkDtr.TabIndex = 30
        Me.ChkDtr.Text = "Dtr"
        Me.ChkDtr.UseVisualStyleBackColor = True
        '
        'cmbPortSelector
        '
        Me.cmbPortSelector.FormattingEnabled = True
        Me.cmbPortSelector.Location = New System.Drawing.Point(58, 15)
        Me.cmbPortSelector.Name = "cmbPortSelector"
        Me.cmbPortSelector.Size = New System.Drawing.Size(75, 20)
        Me.cmbPortSelector.TabIndex = 3
        Me.cmbPortSelector.Text = "COM1"
        '
        'txtTimeOut
        '
        Me.txtTimeOut.Location = New System.Drawing.Point(58, 71)
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(75, 21)
        Me.txtTimeOut.TabIndex = 29
        Me.txtTimeOut.Text = "500"
        '
        'lblBaudRate
        '
        Me.lblBaudRate.AutoSize = True
        Me.lblBaudRate.Location = New System.Drawing.Point(143, 18)
        Me.lblBaudRate.Name = "lblBaudRate"
        Me.lblBaudRate.Size = New System.Drawing.Size(53, 12)
        Me.lblBaudRate.TabIndex = 27
        Me.lblBaudRate.Text = "波特率："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTongXun)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.cmbDataRegEx)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtbyteLen)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbFilter)
        Me.GroupBox1.Controls.Add(Me.cmbReaderType)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(277, 100)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "酶标仪"
        '
        'cmbDataRegEx
        '
        Me.cmbDataRegEx.FormattingEnabled = True
        Me.cmbDataRegEx.Location = New System.Drawing.Point(194, 71)
        Me.cmbDataRegEx.Name = "cmbDataRegEx"
        Me.cmbDataRegEx.Size = New System.Drawing.Size(75, 20)
        Me.cmbDataRegEx.TabIndex = 77
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(143, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "格式："
        '
        'txtbyteLen
        '
        Me.txtbyteLen.Location = New System.Drawing.Point(78, 71)
        Me.txtbyteLen.Name = "txtbyteLen"
        Me.txtbyteLen.Size = New System.Drawing.Size(54, 21)
        Me.txtbyteLen.TabIndex = 75
        Me.txtbyteLen.Text = "577"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 74
        Me.Label6.Text = "数据长度："
        '
        'cmbFilter
        '
        Me.cmbFilter.FormattingEnabled = True
        Me.cmbFilter.Items.AddRange(New Object() {"F1(405)", "F2(450)", "F3(492)", "F4(630)", "F5", "F6", "F7", "F8"})
        Me.cmbFilter.Location = New System.Drawing.Point(194, 45)
        Me.cmbFilter.Name = "cmbFilter"
        Me.cmbFilter.Size = New System.Drawing.Size(75, 20)
        Me.cmbFilter.TabIndex = 3
        Me.cmbFilter.Text = "预设波长"
        '
        'cmbReaderType
        '
        Me.cmbReaderType.FormattingEnabled = True
        Me.cmbReaderType.Location = New System.Drawing.Point(58, 21)
        Me.cmbReaderType.Name = "cmbReaderType"
        Me.cmbReaderType.Size = New System.Drawing.Size(211, 20)
        Me.cmbReaderType.TabIndex = 4
        Me.cmbReaderType.Text = "通用型"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(143, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "滤光片："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "型号："
        '
        'btnTestData
        '
        Me.btnTestData.Location = New System.Drawing.Point(68, 155)
        Me.btnTestData.Name = "btnTestData"
        Me.btnTestData.Size = New System.Drawing.Size(100, 23)
        Me.btnTestData.TabIndex = 41
        Me.btnTestData.Text = "打开测试窗口"
        Me.btnTestData.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(293, 237)
        Me.TabControl1.TabIndex = 43
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(285, 212)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "仪器接口"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(285, 190)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "数据输出"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnSelectPath)
        Me.GroupBox4.Controls.Add(Me.txtDefaultPath)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.btnEditExcelMod)
        Me.GroupBox4.Controls.Add(Me.chkIncludeTblTittle)
        Me.GroupBox4.Controls.Add(Me.cmbTargetData)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.cmbTargetFiletype)
        Me.GroupBox4.Controls.Add(Me.chkAutoOutput)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(279, 184)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "输出选项"
        '
        'btnSelectPath
        '
        Me.btnSelectPath.Location = New System.Drawing.Point(252, 40)
        Me.btnSelectPath.Name = "btnSelectPath"
        Me.btnSelectPath.Size = New System.Drawing.Size(21, 23)
        Me.btnSelectPath.TabIndex = 46
        Me.btnSelectPath.Text = "…"
        Me.btnSelectPath.UseVisualStyleBackColor = True
        '
        'txtDefaultPath
        '
        Me.txtDefaultPath.Location = New System.Drawing.Point(78, 41)
        Me.txtDefaultPath.Name = "txtDefaultPath"
        Me.txtDefaultPath.ReadOnly = True
        Me.txtDefaultPath.Size = New System.Drawing.Size(169, 21)
        Me.txtDefaultPath.TabIndex = 45
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "默认路径："
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(256, 32)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "注：目标数据选项仅针对文本输出有效，Excel输出时请修改模板设置。"
        '
        'btnEditExcelMod
        '
        Me.btnEditExcelMod.Location = New System.Drawing.Point(80, 120)
        Me.btnEditExcelMod.Name = "btnEditExcelMod"
        Me.btnEditExcelMod.Size = New System.Drawing.Size(100, 23)
        Me.btnEditExcelMod.TabIndex = 42
        Me.btnEditExcelMod.Text = "修改EXCEL模板"
        Me.btnEditExcelMod.UseVisualStyleBackColor = True
        '
        'chkIncludeTblTittle
        '
        Me.chkIncludeTblTittle.AutoSize = True
        Me.chkIncludeTblTittle.Location = New System.Drawing.Point(177, 97)
        Me.chkIncludeTblTittle.Name = "chkIncludeTblTittle"
        Me.chkIncludeTblTittle.Size = New System.Drawing.Size(72, 16)
        Me.chkIncludeTblTittle.TabIndex = 7
        Me.chkIncludeTblTittle.Text = "包含表头"
        Me.chkIncludeTblTittle.UseVisualStyleBackColor = True
        '
        'cmbTargetData
        '
        Me.cmbTargetData.FormattingEnabled = True
        Me.cmbTargetData.Items.AddRange(New Object() {"OD值", "计算结果", "OD值+计算结果"})
        Me.cmbTargetData.Location = New System.Drawing.Point(80, 94)
        Me.cmbTargetData.Name = "cmbTargetData"
        Me.cmbTargetData.Size = New System.Drawing.Size(91, 20)
        Me.cmbTargetData.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(7, 97)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(65, 12)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "目标数据："
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(7, 71)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 12)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "文件类型："
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 23)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 12)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "自动保存："
        '
        'cmbTargetFiletype
        '
        Me.cmbTargetFiletype.FormattingEnabled = True
        Me.cmbTargetFiletype.Items.AddRange(New Object() {"文本文件(*.txt)", "电子表格(*.xls)"})
        Me.cmbTargetFiletype.Location = New System.Drawing.Point(80, 68)
        Me.cmbTargetFiletype.Name = "cmbTargetFiletype"
        Me.cmbTargetFiletype.Size = New System.Drawing.Size(139, 20)
        Me.cmbTargetFiletype.TabIndex = 1
        '
        'chkAutoOutput
        '
        Me.chkAutoOutput.AutoSize = True
        Me.chkAutoOutput.Location = New System.Drawing.Point(80, 22)
        Me.chkAutoOutput.Name = "chkAutoOutput"
        Me.chkAutoOutput.Size = New System.Drawing.Size(36, 16)
        Me.chkAutoOutput.TabIndex = 0
        Me.chkAutoOutput.Text = "是"
        Me.chkAutoOutput.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(285, 190)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "其他"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnTestData)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(279, 184)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "设备测试"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(17, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(254, 126)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "    测试窗口可以对端口设置、数据接收及数据分析进行测试，但不能发送指令到酶标仪。打开端口后，请让酶标仪读板并发送数据到计算机上，分析结果会显示在窗口中的。如果无法接到数据，请确认仪器上的设置及连接线或修改端口参数；如果结果不正确，可以尝试修改数据格式，仍不能正确" & _
            "识别的话请将测试后的数据保存成文件并连同酶标仪型号等信息发送到作者邮箱，我们会尽快测试出您需要的设置参数的。"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 78
        Me.Label10.Text = "通讯："
        '
        'txtTongXun
        '
        Me.txtTongXun.Enabled = False
        Me.txtTongXun.Location = New System.Drawing.Point(58, 45)
        Me.txtTongXun.Name = "txtTongXun"
        Me.txtTongXun.ReadOnly = True
        Me.txtTongXun.Size = New System.Drawing.Size(74, 21)
        Me.txtTongXun.TabIndex = 79
        Me.txtTongXun.Text = "单向"
        '
        'frmSystemSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(293, 237)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSystemSetup"
        Me.Text = "系统设置"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents lblBaudRate As System.Windows.Forms.Label
	Friend WithEvents lblSelectPorts As System.Windows.Forms.Label
	Friend WithEvents cmbPortSelector As System.Windows.Forms.ComboBox
	Friend WithEvents ChkRts As System.Windows.Forms.CheckBox
	Friend WithEvents cmbBaudRate As System.Windows.Forms.ComboBox
	Friend WithEvents ChkDtr As System.Windows.Forms.CheckBox
	Friend WithEvents lblTimeOut As System.Windows.Forms.Label
	Friend WithEvents txtTimeOut As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents cmbReaderType As System.Windows.Forms.ComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents btnTestData As System.Windows.Forms.Button
    Friend WithEvents cmbStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDataBits As System.Windows.Forms.ComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtbyteLen As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbDataRegEx As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIncludeTblTittle As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTargetData As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmbTargetFiletype As System.Windows.Forms.ComboBox
    Friend WithEvents chkAutoOutput As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnEditExcelMod As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectPath As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTongXun As System.Windows.Forms.TextBox
End Class
