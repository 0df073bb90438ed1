''' <summary>Loading a .txt plate, the views, the curve image, saving.</summary>
Public Class JobsDataTests
    Inherits JobsTest

    ''' <summary>
    ''' Loads a plate file through the open menu as a user does; the open dialog is answered with
    ''' the preset FileName and the "loaded" message box is answered too, and its text is dropped
    ''' with the Boxes scope.
    ''' </summary>
    Friend Shared Sub Import(ByVal f As String)
        Using New Boxes
            Main.dlgOpen.FileName = f
            Main.mnuLoadDataFromFile.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub TxtPlateLoadsByImportDropAndRecentData()
        Using k As New Kept("History.txt"), b As New Boxes
            ' The second plate is shifted by 0.5 so that its ODs differ from the first's and each
            ' assertion can tell which plate is loaded.
            Dim first As String = PlateFile("first.txt"), second As String = PlateFile("second.txt", 0.5)
            Main.dlgOpen.FileName = first
            Main.mnuLoadDataFromFile.PerformClick()
            Assert.Equal(PlateOD(3, 5), FinialData_OD(3, 5))
            ' In Default, F1 holds the standard 80 and its OD lies on the standard line, so a
            ' concentration of 80 shows that the plate was also calculated after loading.
            Assert.Equal(80, FinialData_VL(5, 0), 3)
            Assert.Contains("标准曲线", Main.txtCalInfo.Text)
            Assert.Equal(first, Main.txtFilePath.Text)
            ' History.txt lists the most recently loaded path on its first line.
            Assert.Equal(first, File.ReadAllLines(Beside("History.txt"))(0))

            Dim drop As New DataObject(DataFormats.FileDrop, New String() {second})
            ' The control's protected OnDragDrop is called through Raise, with a FileDrop data
            ' object that holds the second path.
            Raise(Main.EiaDV, "OnDragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
            Assert.Equal(PlateOD(3, 5, 0.5), FinialData_OD(3, 5))
            ' The dropped file goes to the top of the history and the earlier one moves down to
            ' second.
            Assert.Equal({second, first}, File.ReadAllLines(Beside("History.txt")).Take(2))

            ' Recent-data items are labelled with the file name alone, so the item for the first
            ' plate is found by "first.txt".
            Main.mnuRecentData.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "first.txt").PerformClick()
            Assert.Equal(PlateOD(3, 5), FinialData_OD(3, 5))
            ' Menu, drop and recent item each loaded once, so each gave one "loaded" box.
            Assert.Equal(3, b.Texts.Where(Function(t) t = "数据载入: 数据已载入！").Count)
            ' At the next start the history is read back, absolute paths included.
            Main.GetType().GetMethod("LoadDataHistory", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, Nothing)
            Assert.Equal({"second.txt", "first.txt"}, Main.mnuRecentData.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        End Using
    End Sub

    <Fact>
    Public Sub OdAndConcentrationViewsShowTheSelectedWell()
        Using k As New Kept("History.txt")
            Import(PlateFile("view.txt"))
            Dim grid As EIADataShower = Main.EiaDV
            ' The click point assumes a 30-pixel left margin, a 20-pixel top margin and cells of
            ' (Width-30)\12 by (Height-20)\8; index 2 on both axes plus 5 pixels lands inside C3,
            ' e.g. width 390 gives cells 30 wide and x = 30+60+5 = 95.
            Dim clickC3 = Sub() Raise(grid, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1,
                                     30 + 2 * ((grid.Width - 30) \ 12) + 5, 20 + 2 * ((grid.Height - 20) \ 8) + 5, 0))
            Main.mnuViewOD.PerformClick()
            Assert.True(Main.mnuViewOD.Checked)
            clickC3()
            Assert.Equal("C3", Main.lblCU.Text)
            Assert.Equal(FinialData_OD(2, 2).ToString, Main.txtCU.Text)
            Main.mnuViewCon.PerformClick()
            Assert.True(Main.mnuViewCon.Checked)
            clickC3()
            Assert.Equal(FinialData_VL(2, 2).ToString, Main.txtCU.Text)
            ' The concentration must differ from the OD, or the view switch would go unnoticed.
            Assert.NotEqual(FinialData_OD(2, 2), FinialData_VL(2, 2))
            ' Resized, the grid draws the values again: well C6 shows text over its light gray.
            grid.Width += 24
            ' The grid's private background bitmap is read by reflection to see what was drawn.
            Dim bmp As Bitmap = grid.GetType().GetField("bmpBG", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(grid)
            Dim w As Integer = (grid.Width - 30) \ 12, h As Integer = (grid.Height - 20) \ 8
            ' Scans the inside of the cell in column index 5 and row index 2, one pixel in from
            ' each edge, and passes if any pixel is not light gray.
            Assert.Contains(Enumerable.Range(30 + 5 * w + 1, w - 2).SelectMany(Function(x) Enumerable.Range(20 + 2 * h + 1, h - 2).Select(Function(y) bmp.GetPixel(x, y).ToArgb())),
                            Function(c) c <> Color.LightGray.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CurveImageSavesInEachFormat()
        ' Keyed by extension; one key is upper case, so an upper-case extension is covered as
        ' well.
        Dim formats As New Dictionary(Of String, Imaging.ImageFormat) From {
            {"bmp", Imaging.ImageFormat.Bmp}, {"jpg", Imaging.ImageFormat.Jpeg}, {"png", Imaging.ImageFormat.Png},
            {"gif", Imaging.ImageFormat.Gif}, {"TIFF", Imaging.ImageFormat.Tiff}}
        For Each kv As KeyValuePair(Of String, Imaging.ImageFormat) In formats
            Using b As New Boxes
                Main.DlgSave.FileName = Scratch("curve." & kv.Key)
                Main.mnuSaveImg.PerformClick()
                Assert.Contains("完成: 图像保存成功", b.Texts)
            End Using
            Using img As Image = Image.FromFile(Main.DlgSave.FileName)
                ' The file's real format is compared by GUID, so a file saved under the right
                ' extension but in another format fails.
                Assert.Equal(kv.Value.Guid, img.RawFormat.Guid)
                ' The saved image has the size of the curve control.
                Assert.Equal(Main.CurveShower1.Size, img.Size)
            End Using
        Next
    End Sub

    ''' <summary>Saves as the user does: 数据导出 with a file name; waits for the saving thread.</summary>
    Friend Shared Function SaveAs(ByVal b As Boxes, ByVal name As String) As String
        ' The count is taken first, so that only boxes raised by this save are waited for.
        Dim n As Integer = b.Texts.Count
        Main.dlgSaveFile.FileName = Scratch(name)
        Main.mnuSaveDataToFile.PerformClick()
        ' Waits until at least two new boxes have appeared, then returns the last one; WaitFor
        ' stops after 20 seconds, and the returned text may then be an older one.
        WaitFor(Function() b.Texts.Count > n + 1)
        Return b.Texts.Last()
    End Function

    <Fact>
    Public Sub SavingAsTxtIsRefusedUnregisteredAndWritesEachDataType()
        Using k As New Kept("History.txt", "Sys.set"), b As New Boxes
            Import(PlateFile("save.txt"))
            IsRegisted = False
            ' An unregistered copy refuses the export and writes no file.
            Assert.StartsWith("数据不能导出: 当前为未注册版", SaveAs(b, "refused.txt"))
            Assert.False(File.Exists(Main.dlgSaveFile.FileName))

            IsRegisted = True
            OutputSettings.IsIncludeTblTittle = True
            Main.mnuViewOD.PerformClick()
            Assert.StartsWith("保存成功: 数据已保存到：", SaveAs(b, "od.txt"))
            Dim od() As String = File.ReadAllLines(Main.dlgSaveFile.FileName)
            ' The table title is a header of column numbers, each right-aligned in six characters.
            Assert.Equal("     1     2     3     4     5     6     7     8     9    10    11    12", od(0))
            ' Each row line is the row letter followed by the ODs, each formatted to three
            ' decimals after a space.
            Assert.Equal("A " & String.Concat(Enumerable.Range(0, 12).Select(Function(c) " " & PlateOD(0, c).ToString("0.000"))), od(1))
            Assert.Contains(od, Function(l) l.StartsWith("标准曲线："))

            OutputSettings.IsIncludeTblTittle = False
            Main.mnuViewCon.PerformClick()
            Assert.StartsWith("保存成功", SaveAs(b, "con.txt"))
            Dim con() As String = File.ReadAllLines(Main.dlgSaveFile.FileName)
            ' Without a title, a concentration row is its values rounded to three places, each
            ' followed by a comma, with no row letter.
            Assert.Equal(String.Concat(Enumerable.Range(0, 12).Select(Function(c) Math.Round(FinialData_VL(0, c), 3) & ",")), con(0))
            ' An exported file is also put at the top of the history.
            Assert.Equal(Main.dlgSaveFile.FileName, File.ReadAllLines(Beside("History.txt"))(0))
        End Using
    End Sub

    <Fact>
    Public Sub MeasurementIsSavedAutomaticallyUnderDataAndTheSolution()
        ' "Data/" is kept as a folder, so it is deleted afterwards if it was absent before.
        Using k As New Kept("History.txt", "Sys.set", "Data/"), b As New Boxes
            Main()
            IsRegisted = True
            OutputSettings.IsAutoOutput = True
            OutputSettings.TargetFileType = FileType_TXT
            OutputSettings.TargetData = 2
            OutputSettings.IsIncludeTblTittle = True
            For r As Integer = 0 To 7
                For c As Integer = 0 To 11
                    ' The ODs are set directly, as the reader leaves them, so no plate has to be
                    ' read.
                    FinialData_OD(r, c) = PlateOD(r, c)
                Next
            Next
            ' The reader reports a finished measurement as it does after reading a plate.
            Dim finished As [Delegate] = Main.myReader.GetType().GetField("MeasureFinishedEvent",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main.myReader)
            ' The event's backing delegate is invoked with no arguments, which raises
            ' MeasureFinished.
            finished.DynamicInvoke()
            WaitFor(Function() b.Texts.Any(Function(t) t.StartsWith("保存成功")))
            Assert.Equal("祝贺!: 测量完毕", b.Texts.First())
            ' Exactly one file is written, in a folder named after the current solution under
            ' Data.
            Dim saved As String = Directory.GetFiles(Beside("Data/" & CurrentSolutionName)).Single()
            Assert.StartsWith(CurrentSolutionName & Now.ToString("yyMMdd"), Path.GetFileName(saved))
            Dim lines() As String = File.ReadAllLines(saved)
            Assert.Equal(lines(0), lines(9))
            Assert.StartsWith("A ", lines(1))
            Assert.StartsWith("A " & Math.Round(FinialData_VL(0, 0), 3) & ",", lines(10))
            Assert.Contains(lines, Function(l) l.StartsWith("单波长测量："))
        End Using
    End Sub

    <Fact>
    Public Sub TxtPlateWithTooFewRowsIsRefused()
        Using k As New Kept("History.txt"), b As New Boxes
            ' The cut plate is shifted by 0.5, so any of its values would differ from the full
            ' plate's.
            Dim full As String = PlateFile("full.txt"), cut As String = PlateFile("cut.txt", 0.5)
            ' The header and rows A to G: row H is missing.
            File.WriteAllLines(cut, File.ReadAllLines(cut).Take(8))
            Main.dlgOpen.FileName = full
            Main.mnuLoadDataFromFile.PerformClick()
            Main.dlgOpen.FileName = cut
            Main.mnuLoadDataFromFile.PerformClick()
            Assert.Equal({"数据载入: 数据已载入！", "数据导入出错: 数据文件错误！请检查文件是否存在，以及文件格式是否正确！"}, b.Texts)
            ' A refused file leaves the ODs of the previously loaded plate in place.
            Assert.Equal(PlateOD(3, 5), FinialData_OD(3, 5))
        End Using
    End Sub

End Class
