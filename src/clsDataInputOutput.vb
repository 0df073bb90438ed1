' Moves one 8 by 12 plate of readings between files and the shared arrays FinialData_OD and
' FinialData_VL. The shared loader fills FinialData_OD from a text file or from an Excel workbook.
' An instance holds the export settings from its constructor. OutPutDataToFile or DataPrintPreview
' starts an STA worker thread, which resolves the target path and then writes a text file or an
' Excel sheet built from the Mod.xls template. Each writer stores its outcome in SaveResults, and
' a saved export then raises SaveFinished on that worker thread.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

''' <summary>
''' Eia数据导入导出类
''' </summary>
''' <remarks></remarks>
Public Class clsDataInputOutput
    ''' <summary>
    ''' An empty name makes the worker build a default name. The worker writes that name back here,
    ''' so later exports from the same instance reuse it.
    ''' </summary>
    Private pFileName As String
    ''' <summary>
    ''' 1 exports concentrations (FinialData_VL), 2 exports both blocks, and any other value exports
    ''' only FinialData_OD.
    ''' </summary>
    Private pDataType As Integer
    ''' <summary>
    ''' 0 writes text, and any other value writes an Excel workbook.
    ''' </summary>
    Private pFileType As Integer
    Private pIsIncludeTblTittle As Boolean
    Private pInfos() As String
    ''' <summary>
    ''' Set by the two public starters before the thread runs. It chooses between saving and
    ''' previewing.
    ''' </summary>
    Private IsPrintPreview As Boolean
    Private IsParInitialed As Boolean
    ''' <summary>
    ''' Written by the worker and its writers, then passed to SaveFinished. It is not reset when a
    ''' new export starts.
    ''' </summary>
    Public SaveResults As Boolean


    ''' <summary>
    ''' 从文本文件导入Eia数据
    ''' </summary>
    ''' <param name="ParFileName">合法的文件名称，支持TXT和XLS格式</param>
    ''' <returns>True:导入成功，False：导入失败</returns>
    ''' <remarks></remarks>
    Public Shared Function LoadEiaDataFromFile(ByVal ParFileName As String) As Boolean
        ' Cleared first, so any load attempt, even a failed one, marks the data as not fitted.
        IsDataFitted = False
        Try
            Dim dfile As New FileInfo(ParFileName)
            ' A missing file leaves the function through Exit Function, which returns the Boolean
            ' default False.
            If dfile.Exists = False Then
                MsgBox("文件不存在！" & vbCrLf & ParFileName, MsgBoxStyle.Critical, "数据导入错误")
                Exit Function
            End If
            ' If building the FileInfo throws, the exception is swallowed, CurrentDataFileName
            ' keeps its old value and the load continues by extension.
            CurrentDataFileName = dfile.FullName
        Catch ex As Exception

        End Try


        ' The type is taken from the last three characters, so "plate.txt" gives TXT, while
        ' "plate.xlsx" gives "LSX" and falls to the unsupported branch.
        Dim FileType As String = Microsoft.VisualBasic.Right(ParFileName, 3).ToUpper
        Select Case FileType
            Case "TXT"
                Dim txtReader As StreamReader = Nothing
                Try
                    Dim i As Integer, j As Integer
                    ' The rows are read into od and become the plate only once all 8 are read.
                    Dim od(Axis_Row, Axis_Col) As Double
                    Dim strline As String
                    '读数据
                    Dim mc As MatchCollection     '定义一个正则的匹配集合
                    Dim r As Regex                        '定义的正则的类
                    ' Matches an optional minus sign, one digit, a point and exactly three digits.
                    ' "-0.045" matches whole, and in "12.3456" only "2.345" matches. Row labels
                    ' such as "A" are not matched.
                    r = New Regex("(-?\d)\.\d{3}", RegexOptions.IgnoreCase)                        '指定匹配数据的条件
                    txtReader = New StreamReader(ParFileName)
                    i = 0                                                   '指定 行索引为0 
                    Do While i <= 7                               '进行循环,开头不能有空行,否则下述索引会出错.
                        ' On an empty file ReadLine returns Nothing, Replace throws, and the catch
                        ' returns False.
                        strline = txtReader.ReadLine                            '每次读一行
                        '处理导入*.**的也为合法数据
                        strline = strline.Replace("*.***", "9.999")
                        mc = r.Matches(strline)                             '将正则按指定条件分组存入集合

                        ' Header or blank lines rarely give exactly twelve matches. They are
                        ' skipped without advancing i, so only plate rows fill od.
                        If mc.Count = 12 Then                           '如果列数为12 否则不做处理
                            For j = 0 To 11
                                Try
                                    od(i, j) = CDbl(mc(j).Value)         '赋值
                                Catch ex As Exception
                                    ' A match that cannot convert is stored as 9.999, the same
                                    ' value used for the placeholder.
                                    od(i, j) = 9.999
                                End Try
                            Next
                            i = i + 1                                       '下一行
                        End If
                        ' Reaching the end of the file stops the loop even before eight plate rows
                        ' have been read.
                        If txtReader.EndOfStream = True Then
                            Exit Do
                            '退出循环
                        End If
                    Loop
                    txtReader.Close()                                       '关闭文件
                    ' Fewer than 8 plate rows is a bad file too, and the previous plate stays.
                    If i <= 7 Then Throw New InvalidDataException(ParFileName)
                    FinialData_OD = od
                Catch ex As Exception
                    If txtReader IsNot Nothing Then txtReader.Close()
                    MsgBox("数据文件错误！请检查文件是否存在，以及文件格式是否正确！", MsgBoxStyle.Critical, "数据导入出错")
                    Return False
                End Try

            Case "XLS"
                Dim xlApp As Excel.Application = Nothing
                Try
                    ' Every exit from this branch must quit this hidden Excel instance.
                    xlApp = New Excel.Application
                    Dim mybooks As Excel.Workbook
                    Dim mysheets As Excel.Worksheet
                    Dim arrStrs(,) As Object, i As Integer, j As Integer, strline As String

                    Dim k As Integer, a As Integer
                    Dim HasRowLabels As Boolean


                    mybooks = xlApp.Workbooks.Open(ParFileName)
                    mysheets = mybooks.Worksheets(1)

                    xlApp.Visible = False             '先不显示 方便后面操作
                    mysheets.Activate()
                    '判断是否有表名
                    Try
                        ' Scans rows 1 to 10 of column A for an "A" label directly above a "B"
                        ' label. A numeric cell ends the scan, because it means the data has no
                        ' labels.
                        For k = 1 To 10
                            If mysheets.Cells(k, 1).Value <> Nothing Then
                                If IsNumeric(mysheets.Cells(k, 1).Value) Then
                                    Exit For
                                Else
                                    ' Comparisons evaluate left to right, as ("A" <> cell) =
                                    ' False, so this is true exactly when the cell holds "A".
                                    If "A" <> mysheets.Cells(k, 1).Value = False Then
                                        If "B" = mysheets.Cells(k + 1, 1).Value Then
                                            ' With labels in A3 and B4, a becomes 3, and the
                                            ' values come from B3:M10, right of the labels.
                                            a = k
                                            HasRowLabels = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        HasRowLabels = False
                    End Try


                    If HasRowLabels Then
                        arrStrs = mysheets.Range("B" & CStr(a), "M" & CStr(a + 7)).Value
                    Else
                        ' Without labels, the plate must sit at the top-left corner of the sheet,
                        ' in A1:L8.
                        arrStrs = mysheets.Range("A1", "L8").Value
                    End If

                    For i = 0 To 7
                        For j = 0 To 11
                            Try
                                ' Range.Value returns a 1-based two-dimensional array, so the
                                ' indices are shifted by one.
                                If IsNumeric(arrStrs(i + 1, j + 1)) Then
                                    ' Unlike the text branch, cells are written straight into
                                    ' FinialData_OD, so cells stored before a failure stay
                                    ' changed.
                                    FinialData_OD(i, j) = CDbl(arrStrs(i + 1, j + 1))
                                    Continue For
                                End If
                                strline = arrStrs(i + 1, j + 1)

                                Dim mc As MatchCollection                       '定义一个正则的匹配集合
                                Dim r As Regex                                  '定义的正则的类
                                ' The first match is used. For a cell such as "-0.25 OD" it is
                                ' "-0.25". When no usable number opens the cell, the conversion
                                ' fails and the catch stores 9.999.
                                r = New Regex("(-?\d*)(\.\d+)?", RegexOptions.IgnoreCase)   '指定匹配数据的条件
                                mc = r.Matches(strline)
                                If mc.Count > 0 Then
                                    FinialData_OD(i, j) = CDbl(mc(0).Value)         '赋值
                                Else
                                    FinialData_OD(i, j) = 9.999
                                End If
                                '其它数据
                            Catch ex As Exception
                                FinialData_OD(i, j) = 9.999
                            End Try
                        Next
                    Next

                    mybooks.Close()                   '关闭工作表
                    xlApp.Quit()                        '小退Excel

                    '清除所有在本次处理中产生的COM对象
                    If Marshal.IsComObject(mysheets) Then Marshal.ReleaseComObject(mysheets)
                    If Marshal.IsComObject(mybooks) Then Marshal.ReleaseComObject(mybooks)
                    If Marshal.IsComObject(xlApp) Then Marshal.ReleaseComObject(xlApp)

                    xlApp = Nothing
                    mybooks = Nothing
                    mysheets = Nothing
                    System.GC.Collect()
                Catch ex As Exception
                    ' Excel is quit here too, or its hidden process would stay running.
                    If xlApp IsNot Nothing Then
                        xlApp.Quit()
                        If Marshal.IsComObject(xlApp) Then Marshal.ReleaseComObject(xlApp)
                    End If
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "数据导入错误")
                    Return False
                End Try
            Case Else
                MsgBox("不支持此文件格式！", MsgBoxStyle.Critical, "数据导入出错")
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' 在线程中导出Eia数据到文件
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ThreadOutputEiaDataToFile()
        ' This check and the next repeat those in DataPrintPreview, because OutPutDataToFile
        ' starts the thread without checking.
        If IsParInitialed = False Then
            MsgBox("参数未进行初始化！", MsgBoxStyle.Critical, "数据不能导出")
            SaveResults = False
            Exit Sub
        End If
        If IsRegisted = False Then
            MsgBox("当前为未注册版，导出数据功能被限制！" & vbCrLf & _
                   "请您及时填写注册信息完成注册以获得全部功能，本版免费注册，不收取任何费用。", MsgBoxStyle.Critical, "数据不能导出")
            SaveResults = False
            Exit Sub
        End If

        Try
            If pFileName = "" Then
                '如果导出到默认的目录
                pFileName = CurrentSolutionName & Now.ToString("yyMMdd_hhmmss")
                Select Case pFileType
                    Case 0 : pFileName = pFileName & ".txt"
                    Case Else : pFileName = pFileName & ".xls"
                End Select
                pFileName = DataPathDefaults & CurrentSolutionName & "\" & pFileName
            End If

            Dim fileInfo As New FileInfo(pFileName)
            CurrentDataFileName = fileInfo.FullName
            Dim dirInfo As New DirectoryInfo(fileInfo.DirectoryName)

            If dirInfo.Exists = False Then dirInfo.Create()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "文件导出错误")
            SaveResults = False
            Exit Sub
        End Try

        ' A preview is always shown in Excel, whatever file type was set.
        Select Case If(IsPrintPreview, 1, pFileType)
            Case 0 '导出TXT格式
                OutPutToTXT()
            Case Else '导出XLS格式
                OutPutToExcel()
        End Select
        If IsPrintPreview = False Then
            ' The event is raised on the worker thread, so handlers that touch forms must marshal
            ' back to the UI thread.
            RaiseEvent SaveFinished(pFileName, SaveResults)
        End If
    End Sub

    ''' <summary>
    ''' 输出到TXT格式
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OutPutToTXT()
        Dim i As Integer, j As Integer
        Dim st As StreamWriter
        Dim TempStr As String
        Dim TempValue As Double

        Try
            st = New StreamWriter(pFileName)
            TempStr = ""
            '如果包含列标题
            If pIsIncludeTblTittle Then
                ' Each column number is right-aligned in six characters, matching the width of
                ' each exported OD value.
                st.WriteLine("     1     2     3     4     5     6     7     8     9    10    11    12")
            End If

            Select Case pDataType
                Case 1 '只导出浓度数据
                    For i = 0 To 7
                        If pIsIncludeTblTittle Then
                            st.Write(Chr(65 + i) & Space(1))
                        End If
                        For j = 0 To 11
                            ' Converting the rounded Double to a string drops trailing zeros, so
                            ' 1.23456 gives "1.235" and 2.5 gives "2.5". Every value, including
                            ' the last in a row, is followed by a comma.
                            TempStr = Math.Round(FinialData_VL(i, j), 3)
                            st.Write(TempStr & ",")
                        Next
                        st.Write(vbCrLf)
                    Next
                Case 2 '导出全部数据
                    For i = 0 To 7
                        If pIsIncludeTblTittle Then
                            st.Write(Chr(65 + i) & " ")
                        End If
                        For j = 0 To 11
                            TempValue = FinialData_OD(i, j)
                            TempStr = Format(TempValue, "0.000")
                            ' Non-negative values get a leading space, so 0.345 becomes " 0.345"
                            ' and -0.012 stays "-0.012". Both are six characters and line up under
                            ' the header.
                            If TempValue >= 0 Then TempStr = " " & TempStr
                            st.Write(TempStr)

                        Next
                        st.Write(vbCrLf)
                    Next
                    ' With titles on, the "all data" layout repeats the header before the
                    ' concentration block.
                    If pIsIncludeTblTittle Then
                        st.WriteLine("     1     2     3     4     5     6     7     8     9    10    11    12")
                    End If
                    For i = 0 To 7
                        If pIsIncludeTblTittle Then
                            st.Write(Chr(65 + i) & Space(1))
                        End If
                        For j = 0 To 11
                            TempStr = Math.Round(FinialData_VL(i, j), 3)
                            st.Write(TempStr & ",")
                        Next
                        st.Write(vbCrLf)
                    Next
                Case Else '只导出光度分析值
                    For i = 0 To 7
                        If pIsIncludeTblTittle Then
                            st.Write(Chr(65 + i) & " ")
                        End If
                        For j = 0 To 11
                            TempValue = FinialData_OD(i, j)
                            TempStr = Format(TempValue, "0.000")
                            If TempValue >= 0 Then TempStr = " " & TempStr
                            st.Write(TempStr)
                        Next
                        st.Write(vbCrLf)
                    Next
            End Select


            Dim a As Integer
            ' OtherInfos must be an array, because Length on Nothing throws and the catch reports
            ' failure. Each entry starts on a new line after the data.
            For a = 0 To pInfos.Length - 1
                st.Write(vbCrLf & pInfos(a))
            Next
            st.Close()
            SaveResults = True
        Catch ex As Exception
            MsgBox(ex.Message)
            SaveResults = False
        End Try
    End Sub

    ''' <summary>
    ''' 输出到Excel格式
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OutPutToExcel()
        Dim xlApp As Excel.Application = Nothing
        Try

            xlApp = New Excel.Application
            Dim xlBook0, xlBook As Excel.Workbook
            Dim mysheets As Excel.Worksheet
            Dim arrModSetting(,) As Object
            Dim mark_row, mark_col As Integer

            '判断模板文件是否存在
            Dim strModFileName As String = Application.StartupPath & "\Mod.xls"
            Dim dfile As New FileInfo(strModFileName)

            If dfile.Exists = False Then
                MsgBox("模板文件丢失，数据不能导出！" & vbCrLf & "请检查模板文件是否存在：" & vbCrLf & strModFileName, MsgBoxStyle.Critical, "Excel导出错误")
                SaveResults = False
                xlApp.Quit()
                If Marshal.IsComObject(xlApp) Then Marshal.ReleaseComObject(xlApp)
                Exit Sub
            End If

            xlBook0 = xlApp.Workbooks.Open(FileName:=strModFileName)
            xlApp.Visible = False
            xlApp.DisplayAlerts = False
            mysheets = xlBook0.Worksheets("Pos")

            Dim tmpExcelName As String
            ' Cell A2 of "Pos" holds a row number. If it holds 3, then B3:F3 is read. B names the
            ' sheet to copy, C the cell for the solution name, D and E the top-left cells for the
            ' OD and concentration blocks, and F the first cell for the information lines.
            tmpExcelName = mysheets.Cells(2, 1).value
            arrModSetting = mysheets.Range("B" & tmpExcelName, "F" & tmpExcelName).Value
            mysheets = xlBook0.Worksheets(arrModSetting(1, 1))

            xlBook = xlApp.Workbooks.Add  '创建新工作簿

            '复制sheet1到新工作簿
            mysheets.Copy(Before:=xlBook.Worksheets(1))
            mysheets = xlBook.Worksheets(1)

            Try
                xlBook0.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "模板关闭错误")
            End Try

            ''修改新工作簿的名称和内容
            mysheets.Name = Today.ToString("yyyy-MM-dd")
            '修改固定数据
            Try
                tmpExcelName = arrModSetting(1, 2)
                If tmpExcelName <> "" Then
                    GetCellIndexFormName(tmpExcelName, mark_row, mark_col)
                    mysheets.Cells(mark_row, mark_col).Value = CurrentSolutionName
                End If

                tmpExcelName = arrModSetting(1, 3)
                If tmpExcelName <> "" Then
                    GetCellIndexFormName(tmpExcelName, mark_row, mark_col)
                    If mark_row > 0 And mark_col > 0 Then
                        ' The end column comes from the start column plus eleven. From "B5",
                        ' mark_col is 2, so Chr(77) gives "M" and the row is 12, making B5:M12, an
                        ' 8 by 12 block filled from the array.
                        mysheets.Range(tmpExcelName, Chr(75 + mark_col) & CStr(mark_row + 7)).Value = FinialData_OD
                    End If
                End If

                tmpExcelName = arrModSetting(1, 4)
                If tmpExcelName <> "" Then
                    GetCellIndexFormName(tmpExcelName, mark_row, mark_col)
                    If mark_row > 0 And mark_col > 0 Then
                        mysheets.Range(tmpExcelName, Chr(75 + mark_col) & CStr(mark_row + 7)).Value = FinialData_VL
                    End If
                End If

                tmpExcelName = arrModSetting(1, 5)
                If tmpExcelName <> "" Then
                    GetCellIndexFormName(tmpExcelName, mark_row, mark_col)
                    If mark_row > 0 And mark_col > 0 Then
                        Dim i As Integer
                        For i = 0 To pInfos.Length - 1
                            ' Information lines go down one column from the marked cell, with each
                            ' tab replaced by five spaces.
                            mysheets.Cells(mark_row + i, mark_col).value = pInfos(i).Replace(vbTab, Space(5))
                        Next
                    End If
                End If

                If IsPrintPreview Then
                    xlApp.Visible = True
                    ' In preview mode nothing is saved, and Excel stays visible for the user.
                    mysheets.PrintPreview()

                Else
                    xlBook.SaveAs(Filename:=pFileName)
                End If

                SaveResults = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Excel导出错误")
                SaveResults = False
            Finally
                ' Cleanup runs only after saving. After a preview, the workbook and Excel are left
                ' open for the user.
                If IsPrintPreview = False Then
                    xlBook.Close()
                    xlApp.Workbooks.Close()
                    xlApp.Quit()

                    If Marshal.IsComObject(mysheets) Then Marshal.ReleaseComObject(mysheets)
                    If Marshal.IsComObject(xlBook) Then Marshal.ReleaseComObject(xlBook)
                    If Marshal.IsComObject(xlApp) Then Marshal.ReleaseComObject(xlApp)
                    xlApp = Nothing
                    xlBook = Nothing
                    mysheets = Nothing
                End If
            End Try

        Catch ex As Exception
            ' A step before the sheet was filled failed, so no preview is open either: Excel is quit.
            If xlApp IsNot Nothing Then
                xlApp.Quit()
                If Marshal.IsComObject(xlApp) Then Marshal.ReleaseComObject(xlApp)
            End If
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Excel导出错误")
            SaveResults = False
        End Try

    End Sub

    ''' <summary>
    ''' 获取Excel中的单元格坐标信息
    ''' </summary>
    ''' <param name="CellName">单元格名称</param>
    ''' <param name="RowIndex">Out:行索引</param>
    ''' <param name="ColIndex">Out:列索引</param>
    ''' <remarks></remarks>
    Private Sub GetCellIndexFormName(ByVal CellName As String, ByRef RowIndex As Integer, ByRef ColIndex As Integer)
        ' Reads letters up to the first character whose code is below "A", and takes the rest as
        ' the row. For "AB12", the row is 12 and the column is (1×26)+2 = 28.
        Dim i As Integer, j As Integer
        ' If the name has no digit, both outputs stay 0, and the callers test for a positive
        ' result before writing.
        RowIndex = 0
        ColIndex = 0
        For i = 0 To CellName.Length - 1
            If Asc(CellName(i)) < 65 Then
                RowIndex = CInt(Mid(CellName, i + 1))
                For j = 0 To i - 1
                    ColIndex = ColIndex * 26 + Asc(CellName(j)) - 64
                Next
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' 多线程处理数据导出功能
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OutPutDataToFile()
        ' Returns at once after starting the thread. The result arrives through SaveFinished, not
        ' through this call.
        IsPrintPreview = False
        '创建一个新线程：
        Dim newTh As New System.Threading.Thread(AddressOf ThreadOutputEiaDataToFile)
        ' Excel automation runs on a single-threaded apartment thread. The state is set before
        ' Start, because it cannot change once the thread is running.
        newTh.TrySetApartmentState(System.Threading.ApartmentState.STA)
        newTh.Start()
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' 多线程处理数据打印预览功能
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DataPrintPreview()
        If IsParInitialed = False Then
            MsgBox("参数未进行初始化！", MsgBoxStyle.Critical, "数据不能打印预览")
            SaveResults = False
            Exit Sub
        End If
        If IsRegisted = False Then
            MsgBox("当前为未注册版，打印预览功能被限制！" & vbCrLf & _
                   "请您及时填写注册信息完成注册以获得全部功能，本版免费注册，不收取任何费用。", MsgBoxStyle.Critical, "打印预览限制")
            SaveResults = False
            Exit Sub
        End If

        ' The worker reads this flag to force Excel output and to skip saving and the SaveFinished
        ' event.
        IsPrintPreview = True
        '创建一个新线程：
        Dim newTh As New System.Threading.Thread(AddressOf ThreadOutputEiaDataToFile)
        newTh.TrySetApartmentState(System.Threading.ApartmentState.STA)
        newTh.Start()
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' 构造函数
    ''' </summary>
    ''' <param name="FileName">导出文件名称</param>
    ''' <param name="DataType">导出数据类型:0,光度分析值;1,浓度值;2,全部</param>
    ''' <param name="FileType">导出文件类型：0，txt格式；1，xls格式</param>
    ''' <param name="IsIncludeTblTittle">是否包含列标题</param>
    ''' <param name="OtherInfos">其它信息</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal FileName As String, ByVal DataType As Integer, ByVal FileType As Integer, ByVal IsIncludeTblTittle As Boolean, ByVal OtherInfos() As String)
        pFileName = FileName
        pDataType = DataType
        pFileType = FileType
        pIsIncludeTblTittle = IsIncludeTblTittle
        pInfos = OtherInfos
        ' This is the only place the flag is set, so every constructed instance passes the
        ' worker's initialisation check.
        IsParInitialed = True
    End Sub

    ''' <summary>
    ''' 数据导出完成事件
    ''' </summary>
    ''' <param name="FileName">导出完成数据文件名称</param>
    ''' <param name="SaveSucessed">是否导出成功</param>
    ''' <remarks></remarks>
    Public Event SaveFinished(ByVal FileName As String, ByVal SaveSucessed As Boolean)

End Class
