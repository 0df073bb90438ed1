''' <summary>The solution editor, its well layout, and loading a solution.</summary>
Public Class JobsSolutionTests
    Inherits JobsTest

    ''' <summary>
    ''' Maps a solution name to its file in the Solutions folder beside the program; for example, T2
    ''' gives Solutions/T2.Sol. Every test here reads or writes solutions through this path.
    ''' </summary>
    Private Shared Function Sol(ByVal name As String) As String
        Return Beside("Solutions/" & name & ".Sol")
    End Function

    ''' <summary>
    ''' Covers one solution's whole life. It is made with the proposed name, saved with a CO
    ''' expression, applied on closing, reopened twice from the menu, and then deleted, which leaves
    ''' only Default.
    ''' </summary>
    <Fact>
    Public Sub EditorMakesSavesAppliesAndDeletesASolution()
        ' 新建 proposes a name with the date, which the input box's answer takes.
        Dim name As String = "新方案" & Today.ToString("yyyy-MM-dd")
        ' These are the two files the job writes: saving creates the .Sol file, and applying on
        ' close records the solution name in Sys.set.
        Using k As New Kept("Sys.set", "Solutions/" & name & ".Sol"), b As New Boxes
            Main()
            Dim ed As frmSetSol = Forms.frmSetSol
            ed.Show()
            ed.BtnNewSolution.PerformClick()
            ' The name was built from Today before the click, so the two agree only when the date
            ' stays the same between them.
            Assert.Equal(name, ed.cmbSolution.Text)
            ed.txtCOExpression.Text = "N*2.5"
            ed.btnSave.PerformClick()
            Assert.Contains("方案保存: 方案保存成功！", b.Texts)
            Dim saved As stSysSolution = Nothing
            ' LoadSolution fills saved by reference and returns whether the file loaded. Reading
            ' the file back shows that the expression reached disk, not only the form.
            Assert.True(stSysSolution.LoadSolution(saved, Nothing, Sol(name)))
            Assert.Equal("N*2.5", saved.CutOffExpression)

            ' Closing asks whether to apply the solution; Yes makes it current in the main window.
            b.Answer = DialogResult.Yes
            ' With Yes as the answer, closing applies the solution. The checks after this line
            ' follow it to four places: Sys.set, the title, CurrentSolution and the checked menu
            ' item.
            ed.Close()
            Assert.Contains("方案应用: 是否应用当前方案？", b.Texts)
            Assert.Equal(name, New clsSettings().ApplicationSettings.SolutionName)
            Assert.EndsWith("<" & name & ">", Main.Text)
            Assert.Equal("N*2.5", CurrentSolution.CutOffExpression)
            Assert.Contains(Main.mnuLoadSetting.DropDownItems.Cast(Of ToolStripMenuItem), Function(i) i.Text = name AndAlso i.Checked)

            ' Opened from the menu, twice, the one editor shows the applied solution with no box.
            Dim seen As Integer = b.Texts.Count
            For i As Integer = 1 To 2
                Main.mnuEditSetting.PerformClick()
            Next
            Assert.Equal(seen, b.Texts.Count)
            ' The editor is read again from Forms.frmSetSol after the menu clicks, so the checks
            ' use the instance the menu showed.
            ed = Forms.frmSetSol
            Assert.Equal(name, ed.cmbSolution.Text)
            ed.Show()
            Assert.Equal(name, ed.cmbSolution.Text)
            ed.BtnDelSolution.PerformClick()
            Assert.Contains("方案删除: 确实要删除方案[" & name & "]？", b.Texts)
            ' Deleting removes the file itself, and the list then shrinks to Default alone.
            Assert.False(File.Exists(Sol(name)))
            Assert.Equal({"Default"}, ed.cmbSolution.Items.Cast(Of String))
            ed.Close()
            ' Once the applied solution is deleted, the main window falls back to Default on
            ' close.
            Assert.EndsWith("<Default>", Main.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Each case breaks one field and then tries to save. The newest box must carry that field's
    ''' message, and Default.Sol must stay byte for byte as shipped.
    ''' </summary>
    <Fact>
    Public Sub EditorRefusesEachInvalidFieldWithItsMessage()
        Dim ed As frmSetSol = Forms.frmSetSol
        ' The file is taken before any edit, so every refused save is compared against the same
        ' untouched bytes.
        Dim shipped() As Byte = File.ReadAllBytes(Sol("Default"))
        ' Each pair is an action that spoils one field and the text expected in the resulting box.
        ' Z9 and I1 name rows past H, A13 and A0 name columns outside 1 to 12, and A1,,B2 has an
        ' empty entry. In the standards list, 0:A1|5B1 gives its second standard no concentration,
        ' and 0:A1 alone has fewer than two standards.
        Dim cases As New List(Of Tuple(Of Action, String)) From {
            Tuple.Create(Of Action, String)(Sub() ed.cmbMeasureMod.SelectedIndex = -1, "请选择测量方法!"),
            Tuple.Create(Of Action, String)(Sub() ed.CmbFilter1.SelectedIndex = -1, "请选择第一波长!"),
            Tuple.Create(Of Action, String)(Sub() ed.cmbShakeIntensity.SelectedIndex = -1, "请选择振荡强度!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtABSList.Text = "Z9", "空白对照列表格式有误!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtNCList.Text = "A1,,B2", "阴性对照列表格式有误!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtPCList.Text = "A13", "阳性对照列表格式有误!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtQCList.Text = "I1", "质控品列表格式有误!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtCVList.Text = "A0", "变异系数列表格式有误!"),
            Tuple.Create(Of Action, String)(Sub() ed.cmbPositiveOperator.SelectedIndex = -1, "请选择阳性标本的判断条件!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtCOExpression.Text = "N**2", "请设置CO值表达式!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtCOExpression.Text = "N*2.1.5", "请设置CO值表达式!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtPCExpression.Text = "C+", "请设置阳性判断表达式!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtNCExpression.Text = "", "请设置阴性判断表达式!"),
            Tuple.Create(Of Action, String)(Sub() ed.txtStdList.Text = "0:A1|5B1", "标准品前必须输入其标准浓度"),
            Tuple.Create(Of Action, String)(Sub() ed.txtStdList.Text = "0:A1", "不能少于2个")}
        Main()
        ' No declines any question raised while values are restored, such as the save offer on
        ' changing the solution, so no edit ever reaches the file.
        Using b As New Boxes With {.Answer = DialogResult.No}
            ed.Show()
            For Each c As Tuple(Of Action, String) In cases
                c.Item1.Invoke()
                ed.btnSave.PerformClick()
                ' Contains is used rather than Equal because the box text holds the message among
                ' other words.
                Assert.Contains(c.Item2, b.Texts.Last())
                Assert.Equal(shipped, File.ReadAllBytes(Sol("Default")))
                ' Choosing the solution again puts its saved values back, refusing to save.
                ed.cmbSolution.SelectedIndex = -1
                ed.cmbSolution.SelectedIndex = 0
            Next
            ed.Close()
        End Using
    End Sub

    ''' <summary>
    ''' An unsaved edit to Default is offered for saving when T2 is chosen. Yes writes the edit into
    ''' Default only, and the form then shows T2's own value.
    ''' </summary>
    <Fact>
    Public Sub EditorOffersToSaveAnEditIntoItsOwnSolutionWhenAnotherIsChosen()
        Using k As New Kept("Sys.set", "Solutions/Default.Sol", "Solutions/T2.Sol"), b As New Boxes With {.Answer = DialogResult.Yes}
            ' T2 starts as a copy of Default, so after the switch the form must show the old
            ' setting, Not auto.
            File.Copy(Sol("Default"), Sol("T2"), True)
            Dim t2() As Byte = File.ReadAllBytes(Sol("T2"))
            Main()
            Dim ed As frmSetSol = Forms.frmSetSol
            ed.Show()
            ' Only the automatic blank deduction is changed, and not saved before T2 is chosen.
            Dim auto As Boolean = Not ed.chkAutoABS.Checked
            ed.chkAutoABS.Checked = auto
            ed.cmbSolution.SelectedItem = "T2"
            Assert.Contains("方案已更改: 是否保存当前方案设置？", b.Texts)
            Dim saved As stSysSolution = Nothing
            Assert.True(stSysSolution.LoadSolution(saved, Nothing, Sol("Default")))
            Assert.Equal(auto, saved.IsAutoDeductBlank)
            Assert.Equal(t2, File.ReadAllBytes(Sol("T2")))
            Assert.Equal(Not auto, ed.chkAutoABS.Checked)
            ' No declines the apply question on close, so this test changes no settings through
            ' it.
            b.Answer = DialogResult.No
            ed.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WellLayoutShowsTheSolutionsWellsInItsColours()
        Main()
        Dim ed As frmSetSol = Forms.frmSetSol
        ed.Show()
        Using New Boxes
            ' Raise calls the protected OnMouseDoubleClick on the NC list. That opens the well
            ' settings window whose grid is checked below.
            Raise(ed.txtNCList, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
        End Using
        ed.Close()
        Dim grid As EIADataShower = Forms.frmWellSettings.EiaDV
        Dim shot As New Bitmap(grid.Width, grid.Height)
        grid.DrawToBitmap(shot, New Rectangle(0, 0, grid.Width, grid.Height))
        ' Default: STD in A1..F1, NC A2,B2, PC C2,D2, Blank H12; E5 has no role.
        ' A well's label is drawn in its colour: some pixel comes near it (text is smoothed).
        Dim inWell = Function(r As Integer, c As Integer, argb As Integer) As Boolean
                         ' The grid keeps 30 pixels on the left and 20 at the top for its headers,
                         ' and splits the rest into 12 columns by 8 rows. For example, a width of
                         ' 630 gives w = 50, so column 0 is scanned from x = 32 to x = 77,
                         ' skipping 2 pixels at each border.
                         Dim w As Integer = (grid.Width - 30) \ 12, h As Integer = (grid.Height - 20) \ 8
                         Dim colour As Color = Color.FromArgb(argb)
                         For x As Integer = 30 + c * w + 2 To 30 + (c + 1) * w - 3
                             For y As Integer = 20 + r * h + 2 To 20 + (r + 1) * h - 3
                                 Dim p As Color = shot.GetPixel(x, y)
                                 ' Colours match when the channel differences add up to less than
                                 ' 90. For example, a smoothed pixel of (200, 10, 10) against
                                 ' (255, 0, 0) gives 55 + 10 + 10 = 75 and counts as a match.
                                 If Math.Abs(CInt(p.R) - colour.R) + Math.Abs(CInt(p.G) - colour.G) + Math.Abs(CInt(p.B) - colour.B) < 90 Then Return True
                             Next
                         Next
                         Return False
                     End Function
        Assert.True(inWell(0, 0, CurrentSolution.StdColor), "STD")
        Assert.True(inWell(1, 1, CurrentSolution.NCColor), "NC")
        Assert.True(inWell(2, 1, CurrentSolution.PCColor), "PC")
        Assert.True(inWell(7, 11, CurrentSolution.ABSColor), "Blank")
        ' E5 has no role, so finding no NC colour there shows that the matcher does not accept
        ' every cell.
        Assert.False(inWell(4, 4, CurrentSolution.NCColor), "no role")
    End Sub

    ''' <summary>
    ''' Sets up T2 as a good solution and T3 as one with a version that is too low. Loading T2 from
    ''' the menu must make it current everywhere, and the refused T3 must change nothing.
    ''' </summary>
    <Fact>
    Public Sub LoadingASolutionFromTheMenuMakesItCurrentAndRefusesAnOldOne()
        Using k As New Kept("Sys.set", "Solutions/T2.Sol", "Solutions/T3.Sol"), b As New Boxes
            Dim bytes() As Byte = File.ReadAllBytes(Sol("Default"))
            File.WriteAllBytes(Sol("T2"), bytes)
            ' Byte 2 holds the version, the first byte after the file type. Lowering it in T3 only
            ' is enough to make the loader refuse that file.
            bytes(2) = 3 ' Version, after FileType
            File.WriteAllBytes(Sol("T3"), bytes)
            ' The menu is rebuilt so that T2 and T3 appear in it. Single in item throws if a name
            ' is missing or appears twice.
            Main.LoadSolution(False)
            Dim item = Function(n As String) Main.mnuLoadSetting.DropDownItems.Cast(Of ToolStripMenuItem).Single(Function(i) i.Text = n)

            item("T2").PerformClick()
            Assert.Contains("参数设置: 参数已载入！", b.Texts)
            Assert.Equal("T2", CurrentSolutionName)
            Assert.Equal("T2", New clsSettings().ApplicationSettings.SolutionName)
            Assert.EndsWith("<T2>", Main.Text)
            Assert.True(item("T2").Checked)

            ' After the refusal, Sys.set and the title still name T2.
            item("T3").PerformClick()
            Assert.Contains("方案错误: 方案版本号太低，不能载入!", b.Texts)
            Assert.Equal("T2", New clsSettings().ApplicationSettings.SolutionName)
            Assert.EndsWith("<T2>", Main.Text)
        End Using
    End Sub

End Class
