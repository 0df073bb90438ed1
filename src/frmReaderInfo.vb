Public Class frmReaderInfo
    ' frmMain gives this form the reader's text before the replies to the information commands
    ' come in; while the form is shown the text follows the reader's strReaderInfo as it grows.
    Private WithEvents Refresher As New Timer With {.Interval = 300, .Enabled = True}

    Private Sub Refresher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Refresher.Tick
        If Not Visible Then Return
        Try
            Dim info As String = Application.OpenForms.OfType(Of frmMain)().First().myReader.strReaderInfo
            If txtReaderInfo.Text <> info Then txtReaderInfo.Text = info
        Catch ex As Exception
        End Try
    End Sub
End Class
