<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetSol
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
        Me.components = New System.ComponentModel.Container()
        Me.BtnNewSolution = New System.Windows.Forms.Button()
        Me.txtStdList = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblSolution = New System.Windows.Forms.Label()
        Me.cmbSolution = New System.Windows.Forms.ComboBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblFilter1 = New System.Windows.Forms.Label()
        Me.CmbFilter1 = New System.Windows.Forms.ComboBox()
        Me.lblFilter2 = New System.Windows.Forms.Label()
        Me.CmbFilter2 = New System.Windows.Forms.ComboBox()
        Me.CmbShakeTime = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbMeasureMod = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbDataFitting = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPCList = New System.Windows.Forms.TextBox()
        Me.txtPCLtdValue = New System.Windows.Forms.TextBox()
        Me.cmbPCOperator = New System.Windows.Forms.ComboBox()
        Me.lblPCValue = New System.Windows.Forms.Label()
        Me.lblNCValue = New System.Windows.Forms.Label()
        Me.cmbNCOperator = New System.Windows.Forms.ComboBox()
        Me.txtNCLtdValue = New System.Windows.Forms.TextBox()
        Me.txtNCList = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblABSValue = New System.Windows.Forms.Label()
        Me.cmbABSOperator = New System.Windows.Forms.ComboBox()
        Me.txtABSLtdValue = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtABSList = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCOExpression = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbPositiveOperator = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.NumSpanTime = New System.Windows.Forms.NumericUpDown()
        Me.cmbShakeIntensity = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkAutoABS = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtNCExpression = New System.Windows.Forms.TextBox()
        Me.cmbNegativeOperator = New System.Windows.Forms.ComboBox()
        Me.txtPCExpression = New System.Windows.Forms.TextBox()
        Me.txtQCList = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCVList = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtGongShi = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbLogFormat = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ColorDlg = New System.Windows.Forms.ColorDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblGray = New System.Windows.Forms.Label()
        Me.lblQC = New System.Windows.Forms.Label()
        Me.lblCV = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblStd = New System.Windows.Forms.Label()
        Me.lblPc = New System.Windows.Forms.Label()
        Me.lblNc = New System.Windows.Forms.Label()
        Me.lblAbs = New System.Windows.Forms.Label()
        Me.lblDef = New System.Windows.Forms.Label()
        Me.tabSolution = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.BtnDelSolution = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkB_B0 = New System.Windows.Forms.CheckBox()
        CType(Me.NumSpanTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabSolution.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnNewSolution
        '
        Me.BtnNewSolution.Location = New System.Drawing.Point(220, 4)
        Me.BtnNewSolution.Name = "BtnNewSolution"
        Me.BtnNewSolution.Size = New System.Drawing.Size(56, 23)
        Me.BtnNewSolution.TabIndex = 6
        Me.BtnNewSolution.Text = "新建(&N)"
        Me.BtnNewSolution.UseVisualStyleBackColor = True
        '
        'txtStdList
        '
        Me.txtStdList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStdList.Location = New System.Drawing.Point(66, 151)
        Me.txtStdList.Name = "txtStdList"
        Me.txtStdList.Size = New System.Drawing.Size(246, 21)
        Me.txtStdList.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.txtStdList, "双击设置布局")
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(7, 181)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 12)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "质控品："
        '
        'lblSolution
        '
        Me.lblSolution.AutoSize = True
        Me.lblSolution.Location = New System.Drawing.Point(2, 10)
        Me.lblSolution.Name = "lblSolution"
        Me.lblSolution.Size = New System.Drawing.Size(65, 12)
        Me.lblSolution.TabIndex = 0
        Me.lblSolution.Text = "选择方案："
        '
        'cmbSolution
        '
        Me.cmbSolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSolution.FormattingEnabled = True
        Me.cmbSolution.Location = New System.Drawing.Point(64, 6)
        Me.cmbSolution.Name = "cmbSolution"
        Me.cmbSolution.Size = New System.Drawing.Size(149, 20)
        Me.cmbSolution.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(21, 387)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(107, 23)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(180, 387)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(107, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblFilter1
        '
        Me.lblFilter1.AutoSize = True
        Me.lblFilter1.Location = New System.Drawing.Point(7, 51)
        Me.lblFilter1.Name = "lblFilter1"
        Me.lblFilter1.Size = New System.Drawing.Size(53, 12)
        Me.lblFilter1.TabIndex = 2
        Me.lblFilter1.Text = "主波长："
        '
        'CmbFilter1
        '
        Me.CmbFilter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFilter1.FormattingEnabled = True
        Me.CmbFilter1.Items.AddRange(New Object() {"F1(405)", "F2(450)", "F3(492)", "F4(630)", "F5", "F6", "F7", "F8"})
        Me.CmbFilter1.Location = New System.Drawing.Point(74, 47)
        Me.CmbFilter1.Name = "CmbFilter1"
        Me.CmbFilter1.Size = New System.Drawing.Size(87, 20)
        Me.CmbFilter1.TabIndex = 3
        '
        'lblFilter2
        '
        Me.lblFilter2.AutoSize = True
        Me.lblFilter2.Location = New System.Drawing.Point(172, 51)
        Me.lblFilter2.Name = "lblFilter2"
        Me.lblFilter2.Size = New System.Drawing.Size(53, 12)
        Me.lblFilter2.TabIndex = 4
        Me.lblFilter2.Text = "副波长："
        '
        'CmbFilter2
        '
        Me.CmbFilter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFilter2.Enabled = False
        Me.CmbFilter2.FormattingEnabled = True
        Me.CmbFilter2.Items.AddRange(New Object() {"F1(405)", "F2(450)", "F3(492)", "F4(630)", "F5", "F6", "F7", "F8"})
        Me.CmbFilter2.Location = New System.Drawing.Point(238, 47)
        Me.CmbFilter2.Name = "CmbFilter2"
        Me.CmbFilter2.Size = New System.Drawing.Size(77, 20)
        Me.CmbFilter2.TabIndex = 5
        '
        'CmbShakeTime
        '
        Me.CmbShakeTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbShakeTime.Enabled = False
        Me.CmbShakeTime.FormattingEnabled = True
        Me.CmbShakeTime.Items.AddRange(New Object() {"05", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60"})
        Me.CmbShakeTime.Location = New System.Drawing.Point(238, 76)
        Me.CmbShakeTime.Name = "CmbShakeTime"
        Me.CmbShakeTime.Size = New System.Drawing.Size(77, 20)
        Me.CmbShakeTime.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(172, 79)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "时间(s)："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "振荡强度："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(172, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "间隔(s)："
        '
        'cmbMeasureMod
        '
        Me.cmbMeasureMod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMeasureMod.FormattingEnabled = True
        Me.cmbMeasureMod.Items.AddRange(New Object() {"单波长", "双波长", "固定时间"})
        Me.cmbMeasureMod.Location = New System.Drawing.Point(74, 19)
        Me.cmbMeasureMod.Name = "cmbMeasureMod"
        Me.cmbMeasureMod.Size = New System.Drawing.Size(87, 20)
        Me.cmbMeasureMod.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "测量方法："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "结果处理："
        '
        'CmbDataFitting
        '
        Me.CmbDataFitting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDataFitting.FormattingEnabled = True
        Me.CmbDataFitting.Location = New System.Drawing.Point(74, 20)
        Me.CmbDataFitting.Name = "CmbDataFitting"
        Me.CmbDataFitting.Size = New System.Drawing.Size(93, 20)
        Me.CmbDataFitting.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "PC："
        '
        'txtPCList
        '
        Me.txtPCList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPCList.Location = New System.Drawing.Point(45, 121)
        Me.txtPCList.Name = "txtPCList"
        Me.txtPCList.Size = New System.Drawing.Size(56, 21)
        Me.txtPCList.TabIndex = 20
        Me.txtPCList.Text = "H1,H2,H3"
        Me.ToolTip1.SetToolTip(Me.txtPCList, "双击设置布局")
        '
        'txtPCLtdValue
        '
        Me.txtPCLtdValue.Enabled = False
        Me.txtPCLtdValue.Location = New System.Drawing.Point(211, 120)
        Me.txtPCLtdValue.Name = "txtPCLtdValue"
        Me.txtPCLtdValue.Size = New System.Drawing.Size(37, 21)
        Me.txtPCLtdValue.TabIndex = 23
        Me.txtPCLtdValue.Text = "0.05"
        '
        'cmbPCOperator
        '
        Me.cmbPCOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPCOperator.FormattingEnabled = True
        Me.cmbPCOperator.Items.AddRange(New Object() {"无限制", ">", ">=", "<", "<="})
        Me.cmbPCOperator.Location = New System.Drawing.Point(144, 121)
        Me.cmbPCOperator.Name = "cmbPCOperator"
        Me.cmbPCOperator.Size = New System.Drawing.Size(60, 20)
        Me.cmbPCOperator.TabIndex = 22
        '
        'lblPCValue
        '
        Me.lblPCValue.AutoSize = True
        Me.lblPCValue.Location = New System.Drawing.Point(250, 124)
        Me.lblPCValue.Name = "lblPCValue"
        Me.lblPCValue.Size = New System.Drawing.Size(65, 12)
        Me.lblPCValue.TabIndex = 24
        Me.lblPCValue.Text = "则取限定值"
        '
        'lblNCValue
        '
        Me.lblNCValue.AutoSize = True
        Me.lblNCValue.Location = New System.Drawing.Point(251, 97)
        Me.lblNCValue.Name = "lblNCValue"
        Me.lblNCValue.Size = New System.Drawing.Size(65, 12)
        Me.lblNCValue.TabIndex = 17
        Me.lblNCValue.Text = "则取限定值"
        '
        'cmbNCOperator
        '
        Me.cmbNCOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNCOperator.Enabled = False
        Me.cmbNCOperator.FormattingEnabled = True
        Me.cmbNCOperator.Items.AddRange(New Object() {"无限制", ">", ">=", "<", "<="})
        Me.cmbNCOperator.Location = New System.Drawing.Point(144, 94)
        Me.cmbNCOperator.Name = "cmbNCOperator"
        Me.cmbNCOperator.Size = New System.Drawing.Size(60, 20)
        Me.cmbNCOperator.TabIndex = 15
        '
        'txtNCLtdValue
        '
        Me.txtNCLtdValue.Enabled = False
        Me.txtNCLtdValue.Location = New System.Drawing.Point(212, 93)
        Me.txtNCLtdValue.Name = "txtNCLtdValue"
        Me.txtNCLtdValue.Size = New System.Drawing.Size(37, 21)
        Me.txtNCLtdValue.TabIndex = 16
        Me.txtNCLtdValue.Text = "0.05"
        '
        'txtNCList
        '
        Me.txtNCList.Location = New System.Drawing.Point(45, 94)
        Me.txtNCList.Name = "txtNCList"
        Me.txtNCList.Size = New System.Drawing.Size(56, 21)
        Me.txtNCList.TabIndex = 13
        Me.txtNCList.Text = "H4,H5,H6"
        Me.ToolTip1.SetToolTip(Me.txtNCList, "双击设置布局")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 98)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "NC："
        '
        'lblABSValue
        '
        Me.lblABSValue.AutoSize = True
        Me.lblABSValue.Location = New System.Drawing.Point(250, 72)
        Me.lblABSValue.Name = "lblABSValue"
        Me.lblABSValue.Size = New System.Drawing.Size(65, 12)
        Me.lblABSValue.TabIndex = 10
        Me.lblABSValue.Text = "则取限定值"
        '
        'cmbABSOperator
        '
        Me.cmbABSOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbABSOperator.Enabled = False
        Me.cmbABSOperator.FormattingEnabled = True
        Me.cmbABSOperator.Items.AddRange(New Object() {"无限制", ">", ">=", "<", "<="})
        Me.cmbABSOperator.Location = New System.Drawing.Point(144, 68)
        Me.cmbABSOperator.Name = "cmbABSOperator"
        Me.cmbABSOperator.Size = New System.Drawing.Size(60, 20)
        Me.cmbABSOperator.TabIndex = 8
        '
        'txtABSLtdValue
        '
        Me.txtABSLtdValue.Enabled = False
        Me.txtABSLtdValue.Location = New System.Drawing.Point(211, 68)
        Me.txtABSLtdValue.Name = "txtABSLtdValue"
        Me.txtABSLtdValue.Size = New System.Drawing.Size(37, 21)
        Me.txtABSLtdValue.TabIndex = 9
        Me.txtABSLtdValue.Text = "0.05"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(104, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "如果："
        '
        'txtABSList
        '
        Me.txtABSList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtABSList.Location = New System.Drawing.Point(45, 68)
        Me.txtABSList.Name = "txtABSList"
        Me.txtABSList.Size = New System.Drawing.Size(56, 21)
        Me.txtABSList.TabIndex = 6
        Me.txtABSList.Text = "H12"
        Me.ToolTip1.SetToolTip(Me.txtABSList, "双击设置布局")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 72)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 12)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "空白："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(104, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "如果："
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(104, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "如果："
        '
        'txtCOExpression
        '
        Me.txtCOExpression.Location = New System.Drawing.Point(66, 232)
        Me.txtCOExpression.Name = "txtCOExpression"
        Me.txtCOExpression.Size = New System.Drawing.Size(246, 21)
        Me.txtCOExpression.TabIndex = 27
        Me.txtCOExpression.Text = "N*2.1"
        Me.ToolTip1.SetToolTip(Me.txtCOExpression, "N代表阴性均值，P代表阳性均值，B代表空白均值，C代表Co值,，+-*/为运算符")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 235)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "CutOff："
        '
        'cmbPositiveOperator
        '
        Me.cmbPositiveOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPositiveOperator.FormattingEnabled = True
        Me.cmbPositiveOperator.Items.AddRange(New Object() {"不做判断", ">", ">=", "<", "<="})
        Me.cmbPositiveOperator.Location = New System.Drawing.Point(67, 259)
        Me.cmbPositiveOperator.Name = "cmbPositiveOperator"
        Me.cmbPositiveOperator.Size = New System.Drawing.Size(61, 20)
        Me.cmbPositiveOperator.TabIndex = 29
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 262)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 12)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "阳性判定："
        '
        'NumSpanTime
        '
        Me.NumSpanTime.Enabled = False
        Me.NumSpanTime.Location = New System.Drawing.Point(238, 20)
        Me.NumSpanTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumSpanTime.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumSpanTime.Name = "NumSpanTime"
        Me.NumSpanTime.Size = New System.Drawing.Size(77, 21)
        Me.NumSpanTime.TabIndex = 11
        Me.NumSpanTime.Value = New Decimal(New Integer() {120, 0, 0, 0})
        '
        'cmbShakeIntensity
        '
        Me.cmbShakeIntensity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShakeIntensity.FormattingEnabled = True
        Me.cmbShakeIntensity.Items.AddRange(New Object() {"无振荡", "强", "中", "弱"})
        Me.cmbShakeIntensity.Location = New System.Drawing.Point(74, 76)
        Me.cmbShakeIntensity.Name = "cmbShakeIntensity"
        Me.cmbShakeIntensity.Size = New System.Drawing.Size(87, 20)
        Me.cmbShakeIntensity.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.chkAutoABS)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.NumSpanTime)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CmbFilter2)
        Me.GroupBox1.Controls.Add(Me.lblFilter2)
        Me.GroupBox1.Controls.Add(Me.CmbFilter1)
        Me.GroupBox1.Controls.Add(Me.cmbShakeIntensity)
        Me.GroupBox1.Controls.Add(Me.lblFilter1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbMeasureMod)
        Me.GroupBox1.Controls.Add(Me.CmbShakeTime)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 321)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "酶标仪参数"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "扣除空白："
        '
        'chkAutoABS
        '
        Me.chkAutoABS.AutoSize = True
        Me.chkAutoABS.Location = New System.Drawing.Point(74, 102)
        Me.chkAutoABS.Name = "chkAutoABS"
        Me.chkAutoABS.Size = New System.Drawing.Size(168, 16)
        Me.chkAutoABS.TabIndex = 13
        Me.chkAutoABS.Text = "自动扣除（双波长不推荐）"
        Me.chkAutoABS.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 131)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(306, 30)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "注：以上参数对支持双向通讯的酶标仪有效，单向通讯的酶标仪仅作为参考。"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkB_B0)
        Me.GroupBox2.Controls.Add(Me.txtNCExpression)
        Me.GroupBox2.Controls.Add(Me.cmbNegativeOperator)
        Me.GroupBox2.Controls.Add(Me.txtPCExpression)
        Me.GroupBox2.Controls.Add(Me.txtQCList)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txtCVList)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.txtGongShi)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.cmbLogFormat)
        Me.GroupBox2.Controls.Add(Me.CmbDataFitting)
        Me.GroupBox2.Controls.Add(Me.txtStdList)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cmbPositiveOperator)
        Me.GroupBox2.Controls.Add(Me.txtPCList)
        Me.GroupBox2.Controls.Add(Me.txtCOExpression)
        Me.GroupBox2.Controls.Add(Me.txtPCLtdValue)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.cmbPCOperator)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.lblABSValue)
        Me.GroupBox2.Controls.Add(Me.txtNCList)
        Me.GroupBox2.Controls.Add(Me.cmbABSOperator)
        Me.GroupBox2.Controls.Add(Me.txtNCLtdValue)
        Me.GroupBox2.Controls.Add(Me.txtABSLtdValue)
        Me.GroupBox2.Controls.Add(Me.cmbNCOperator)
        Me.GroupBox2.Controls.Add(Me.txtABSList)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.lblPCValue)
        Me.GroupBox2.Controls.Add(Me.lblNCValue)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 321)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "计算结果"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "N代表阴性均值，P代表阳性均值，B代表空白均值，C代表Co值,，+-*/为运算符")
        '
        'txtNCExpression
        '
        Me.txtNCExpression.Location = New System.Drawing.Point(134, 286)
        Me.txtNCExpression.Name = "txtNCExpression"
        Me.txtNCExpression.Size = New System.Drawing.Size(178, 21)
        Me.txtNCExpression.TabIndex = 43
        Me.txtNCExpression.Text = "C"
        Me.ToolTip1.SetToolTip(Me.txtNCExpression, "N代表阴性均值，P代表阳性均值，B代表空白均值，C代表Co值,，+-*/为运算符")
        '
        'cmbNegativeOperator
        '
        Me.cmbNegativeOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNegativeOperator.FormattingEnabled = True
        Me.cmbNegativeOperator.Items.AddRange(New Object() {"不做判断", ">", ">=", "<", "<="})
        Me.cmbNegativeOperator.Location = New System.Drawing.Point(67, 286)
        Me.cmbNegativeOperator.Name = "cmbNegativeOperator"
        Me.cmbNegativeOperator.Size = New System.Drawing.Size(61, 20)
        Me.cmbNegativeOperator.TabIndex = 42
        '
        'txtPCExpression
        '
        Me.txtPCExpression.Location = New System.Drawing.Point(133, 259)
        Me.txtPCExpression.Name = "txtPCExpression"
        Me.txtPCExpression.Size = New System.Drawing.Size(179, 21)
        Me.txtPCExpression.TabIndex = 40
        Me.txtPCExpression.Text = "C"
        Me.ToolTip1.SetToolTip(Me.txtPCExpression, "N代表阴性均值，P代表阳性均值，B代表空白均值，C代表Co值,，+-*/为运算符")
        '
        'txtQCList
        '
        Me.txtQCList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQCList.Location = New System.Drawing.Point(66, 178)
        Me.txtQCList.Name = "txtQCList"
        Me.txtQCList.Size = New System.Drawing.Size(246, 21)
        Me.txtQCList.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.txtQCList, "双击设置布局")
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(7, 154)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 12)
        Me.Label22.TabIndex = 38
        Me.Label22.Text = "标准品："
        '
        'txtCVList
        '
        Me.txtCVList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCVList.Location = New System.Drawing.Point(66, 205)
        Me.txtCVList.Name = "txtCVList"
        Me.txtCVList.Size = New System.Drawing.Size(246, 21)
        Me.txtCVList.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.txtCVList, "双击设置布局")
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(7, 208)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "变异(CV)："
        '
        'txtGongShi
        '
        Me.txtGongShi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGongShi.Location = New System.Drawing.Point(74, 43)
        Me.txtGongShi.Name = "txtGongShi"
        Me.txtGongShi.ReadOnly = True
        Me.txtGongShi.Size = New System.Drawing.Size(241, 21)
        Me.txtGongShi.TabIndex = 35
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(7, 46)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(65, 12)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "拟合公式："
        '
        'cmbLogFormat
        '
        Me.cmbLogFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogFormat.Enabled = False
        Me.cmbLogFormat.FormattingEnabled = True
        Me.cmbLogFormat.Items.AddRange(New Object() {"无", "lgX", "lgY", "lgXY", "lnX", "lnY", "lnXY", "lgXlnY", "lnXlgY"})
        Me.cmbLogFormat.Location = New System.Drawing.Point(207, 20)
        Me.cmbLogFormat.Name = "cmbLogFormat"
        Me.cmbLogFormat.Size = New System.Drawing.Size(58, 20)
        Me.cmbLogFormat.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 289)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 12)
        Me.Label24.TabIndex = 41
        Me.Label24.Text = "阴性判定："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(168, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "变换："
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblGray)
        Me.GroupBox3.Controls.Add(Me.lblQC)
        Me.GroupBox3.Controls.Add(Me.lblCV)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.lblStd)
        Me.GroupBox3.Controls.Add(Me.lblPc)
        Me.GroupBox3.Controls.Add(Me.lblNc)
        Me.GroupBox3.Controls.Add(Me.lblAbs)
        Me.GroupBox3.Controls.Add(Me.lblDef)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(324, 321)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "颜色预设"
        '
        'lblGray
        '
        Me.lblGray.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGray.ForeColor = System.Drawing.Color.Orange
        Me.lblGray.Location = New System.Drawing.Point(241, 23)
        Me.lblGray.Name = "lblGray"
        Me.lblGray.Size = New System.Drawing.Size(61, 18)
        Me.lblGray.TabIndex = 37
        Me.lblGray.Text = "灰区"
        Me.lblGray.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQC
        '
        Me.lblQC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblQC.ForeColor = System.Drawing.Color.Teal
        Me.lblQC.Location = New System.Drawing.Point(130, 60)
        Me.lblQC.Name = "lblQC"
        Me.lblQC.Size = New System.Drawing.Size(61, 18)
        Me.lblQC.TabIndex = 36
        Me.lblQC.Text = "质控品"
        Me.lblQC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCV
        '
        Me.lblCV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCV.ForeColor = System.Drawing.Color.MediumSlateBlue
        Me.lblCV.Location = New System.Drawing.Point(19, 102)
        Me.lblCV.Name = "lblCV"
        Me.lblCV.Size = New System.Drawing.Size(61, 18)
        Me.lblCV.TabIndex = 35
        Me.lblCV.Text = "变异"
        Me.lblCV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(17, 139)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(155, 30)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "注：双击标签修改颜色设置"
        '
        'lblStd
        '
        Me.lblStd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStd.ForeColor = System.Drawing.Color.Blue
        Me.lblStd.Location = New System.Drawing.Point(241, 60)
        Me.lblStd.Name = "lblStd"
        Me.lblStd.Size = New System.Drawing.Size(61, 18)
        Me.lblStd.TabIndex = 33
        Me.lblStd.Text = "标准品"
        Me.lblStd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPc
        '
        Me.lblPc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPc.ForeColor = System.Drawing.Color.Red
        Me.lblPc.Location = New System.Drawing.Point(130, 23)
        Me.lblPc.Name = "lblPc"
        Me.lblPc.Size = New System.Drawing.Size(61, 18)
        Me.lblPc.TabIndex = 20
        Me.lblPc.Text = "阳性"
        Me.lblPc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNc
        '
        Me.lblNc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNc.Location = New System.Drawing.Point(19, 23)
        Me.lblNc.Name = "lblNc"
        Me.lblNc.Size = New System.Drawing.Size(61, 18)
        Me.lblNc.TabIndex = 13
        Me.lblNc.Text = "阴性"
        Me.lblNc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAbs
        '
        Me.lblAbs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAbs.ForeColor = System.Drawing.Color.Lime
        Me.lblAbs.Location = New System.Drawing.Point(19, 60)
        Me.lblAbs.Name = "lblAbs"
        Me.lblAbs.Size = New System.Drawing.Size(61, 18)
        Me.lblAbs.TabIndex = 6
        Me.lblAbs.Text = "空白"
        Me.lblAbs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDef
        '
        Me.lblDef.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDef.Location = New System.Drawing.Point(130, 102)
        Me.lblDef.Name = "lblDef"
        Me.lblDef.Size = New System.Drawing.Size(61, 18)
        Me.lblDef.TabIndex = 0
        Me.lblDef.Text = "其他"
        Me.lblDef.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSolution
        '
        Me.tabSolution.Controls.Add(Me.TabPage2)
        Me.tabSolution.Controls.Add(Me.TabPage1)
        Me.tabSolution.Controls.Add(Me.TabPage3)
        Me.tabSolution.Location = New System.Drawing.Point(4, 30)
        Me.tabSolution.Name = "tabSolution"
        Me.tabSolution.SelectedIndex = 0
        Me.tabSolution.Size = New System.Drawing.Size(338, 352)
        Me.tabSolution.TabIndex = 8
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(330, 327)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "计算"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(330, 327)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "测量"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(330, 327)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "显示"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'BtnDelSolution
        '
        Me.BtnDelSolution.Location = New System.Drawing.Point(286, 4)
        Me.BtnDelSolution.Name = "BtnDelSolution"
        Me.BtnDelSolution.Size = New System.Drawing.Size(56, 23)
        Me.BtnDelSolution.TabIndex = 9
        Me.BtnDelSolution.Text = "删除(&D)"
        Me.BtnDelSolution.UseVisualStyleBackColor = True
        '
        'chkB_B0
        '
        Me.chkB_B0.AutoSize = True
        Me.chkB_B0.Location = New System.Drawing.Point(270, 22)
        Me.chkB_B0.Name = "chkB_B0"
        Me.chkB_B0.Size = New System.Drawing.Size(48, 16)
        Me.chkB_B0.TabIndex = 45
        Me.chkB_B0.Text = "B/B0"
        Me.chkB_B0.UseVisualStyleBackColor = True
        '
        'frmSetSol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(345, 414)
        Me.Controls.Add(Me.BtnDelSolution)
        Me.Controls.Add(Me.tabSolution)
        Me.Controls.Add(Me.BtnNewSolution)
        Me.Controls.Add(Me.cmbSolution)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblSolution)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmSetSol"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "方案预设"
        CType(Me.NumSpanTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.tabSolution.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnNewSolution As System.Windows.Forms.Button
    Friend WithEvents txtStdList As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblSolution As System.Windows.Forms.Label
    Friend WithEvents cmbSolution As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblFilter1 As System.Windows.Forms.Label
    Friend WithEvents CmbFilter1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblFilter2 As System.Windows.Forms.Label
    Friend WithEvents CmbFilter2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbShakeTime As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbMeasureMod As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbDataFitting As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPCList As System.Windows.Forms.TextBox
    Friend WithEvents txtPCLtdValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbPCOperator As System.Windows.Forms.ComboBox
    Friend WithEvents lblPCValue As System.Windows.Forms.Label
    Friend WithEvents lblNCValue As System.Windows.Forms.Label
    Friend WithEvents cmbNCOperator As System.Windows.Forms.ComboBox
    Friend WithEvents txtNCLtdValue As System.Windows.Forms.TextBox
    Friend WithEvents txtNCList As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblABSValue As System.Windows.Forms.Label
    Friend WithEvents cmbABSOperator As System.Windows.Forms.ComboBox
    Friend WithEvents txtABSLtdValue As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtABSList As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCOExpression As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbPositiveOperator As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents NumSpanTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbShakeIntensity As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLogFormat As System.Windows.Forms.ComboBox
    Friend WithEvents ColorDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDef As System.Windows.Forms.Label
    Friend WithEvents lblStd As System.Windows.Forms.Label
    Friend WithEvents lblPc As System.Windows.Forms.Label
    Friend WithEvents lblNc As System.Windows.Forms.Label
    Friend WithEvents lblAbs As System.Windows.Forms.Label
    Friend WithEvents tabSolution As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtGongShi As System.Windows.Forms.TextBox
    Friend WithEvents txtCVList As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblCV As System.Windows.Forms.Label
    Friend WithEvents txtQCList As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblQC As System.Windows.Forms.Label
    Friend WithEvents BtnDelSolution As System.Windows.Forms.Button
    Friend WithEvents txtPCExpression As System.Windows.Forms.TextBox
    Friend WithEvents txtNCExpression As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmbNegativeOperator As System.Windows.Forms.ComboBox
    Friend WithEvents chkAutoABS As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblGray As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkB_B0 As System.Windows.Forms.CheckBox
End Class
