<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReaderInfo
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtReaderInfo = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtReaderInfo
        '
        Me.txtReaderInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtReaderInfo.Multiline = True
        Me.txtReaderInfo.Name = "txtReaderInfo"
        Me.txtReaderInfo.ReadOnly = True
        Me.txtReaderInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'frmReaderInfo
        '
        Me.ClientSize = New System.Drawing.Size(360, 200)
        Me.Controls.Add(Me.txtReaderInfo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReaderInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "酶标仪信息"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtReaderInfo As System.Windows.Forms.TextBox
End Class
