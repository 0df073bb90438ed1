''' <summary>System setup and the reader data test tool.</summary>
Public Class JobsSetupTests
    Inherits JobsTest

    <Fact>
    Public Sub SystemSetupSavesSettingsAndTheMainWindowReloadsTheReader()
        Using k As New Kept("Sys.set", "Filter.txt"), b As New Boxes With {.Typed = "A1;A2;A3;A4;A5;A6;A7;A8"}
            Main()
            Dim s As frmSystemSetup = Forms.frmSystemSetup
            s.Show()
            s.cmbReaderType.SelectedValue = "318MC"
            s.cmbPortSelector.SelectedIndex = 0
            Dim port As String = s.cmbPortSelector.Text
            s.cmbDataRegEx.SelectedIndex = 2
            s.txtbyteLen.Text = "600"
            ' The last filter entry, 更改设置…, asks for the names and writes Filter.txt.
            s.cmbFilter.SelectedIndex = s.cmbFilter.Items.Count - 1
            s.TabControl1.SelectedTab = s.TabPage2
            s.chkAutoOutput.Checked = True
            s.cmbTargetData.SelectedIndex = 2
            s.chkIncludeTblTittle.Checked = False
            s.txtDefaultPath.Text = "C:\LabData"
            s.cmbDataBits.SelectedIndex = 2
            s.cmbStopBits.SelectedIndex = 3
            s.cmbBaudRate.SelectedIndex = -1
            s.Close()
            Assert.Contains("端口设置错误: 请选择波特率！", b.Texts)
            Assert.True(s.Visible)
            s.cmbBaudRate.SelectedIndex = 5
            ' A data length that is not a number keeps the window open.
            s.txtbyteLen.Text = "6OO"
            s.Close()
            Assert.True(s.Visible)
            s.txtbyteLen.Text = "600"
            s.Close()

            ' The menu item opens the window on the saved settings, saves them again on closing,
            ' and the main window reloads the reader.
            Main.mnuSystemSetup.PerformClick()
            Dim saved As New clsSettings
            Assert.Equal("318MC", saved.ApplicationSettings.ReaderType)
            Assert.Equal(port, saved.SpSettings.SpPortName)
            Assert.Equal(4800, saved.SpSettings.SpBaudRate)
            Assert.Equal(clsSupportReaderList.DataRegExStrs(2), saved.SpSettings.DataRegExStr)
            Assert.Equal(600, saved.SpSettings.DataLen)
            Assert.Equal(7, saved.SpSettings.SpDataBits)
            Assert.Equal(2.0F, saved.SpSettings.SpStopBits)
            Assert.Equal("C:\LabData\", DataPathDefaults)
            Assert.True(saved.OutputSettings.IsAutoOutput)
            Assert.Equal(2, CInt(saved.OutputSettings.TargetData))
            Assert.False(saved.OutputSettings.IsIncludeTblTittle)
            Assert.Equal("A1;A2;A3;A4;A5;A6;A7;A8", File.ReadAllLines(Beside("Filter.txt"))(1))
            Assert.Equal("318MC(试用)", Main.lblReaderType.Text)
            Assert.StartsWith(port & ",4800,", Main.lblInf.Text)
            Assert.True(OutputSettings.IsAutoOutput)

            ' Shown again, the same window shows the data bits chosen in it last time.
            Main.BeginInvoke(Sub() Forms.frmSystemSetup.cmbDataBits.SelectedIndex = 1)
            Main.mnuSystemSetup.PerformClick()
            Main.mnuSystemSetup.PerformClick()
            Assert.Equal(6, New clsSettings().SpSettings.SpDataBits)
        End Using
    End Sub

    <Fact>
    Public Sub SystemSetupLeavesASettingsFileThatDidNotLoadAsItIs()
        Using k As New Kept("Sys.set"), b As New Boxes
            Dim bad() As Byte = File.ReadAllBytes(Beside("Sys.set"))
            bad(2) = 4 ' Version, after the type characters ST
            File.WriteAllBytes(Beside("Sys.set"), bad)
            Dim s As frmSystemSetup = Forms.frmSystemSetup
            s.Show()
            s.cmbPortSelector.SelectedIndex = 0
            s.Close()
            Assert.Contains("请载入正确的配置文件: 配置文件类型不符或版本过低！", b.Texts)
            Assert.Equal(bad, File.ReadAllBytes(Beside("Sys.set")))
        End Using
    End Sub

    ''' <summary>Rows A to H of the test plate, each value written by the given format.</summary>
    Private Shared Function Rows(ByVal name As String, ByVal cell As Func(Of Double, String)) As String
        Dim f As String = Scratch(name)
        File.WriteAllText(f, "Plate" & vbLf & String.Join(vbLf, Enumerable.Range(0, 8).Select(
            Function(r) Chr(65 + r) & String.Concat(Enumerable.Range(0, 12).Select(Function(c) cell(PlateOD(r, c)))))) & vbLf)
        Return f
    End Function

    <Fact>
    Public Sub TestToolParsesAnalysesChecksAndSavesReaderData()
        Main()
        Dim t As frmTestReader = Forms.frmTestReader
        t.Show()
        Dim open = Sub(f As String)
                       t.OpenFileDialog1.FileName = f
                       t.Button1.PerformClick()
                   End Sub
        Using b As New Boxes
            ' The hidden word shows the advanced commands with 打开文件.
            t.txtInfo.Text = "ralnevan"
            Assert.True(t.Button1.Visible)

            ' A saved run: three labels per well, its OD 23 characters after the first.
            Dim runFile As String = Scratch("run.txt")
            File.WriteAllText(runFile, String.Concat({"1A- 1", "1C-12", "1H- 2"}.Zip({"0.123", "1.500", "2.250"},
                Function(w, v) w & " " & w & " " & w & "      " & v & vbLf)) & "End of Run" & vbLf)
            open(runFile)
            Assert.Equal({0.123, 1.5, 2.25}, {FinialData_OD(0, 0), FinialData_OD(2, 11), FinialData_OD(7, 1)})

            ' Each data format's pattern reads its own layout: 1.234, +1234 (thousandths), ,1234.
            Dim layouts() As Func(Of Double, String) = {
                Function(v) " " & v.ToString("0.000"), Function(v) " +" & (v * 1000).ToString("0000"), Function(v) "," & (v * 1000).ToString("0000")}
            For i As Integer = 0 To 2
                open(Rows("pattern" & i & ".txt", layouts(i)))
                t.cmbDataRegEx.SelectedIndex = i
                t.btnAnalysis.PerformClick()
                Assert.Equal("分析数据完成！: 请检查分析到的数据是否正确！", b.Texts.Last())
                Assert.Equal(PlateOD(7, 11), FinialData_OD(7, 11), 6)
                Assert.Equal(PlateOD(0, 0), FinialData_OD(0, 0), 6)
            Next

            b.Typed = "+1234"
            t.cmbDataRegEx.SelectedIndex = 1
            t.btnValidateRegex.PerformClick()
            Assert.Contains("分析得到的数字是：【1.234】", b.Texts.Last())

            ' Saving keeps the received data as it came, and the log beside it.
            Dim raw As String = Rows("raw.txt", layouts(0))
            open(raw)
            t.dlgSave.FileName = Scratch("saved.dat")
            t.btnSaveData.PerformClick()
            Assert.Equal(File.ReadAllText(raw), File.ReadAllText(t.dlgSave.FileName))
            Assert.True(File.Exists(t.dlgSave.FileName & ".txt"))

            ' Method 3 keeps what a reader sends; method 1 logs a line cut short as nothing received.
            Dim plate(,) As Double = Reader.ReaderDevice.LoadPlate(Beside("plate1.txt"))
            Using device As New Reader.ReaderDevice("BioTek", {plate}), pump As New Reader.Pump(AddressOf Reader.Pump.FormPorts)
                t.cmbDataReceived.SelectedIndex = 3
                t.cmbPortSelector.Items.Add(device.PortPath)
                t.cmbPortSelector.SelectedIndex = t.cmbPortSelector.Items.Count - 1
                WaitFor(Function() t.txtInfo.Text.Contains(",+1437" & vbCrLf & "数据接受"))
                t.cmbDataRegEx.SelectedIndex = 2
                t.btnAnalysis.PerformClick()
                Assert.Equal(plate(7, 11), FinialData_OD(7, 11), 6)
                t.cmbDataReceived.SelectedIndex = 1
                device.GetType().GetMethod("Send", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(device, {"+0.123"})
                WaitFor(Function() t.txtInfo.Text.Contains("数据接受[0]"))
                Assert.Contains("数据接受[0]", t.txtInfo.Text)
            End Using
            t.Close()
        End Using
    End Sub

End Class
