<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWellSettings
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
        Me.EiaDV = New LabMgr.EIADataShower
        Me.SuspendLayout()
        '
        'EiaDV
        '
        Me.EiaDV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EiaDV.Name = "EiaDV"
        Me.EiaDV.Size = New System.Drawing.Size(640, 400)
        '
        'frmWellSettings
        '
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.Add(Me.EiaDV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MinimizeBox = False
        Me.Name = "frmWellSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "孔位布局"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents EiaDV As LabMgr.EIADataShower
End Class
