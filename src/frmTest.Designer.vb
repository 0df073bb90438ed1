<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LstComPorts = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSendCmd = New System.Windows.Forms.Button
        Me.txtCmd = New System.Windows.Forms.TextBox
        Me.txtInf = New System.Windows.Forms.RichTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.MySp = New System.IO.Ports.SerialPort(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbFilter = New System.Windows.Forms.ComboBox
        Me.btnGetData = New System.Windows.Forms.Button
        Me.CmbLoadStyle = New System.Windows.Forms.ComboBox
        Me.ChkAutoExe = New System.Windows.Forms.CheckBox
        Me.CmbSpeed = New System.Windows.Forms.ComboBox
        Me.CmbTime = New System.Windows.Forms.ComboBox
        Me.BtnStart = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.btnReturnTime = New System.Windows.Forms.Button
        Me.BtnReturnVersion = New System.Windows.Forms.Button
        Me.BtnReturnSN = New System.Windows.Forms.Button
        Me.BtnClear = New System.Windows.Forms.Button
        Me.BtnTest = New System.Windows.Forms.Button
        Me.ChkDtr = New System.Windows.Forms.CheckBox
        Me.ChkRts = New System.Windows.Forms.CheckBox
        Me.BtnOutPlate = New System.Windows.Forms.Button
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox
        Me.txtTimeOut = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.MySS = New System.Windows.Forms.StatusStrip
        Me.lblTS = New System.Windows.Forms.ToolStripStatusLabel
        Me.TlblInf = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.MySS.SuspendLayout()
        Me.SuspendLayout()
        '
        'LstComPorts
        '
        Me.LstComPorts.FormattingEnabled = True
        Me.LstComPorts.ItemHeight = 12
        Me.LstComPorts.Location = New System.Drawing.Point(409, 24)
        Me.LstComPorts.Name = "LstComPorts"
        Me.LstComPorts.Size = New System.Drawing.Size(87, 88)
        Me.LstComPorts.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(407, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "当前可用串口："
        '
        'btnSendCmd
        '
        Me.btnSendCmd.Location = New System.Drawing.Point(158, 6)
        Me.btnSendCmd.Name = "btnSendCmd"
        Me.btnSendCmd.Size = New System.Drawing.Size(87, 23)
        Me.btnSendCmd.TabIndex = 3
        Me.btnSendCmd.Text = "执行命令行"
        Me.btnSendCmd.UseVisualStyleBackColor = True
        '
        'txtCmd
        '
        Me.txtCmd.Location = New System.Drawing.Point(65, 6)
        Me.txtCmd.Name = "txtCmd"
        Me.txtCmd.Size = New System.Drawing.Size(87, 21)
        Me.txtCmd.TabIndex = 4
        '
        'txtInf
        '
        Me.txtInf.Location = New System.Drawing.Point(0, 164)
        Me.txtInf.Name = "txtInf"
        Me.txtInf.Size = New System.Drawing.Size(508, 344)
        Me.txtInf.TabIndex = 6
        Me.txtInf.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 149)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "监视信息："
        '
        'MySp
        '
        Me.MySp.ReadTimeout = 1000
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 12)
        Me.Label3.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "命令行："
        '
        'CmbFilter
        '
        Me.CmbFilter.FormattingEnabled = True
        Me.CmbFilter.Items.AddRange(New Object() {"F1(405)", "F1(450)", "F3(492)", "F4(630)", "F5", "F6", "F7", "F8"})
        Me.CmbFilter.Location = New System.Drawing.Point(8, 95)
        Me.CmbFilter.Name = "CmbFilter"
        Me.CmbFilter.Size = New System.Drawing.Size(87, 20)
        Me.CmbFilter.TabIndex = 10
        Me.CmbFilter.Text = "选择滤光片"
        '
        'btnGetData
        '
        Me.btnGetData.Location = New System.Drawing.Point(89, 121)
        Me.btnGetData.Name = "btnGetData"
        Me.btnGetData.Size = New System.Drawing.Size(75, 23)
        Me.btnGetData.TabIndex = 5
        Me.btnGetData.Text = "读取数据"
        Me.btnGetData.UseVisualStyleBackColor = True
        '
        'CmbLoadStyle
        '
        Me.CmbLoadStyle.FormattingEnabled = True
        Me.CmbLoadStyle.Items.AddRange(New Object() {"连续进板", "逐步进板"})
        Me.CmbLoadStyle.Location = New System.Drawing.Point(102, 95)
        Me.CmbLoadStyle.Name = "CmbLoadStyle"
        Me.CmbLoadStyle.Size = New System.Drawing.Size(93, 20)
        Me.CmbLoadStyle.TabIndex = 11
        Me.CmbLoadStyle.Text = "选择进板方式"
        '
        'ChkAutoExe
        '
        Me.ChkAutoExe.AutoSize = True
        Me.ChkAutoExe.Checked = True
        Me.ChkAutoExe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAutoExe.Location = New System.Drawing.Point(251, 9)
        Me.ChkAutoExe.Name = "ChkAutoExe"
        Me.ChkAutoExe.Size = New System.Drawing.Size(72, 16)
        Me.ChkAutoExe.TabIndex = 12
        Me.ChkAutoExe.Text = "自动执行"
        Me.ChkAutoExe.UseVisualStyleBackColor = True
        '
        'CmbSpeed
        '
        Me.CmbSpeed.FormattingEnabled = True
        Me.CmbSpeed.Items.AddRange(New Object() {"振荡速度高", "振荡速度中", "振荡速度低"})
        Me.CmbSpeed.Location = New System.Drawing.Point(202, 95)
        Me.CmbSpeed.Name = "CmbSpeed"
        Me.CmbSpeed.Size = New System.Drawing.Size(93, 20)
        Me.CmbSpeed.TabIndex = 13
        Me.CmbSpeed.Text = "选择振荡强度"
        '
        'CmbTime
        '
        Me.CmbTime.FormattingEnabled = True
        Me.CmbTime.Items.AddRange(New Object() {"00", "05", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60"})
        Me.CmbTime.Location = New System.Drawing.Point(302, 95)
        Me.CmbTime.Name = "CmbTime"
        Me.CmbTime.Size = New System.Drawing.Size(93, 20)
        Me.CmbTime.TabIndex = 14
        Me.CmbTime.Text = "选择振荡时间"
        '
        'BtnStart
        '
        Me.BtnStart.Location = New System.Drawing.Point(8, 38)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(75, 23)
        Me.BtnStart.TabIndex = 15
        Me.BtnStart.Text = "启动控制"
        Me.BtnStart.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(248, 38)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 16
        Me.btnQuit.Text = "停止控制"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'btnReturnTime
        '
        Me.btnReturnTime.Location = New System.Drawing.Point(167, 67)
        Me.btnReturnTime.Name = "btnReturnTime"
        Me.btnReturnTime.Size = New System.Drawing.Size(75, 23)
        Me.btnReturnTime.TabIndex = 17
        Me.btnReturnTime.Text = "返回时间"
        Me.btnReturnTime.UseVisualStyleBackColor = True
        '
        'BtnReturnVersion
        '
        Me.BtnReturnVersion.Location = New System.Drawing.Point(86, 67)
        Me.BtnReturnVersion.Name = "BtnReturnVersion"
        Me.BtnReturnVersion.Size = New System.Drawing.Size(75, 23)
        Me.BtnReturnVersion.TabIndex = 18
        Me.BtnReturnVersion.Text = "返回版本"
        Me.BtnReturnVersion.UseVisualStyleBackColor = True
        '
        'BtnReturnSN
        '
        Me.BtnReturnSN.Location = New System.Drawing.Point(8, 67)
        Me.BtnReturnSN.Name = "BtnReturnSN"
        Me.BtnReturnSN.Size = New System.Drawing.Size(75, 23)
        Me.BtnReturnSN.TabIndex = 19
        Me.BtnReturnSN.Text = "返回序列号"
        Me.BtnReturnSN.UseVisualStyleBackColor = True
        '
        'BtnClear
        '
        Me.BtnClear.Location = New System.Drawing.Point(8, 121)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(75, 23)
        Me.BtnClear.TabIndex = 20
        Me.BtnClear.Text = "清除信息"
        Me.BtnClear.UseVisualStyleBackColor = True
        '
        'BtnTest
        '
        Me.BtnTest.Location = New System.Drawing.Point(86, 38)
        Me.BtnTest.Name = "BtnTest"
        Me.BtnTest.Size = New System.Drawing.Size(75, 23)
        Me.BtnTest.TabIndex = 21
        Me.BtnTest.Text = "整板测量"
        Me.BtnTest.UseVisualStyleBackColor = True
        '
        'ChkDtr
        '
        Me.ChkDtr.AutoSize = True
        Me.ChkDtr.Checked = True
        Me.ChkDtr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkDtr.Location = New System.Drawing.Point(406, 128)
        Me.ChkDtr.Name = "ChkDtr"
        Me.ChkDtr.Size = New System.Drawing.Size(42, 16)
        Me.ChkDtr.TabIndex = 22
        Me.ChkDtr.Text = "Dtr"
        Me.ChkDtr.UseVisualStyleBackColor = True
        '
        'ChkRts
        '
        Me.ChkRts.AutoSize = True
        Me.ChkRts.Location = New System.Drawing.Point(454, 128)
        Me.ChkRts.Name = "ChkRts"
        Me.ChkRts.Size = New System.Drawing.Size(42, 16)
        Me.ChkRts.TabIndex = 23
        Me.ChkRts.Text = "Rts"
        Me.ChkRts.UseVisualStyleBackColor = True
        '
        'BtnOutPlate
        '
        Me.BtnOutPlate.Location = New System.Drawing.Point(167, 38)
        Me.BtnOutPlate.Name = "BtnOutPlate"
        Me.BtnOutPlate.Size = New System.Drawing.Size(75, 23)
        Me.BtnOutPlate.TabIndex = 24
        Me.BtnOutPlate.Text = "弹出微孔板"
        Me.BtnOutPlate.UseVisualStyleBackColor = True
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"150", "300", "600", "1200", "2400", "4800", "9600", "19200"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(184, 123)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(75, 20)
        Me.cmbBaudRate.TabIndex = 25
        Me.cmbBaudRate.Text = "波特率"
        '
        'txtTimeOut
        '
        Me.txtTimeOut.Location = New System.Drawing.Point(312, 123)
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(64, 21)
        Me.txtTimeOut.TabIndex = 27
        Me.txtTimeOut.Text = "1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(265, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "超时："
        '
        'MySS
        '
        Me.MySS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblTS, Me.TlblInf})
        Me.MySS.Location = New System.Drawing.Point(0, 486)
        Me.MySS.Name = "MySS"
        Me.MySS.Size = New System.Drawing.Size(508, 22)
        Me.MySS.TabIndex = 29
        Me.MySS.Text = "StatusStrip1"
        '
        'lblTS
        '
        Me.lblTS.AutoSize = False
        Me.lblTS.Name = "lblTS"
        Me.lblTS.Size = New System.Drawing.Size(70, 17)
        Me.lblTS.Text = "就绪"
        Me.lblTS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TlblInf
        '
        Me.TlblInf.Name = "TlblInf"
        Me.TlblInf.Size = New System.Drawing.Size(71, 17)
        Me.TlblInf.Text = "波特率:9600"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(248, 67)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 30
        Me.btnRefresh.Text = "刷新串口"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 508)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.MySS)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtTimeOut)
        Me.Controls.Add(Me.cmbBaudRate)
        Me.Controls.Add(Me.BtnOutPlate)
        Me.Controls.Add(Me.ChkRts)
        Me.Controls.Add(Me.ChkDtr)
        Me.Controls.Add(Me.BtnTest)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.BtnReturnSN)
        Me.Controls.Add(Me.BtnReturnVersion)
        Me.Controls.Add(Me.btnReturnTime)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.BtnStart)
        Me.Controls.Add(Me.CmbTime)
        Me.Controls.Add(Me.CmbSpeed)
        Me.Controls.Add(Me.ChkAutoExe)
        Me.Controls.Add(Me.CmbLoadStyle)
        Me.Controls.Add(Me.CmbFilter)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtInf)
        Me.Controls.Add(Me.btnGetData)
        Me.Controls.Add(Me.txtCmd)
        Me.Controls.Add(Me.btnSendCmd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LstComPorts)
        Me.Name = "frmTest"
        Me.Text = "工程测试窗口"
        Me.MySS.ResumeLayout(False)
        Me.MySS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LstComPorts As Global.System.Windows.Forms.ListBox
    Friend WithEvents Label1 As Global.System.Windows.Forms.Label
    Friend WithEvents btnSendCmd As Global.System.Windows.Forms.Button
    Friend WithEvents txtCmd As Global.System.Windows.Forms.TextBox
    Friend WithEvents txtInf As Global.System.Windows.Forms.RichTextBox
    Friend WithEvents Label2 As Global.System.Windows.Forms.Label
    Friend WithEvents MySp As Global.System.IO.Ports.SerialPort
    Friend WithEvents Label3 As Global.System.Windows.Forms.Label
    Friend WithEvents Label4 As Global.System.Windows.Forms.Label
    Friend WithEvents CmbFilter As Global.System.Windows.Forms.ComboBox
    Friend WithEvents btnGetData As Global.System.Windows.Forms.Button
    Friend WithEvents CmbLoadStyle As Global.System.Windows.Forms.ComboBox
    Friend WithEvents ChkAutoExe As Global.System.Windows.Forms.CheckBox
    Friend WithEvents CmbSpeed As Global.System.Windows.Forms.ComboBox
    Friend WithEvents CmbTime As Global.System.Windows.Forms.ComboBox
    Friend WithEvents BtnStart As Global.System.Windows.Forms.Button
    Friend WithEvents btnQuit As Global.System.Windows.Forms.Button
    Friend WithEvents btnReturnTime As Global.System.Windows.Forms.Button
    Friend WithEvents BtnReturnVersion As Global.System.Windows.Forms.Button
    Friend WithEvents BtnReturnSN As Global.System.Windows.Forms.Button
    Friend WithEvents BtnClear As Global.System.Windows.Forms.Button
    Friend WithEvents BtnTest As Global.System.Windows.Forms.Button
    Friend WithEvents ChkDtr As Global.System.Windows.Forms.CheckBox
    Friend WithEvents ChkRts As Global.System.Windows.Forms.CheckBox
    Friend WithEvents BtnOutPlate As Global.System.Windows.Forms.Button
    Friend WithEvents cmbBaudRate As Global.System.Windows.Forms.ComboBox
    Friend WithEvents txtTimeOut As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label5 As Global.System.Windows.Forms.Label
    Friend WithEvents MySS As Global.System.Windows.Forms.StatusStrip
    Friend WithEvents lblTS As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TlblInf As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnRefresh As Global.System.Windows.Forms.Button
End Class
