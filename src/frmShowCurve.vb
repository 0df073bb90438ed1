Public Class frmShowCurve

    Private Sub tmpfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub mnuSaveImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveImg.Click
        Dim ret As MsgBoxResult = DlgSave.ShowDialog()
        ' DialogResult.OK and MsgBoxResult.Ok both equal 1, so this comparison works.
        If ret = MsgBoxResult.Ok Then
            ' If SaveImg returns False, no message is shown.
            If Me.CurveShower1.SaveImg(DlgSave.FileName) Then
                MsgBox("图像保存成功", MsgBoxStyle.Information, "完成")
            End If
        End If
    End Sub


End Class
