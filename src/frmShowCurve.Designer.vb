<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowCurve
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowCurve))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSaveImg = New System.Windows.Forms.ToolStripMenuItem
        Me.DlgSave = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CurveShower1 = New LabMgr.CurveShower
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        'DlgSave
        '
        Me.DlgSave.Filter = "BMP(*.BMP)|*.bmp|JPEG(*.JPG,*.JPEG)|*.jpg|PNG(*.PNG)|*.png|GIF(*.GIF)|*.gif|TIFF(" & _
            "*.TIFF)|*.TIFF"
        Me.DlgSave.Title = "保存曲线"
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
        Me.CurveShower1.Size = New System.Drawing.Size(537, 342)
        Me.CurveShower1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CurveShower1, "右键可保存曲线图像")
        '
        'frmShowCurve
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 342)
        Me.Controls.Add(Me.CurveShower1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmShowCurve"
        Me.Text = "标准曲线"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CurveShower1 As LabMgr.CurveShower
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSaveImg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
