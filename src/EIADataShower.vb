''' <summary>
''' A WinForms control that draws an 8-row by 12-column grid of values (rows A–H, columns 1–12) into
''' an off-screen bitmap and copies it to the screen. LoadSpecialColorSolution supplies text colours
''' and the cell lists for each role. LoadEiaData supplies the values and two threshold tests, and
''' DrawViewerWithData paints everything. Clicks go through DrawNormalCell and DrawdoubleData, which
''' repaint only the old and new selected cells. Resize must run before any drawing, because it
''' creates the bitmap and its Graphics and sets the cell size that every coordinate calculation
''' uses.
''' </summary>
Public Class EIADataShower
#Region "Class Variables"


    ''' <summary>
    ''' Each character is the header letter for one row index (0→A … 7→H), and it is also the first
    ''' half of a cell ID such as "C5" that is looked up in the role lists.
    ''' </summary>
    Private Const LeftHeadNameString As String = "ABCDEFGH"

    ''' <summary>
    ''' Raised after a click has moved the selection and SelectedCell has been updated, carrying the
    ''' original mouse arguments.
    ''' </summary>
    Public Event SelectCellChanged(ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event SelectCellDoublieClicked()

    ''' <summary>
    ''' Off-screen buffer that all drawing targets, and g draws into it; both are replaced on every
    ''' Resize and are Nothing until the first one.
    ''' </summary>
    Dim bmpBG As Bitmap
    Dim g As Graphics                   '画图对像
    ''' <summary>
    ''' True between LoadEiaData and ClearEiaData; while set, cells show their numeric values
    ''' instead of role labels.
    ''' </summary>
    Dim IsDataInitial As Boolean
    ''' <summary>
    ''' Cell-setting mode: role cells show their role name and unassigned cells are left blank.
    ''' </summary>
    Dim IsCellSettingStaus As Boolean = False
    ''' <summary>
    ''' Set in the constructor after InitializeComponent, so any Resize raised during designer setup
    ''' only builds the buffer and does not paint.
    ''' </summary>
    Dim IsComponentInitial As Boolean = False

    ''' <summary>
    ''' One grid position with its value; RowIndex is 0–7 and ColIndex is 0–11.
    ''' </summary>
    Public Structure stCellUnit
        Dim RowIndex As Integer
        Dim ColIndex As Integer
        Dim CellData As Double
    End Structure

    Public SelectedCell As stCellUnit
    ''' <summary>
    ''' Value grid indexed (row, column); the constructor allocates it as 8×12.
    ''' </summary>
    Dim EiaData(,) As Double
    ''' <summary>
    ''' Grid compared against the thresholds to choose text colour. The constructor points it at the
    ''' same array as EiaData, and LoadEiaData can replace it with a separate one.
    ''' </summary>
    Dim EiaLabelData(,) As Double

    ''' <summary>
    ''' Replaced on every Resize by the client size divided among 12 columns and 8 rows; these are
    ''' only the starting values.
    ''' </summary>
    Dim CellWidth As Integer = 60
    Dim CellHeight As Integer = 30
    Dim TopHeadHeight As Integer = 20       '顶部头的高度
    Dim LeftHeadWidth As Integer = 30       '左部头的宽度

    Dim HBgBrush As Brush = New SolidBrush(System.Drawing.SystemColors.Control)     '设置头的Brush
    Dim HFont As Font = Me.Font
    Dim HTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Black)              '文字Brush

    Dim DFont As Font = Me.Font

    ''' <summary>
    ''' Operator codes for the negative and positive tests, taken from the current solution and
    ''' later overwritten by LoadEiaData. 1 to 4 mean &gt;, &gt;=, &lt;, &lt;=, and 0 means no test.
    ''' </summary>
    Dim PcOperator As Int16 = SysMod.CurrentSolution.PositiveOperator
    Dim NcOperator As Int16 = SysMod.CurrentSolution.NegativeOperator

    Dim CutOff As Double

    Dim PositiveMinValue As Double
    Dim NegativeMaxValue As Double

    Dim DefaultsTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Black)
    Dim AbsTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Green)
    Dim PcTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Red)
    Dim NcTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Black)
    Dim StdTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Blue)
    Dim QCTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Blue)
    Dim CVTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Blue)

    Dim GrayTxtBrush As Brush = New SolidBrush(System.Drawing.Color.Orange)

    ''' <summary>
    ''' Comma-terminated lists of cell IDs for each role. The trailing comma lets the lookup for
    ''' "A1," miss "A10," or "A11,".
    ''' </summary>
    Public ABSList As String
    Public NCList As String
    Public PCList As String
    Public StdList As String
    Public QCList As String
    Public CVList As String

    Dim GridPen As Pen = System.Drawing.Pens.Gray

    Dim SelectedCellBgBrush As Brush = New SolidBrush(System.Drawing.Color.LightBlue)
    Dim NormalCellBgBrush As Brush = New SolidBrush(System.Drawing.Color.LightGray)

    ''' <summary>
    ''' Centres text both ways inside each cell rectangle; it is set in the constructor.
    ''' </summary>
    Dim DataStrFormat As New StringFormat

#End Region


#Region "Custom function Define"


    ''' <summary>
    ''' Colours arrive as packed ARGB integers. If anything in the Try fails, every text brush goes
    ''' back to its built-in colour, and the lists keep whatever was assigned before the failure.
    ''' </summary>
    Public Sub LoadSpecialColorSolution(ByVal IsForCellSetting As Boolean, ByVal AbsClr As Integer, ByVal PcClr As Integer, ByVal NcClr As Integer, ByVal GrayClr As Integer, ByVal StdClr As Integer, ByVal QCClr As Integer, ByVal CVClr As Integer, ByVal DefClr As Integer, ByVal ABSLst As String, ByVal StdLst As String, ByVal NCLst As String, ByVal PCLst As String, ByVal QCLst As String, ByVal CVLst As String)
        Try
            AbsTxtBrush = New SolidBrush(Color.FromArgb(AbsClr))
            PcTxtBrush = New SolidBrush(Color.FromArgb(PcClr))
            NcTxtBrush = New SolidBrush(Color.FromArgb(NcClr))
            GrayTxtBrush = New SolidBrush(Color.FromArgb(GrayClr))
            StdTxtBrush = New SolidBrush(Color.FromArgb(StdClr))
            QCTxtBrush = New SolidBrush(Color.FromArgb(QCClr))
            CVTxtBrush = New SolidBrush(Color.FromArgb(CVClr))
            DefaultsTxtBrush = New SolidBrush(Color.FromArgb(DefClr))

            ' A comma is appended to each list so that its last entry also ends in a comma and
            ' matches the "ID," pattern used when drawing.
            ABSList = ABSLst & ","
            ' Standard lists may separate entries with "|"; this turns them into commas. Group
            ' labels are written as "label:cell,cell", for example "1:A1,A2|2:B1".
            If InStr(StdLst, "|") <> 0 Then StdList = StdLst.Replace("|", ",") Else StdList = StdLst
            StdList = StdList & ","
            NCList = NCLst & ","
            PCList = PCLst & ","
            QCList = QCLst & ","
            CVList = CVLst & ","

            ' Only cell-setting mode repaints at once; otherwise the new colours show on the next
            ' full draw.
            IsCellSettingStaus = IsForCellSetting
            If IsCellSettingStaus = True Then
                DrawViewerWithData()
            End If
        Catch ex As Exception
            ' Fallback colours, matching the values the fields start with.
            AbsTxtBrush = New SolidBrush(Color.Green)
            PcTxtBrush = New SolidBrush(Color.Red)
            NcTxtBrush = New SolidBrush(Color.Black)
            StdTxtBrush = New SolidBrush(Color.Blue)
            DefaultsTxtBrush = New SolidBrush(Color.Black)
            QCTxtBrush = New SolidBrush(Color.Blue)
            CVTxtBrush = New SolidBrush(Color.Blue)
            GrayTxtBrush = New SolidBrush(Color.Orange)
        End Try
    End Sub



    ''' <summary>
    ''' The caller's arrays are stored as given, not copied, and the selection resets to A1. Both
    ''' arrays must be at least 8×12 for the drawing loops, and element (0,0) must exist.
    ''' </summary>
    Public Sub LoadEiaData(ByVal tmpEiaData(,) As Double, ByVal tmpEiaLabelData(,) As Double, ByVal PcOp As Integer, ByVal PcValue As Double, ByVal NcOp As Integer, ByVal NcValue As Double)
        EiaData = tmpEiaData
        EiaLabelData = tmpEiaLabelData
        Me.SelectedCell.RowIndex = 0
        Me.SelectedCell.ColIndex = 0
        Me.SelectedCell.CellData = tmpEiaData(0, 0)
        Me.PcOperator = PcOp
        Me.NcOperator = NcOp
        Me.PositiveMinValue = PcValue
        Me.NegativeMaxValue = NcValue
        IsDataInitial = True
        DrawViewerWithData()
    End Sub

    ''' <summary>
    ''' Zeroes the first 8×12 elements of both grids in place and turns off both threshold tests. It
    ''' does not repaint.
    ''' </summary>
    Public Sub ClearEiaData()
        Dim r, c As Integer
        For r = 0 To 7
            For c = 0 To 11
                EiaData(r, c) = 0
                EiaLabelData(r, c) = 0
            Next
        Next
        Me.SelectedCell.RowIndex = 0
        Me.SelectedCell.ColIndex = 0
        Me.SelectedCell.CellData = 0
        PcOperator = 0
        NcOperator = 0
        IsDataInitial = False
    End Sub

    Private Sub EIADataShower_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Paints the control background, the header cells and the grid lines into the buffer. Any
    ''' exception is swallowed, including one raised when g has not been created yet.
    ''' </summary>
    Private Sub DrawHeaderAndBackground()
#Region "画板初始化, 画头，画背景"
        Try
            Dim i As Integer
            g.Clear(System.Drawing.SystemColors.Control) '清空所有用System.Drawing.SystemColors.Control填充

            ' Fills the whole data area with the normal cell colour before the lines are drawn
            ' over it.
            g.FillRectangle(NormalCellBgBrush, LeftHeadWidth, TopHeadHeight, Me.Width - LeftHeadWidth, Me.Height - TopHeadHeight)

            Dim FilledRct As New System.Drawing.Rectangle(0, 0, LeftHeadWidth, TopHeadHeight) '新建一个矩形
            System.Windows.Forms.ControlPaint.DrawBorder3D(g, FilledRct, Windows.Forms.Border3DStyle.Raised) '画一个矩形 3D


            ' Column headers 1–12: each label is measured so it can be centred. For example, with
            ' CellWidth 60, a label 10 pixels wide in column 0 starts at x = 0*60 + 30 + 25 = 55.
            For i = 0 To 11
                Dim sz As System.Drawing.Size = System.Windows.Forms.TextRenderer.MeasureText(CStr(i + 1), HFont)
                System.Windows.Forms.ControlPaint.DrawBorder3D(g, i * CellWidth + LeftHeadWidth, 0, CellWidth, TopHeadHeight, Windows.Forms.Border3DStyle.Raised)
                g.DrawString(CStr(i + 1), HFont, HTxtBrush, CType(i * CellWidth + LeftHeadWidth + (CellWidth - sz.Width) / 2, Single), CType((TopHeadHeight - sz.Height) / 2, Single))
                ' The vertical line sits on the last pixel of each column, one pixel left of the
                ' next cell's origin.
                g.DrawLine(GridPen, (i + 1) * CellWidth + LeftHeadWidth - 1, TopHeadHeight, (i + 1) * CellWidth + LeftHeadWidth - 1, Me.Height)
            Next
            Dim t As String = LeftHeadNameString
            For i = 0 To 7
                Dim sz As System.Drawing.Size = System.Windows.Forms.TextRenderer.MeasureText(CStr(t.Chars(i)), HFont)
                System.Windows.Forms.ControlPaint.DrawBorder3D(g, 0, i * CellHeight + TopHeadHeight, LeftHeadWidth, CellHeight, Windows.Forms.Border3DStyle.Raised)
                g.DrawString(CStr(t.Chars(i)), HFont, HTxtBrush, CType((LeftHeadWidth - sz.Width) / 2, Single), CType(i * CellHeight + TopHeadHeight + (CellHeight - sz.Height) / 2, Single))
                g.DrawLine(GridPen, LeftHeadWidth, (i + 1) * CellHeight + TopHeadHeight - 1, Me.Width, (i + 1) * CellHeight + TopHeadHeight - 1)
            Next
        Catch ex As Exception
        End Try
#End Region
    End Sub

    ''' <summary>
    ''' Full repaint: the headers first, then every cell's text into the buffer, then the buffer
    ''' copied to the screen once at the end.
    ''' </summary>
    Public Sub DrawViewerWithData()
        ' 绘制表头表
        DrawHeaderAndBackground()

        Dim r, c As Integer
        Dim tmpStr As String = ""

        ' 绘制数组中的数
        Dim CellRect As New RectangleF(0, 0, CellWidth, CellHeight)

        For r = 0 To 7
            For c = 0 To 11
                Dim NewBrush As Brush = Nothing
                CellRect = New RectangleF(c * CellWidth + LeftHeadWidth, r * CellHeight + TopHeadHeight, CellWidth, CellHeight)
                ' Builds the lookup key, for example row 2, column 4 gives "C5,".
                Dim tmpCellID As String = LeftHeadNameString.Chars(r) & CStr(c + 1) & ","
                ' Roles are tested in a fixed order (PC, NC, standard, blank, QC, CV), so a cell
                ' listed under several roles takes the first match.
                If InStr(PCList, tmpCellID) > 0 Then
                    NewBrush = Me.PcTxtBrush
                    tmpStr = "PC"
                ElseIf InStr(NCList, tmpCellID) > 0 Then
                    NewBrush = Me.NcTxtBrush
                    tmpStr = "NC"
                ElseIf InStr(StdList, tmpCellID) > 0 Then
                    NewBrush = StdTxtBrush
                    ' Finds the group label before this cell. For StdList "1:A1,A2,2:B1," and key
                    ' "B1,", the key is at index 10, the nearest ':' before it is at 9 and the
                    ' comma before that is at 7. Mid then takes one character from position 9, so
                    ' the text is "STD:2".
                    Dim sequencePos As Integer = StdList.IndexOf(tmpCellID)
                    Dim betweenPos As Integer = StdList.LastIndexOf(":", sequencePos)
                    Dim lastPos As Integer = StdList.LastIndexOf(",", betweenPos)
                    tmpStr = "STD:" & Mid(StdList, lastPos + 2, betweenPos - lastPos - 1)
                ElseIf InStr(ABSList, tmpCellID) > 0 Then
                    NewBrush = Me.AbsTxtBrush
                    tmpStr = "Blank"
                ElseIf InStr(QCList, tmpCellID) > 0 Then
                    NewBrush = Me.QCTxtBrush
                    tmpStr = "QC"

                ElseIf InStr(CVList, tmpCellID) > 0 Then
                    NewBrush = Me.CVTxtBrush
                    tmpStr = "CV"

                Else
                    ' Unassigned cells get no text in cell-setting mode.
                    If Me.IsCellSettingStaus = True Then
                        NewBrush = Me.NcTxtBrush
                        tmpStr = ""
                        Continue For
                    End If

                    ' The negative test runs first and the positive test second, so a value that
                    ' passes both is drawn in the PC colour.
                    If Me.PcOperator > 0 OrElse Me.NcOperator > 0 Then
                        ' Example with NC test 3 (<) at 0.1 and PC test 1 (>) at 0.5: a label of
                        ' 0.05 is drawn in the NC colour, 0.7 in the PC colour, and 0.3 matches
                        ' neither and falls to the gray brush.
                        Select Case Me.NcOperator
                            Case 1
                                If Me.EiaLabelData(r, c) > Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                            Case 2
                                If Me.EiaLabelData(r, c) >= Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                            Case 3
                                If Me.EiaLabelData(r, c) < Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                            Case 4
                                If Me.EiaLabelData(r, c) <= Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                            Case 0
                                If NewBrush Is Nothing Then NewBrush = Me.DefaultsTxtBrush
                        End Select

                        Select Case Me.PcOperator
                            Case 1
                                If Me.EiaLabelData(r, c) > Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                            Case 2
                                If Me.EiaLabelData(r, c) >= Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                            Case 3
                                If Me.EiaLabelData(r, c) < Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                            Case 4
                                If Me.EiaLabelData(r, c) <= Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                            Case 0
                                If NewBrush Is Nothing Then NewBrush = Me.DefaultsTxtBrush
                        End Select
                        ' Reached when at least one test is active and no active test matched.
                        If NewBrush Is Nothing Then NewBrush = GrayTxtBrush

                    Else
                        NewBrush = Me.DefaultsTxtBrush
                    End If
                End If

                ' Once data is loaded the number replaces the role label, but the role's colour is
                ' kept.
                If Me.IsDataInitial = True Then
                    tmpStr = EiaData(r, c).ToString("0.000")
                    ' Keeps the text within six characters. 1234.5678 becomes "1234.568" and is
                    ' cut to "1234.5"; 1234567 becomes "1234567.000", which is over the limit and
                    ' shown as "12345*".
                    If EiaData(r, c) > 999999 Then
                        tmpStr = Microsoft.VisualBasic.Left(tmpStr, 5) & "*"
                    Else
                        If tmpStr.Length > 6 Then tmpStr = Microsoft.VisualBasic.Left(tmpStr, 6)
                    End If
                End If
                g.DrawString(tmpStr, DFont, NewBrush, CellRect, DataStrFormat)
            Next
        Next

        ' The screen is updated by one copy of the finished buffer rather than by drawing each
        ' cell on screen.
        Using cg As Graphics = Me.CreateGraphics
            cg.DrawImage(bmpBG, 0, 0)
        End Using
    End Sub

    ''' <summary>
    ''' Clears a formerly selected cell back to the normal look and redraws its content.
    ''' </summary>
    Private Sub DrawNormalCell(ByVal CU As stCellUnit)
        g.FillRectangle(NormalCellBgBrush, CU.ColIndex * CellWidth + LeftHeadWidth, CU.RowIndex * CellHeight + TopHeadHeight, CellWidth, CellHeight)
        ' The border is offset one pixel up and left so it lands on the grid lines shared with the
        ' neighbouring cells.
        g.DrawRectangle(GridPen, CU.ColIndex * CellWidth + LeftHeadWidth - 1, CU.RowIndex * CellHeight - 1 + TopHeadHeight, CellWidth, CellHeight)
        DrawdoubleData(CU)
    End Sub

    ''' <summary>
    ''' Draws the text for a single cell, using the same colour and label rules as the full repaint.
    ''' </summary>
    Private Sub DrawdoubleData(ByVal CU As stCellUnit)
        ' Any runtime error, such as an index outside the grid, skips to the end and leaves the
        ' cell without text.
        On Error GoTo SkipCell
        Dim ValueRect As RectangleF
        Dim valueStr As String = Nothing
        Dim SpecID As String
        Dim NewBrush As Brush = Nothing
        ValueRect = New RectangleF(CU.ColIndex * CellWidth + LeftHeadWidth, CU.RowIndex * CellHeight + TopHeadHeight, CellWidth, CellHeight)
        SpecID = LeftHeadNameString.Chars(CU.RowIndex) & CStr(CU.ColIndex + 1) & ","
        If InStr(PCList, SpecID) > 0 Then
            NewBrush = Me.PcTxtBrush
            valueStr = "PC"
        ElseIf InStr(NCList, SpecID) > 0 Then
            NewBrush = Me.NcTxtBrush
            valueStr = "NC"
        ElseIf InStr(StdList, SpecID) > 0 Then
            NewBrush = StdTxtBrush
            Dim sequencePos As Integer = StdList.IndexOf(SpecID)
            Dim betweenPos As Integer = StdList.LastIndexOf(":", sequencePos)
            Dim lastPos As Integer = StdList.LastIndexOf(",", betweenPos)
            valueStr = "STD:" & Mid(StdList, lastPos + 2, betweenPos - lastPos - 1)
        ElseIf InStr(ABSList, SpecID) > 0 Then
            NewBrush = Me.AbsTxtBrush
            valueStr = "Blank"
        ElseIf InStr(QCList, SpecID) > 0 Then
            NewBrush = Me.QCTxtBrush
            valueStr = "QC"

        ElseIf InStr(CVList, SpecID) > 0 Then
            NewBrush = Me.CVTxtBrush
            valueStr = "CV"
        Else
            If Me.IsCellSettingStaus = True Then
                NewBrush = Me.NcTxtBrush
                valueStr = ""
                Exit Sub
            End If
            If Me.PcOperator > 0 OrElse Me.NcOperator > 0 Then
                Select Case Me.NcOperator
                    Case 1
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) > Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                    Case 2
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) >= Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                    Case 3
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) < Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                    Case 4
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) <= Me.NegativeMaxValue Then NewBrush = NcTxtBrush
                    Case 0
                        If NewBrush Is Nothing Then NewBrush = Me.DefaultsTxtBrush
                End Select

                Select Case Me.PcOperator
                    Case 1
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) > Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                    Case 2
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) >= Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                    Case 3
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) < Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                    Case 4
                        If Me.EiaLabelData(CU.RowIndex, CU.ColIndex) <= Me.PositiveMinValue Then NewBrush = Me.PcTxtBrush
                    Case 0
                        If NewBrush Is Nothing Then NewBrush = Me.DefaultsTxtBrush
                End Select
                If NewBrush Is Nothing Then NewBrush = GrayTxtBrush

            Else
                NewBrush = Me.DefaultsTxtBrush
            End If
        End If

        ' Unlike the full repaint, the text comes from CU.CellData, while the overflow test reads
        ' the grid itself.
        If Me.IsDataInitial = True Then
            valueStr = CU.CellData.ToString("0.000")
            If EiaData(CU.RowIndex, CU.ColIndex) > 999999 Then
                valueStr = Microsoft.VisualBasic.Left(valueStr, 5) & "*"
            Else
                If valueStr.Length > 6 Then valueStr = Microsoft.VisualBasic.Left(valueStr, 6)
            End If
        ElseIf Me.IsCellSettingStaus = False Then
            ' With no data loaded and cell-setting mode off, nothing is drawn, so the cell shows
            ' only its background.
            Exit Sub
        End If
        g.DrawString(valueStr, DFont, NewBrush, ValueRect, DataStrFormat)
SkipCell:
    End Sub

    '选择单元格
    Private Sub EIADataShower_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
#Region "选择单元"
        '清除前一个所选单元的状态
        DrawNormalCell(Me.SelectedCell)

        '取得现在所选单元的位置
        Dim LastCell As stCellUnit = Me.SelectedCell
        ' Integer division maps a pixel to a cell. With LeftHeadWidth 30 and CellWidth 60, x = 100
        ' gives (100 - 30) \ 60 = 1, which is column 2. Because \ truncates toward zero, header
        ' pixels within one cell of the grid map to index 0.
        Try
            Me.SelectedCell.ColIndex = (e.X - LeftHeadWidth) \ CellWidth
            Me.SelectedCell.RowIndex = (e.Y - TopHeadHeight) \ CellHeight
            ' If the index falls outside the array, the previous selection stays.
            Me.SelectedCell.CellData = EiaData(Me.SelectedCell.RowIndex, Me.SelectedCell.ColIndex)
        Catch ex As Exception
            ' Restores both indices together, because one of them may already have been changed
            ' before the array access failed.
            Me.SelectedCell = LastCell
        End Try

        '设置现在所选单元的状态
        g.FillRectangle(SelectedCellBgBrush, Me.SelectedCell.ColIndex * CellWidth + LeftHeadWidth, Me.SelectedCell.RowIndex * CellHeight + TopHeadHeight, CellWidth, CellHeight)
        ' The sunken border and blue fill mark the selection. They are drawn before the text so
        ' the value stays visible on top.
        ControlPaint.DrawBorder3D(g, Me.SelectedCell.ColIndex * CellWidth + LeftHeadWidth, Me.SelectedCell.RowIndex * CellHeight + TopHeadHeight, CellWidth, CellHeight, Windows.Forms.Border3DStyle.SunkenInner)
        ' Raised before the selected cell's text is redrawn and before the buffer reaches the
        ' screen.
        RaiseEvent SelectCellChanged(e)
        DrawdoubleData(Me.SelectedCell)
        Using cg As Graphics = Me.CreateGraphics
            cg.DrawImage(bmpBG, 0, 0)
        End Using
#End Region
    End Sub

    ''' <summary>
    ''' Carries no position, so handlers read SelectedCell, which holds the cell chosen by the
    ''' preceding click.
    ''' </summary>
    Private Sub EIADataShower_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        RaiseEvent SelectCellDoublieClicked()
    End Sub

    ''' <summary>
    ''' Only copies the buffer; Paint never redraws cells itself.
    ''' </summary>
    Private Sub EIADataShower_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawImage(bmpBG, 0, 0)
    End Sub

    Private Sub EIADataShower_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
