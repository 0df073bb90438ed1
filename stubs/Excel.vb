' Stand-in for Excel (Microsoft.Office.Interop.Excel), a host program that is not on this machine:
' the members clsDataInputOutput calls, doing the file work on .xls workbooks through NPOI.
' PrintPreview is Excel's own window and does nothing here.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        ''' <summary>
        ''' Visible and DisplayAlerts are only stored and nothing reads them, whereas Excel shows
        ''' its window and suppresses its prompts according to them.
        ''' </summary>
        Public Visible As Boolean
        Public DisplayAlerts As Boolean
        Public ReadOnly Workbooks As New Workbooks

        Public Sub Quit()
            Workbooks.Close()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly Books As New List(Of Workbook)

        Public Function Open(ByVal FileName As String) As Workbook
            Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                Books.Add(New Workbook(New HSSFWorkbook(fs)))
            End Using
            Return Books(Books.Count - 1)
        End Function

        ' A new workbook has one empty sheet, Sheet1.
        Public Function Add() As Workbook
            Dim book As New HSSFWorkbook
            book.CreateSheet("Sheet1")
            Books.Add(New Workbook(book))
            Return Books(Books.Count - 1)
        End Function

        Public Sub Close()
            For Each b As Workbook In Books
                b.Close()
            Next
            Books.Clear()
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly Book As HSSFWorkbook

        Friend Sub New(ByVal book As HSSFWorkbook)
            Me.Book = book
        End Sub

        ' A sheet by its name, or by its 1-based position.
        Public Function Worksheets(ByVal Index As Object) As Worksheet
            ' A name that no sheet has gives a Worksheet around Nothing here, which fails only
            ' when it is used, whereas Excel raises an error at once.
            If TypeOf Index Is String Then Return New Worksheet(Book.GetSheet(Index))
            Return New Worksheet(Book.GetSheetAt(CInt(Index) - 1))
        End Function

        Public Sub SaveAs(ByVal Filename As String)
            Using fs As New FileStream(Filename, FileMode.Create, FileAccess.Write)
                Book.Write(fs)
            End Using
        End Sub

        Public Sub Close()
            Book.Close()
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Sheet As ISheet

        Friend Sub New(ByVal sheet As ISheet)
            Me.Sheet = sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.SheetName
            End Get
            Set(ByVal value As String)
                Sheet.Workbook.SetSheetName(Sheet.Workbook.GetSheetIndex(Sheet), value)
            End Set
        End Property

        Public Function Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Return New Range(Sheet, RowIndex, ColumnIndex, RowIndex, ColumnIndex)
        End Function

        Public Function Range(ByVal Cell1 As String, ByVal Cell2 As String) As Range
            Dim a As New CellReference(Cell1), b As New CellReference(Cell2)
            Return New Range(Sheet, a.Row + 1, a.Col + 1, b.Row + 1, b.Col + 1)
        End Function

        ' Copies this sheet, cells and styles, into Before's workbook, in front of Before.
        Public Sub Copy(ByVal Before As Worksheet)
            Dim dest As IWorkbook = Before.Sheet.Workbook
            Dim pos As Integer = dest.GetSheetIndex(Before.Sheet)
            CType(Sheet, HSSFSheet).CopyTo(dest, Sheet.SheetName, True, True)
            dest.SetSheetOrder(Sheet.SheetName, pos)
        End Sub

        Public Sub Activate()
            Sheet.Workbook.SetActiveSheet(Sheet.Workbook.GetSheetIndex(Sheet))
        End Sub

        Public Sub PrintPreview()
        End Sub
    End Class

    ' Rows and columns 1-based, as in Excel.
    Public Class Range
        Private ReadOnly Sheet As ISheet
        Private ReadOnly Row1, Col1, Row2, Col2 As Integer

        Friend Sub New(ByVal sheet As ISheet, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            Me.Sheet = sheet
            Me.Row1 = row1
            Me.Col1 = col1
            Me.Row2 = row2
            Me.Col2 = col2
        End Sub

        ' One cell gives its value (Nothing when empty); more give a 1-based Object(,). A 2-D
        ' array is written cell by cell from its first element; anything else goes into each cell.
        Public Property Value As Object
            Get
                If Row1 = Row2 AndAlso Col1 = Col2 Then Return CellValue(Row1, Col1)
                Dim arr As Array = Array.CreateInstance(GetType(Object), New Integer() {Row2 - Row1 + 1, Col2 - Col1 + 1}, New Integer() {1, 1})
                For r As Integer = Row1 To Row2
                    For c As Integer = Col1 To Col2
                        arr.SetValue(CellValue(r, c), r - Row1 + 1, c - Col1 + 1)
                    Next
                Next
                Return arr
            End Get
            Set(ByVal value As Object)
                Dim arr As Array = TryCast(value, Array)
                For r As Integer = Row1 To Row2
                    Dim row As IRow = If(Sheet.GetRow(r - 1), Sheet.CreateRow(r - 1))
                    For c As Integer = Col1 To Col2
                        ' Nothing is written as the number 0 here, where Excel clears the cell,
                        ' and True goes in as -1 rather than as a logical value.
                        Dim v As Object = value
                        If arr IsNot Nothing Then v = arr.GetValue(r - Row1 + arr.GetLowerBound(0), c - Col1 + arr.GetLowerBound(1))
                        Dim cell As ICell = If(row.GetCell(c - 1), row.CreateCell(c - 1))
                        If TypeOf v Is String Then
                            cell.SetCellValue(CStr(v))
                        Else
                            cell.SetCellValue(CDbl(v))
                        End If
                    Next
                Next
            End Set
        End Property

        Private Function CellValue(ByVal r As Integer, ByVal c As Integer) As Object
            Dim cell As ICell = Sheet.GetRow(r - 1)?.GetCell(c - 1)
            If cell Is Nothing Then Return Nothing
            Dim t As CellType = cell.CellType
            If t = CellType.Formula Then t = cell.CachedFormulaResultType
            Select Case t
                ' A date cell comes back as its serial Double here, where Excel's Value gives a
                ' Date; a cell holding an error gives Nothing, where Excel gives an error code.
                Case CellType.Numeric : Return cell.NumericCellValue
                Case CellType.String : Return cell.StringCellValue
                Case CellType.Boolean : Return cell.BooleanCellValue
            End Select
            Return Nothing
        End Function
    End Class
End Namespace
