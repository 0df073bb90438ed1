Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Public Class ExcelTests

    Private Shared Function Cell(ByVal s As ISheet, ByVal name As String) As ICell
        Dim r As New NPOI.SS.Util.CellReference(name)
        Return s.GetRow(r.Row).GetCell(r.Col)
    End Function

    ' The shipped Mod.xls puts the solution name at B1, the ODs at B4:M11, the concentrations at
    ' B14:M21 and the info lines from A23 down, tabs widened to five spaces.
    <Fact>
    Public Sub SavedXlsHoldsResultsWhereModSays()
        IsRegisted = True
        CurrentSolutionName = "Default"
        For i As Integer = 0 To 7
            For j As Integer = 0 To 11
                FinialData_OD(i, j) = i + j / 100
                FinialData_VL(i, j) = 10 * i + j
            Next
        Next
        Dim fn As String = Path.Combine(Path.GetTempPath(), "ExcelTests.xls")
        File.Delete(fn)
        Dim io As New clsDataInputOutput(fn, 0, 1, True, {"方法" & vbTab & "S/CO", "CutOff 0.1"})
        Dim done As Boolean
        AddHandler io.SaveFinished, Sub(f, ok) done = True
        Using b As New Boxes
            io.OutPutDataToFile()
            Dim giveUp As Date = Now.AddSeconds(30)
            Do Until done OrElse Now > giveUp
                Application.DoEvents()
            Loop
        End Using
        Using fs As New FileStream(fn, FileMode.Open, FileAccess.Read)
            Dim s As ISheet = New HSSFWorkbook(fs).GetSheetAt(0)
            Assert.Equal("Default", Cell(s, "B1").StringCellValue)
            Assert.Equal(0.0, Cell(s, "B4").NumericCellValue)
            Assert.Equal(7.11, Cell(s, "M11").NumericCellValue)
            Assert.Equal(0.0, Cell(s, "B14").NumericCellValue)
            Assert.Equal(81.0, Cell(s, "M21").NumericCellValue)
            Assert.Equal("方法     S/CO", Cell(s, "A23").StringCellValue)
            Assert.Equal("CutOff 0.1", Cell(s, "A24").StringCellValue)
        End Using
    End Sub

    ' Row letters in column A under a header row (data B2:M9), or data alone from A1.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub XlsPlateFillsOD(ByVal labels As Boolean)
        Dim fn As String = Path.Combine(Path.GetTempPath(), "ExcelTestsPlate.xls")
        Dim book As New HSSFWorkbook
        Dim s As ISheet = book.CreateSheet("Sheet1")
        Dim off As Integer = If(labels, 1, 0)
        If labels Then s.CreateRow(0).CreateCell(1).SetCellValue(1)
        For i As Integer = 0 To 7
            Dim r As IRow = s.CreateRow(i + off)
            If labels Then r.CreateCell(0).SetCellValue(Chr(65 + i).ToString())
            For j As Integer = 0 To 11
                r.CreateCell(j + off).SetCellValue(i + j / 100)
            Next
        Next
        s.GetRow(off).GetCell(off).SetCellValue("1.234*")
        Using fs As New FileStream(fn, FileMode.Create)
            book.Write(fs)
        End Using
        Array.Clear(FinialData_OD, 0, FinialData_OD.Length)
        Using b As New Boxes
            clsDataInputOutput.LoadEiaDataFromFile(fn)
        End Using
        Assert.Equal(1.234, FinialData_OD(0, 0))
        Assert.Equal(0.11, FinialData_OD(0, 11))
        Assert.Equal(7.0, FinialData_OD(7, 0))
        Assert.Equal(7.11, FinialData_OD(7, 11))
    End Sub

End Class
