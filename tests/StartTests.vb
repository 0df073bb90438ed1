''' <summary>
''' Shows the main form once, checks that Boxes collected no texts during loading, then checks the
''' reader type, port line, title and solution name.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainFormLoadsShippedSettings()
        Dim f As New frmMain
        Try
            Using b As New Boxes
                f.Show()
                ' Pumps pending messages so load-time work runs before Boxes is disposed and its
                ' texts are checked.
                Application.DoEvents()
                Assert.Empty(b.Texts)
            End Using
            Assert.Equal("通用型", f.lblReaderType.Text)
            Assert.StartsWith("COM1,9600,", f.lblInf.Text)
            Assert.Contains("(未注册)", f.Text)
            Assert.Equal("Default", CurrentSolutionName)
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

End Class
