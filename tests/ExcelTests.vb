Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

''' <summary>An .xls plate loaded and results saved as .xls from the main window.</summary>
Public Class ExcelTests
    Inherits JobsTest

    Private Shared Function Cell(ByVal s As ISheet, ByVal name As String) As ICell
        Dim r As New NPOI.SS.Util.CellReference(name)
        Return s.GetRow(r.Row).GetCell(r.Col)
    End Function

    ' The shipped Mod.xls puts the solution name at B1, the ODs at B4:M11, the concentrations at
    ' B14:M21 and the info lines from A23 down, tabs widened to five spaces.
    <Fact>
    Public Sub SavedXlsHoldsResultsWhereModSays()
        Using k As New Kept("History.txt", "Sys.set"), b As New Boxes
            JobsDataTests.Import(PlateFile("xls.txt"))
            IsRegisted = True
            Assert.StartsWith("保存成功: 数据已保存到：", JobsDataTests.SaveAs(b, "results.xls"))
            Assert.DoesNotContain(b.Texts, Function(t) t.StartsWith("Excel导出错误"))
            Using fs As New FileStream(Main.dlgSaveFile.FileName, FileMode.Open, FileAccess.Read)
                Dim s As ISheet = New HSSFWorkbook(fs).GetSheetAt(0)
                Assert.Equal("Default", Cell(s, "B1").StringCellValue)
                Assert.Equal(PlateOD(0, 0), Cell(s, "B4").NumericCellValue)
                Assert.Equal(PlateOD(7, 11), Cell(s, "M11").NumericCellValue)
                Assert.Equal(Math.Round(FinialData_VL(0, 0), 3), Cell(s, "B14").NumericCellValue, 3)
                Assert.Equal(Math.Round(FinialData_VL(7, 11), 3), Cell(s, "M21").NumericCellValue, 3)
                Assert.Equal(Main.txtCalInfo.Lines(0).Replace(vbTab, Space(5)), Cell(s, "A23").StringCellValue)
            End Using
        End Using
    End Sub

    ' Row letters in column A under a header row (data B2:M9), or data alone from A1.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub XlsPlateLoadsFromTheMainWindow(ByVal labels As Boolean)
        Dim fn As String = Scratch("plate.xls")
        Dim book As New HSSFWorkbook
        Dim s As ISheet = book.CreateSheet("Sheet1")
        Dim off As Integer = If(labels, 1, 0)
        If labels Then s.CreateRow(0).CreateCell(1).SetCellValue(1)
        For i As Integer = 0 To 7
            Dim r As IRow = s.CreateRow(i + off)
            If labels Then r.CreateCell(0).SetCellValue(Chr(65 + i).ToString())
            For j As Integer = 0 To 11
                r.CreateCell(j + off).SetCellValue(PlateOD(i, j))
            Next
        Next
        ' A text cell keeps its leading number.
        s.GetRow(6 + off).GetCell(4 + off).SetCellValue(PlateOD(6, 4) & "*")
        Using fs As New FileStream(fn, FileMode.Create)
            book.Write(fs)
        End Using
        Using k As New Kept("History.txt"), b As New Boxes
            Main.dlgOpen.FileName = fn
            Main.mnuLoadDataFromFile.PerformClick()
            Assert.Equal({"数据载入: 数据已载入！"}, b.Texts)
            Assert.Equal(PlateOD(6, 4), FinialData_OD(6, 4))
            Assert.Equal(PlateOD(7, 11), FinialData_OD(7, 11))
            Assert.Equal(80, FinialData_VL(5, 0), 3)
            Assert.Equal(fn, Main.txtFilePath.Text)
            Assert.Contains(Main.mnuRecentData.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Text = "plate.xls")
        End Using
    End Sub

End Class
