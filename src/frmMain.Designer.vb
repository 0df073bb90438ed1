<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuReader = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMeasure = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuConnectReader = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisconnectReader = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoadSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSystemSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuData = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecentData = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowAllData = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLoadDataFromFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveDataToFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCalConcentration = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewOD = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewCon = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowCurve = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWincalc = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpContent = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewHomePage = New System.Windows.Forms.ToolStripMenuItem
        Me.munReg = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGetReaderinfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProjectTest = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPortClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFrmClose = New System.Windows.Forms.ToolStripMenuItem
        Me.MySS = New System.Windows.Forms.StatusStrip
        Me.lblReaderType = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblTS = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblLabSs = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.lblInf = New System.Windows.Forms.ToolStripStatusLabel
        Me.txtCU = New System.Windows.Forms.TextBox
        Me.lblCU = New System.Windows.Forms.Label
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog
        Me.MainToolbar = New System.Windows.Forms.ToolStrip
        Me.mMeasure = New System.Windows.Forms.ToolStripButton
        Me.mConnectReader = New System.Windows.Forms.ToolStripButton
        Me.mDisconnectReader = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mPrintView = New System.Windows.Forms.ToolStripButton
        Me.mLoadDataFromFile = New System.Windows.Forms.ToolStripButton
        Me.mSaveDataToFile = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mViewOD = New System.Windows.Forms.ToolStripButton
        Me.mViewCon = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mSystemSetup = New System.Windows.Forms.ToolStripButton
        Me.mShowSolution = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.mCal = New System.Windows.Forms.ToolStripButton
        Me.mWinCalc = New System.Windows.Forms.ToolStripButton
        Me.mAbout = New System.Windows.Forms.ToolStripButton
        Me.mExit = New System.Windows.Forms.ToolStripButton
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.btnShowCurve = New System.Windows.Forms.Button
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabData = New System.Windows.Forms.TabPage
        Me.txtFilePath = New System.Windows.Forms.TextBox
        Me.EiaDV = New LabMgr.EIADataShower
        Me.TabInfo = New System.Windows.Forms.TabPage
        Me.txtCalInfo = New System.Windows.Forms.TextBox
        Me.TabCurve = New System.Windows.Forms.TabPage
        Me.CurveShower1 = New LabMgr.CurveShower
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSaveImg = New System.Windows.Forms.ToolStripMenuItem
        Me.TabHomePage = New System.Windows.Forms.TabPage
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.DlgSave = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.MySS.SuspendLayout()
        Me.MainToolbar.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.TabData.SuspendLayout()
        Me.TabInfo.SuspendLayout()
        Me.TabCurve.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabHomePage.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReader, Me.mnuSetup, Me.mnuData, Me.mnuView, Me.mnuTools, Me.mnuHelp, Me.mnuExit})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(633, 24)
        Me.mnuMain.Stretch = False
        Me.mnuMain.TabIndex = 1
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuReader
        '
        Me.mnuReader.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMeasure, Me.ToolStripMenuItem3, Me.mnuConnectReader, Me.mnuDisconnectReader})
        Me.mnuReader.Name = "mnuReader"
        Me.mnuReader.Size = New System.Drawing.Size(71, 20)
        Me.mnuReader.Text = "酶标仪(&R)"
        '
        'mnuMeasure
        '
        Me.mnuMeasure.Name = "mnuMeasure"
        Me.mnuMeasure.Size = New System.Drawing.Size(152, 22)
        Me.mnuMeasure.Text = "启动测量(&S)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(149, 6)
        '
        'mnuConnectReader
        '
        Me.mnuConnectReader.Name = "mnuConnectReader"
        Me.mnuConnectReader.Size = New System.Drawing.Size(152, 22)
        Me.mnuConnectReader.Text = "建立连接(&L)"
        '
        'mnuDisconnectReader
        '
        Me.mnuDisconnectReader.Name = "mnuDisconnectReader"
        Me.mnuDisconnectReader.Size = New System.Drawing.Size(152, 22)
        Me.mnuDisconnectReader.Text = "断开连接(&D)"
        '
        'mnuSetup
        '
        Me.mnuSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoadSetting, Me.mnuEditSetting, Me.ToolStripMenuItem1, Me.mnuSystemSetup})
        Me.mnuSetup.Name = "mnuSetup"
        Me.mnuSetup.Size = New System.Drawing.Size(59, 20)
        Me.mnuSetup.Text = "设置(&S)"
        '
        'mnuLoadSetting
        '
        Me.mnuLoadSetting.Name = "mnuLoadSetting"
        Me.mnuLoadSetting.Size = New System.Drawing.Size(152, 22)
        Me.mnuLoadSetting.Text = "载入方案(&L)"
        '
        'mnuEditSetting
        '
        Me.mnuEditSetting.Name = "mnuEditSetting"
        Me.mnuEditSetting.Size = New System.Drawing.Size(152, 22)
        Me.mnuEditSetting.Text = "编辑方案(&E)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'mnuSystemSetup
        '
        Me.mnuSystemSetup.Name = "mnuSystemSetup"
        Me.mnuSystemSetup.Size = New System.Drawing.Size(152, 22)
        Me.mnuSystemSetup.Text = "系统设置(&S)"
        '
        'mnuData
        '
        Me.mnuData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecentData, Me.mnuShowAllData, Me.ToolStripMenuItem2, Me.mnuLoadDataFromFile, Me.mnuSaveDataToFile, Me.mnuPrintPreview, Me.ToolStripMenuItem4, Me.mnuCalConcentration})
        Me.mnuData.Name = "mnuData"
        Me.mnuData.Size = New System.Drawing.Size(59, 20)
        Me.mnuData.Text = "数据(&D)"
        '
        'mnuRecentData
        '
        Me.mnuRecentData.Name = "mnuRecentData"
        Me.mnuRecentData.Size = New System.Drawing.Size(152, 22)
        Me.mnuRecentData.Text = "最近数据(&R)"
        '
        'mnuShowAllData
        '
        Me.mnuShowAllData.Name = "mnuShowAllData"
        Me.mnuShowAllData.Size = New System.Drawing.Size(152, 22)
        Me.mnuShowAllData.Text = "全部数据(&A)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
        '
        'mnuLoadDataFromFile
        '
        Me.mnuLoadDataFromFile.Name = "mnuLoadDataFromFile"
        Me.mnuLoadDataFromFile.Size = New System.Drawing.Size(152, 22)
        Me.mnuLoadDataFromFile.Text = "数据导入(&I)"
        '
        'mnuSaveDataToFile
        '
        Me.mnuSaveDataToFile.Name = "mnuSaveDataToFile"
        Me.mnuSaveDataToFile.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveDataToFile.Text = "数据导出(&O)"
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Name = "mnuPrintPreview"
        Me.mnuPrintPreview.Size = New System.Drawing.Size(152, 22)
        Me.mnuPrintPreview.Text = "打印(&P)…"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(149, 6)
        '
        'mnuCalConcentration
        '
        Me.mnuCalConcentration.Name = "mnuCalConcentration"
        Me.mnuCalConcentration.Size = New System.Drawing.Size(152, 22)
        Me.mnuCalConcentration.Text = "浓度计算(&C)"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewOD, Me.mnuViewCon, Me.mnuShowCurve})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(59, 20)
        Me.mnuView.Text = "视图(&V)"
        '
        'mnuViewOD
        '
        Me.mnuViewOD.Name = "mnuViewOD"
        Me.mnuViewOD.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewOD.Text = "OD值(&O)"
        '
        'mnuViewCon
        '
        Me.mnuViewCon.Name = "mnuViewCon"
        Me.mnuViewCon.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewCon.Text = "浓度(&C)"
        '
        'mnuShowCurve
        '
        Me.mnuShowCurve.Name = "mnuShowCurve"
        Me.mnuShowCurve.Size = New System.Drawing.Size(152, 22)
        Me.mnuShowCurve.Text = "标准曲线(&S)"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWincalc})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(59, 20)
        Me.mnuTools.Text = "工具(&T)"
        '
        'mnuWincalc
        '
        Me.mnuWincalc.Name = "mnuWincalc"
        Me.mnuWincalc.Size = New System.Drawing.Size(152, 22)
        Me.mnuWincalc.Text = "计算器(&C)"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContent, Me.mnuViewHomePage, Me.munReg, Me.mnuHelpAbout, Me.ToolStripSeparator1, Me.mnuGetReaderinfo, Me.mnuProjectTest})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(59, 20)
        Me.mnuHelp.Text = "帮助(&H)"
        '
        'mnuHelpContent
        '
        Me.mnuHelpContent.Name = "mnuHelpContent"
        Me.mnuHelpContent.Size = New System.Drawing.Size(166, 22)
        Me.mnuHelpContent.Text = "内容(&C)…"
        '
        'mnuViewHomePage
        '
        Me.mnuViewHomePage.Name = "mnuViewHomePage"
        Me.mnuViewHomePage.Size = New System.Drawing.Size(166, 22)
        Me.mnuViewHomePage.Text = "访问作者主页(&P)"
        '
        'munReg
        '
        Me.munReg.Name = "munReg"
        Me.munReg.Size = New System.Drawing.Size(166, 22)
        Me.munReg.Text = "软件注册(&R)"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(166, 22)
        Me.mnuHelpAbout.Text = "关于 酶免助手(&A)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'mnuGetReaderinfo
        '
        Me.mnuGetReaderinfo.Name = "mnuGetReaderinfo"
        Me.mnuGetReaderinfo.Size = New System.Drawing.Size(166, 22)
        Me.mnuGetReaderinfo.Text = "酶标仪信息(&I)"
        '
        'mnuProjectTest
        '
        Me.mnuProjectTest.Name = "mnuProjectTest"
        Me.mnuProjectTest.Size = New System.Drawing.Size(166, 22)
        Me.mnuProjectTest.Text = "工程调试(&T)"
        '
        'mnuExit
        '
        Me.mnuExit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPortClose, Me.mnuFrmClose})
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(59, 20)
        Me.mnuExit.Text = "退出(&E)"
        '
        'mnuPortClose
        '
        Me.mnuPortClose.Name = "mnuPortClose"
        Me.mnuPortClose.Size = New System.Drawing.Size(152, 22)
        Me.mnuPortClose.Text = "关闭端口(&C)"
        '
        'mnuFrmClose
        '
        Me.mnuFrmClose.Name = "mnuFrmClose"
        Me.mnuFrmClose.Size = New System.Drawing.Size(152, 22)
        Me.mnuFrmClose.Text = "退出系统(&Q)"
        '
        'MySS
        '
        Me.MySS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblReaderType, Me.lblTS, Me.lblLabSs, Me.ProgressBar, Me.lblInf})
        Me.MySS.Location = New System.Drawing.Point(0, 397)
        Me.MySS.Name = "MySS"
        Me.MySS.Size = New System.Drawing.Size(633, 22)
        Me.MySS.TabIndex = 30
        Me.MySS.Text = "StatusStrip1"
        '
        'lblReaderType
        '
        Me.lblReaderType.Name = "lblReaderType"
        Me.lblReaderType.Size = New System.Drawing.Size(41, 17)
        Me.lblReaderType.Text = "通用型"
        '
        'lblTS
        '
        Me.lblTS.AutoSize = False
        Me.lblTS.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblTS.Name = "lblTS"
        Me.lblTS.Size = New System.Drawing.Size(70, 17)
        Me.lblTS.Text = "未联机"
        Me.lblTS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLabSs
        '
        Me.lblLabSs.AutoSize = False
        Me.lblLabSs.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblLabSs.Name = "lblLabSs"
        Me.lblLabSs.Size = New System.Drawing.Size(60, 17)
        Me.lblLabSs.Text = "测量进度"
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBar.Step = 1
        '
        'lblInf
        '
        Me.lblInf.Name = "lblInf"
        Me.lblInf.Size = New System.Drawing.Size(53, 17)
        Me.lblInf.Text = "串口参数"
        Me.lblInf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCU
        '
        Me.txtCU.AllowDrop = True
        Me.txtCU.Location = New System.Drawing.Point(35, 3)
        Me.txtCU.Name = "txtCU"
        Me.txtCU.ReadOnly = True
        Me.txtCU.Size = New System.Drawing.Size(96, 21)
        Me.txtCU.TabIndex = 34
        '
        'lblCU
        '
        Me.lblCU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCU.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCU.Location = New System.Drawing.Point(3, 3)
        Me.lblCU.Name = "lblCU"
        Me.lblCU.Size = New System.Drawing.Size(31, 20)
        Me.lblCU.TabIndex = 35
        Me.lblCU.Text = "A1"
        Me.lblCU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dlgSaveFile
        '
        Me.dlgSaveFile.CreatePrompt = True
        Me.dlgSaveFile.DefaultExt = "txt"
        Me.dlgSaveFile.Filter = "文本文件(*.txt)|*.txt|电子表格(*.xls)|*.xls"
        Me.dlgSaveFile.RestoreDirectory = True
        Me.dlgSaveFile.SupportMultiDottedExtensions = True
        Me.dlgSaveFile.Title = "保存数据"
        '
        'MainToolbar
        '
        Me.MainToolbar.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.MainToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mMeasure, Me.mConnectReader, Me.mDisconnectReader, Me.ToolStripSeparator3, Me.mPrintView, Me.mLoadDataFromFile, Me.mSaveDataToFile, Me.ToolStripSeparator4, Me.mViewOD, Me.mViewCon, Me.toolStripSeparator2, Me.mSystemSetup, Me.mShowSolution, Me.toolStripSeparator, Me.mCal, Me.mWinCalc, Me.mAbout, Me.mExit})
        Me.MainToolbar.Location = New System.Drawing.Point(0, 24)
        Me.MainToolbar.Margin = New System.Windows.Forms.Padding(1)
        Me.MainToolbar.Name = "MainToolbar"
        Me.MainToolbar.Size = New System.Drawing.Size(633, 39)
        Me.MainToolbar.TabIndex = 36
        '
        'mMeasure
        '
        Me.mMeasure.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mMeasure.Image = CType(resources.GetObject("mMeasure.Image"), System.Drawing.Image)
        Me.mMeasure.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mMeasure.Name = "mMeasure"
        Me.mMeasure.Size = New System.Drawing.Size(36, 36)
        Me.mMeasure.Text = "启动测量"
        '
        'mConnectReader
        '
        Me.mConnectReader.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mConnectReader.Image = CType(resources.GetObject("mConnectReader.Image"), System.Drawing.Image)
        Me.mConnectReader.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mConnectReader.Name = "mConnectReader"
        Me.mConnectReader.Size = New System.Drawing.Size(36, 36)
        Me.mConnectReader.Text = "建立连接"
        '
        'mDisconnectReader
        '
        Me.mDisconnectReader.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mDisconnectReader.Image = CType(resources.GetObject("mDisconnectReader.Image"), System.Drawing.Image)
        Me.mDisconnectReader.ImageTransparentColor = System.Drawing.Color.Black
        Me.mDisconnectReader.Name = "mDisconnectReader"
        Me.mDisconnectReader.Size = New System.Drawing.Size(36, 36)
        Me.mDisconnectReader.Text = "断开连接"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'mPrintView
        '
        Me.mPrintView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mPrintView.Image = CType(resources.GetObject("mPrintView.Image"), System.Drawing.Image)
        Me.mPrintView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mPrintView.Name = "mPrintView"
        Me.mPrintView.Size = New System.Drawing.Size(36, 36)
        Me.mPrintView.Text = "打印预览"
        '
        'mLoadDataFromFile
        '
        Me.mLoadDataFromFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mLoadDataFromFile.Image = CType(resources.GetObject("mLoadDataFromFile.Image"), System.Drawing.Image)
        Me.mLoadDataFromFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mLoadDataFromFile.Name = "mLoadDataFromFile"
        Me.mLoadDataFromFile.Size = New System.Drawing.Size(36, 36)
        Me.mLoadDataFromFile.Text = "导入数据"
        '
        'mSaveDataToFile
        '
        Me.mSaveDataToFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mSaveDataToFile.Image = CType(resources.GetObject("mSaveDataToFile.Image"), System.Drawing.Image)
        Me.mSaveDataToFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mSaveDataToFile.Name = "mSaveDataToFile"
        Me.mSaveDataToFile.Size = New System.Drawing.Size(36, 36)
        Me.mSaveDataToFile.Text = "保存数据"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'mViewOD
        '
        Me.mViewOD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mViewOD.Image = CType(resources.GetObject("mViewOD.Image"), System.Drawing.Image)
        Me.mViewOD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mViewOD.Name = "mViewOD"
        Me.mViewOD.Size = New System.Drawing.Size(36, 36)
        Me.mViewOD.Text = "查看OD值"
        '
        'mViewCon
        '
        Me.mViewCon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mViewCon.Image = CType(resources.GetObject("mViewCon.Image"), System.Drawing.Image)
        Me.mViewCon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mViewCon.Name = "mViewCon"
        Me.mViewCon.Size = New System.Drawing.Size(36, 36)
        Me.mViewCon.Text = "查看浓度"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'mSystemSetup
        '
        Me.mSystemSetup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mSystemSetup.Image = CType(resources.GetObject("mSystemSetup.Image"), System.Drawing.Image)
        Me.mSystemSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mSystemSetup.Name = "mSystemSetup"
        Me.mSystemSetup.Size = New System.Drawing.Size(36, 36)
        Me.mSystemSetup.Text = "系统设置"
        '
        'mShowSolution
        '
        Me.mShowSolution.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mShowSolution.Image = CType(resources.GetObject("mShowSolution.Image"), System.Drawing.Image)
        Me.mShowSolution.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mShowSolution.Name = "mShowSolution"
        Me.mShowSolution.Size = New System.Drawing.Size(36, 36)
        Me.mShowSolution.Text = "修改方案"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 39)
        '
        'mCal
        '
        Me.mCal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mCal.Image = CType(resources.GetObject("mCal.Image"), System.Drawing.Image)
        Me.mCal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mCal.Name = "mCal"
        Me.mCal.Size = New System.Drawing.Size(36, 36)
        Me.mCal.Text = "浓度计算"
        '
        'mWinCalc
        '
        Me.mWinCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mWinCalc.Image = CType(resources.GetObject("mWinCalc.Image"), System.Drawing.Image)
        Me.mWinCalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mWinCalc.Name = "mWinCalc"
        Me.mWinCalc.Size = New System.Drawing.Size(36, 36)
        Me.mWinCalc.Text = "计算器"
        '
        'mAbout
        '
        Me.mAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mAbout.Image = CType(resources.GetObject("mAbout.Image"), System.Drawing.Image)
        Me.mAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mAbout.Name = "mAbout"
        Me.mAbout.Size = New System.Drawing.Size(36, 36)
        Me.mAbout.Text = "关于…"
        '
        'mExit
        '
        Me.mExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mExit.Image = CType(resources.GetObject("mExit.Image"), System.Drawing.Image)
        Me.mExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mExit.Name = "mExit"
        Me.mExit.Size = New System.Drawing.Size(36, 36)
        Me.mExit.Text = "退出系统"
        '
        'dlgOpen
        '
        Me.dlgOpen.Filter = "所有格式|*.txt;*.xls|文本文件(*.txt)|*.txt|电子表格(*.xls)|*.xls"
        '
        'btnShowCurve
        '
        Me.btnShowCurve.Location = New System.Drawing.Point(547, 2)
        Me.btnShowCurve.Name = "btnShowCurve"
        Me.btnShowCurve.Size = New System.Drawing.Size(72, 24)
        Me.btnShowCurve.TabIndex = 49
        Me.btnShowCurve.Text = "查看曲线"
        Me.btnShowCurve.UseVisualStyleBackColor = True
        '
        'tabMain
        '
        Me.tabMain.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabMain.Controls.Add(Me.TabData)
        Me.tabMain.Controls.Add(Me.TabInfo)
        Me.tabMain.Controls.Add(Me.TabCurve)
        Me.tabMain.Controls.Add(Me.TabHomePage)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 63)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tabMain.Multiline = True
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Drawing.Point(0, 0)
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(633, 334)
        Me.tabMain.TabIndex = 51
        '
        'TabData
        '
        Me.TabData.Controls.Add(Me.txtFilePath)
        Me.TabData.Controls.Add(Me.lblCU)
        Me.TabData.Controls.Add(Me.EiaDV)
        Me.TabData.Controls.Add(Me.btnShowCurve)
        Me.TabData.Controls.Add(Me.txtCU)
        Me.TabData.Location = New System.Drawing.Point(4, 4)
        Me.TabData.Name = "TabData"
        Me.TabData.Size = New System.Drawing.Size(625, 309)
        Me.TabData.TabIndex = 0
        Me.TabData.Text = "数据"
        Me.TabData.UseVisualStyleBackColor = True
        '
        'txtFilePath
        '
        Me.txtFilePath.AllowDrop = True
        Me.txtFilePath.Location = New System.Drawing.Point(137, 3)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.ReadOnly = True
        Me.txtFilePath.Size = New System.Drawing.Size(404, 21)
        Me.txtFilePath.TabIndex = 50
        '
        'EiaDV
        '
        Me.EiaDV.AllowDrop = True
        Me.EiaDV.BackColor = System.Drawing.SystemColors.Control
        Me.EiaDV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EiaDV.Location = New System.Drawing.Point(3, 28)
        Me.EiaDV.MinimumSize = New System.Drawing.Size(200, 100)
        Me.EiaDV.Name = "EiaDV"
        Me.EiaDV.Size = New System.Drawing.Size(620, 279)
        Me.EiaDV.TabIndex = 32
        '
        'TabInfo
        '
        Me.TabInfo.Controls.Add(Me.txtCalInfo)
        Me.TabInfo.Location = New System.Drawing.Point(4, 4)
        Me.TabInfo.Name = "TabInfo"
        Me.TabInfo.Size = New System.Drawing.Size(625, 309)
        Me.TabInfo.TabIndex = 2
        Me.TabInfo.Text = "信息提示"
        Me.TabInfo.UseVisualStyleBackColor = True
        '
        'txtCalInfo
        '
        Me.txtCalInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCalInfo.Location = New System.Drawing.Point(0, 0)
        Me.txtCalInfo.Multiline = True
        Me.txtCalInfo.Name = "txtCalInfo"
        Me.txtCalInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCalInfo.Size = New System.Drawing.Size(625, 309)
        Me.txtCalInfo.TabIndex = 54
        Me.txtCalInfo.Text = "信息提示："
        '
        'TabCurve
        '
        Me.TabCurve.Controls.Add(Me.CurveShower1)
        Me.TabCurve.Location = New System.Drawing.Point(4, 4)
        Me.TabCurve.Name = "TabCurve"
        Me.TabCurve.Size = New System.Drawing.Size(625, 309)
        Me.TabCurve.TabIndex = 1
        Me.TabCurve.Text = "曲线"
        Me.TabCurve.UseVisualStyleBackColor = True
        '
        'CurveShower1
        '
        Me.CurveShower1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CurveShower1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.CurveShower1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CurveShower1.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CurveShower1.Location = New System.Drawing.Point(0, 0)
        Me.CurveShower1.Margin = New System.Windows.Forms.Padding(4)
        Me.CurveShower1.MinimumSize = New System.Drawing.Size(100, 100)
        Me.CurveShower1.Name = "CurveShower1"
        Me.CurveShower1.Size = New System.Drawing.Size(625, 309)
        Me.CurveShower1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CurveShower1, "右键可保存曲线图像")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveImg})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(119, 26)
        '
        'mnuSaveImg
        '
        Me.mnuSaveImg.Name = "mnuSaveImg"
        Me.mnuSaveImg.Size = New System.Drawing.Size(118, 22)
        Me.mnuSaveImg.Text = "保存图像"
        '
        'TabHomePage
        '
        Me.TabHomePage.BackColor = System.Drawing.Color.Transparent
        Me.TabHomePage.Controls.Add(Me.WebBrowser1)
        Me.TabHomePage.Location = New System.Drawing.Point(4, 4)
        Me.TabHomePage.Name = "TabHomePage"
        Me.TabHomePage.Size = New System.Drawing.Size(625, 309)
        Me.TabHomePage.TabIndex = 3
        Me.TabHomePage.Text = "作者主页"
        Me.TabHomePage.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(625, 309)
        Me.WebBrowser1.TabIndex = 0
        '
        'DlgSave
        '
        Me.DlgSave.Filter = "BMP(*.BMP)|*.bmp|JPEG(*.JPG,*.JPEG)|*.jpg|PNG(*.PNG)|*.png|GIF(*.GIF)|*.gif|TIF" & _
            "F(*.TIFF)|*.TIFF"
        Me.DlgSave.Title = "保存曲线"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 419)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.MainToolbar)
        Me.Controls.Add(Me.MySS)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "酶免助手"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.MySS.ResumeLayout(False)
        Me.MySS.PerformLayout()
        Me.MainToolbar.ResumeLayout(False)
        Me.MainToolbar.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.TabData.ResumeLayout(False)
        Me.TabData.PerformLayout()
        Me.TabInfo.ResumeLayout(False)
        Me.TabInfo.PerformLayout()
        Me.TabCurve.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabHomePage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuReader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConnectReader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisconnectReader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMeasure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MySS As System.Windows.Forms.StatusStrip
    Friend WithEvents lblTS As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblInf As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EiaDV As LabMgr.EIADataShower
    Friend WithEvents mnuLoadSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveDataToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProjectTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPortClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrmClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCalConcentration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewOD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewCon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLabSs As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents txtCU As System.Windows.Forms.TextBox
    Friend WithEvents lblCU As System.Windows.Forms.Label
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSystemSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGetReaderinfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents mViewOD As System.Windows.Forms.ToolStripButton
    Friend WithEvents mConnectReader As System.Windows.Forms.ToolStripButton
    Friend WithEvents mSystemSetup As System.Windows.Forms.ToolStripButton
    Friend WithEvents mMeasure As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mViewCon As System.Windows.Forms.ToolStripButton
    Friend WithEvents mAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents mShowSolution As System.Windows.Forms.ToolStripButton
    Friend WithEvents mDisconnectReader As System.Windows.Forms.ToolStripButton
    Friend WithEvents mSaveDataToFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLoadDataFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mLoadDataFromFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblReaderType As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mCal As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnShowCurve As System.Windows.Forms.Button
    Friend WithEvents mnuShowCurve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munReg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowAllData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mPrintView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewHomePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabData As System.Windows.Forms.TabPage
    Friend WithEvents TabCurve As System.Windows.Forms.TabPage
    Friend WithEvents TabInfo As System.Windows.Forms.TabPage
    Friend WithEvents TabHomePage As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents DlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSaveImg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CurveShower1 As LabMgr.CurveShower
    Friend WithEvents txtCalInfo As System.Windows.Forms.TextBox
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents mWinCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWincalc As System.Windows.Forms.ToolStripMenuItem
End Class
