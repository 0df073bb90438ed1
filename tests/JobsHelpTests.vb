''' <summary>Registration, about, and the hand-offs to other programs.</summary>
Public Class JobsHelpTests
    Inherits JobsTest

    <Fact>
    Public Sub RegistrationWritesTheMachineCodeFileAndRefusesAWrongSerial()
        ' Sys.set is kept because registration writes the entered e-mail into it.
        Using k As New Kept("Sys.set"), b As New Boxes
            Dim folder As String = Path.GetDirectoryName(Scratch("x"))
            ' Old registration files are removed so that Single finds only the one written here.
            For Each old As String In Directory.GetFiles(folder, "reg*.dat")
                File.Delete(old)
            Next
            Main.munReg.PerformClick() ' opens and, answered, closes the wizard as a user may
            ' The wizard was closed when it was answered, so the default instance gives a new
            ' form.
            Dim r As frmReg = Forms.frmReg
            r.Show()
            r.btnNext1.PerformClick()
            r.txtMenufactureName.Text = "Labsystems Oy"
            r.txtReaderType.Text = "MK3"
            r.txtTrueName.Text = "Li Lei"
            r.txtCompany.Text = "Test Lab Co"
            r.txtContract.Text = "010-12345678"
            r.txtEmail.Text = "lilei@example.com"
            r.btnNext2.PerformClick()
            r.txtXiangxi.Text = "Labsystems agent"
            r.FolderBrowserDialog1.SelectedPath = folder
            b.Answers.Enqueue(DialogResult.Yes) ' the details are right
            r.btnNext3.PerformClick()
            Assert.Contains(b.Texts, Function(t) t.StartsWith("注册文件已生成: 请将下面的注册文件发送到作者邮箱"))

            Dim settings As New clsSettings
            Assert.Equal("lilei@example.com", settings.ApplicationSettings.Email)
            Dim info As New frmReg.stRegInfo
            ' The file is read back as one structure in Visual Basic's binary record layout,
            ' starting at byte 1.
            FileOpen(1, Directory.GetFiles(folder, "reg*.dat").Single(), OpenMode.Binary)
            FileGet(1, info, 1)
            FileClose(1)
            Assert.Equal("lilei@example.com", info.Email)
            Assert.Equal("Labsystems agent", info.GetFromXiangxi)
            ' The machine code is encrypted with the public key kept (masked) in Sys.set.
            Dim rsa As New Security.Cryptography.RSACryptoServiceProvider
            ' Each byte of KeyData is XORed with the code of "i" to unmask it before it is
            ' imported.
            rsa.ImportCspBlob(settings.ApplicationSettings.KeyData.Select(Function(x) CByte(x Xor Asc("i"))).ToArray())
            ' An RSA ciphertext is as long as the key modulus, so the machine code is a single
            ' encrypted block.
            Assert.Equal(rsa.KeySize \ 8, info.MachineCode.Length)

            r = Forms.frmReg
            r.Show()
            ' The second choice in the wizard leads to entering a serial.
            r.Rdo2.Checked = True
            r.btnNext1.PerformClick()
            r.btnReg.PerformClick()
            Assert.Equal("序列号错误: 请输入序列号！", b.Texts.Last())
            ' A 32-character serial of repeated letters is refused.
            r.txtSN.Text = New String("A"c, 32)
            r.btnReg.PerformClick()
            Assert.Equal("注册失败！: 请核对序列号是否正确！", b.Texts.Last())
            Assert.False(IsRegisted)
            ' The main window's title still marks the copy as unregistered.
            Assert.Contains("(未注册)", Main.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersion()
        Using New Boxes
            Main.mnuHelpAbout.PerformClick()
        End Using
        ' The About form was closed when answered, and its default instance still holds the shown
        ' texts.
        Dim a As frmAbout = Forms.frmAbout
        Assert.Equal("关于 酶免助手", a.Text)
        Assert.Equal("酶免助手", a.lblTitle.Text)
        Assert.Equal("版本 " & GetType(frmMain).Assembly.GetName().Version.ToString, a.lblVersion.Text)
    End Sub

    <Fact>
    Public Sub HandOffsRunWithoutAnErrorBox()
        Using k As New Kept("Sys.set"), b As New Boxes
            Main.tabMain.SelectTab("TabHomePage")
            Assert.Same(Main.TabHomePage, Main.tabMain.SelectedTab)
            Main.mnuHelpContent.PerformClick()
            Main.mnuWincalc.PerformClick()
            Dim s As frmSystemSetup = Forms.frmSystemSetup
            s.Show()
            ' This tab holds the button that opens the Excel template for editing.
            s.TabControl1.SelectedTab = s.TabPage2
            s.btnEditExcelMod.PerformClick()
            s.Close()
            ' (A machine with no serial port is told so when system setup opens.)
            Assert.Empty(b.Texts.Where(Function(t) Not t.StartsWith("端口错误: 在您的计算机中没有检测到有效端口")))
            ' The data tab is selected again for the tests that follow.
            Main.tabMain.SelectTab("TabData")
        End Using
    End Sub

    <Fact>
    Public Sub AllDataMakesTheDataFolderForTheFileManager()
        Using k As New Kept("Data/"), b As New Boxes
            Main.mnuShowAllData.PerformClick()
            ' Showing all data creates the default data folder before it is handed to the file
            ' manager.
            Assert.True(Directory.Exists(DataPathDefaults))
        End Using
    End Sub

End Class