#Region "自定义函数"
        ' A new buffer is created on every resize, so the plate is drawn again: the values once
        ' data is loaded or the roles in cell-setting mode, else the header and background.
        If g IsNot Nothing Then g.Dispose()
        If bmpBG IsNot Nothing Then bmpBG.Dispose()
        ' The buffer matches the control's full size, so the header and grid offsets map directly
        ' onto it.
        bmpBG = New Bitmap(Me.Width, Me.Height)       '新建一个与窗体等大的内存图  
        g = Graphics.FromImage(bmpBG)                 '定义画板大小为BackImage
        ' For example, a control 750 wide and 260 high gives cells of (750 - 30) \ 12 = 60 by (260
        ' - 20) \ 8 = 30. Leftover pixels stay at the right and bottom edges.
        CellWidth = (Me.Width - LeftHeadWidth) \ 12
        CellHeight = (Me.Height - TopHeadHeight) \ 8
        If IsComponentInitial = True Then
            If IsDataInitial OrElse IsCellSettingStaus Then DrawViewerWithData() Else DrawHeaderAndBackground()
        End If
#End Region

    End Sub

    ''' <summary>
    ''' Set-up order matters: InitializeComponent may raise Resize, which creates g and the bitmap.
    ''' IsComponentInitial is set afterwards, so that early Resize does not paint.
    ''' </summary>
    Sub New()
        InitializeComponent()
        IsComponentInitial = True

        DataStrFormat.Alignment = StringAlignment.Center
        DataStrFormat.LineAlignment = StringAlignment.Center

        ' Gives the grids their 8×12 size before any data is loaded, so ClearEiaData and the
        ' drawing loops have elements to read.
        Me.EiaData = New Double(7, 11) {}
        ' Both fields now refer to the same array, so until LoadEiaData supplies separate arrays
        ' the colour tests compare the displayed values themselves.
        Me.EiaLabelData = Me.EiaData
    End Sub
#End Region

End Class
