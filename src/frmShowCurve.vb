''' <summary>
''' Form whose save-image menu asks the user for a file path and passes it to CurveShower1.SaveImg,
''' showing a confirmation when that returns True.
''' </summary>
Public Class frmShowCurve

    Private Sub frmShowCurve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub mnuSaveImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveImg.Click
        ' Cancelling or closing the dialog skips saving; only OK passes the chosen file name on.
        Dim ret As DialogResult = DlgSave.ShowDialog()
        If ret = DialogResult.OK Then
            ' If SaveImg returns False, no message is shown.
            If Me.CurveShower1.SaveImg(DlgSave.FileName) Then
                MsgBox("图像保存成功", MsgBoxStyle.Information, "完成")
            End If
        End If
    End Sub


End Class
