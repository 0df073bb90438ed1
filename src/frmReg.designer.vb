<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMenufactureName = New System.Windows.Forms.TextBox
        Me.txtSN = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnReg = New System.Windows.Forms.Button
        Me.btnNext3 = New System.Windows.Forms.Button
        Me.txtJianYi = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtReaderType = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtContract = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtEmail2 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnNext1 = New System.Windows.Forms.Button
        Me.Rdo2 = New System.Windows.Forms.RadioButton
        Me.rdo1 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnLast1 = New System.Windows.Forms.Button
        Me.btnNext2 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtTrueName = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnLast2 = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.btnLast3 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.txtXiangxi = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.RdoInstrument = New System.Windows.Forms.RadioButton
        Me.RdoReagent = New System.Windows.Forms.RadioButton
        Me.RdoOthers = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "酶标仪厂家："
        '
        'txtMenufactureName
        '
        Me.txtMenufactureName.Location = New System.Drawing.Point(83, 71)
        Me.txtMenufactureName.Name = "txtMenufactureName"
        Me.txtMenufactureName.Size = New System.Drawing.Size(197, 21)
        Me.txtMenufactureName.TabIndex = 12
        '
        'txtSN
        '
        Me.txtSN.Location = New System.Drawing.Point(81, 151)
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Size = New System.Drawing.Size(175, 21)
        Me.txtSN.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "序列号："
        '
        'btnReg
        '
        Me.btnReg.Location = New System.Drawing.Point(162, 253)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(103, 23)
        Me.btnReg.TabIndex = 18
        Me.btnReg.Text = "注册"
        Me.btnReg.UseVisualStyleBackColor = True
        '
        'btnNext3
        '
        Me.btnNext3.Location = New System.Drawing.Point(164, 253)
        Me.btnNext3.Name = "btnNext3"
        Me.btnNext3.Size = New System.Drawing.Size(101, 23)
        Me.btnNext3.TabIndex = 17
        Me.btnNext3.Text = "生成注册文件"
        Me.btnNext3.UseVisualStyleBackColor = True
        '
        'txtJianYi
        '
        Me.txtJianYi.Location = New System.Drawing.Point(10, 165)
        Me.txtJianYi.Multiline = True
        Me.txtJianYi.Name = "txtJianYi"
        Me.txtJianYi.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtJianYi.Size = New System.Drawing.Size(270, 79)
        Me.txtJianYi.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "单  位："
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(68, 161)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(212, 21)
        Me.txtCompany.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "酶标仪型号："
        '
        'txtReaderType
        '
        Me.txtReaderType.Location = New System.Drawing.Point(83, 101)
        Me.txtReaderType.Name = "txtReaderType"
        Me.txtReaderType.Size = New System.Drawing.Size(197, 21)
        Me.txtReaderType.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 224)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Email ："
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(68, 221)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(212, 21)
        Me.txtEmail.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 194)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "电  话："
        '
        'txtContract
        '
        Me.txtContract.Location = New System.Drawing.Point(68, 191)
        Me.txtContract.Name = "txtContract"
        Me.txtContract.Size = New System.Drawing.Size(212, 21)
        Me.txtContract.TabIndex = 27
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(22, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Email ："
        '
        'txtEmail2
        '
        Me.txtEmail2.Location = New System.Drawing.Point(81, 110)
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.Size = New System.Drawing.Size(175, 21)
        Me.txtEmail2.TabIndex = 18
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.btnNext1)
        Me.GroupBox1.Controls.Add(Me.Rdo2)
        Me.GroupBox1.Controls.Add(Me.rdo1)
        Me.GroupBox1.Location = New System.Drawing.Point(1, -4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(292, 325)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(32, 199)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(185, 12)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "按照向导提示，轻松完成软件注册"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.Location = New System.Drawing.Point(30, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(169, 19)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "欢迎使用酶免助手"
        '
        'btnNext1
        '
        Me.btnNext1.Location = New System.Drawing.Point(79, 253)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(101, 23)
        Me.btnNext1.TabIndex = 21
        Me.btnNext1.Text = "下一步"
        Me.btnNext1.UseVisualStyleBackColor = True
        '
        'Rdo2
        '
        Me.Rdo2.AutoSize = True
        Me.Rdo2.Location = New System.Drawing.Point(61, 150)
        Me.Rdo2.Name = "Rdo2"
        Me.Rdo2.Size = New System.Drawing.Size(119, 16)
        Me.Rdo2.TabIndex = 20
        Me.Rdo2.TabStop = True
        Me.Rdo2.Text = "我已经有序列号了"
        Me.Rdo2.UseVisualStyleBackColor = True
        '
        'rdo1
        '
        Me.rdo1.AutoSize = True
        Me.rdo1.Checked = True
        Me.rdo1.Location = New System.Drawing.Point(61, 111)
        Me.rdo1.Name = "rdo1"
        Me.rdo1.Size = New System.Drawing.Size(107, 16)
        Me.rdo1.TabIndex = 19
        Me.rdo1.TabStop = True
        Me.rdo1.Text = "获取免费序列号"
        Me.rdo1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnLast1)
        Me.GroupBox2.Controls.Add(Me.btnNext2)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.txtTrueName)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtCompany)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtContract)
        Me.GroupBox2.Controls.Add(Me.txtMenufactureName)
        Me.GroupBox2.Controls.Add(Me.txtReaderType)
        Me.GroupBox2.Controls.Add(Me.txtEmail)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Location = New System.Drawing.Point(299, -4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(292, 325)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Visible = False
        '
        'btnLast1
        '
        Me.btnLast1.Location = New System.Drawing.Point(29, 253)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(101, 23)
        Me.btnLast1.TabIndex = 51
        Me.btnLast1.Text = "上一步"
        Me.btnLast1.UseVisualStyleBackColor = True
        '
        'btnNext2
        '
        Me.btnNext2.Location = New System.Drawing.Point(158, 253)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.Size = New System.Drawing.Size(101, 23)
        Me.btnNext2.TabIndex = 50
        Me.btnNext2.Text = "下一步"
        Me.btnNext2.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(105, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(89, 12)
        Me.Label19.TabIndex = 49
        Me.Label19.Text = "（请认真填写）"
        '
        'txtTrueName
        '
        Me.txtTrueName.Location = New System.Drawing.Point(68, 131)
        Me.txtTrueName.Name = "txtTrueName"
        Me.txtTrueName.Size = New System.Drawing.Size(212, 21)
        Me.txtTrueName.TabIndex = 35
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(103, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 19)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "注册信息"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "真实姓名："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(279, 134)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(11, 12)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "*"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(279, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(11, 12)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "*"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(279, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(11, 12)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "*"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(279, 194)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(11, 12)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "*"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(279, 164)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(11, 12)
        Me.Label20.TabIndex = 41
        Me.Label20.Text = "*"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(279, 224)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(11, 12)
        Me.Label22.TabIndex = 43
        Me.Label22.Text = "*"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 279)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(239, 24)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "请将注册文件发送到：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "register@vendor.example或service@mail.example"
        '
        'btnLast2
        '
        Me.btnLast2.Location = New System.Drawing.Point(35, 253)
        Me.btnLast2.Name = "btnLast2"
        Me.btnLast2.Size = New System.Drawing.Size(101, 23)
        Me.btnLast2.TabIndex = 29
        Me.btnLast2.Text = "上一步"
        Me.btnLast2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.btnLast3)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.txtEmail2)
        Me.GroupBox4.Controls.Add(Me.txtSN)
        Me.GroupBox4.Controls.Add(Me.btnReg)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Location = New System.Drawing.Point(893, -4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(292, 325)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(40, 201)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(161, 12)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "注册认证，享受软件全部功能"
        '
        'btnLast3
        '
        Me.btnLast3.Location = New System.Drawing.Point(42, 253)
        Me.btnLast3.Name = "btnLast3"
        Me.btnLast3.Size = New System.Drawing.Size(101, 23)
        Me.btnLast3.TabIndex = 30
        Me.btnLast3.Text = "上一步"
        Me.btnLast3.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.Location = New System.Drawing.Point(74, 45)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(129, 19)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "完成注册认证"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "请选择注册信息文件的保存路径,将此文件作为附件发送到作者邮箱就可以得到序列号了"
        '
        'txtXiangxi
        '
        Me.txtXiangxi.Location = New System.Drawing.Point(8, 117)
        Me.txtXiangxi.Name = "txtXiangxi"
        Me.txtXiangxi.Size = New System.Drawing.Size(272, 21)
        Me.txtXiangxi.TabIndex = 45
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(143, 12)
        Me.Label18.TabIndex = 44
        Me.Label18.Text = "*您是如何获取本软件的？"
        '
        'RdoInstrument
        '
        Me.RdoInstrument.AutoSize = True
        Me.RdoInstrument.Checked = True
        Me.RdoInstrument.Location = New System.Drawing.Point(12, 72)
        Me.RdoInstrument.Name = "RdoInstrument"
        Me.RdoInstrument.Size = New System.Drawing.Size(83, 16)
        Me.RdoInstrument.TabIndex = 47
        Me.RdoInstrument.TabStop = True
        Me.RdoInstrument.Text = "从设备厂商"
        Me.RdoInstrument.UseVisualStyleBackColor = True
        '
        'RdoReagent
        '
        Me.RdoReagent.AutoSize = True
        Me.RdoReagent.Location = New System.Drawing.Point(101, 72)
        Me.RdoReagent.Name = "RdoReagent"
        Me.RdoReagent.Size = New System.Drawing.Size(83, 16)
        Me.RdoReagent.TabIndex = 47
        Me.RdoReagent.Text = "从试剂厂商"
        Me.RdoReagent.UseVisualStyleBackColor = True
        '
        'RdoOthers
        '
        Me.RdoOthers.AutoSize = True
        Me.RdoOthers.Location = New System.Drawing.Point(202, 72)
        Me.RdoOthers.Name = "RdoOthers"
        Me.RdoOthers.Size = New System.Drawing.Size(47, 16)
        Me.RdoOthers.TabIndex = 47
        Me.RdoOthers.TabStop = True
        Me.RdoOthers.Text = "其他"
        Me.RdoOthers.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.RdoOthers)
        Me.GroupBox3.Controls.Add(Me.RdoReagent)
        Me.GroupBox3.Controls.Add(Me.btnLast2)
        Me.GroupBox3.Controls.Add(Me.btnNext3)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.RdoInstrument)
        Me.GroupBox3.Controls.Add(Me.txtXiangxi)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txtJianYi)
        Me.GroupBox3.Location = New System.Drawing.Point(595, -4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(292, 325)
        Me.GroupBox3.TabIndex = 32
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 144)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 12)
        Me.Label25.TabIndex = 49
        Me.Label25.Text = "您的建议："
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 100)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(203, 12)
        Me.Label23.TabIndex = 49
        Me.Label23.Text = "*详细来源（具体厂商或其他地址）："
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label24.Location = New System.Drawing.Point(90, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(109, 19)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "关于本软件"
        '
        'frmReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1187, 325)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReg"
        Me.ShowIcon = False
        Me.Text = "软件注册向导"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMenufactureName As System.Windows.Forms.TextBox
    Friend WithEvents txtSN As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnNext3 As System.Windows.Forms.Button
    Friend WithEvents txtJianYi As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtReaderType As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtContract As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Rdo2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnLast2 As System.Windows.Forms.Button
    Friend WithEvents btnLast3 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTrueName As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtXiangxi As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents RdoOthers As System.Windows.Forms.RadioButton
    Friend WithEvents RdoReagent As System.Windows.Forms.RadioButton
    Friend WithEvents RdoInstrument As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnLast1 As System.Windows.Forms.Button
    Friend WithEvents btnNext2 As System.Windows.Forms.Button

End Class
