''' <summary>
''' Plots a fitted standard curve and its data points into an off-screen bitmap that the Paint
''' handler copies to the control. LoadCurveData pulls coefficients, points and labels from
''' ModCalculate, derives axis ranges and grid steps through GetGridSet, sets pixel scales and the
''' origin, then picks a plotting routine by the current solution's fitting method. Each plotting
''' routine clears the bitmap and calls DrawAxisex, which leaves the graphics translated to the
''' origin. It then draws in that frame with Y negated, because screen Y grows downward. Resize
''' rebuilds the bitmap at the new size and redraws either the fitted chart or a fixed default
''' frame, and SaveImg writes that same bitmap to a file.
''' </summary>
Public Class CurveShower
#Region "内部变量"
    '定义常量
    Private Margin_Top, Margin_Bottom, Margin_Left, Margin_Right As Integer '定义边缘空大小
    ''' <summary>
    ''' Pixel distance between successive samples when polynomial and logistic curves are drawn as
    ''' joined segments.
    ''' </summary>
    Private Const DrawStep As Integer = 10  '绘制曲线时步长

    '定义内部变量
    Private MinValueX, MaxValueX, MinValueY, MaxValueY As Single '定义各个轴的取值范围
    Private GridX, GridY As Single '定义各个轴栅格刻度的大小
    ''' <summary>
    ''' Grid-cell indices where each axis starts and ends relative to the origin; a negative start
    ''' means the axis extends below zero.
    ''' </summary>
    Private StartUnitX, EndUnitX, StartUnitY, EndUnitY As Integer '各个轴的格数
    ''' <summary>
    ''' Pixel position of the data origin on the bitmap; DrawAxisex translates the graphics here, so
    ''' plotting uses origin-relative coordinates.
    ''' </summary>
    Private OriginPoint As PointF '定义原点
    ''' <summary>
    ''' Pixels per data unit, so a value v lands v*Scale pixels from the origin.
    ''' </summary>
    Private ScaleX, ScaleY As Single  '每个轴的缩放值

    '定义曲线参数，用于保存拟合得到的各个参数
    Private a() As Double
    Private Data() As PointF  'Point array

    '用于界面上显示的各个参数（文字类）
    Public strTittle As String 'Chart Tittle
    Public strGongShi As String '公式
    Public strGongShiMemo As String '公式说明
    Public strR2 As String '相关系数
    Public strAxisNameX As String  'X轴单位
    Public strAxisNameY As String  'Y轴单位

    '用于界面上显示的各个对象
    Private bmpBG As Bitmap '纪录背景图片
    Private AxisPen As Pen
    Private GridPen As Pen
    Private LinePen As Pen
    Private PointPen As Pen
    Private TittleFont As Font
    Private txtFont As Font

    ''' <summary>
    ''' When set, DrawDefaultBg returns without drawing; LoadCurveData clears it if loading or
    ''' drawing throws.
    ''' </summary>
    Private IsDataInitial As Boolean
    Private IsComponentInitial As Boolean
#End Region
#Region "内部函数"
    '计算某个X值用多项式函数计算得到的Y值
    Private Function Get_Polynomial_Y(ByVal X_Value As Single) As Single
        On Error Resume Next
        Dim i As Integer
        Get_Polynomial_Y = 0
        ' a(i) multiplies X^i, so a(0) is the constant term; for a = {1, 2, 3} and X = 2 the sum
        ' is 1 + 4 + 12 = 17.
        For i = 0 To a.Length - 1
            Get_Polynomial_Y = Get_Polynomial_Y + a(i) * (X_Value ^ i)
        Next
    End Function
    '计算某个X值用一元线性函数计算得到的Y值
    Private Function Get_Line_Y(ByVal X_Value As Single) As Single
        ' a(0) is the intercept and a(1) the slope; a = {0.5, 2} and X = 3 give 6.5.
        Return a(1) * X_Value + a(0)
    End Function

    '计算某个X值用Logistic函数计算得到的Y值
    Private Function Get_Logistic_Y(ByVal X_Value As Single, Optional ByVal IsA As Boolean = True) As Single
        ' y=d+(a-d)/(1+(x/c)^b)
        ' a=p(1), b=p(2), c=p(3), d=p(4)
        On Error Resume Next
        If IsA Then
            ' This form reads a(1) to a(4) and ignores a(0); at X = a(4) the exponential is 1,
            ' giving a(1) + a(3)/2.
            Get_Logistic_Y = a(1) + a(3) / (1 + Math.Exp(-a(2) * (X_Value - a(4))))
        Else
            ' At X = a(3) the power term is 1, so Y sits halfway between a(1) and a(4); a(1) = 2
            ' and a(4) = 0 give 1.
            Get_Logistic_Y = (a(1) - a(4)) / (1 + (X_Value / a(3)) ^ a(2)) + a(4)
        End If
    End Function
    '画直线
    Private Sub MyDrawLine()
        On Error Resume Next
        Dim PointA, PointB As PointF
        Dim g As Graphics = Graphics.FromImage(bmpBG)
        g.Clear(Color.LightGray)   '清除背景
        ' DrawAxisex leaves g translated to OriginPoint, so the points below are origin-relative.
        Call DrawAxisex(g)
        ' A straight line needs only two end points, taken at the data's smallest and largest X.
        PointA.X = MinValueX * ScaleX : PointA.Y = -Get_Line_Y(MinValueX) * ScaleY
        PointB.X = MaxValueX * ScaleX : PointB.Y = -Get_Line_Y(MaxValueX) * ScaleY
        g.DrawLine(LinePen, PointA, PointB)
        Dim i As Integer
        For i = 0 To Data.Length - 1
            PointA.X = Data(i).X * ScaleX : PointA.Y = -Data(i).Y * ScaleY
            ' Each data point gets a 4x4 pixel square centred on it.
            g.DrawRectangle(PointPen, PointA.X - 2, PointA.Y - 2, 4, 4)
        Next
        g.ResetTransform()
        g.Dispose()
        ' Refresh raises Paint, which copies the finished bitmap to the screen.
        Me.Refresh()
    End Sub

    '画多项式曲线
    Private Sub MyDrawPolynomialCurve()
        On Error Resume Next
        Dim PointA, PointB As PointF
        Dim g As Graphics = Graphics.FromImage(bmpBG)
        g.Clear(Color.LightGray)   '清除背景
        Call DrawAxisex(g)
        PointA.X = MinValueX * ScaleX : PointA.Y = -Get_Polynomial_Y(MinValueX) * ScaleY
        Dim i As Integer
        ' i walks pixel columns every DrawStep pixels, and i/ScaleX turns each back into a data X;
        ' with ScaleX = 5 and X from 0 to 100 the curve is sampled at X = 0, 2, 4 ... 100. If the
        ' span is not a multiple of DrawStep, the last segment stops short of MaxValueX.
        For i = PointA.X To MaxValueX * ScaleX Step DrawStep
            PointB.X = i : PointB.Y = -Get_Polynomial_Y(i / ScaleX) * ScaleY
            g.DrawLine(LinePen, PointA, PointB)
            PointA = PointB
        Next
        For i = 0 To Data.Length - 1
            PointA.X = Data(i).X * ScaleX : PointA.Y = -Data(i).Y * ScaleY
            g.DrawRectangle(PointPen, PointA.X - 2, PointA.Y - 2, 4, 4)
        Next
        g.ResetTransform()
        g.Dispose()
        Me.Refresh()
    End Sub

    '画logistic曲线
    Private Sub MyDrawLogisticCurve(ByVal IsLogisticA As Boolean)
        On Error Resume Next
        Dim PointA, PointB As PointF
        Dim g As Graphics = Graphics.FromImage(bmpBG)
        g.Clear(Color.LightGray)   '清除背景
        Call DrawAxisex(g)
        PointA.X = MinValueX * ScaleX : PointA.Y = -Get_Logistic_Y(MinValueX, IsLogisticA) * ScaleY
        Dim i As Integer
        ' Sampled as in the polynomial routine; IsLogisticA picks the formula in Get_Logistic_Y.
        For i = PointA.X To MaxValueX * ScaleX Step DrawStep
            PointB.X = i : PointB.Y = -Get_Logistic_Y(i / ScaleX, IsLogisticA) * ScaleY
            g.DrawLine(LinePen, PointA, PointB)
            PointA = PointB
        Next
        For i = 0 To Data.Length - 1
            PointA.X = Data(i).X * ScaleX : PointA.Y = -Data(i).Y * ScaleY
            g.DrawRectangle(PointPen, PointA.X - 2, PointA.Y - 2, 4, 4)
        Next
        g.ResetTransform()
        g.Dispose()
        Me.Refresh()
    End Sub
#End Region
#Region "界面事件"

    '主函数
    Private Sub CurveShower_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawImage(bmpBG, 0, 0)
    End Sub

    '主函数
    Private Sub CurveShower_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If bmpBG IsNot Nothing Then bmpBG.Dispose()
        ' The new bitmap covers the whole control, margins included; the chart is redrawn rather
        ' than stretched because scales and origin depend on the size.
        bmpBG = New Bitmap(Me.Width, Me.Height)
        If IsDataFitted Then
            Call LoadCurveData()
        Else
            Call DrawDefaultBg()
        End If
    End Sub
#End Region
#Region "公共函数"
    '加载数据
    Public Sub LoadCurveData()
        Dim i, YLabelWidth, UnitCount As Integer
        Dim g As Graphics
        Try
            If IsDataFitted = False Then Call DrawDefaultBg() : Exit Sub
            a = ModCalculate.a
            Data = ModCalculate.FittingData
            strTittle = CurrentSolutionName
            strGongShi = ModCalculate.GongShi
            strGongShiMemo = ModCalculate.GongShiMemo
            strR2 = "R2=" & Math.Round(ModCalculate.R2, 5)
            strAxisNameX = ModCalculate.AxisNameX
            strAxisNameY = ModCalculate.AxisNameY


            ' Fewer than two coefficients cannot describe even a line, so the routine returns and
            ' the bitmap keeps its previous contents.
            If a.Length < 2 Then
                Exit Sub  '数据出错，在初始化时可能出现数据未生成的现象
            End If

            ' Extents come from one pass over the points; with no points, X defaults to 0..3 and Y
            ' to 0..100.
            If Data.Length > 0 Then
                '计算Max Min Value
                MaxValueX = Data(0).X : MinValueX = Data(0).X
                MaxValueY = Data(0).Y : MinValueY = Data(0).Y

                For i = 1 To Data.Length - 1
                    If Data(i).X > MaxValueX Then MaxValueX = Data(i).X
                    If Data(i).X < MinValueX Then MinValueX = Data(i).X
                    If Data(i).Y > MaxValueY Then MaxValueY = Data(i).Y
                    If Data(i).Y < MinValueY Then MinValueY = Data(i).Y
                Next
            Else '赋默认值
                MaxValueX = 3
                MinValueX = 0
                MaxValueY = 100
                MinValueY = 0
            End If

            g = Graphics.FromImage(bmpBG)

            '计算各个轴的大小
            If MinValueY >= 0 Then '都是正数
                ' All values non-negative: the axis runs from cell 0 up to UnitCount, with the
                ' origin on the bottom margin.
                GetGridSet(MaxValueY, GridY, UnitCount)
                ScaleY = (Me.Height - Margin_Top - Margin_Bottom) / (GridY * UnitCount)
                OriginPoint.Y = Me.Height - Margin_Bottom

                StartUnitY = 0
                EndUnitY = UnitCount
                ' The widest Y label is at the far end of the axis; its width may widen the left
                ' margin below.
                YLabelWidth = g.MeasureString(GridY * EndUnitY, txtFont).Width
            ElseIf MaxValueY < 0 Then '都是负数
                ' All values negative: the grid is sized from the minimum's magnitude and the
                ' origin sits on the top margin.
                GetGridSet(-MinValueY, GridY, UnitCount)
                ScaleY = (Me.Height - Margin_Top - Margin_Bottom) / (GridY * UnitCount)
                OriginPoint.Y = Margin_Top
                StartUnitY = -UnitCount
                EndUnitY = 0
                YLabelWidth = g.MeasureString(GridY * StartUnitY, txtFont).Width
            Else
                ' Mixed signs: the larger-magnitude side sets the step, the other side is rounded
                ' outward to whole cells, and UnitCount becomes the total. For Y from -20 to 80,
                ' GetGridSet(80) gives GridY 10 and 9 cells, StartUnitY = Floor(-2) = -2, and
                ' UnitCount becomes 11.
                If MaxValueY > -MinValueY Then
                    GetGridSet(MaxValueY, GridY, UnitCount)
                    StartUnitY = Math.Floor(MinValueY / GridY)
                    EndUnitY = UnitCount
                    UnitCount = EndUnitY - StartUnitY   '新的意义
                    YLabelWidth = g.MeasureString(GridY * EndUnitY, txtFont).Width
                Else
                    GetGridSet(-MinValueY, GridY, UnitCount)
                    StartUnitY = -UnitCount
                    EndUnitY = Math.Ceiling(MaxValueY / GridY)
                    UnitCount = EndUnitY - StartUnitY   '新的意义
                    YLabelWidth = g.MeasureString(GridY * StartUnitY, txtFont).Width
                End If
                'StartUnitY,EndUnitY已经有
                ScaleY = (Me.Height - Margin_Top - Margin_Bottom) / (GridY * UnitCount)
                ' StartUnitY is zero or negative, so the origin rises from the bottom margin by
                ' the cells below zero, two cells in the -20..80 example.
                OriginPoint.Y = ScaleY * StartUnitY * GridY + Me.Height - Margin_Bottom
            End If

            ' The left margin only grows, and it is set before ScaleX so the plot width accounts
            ' for it.
            If YLabelWidth > Margin_Left Then Margin_Left = YLabelWidth
            g.Dispose()

            '加载X节点数据
            If MinValueX >= 0 Then
                GetGridSet(MaxValueX, GridX, UnitCount)
                ScaleX = (Me.Width - Margin_Left - Margin_Right) / (GridX * UnitCount)
                StartUnitX = 0
                EndUnitX = UnitCount
                OriginPoint.X = Margin_Left
            ElseIf MaxValueX < 0 Then
                ' GetGridSet takes the magnitude itself, so the negative MinValueX gives the same
                ' grid as its absolute value.
                GetGridSet(MinValueX, GridX, UnitCount)
                ScaleX = (Me.Width - Margin_Left - Margin_Right) / (GridX * UnitCount)
                OriginPoint.X = Me.Width - Margin_Right
                StartUnitX = -UnitCount
                EndUnitX = 0
            Else
                If MaxValueX > -MinValueX Then
                    GetGridSet(MaxValueX, GridX, UnitCount)
                    StartUnitX = Math.Floor(MinValueX / GridX)
                    EndUnitX = UnitCount
                    UnitCount = EndUnitX - StartUnitX '新的意义
                Else
                    GetGridSet(-MinValueX, GridX, UnitCount)
                    StartUnitX = -UnitCount
                    EndUnitX = Math.Ceiling(MaxValueX / GridX)
                    UnitCount = EndUnitX - StartUnitX '新的意义
                End If
                'StartUnitX EndUnitX 已经有
                ScaleX = (Me.Width - Margin_Left - Margin_Right) / (GridX * UnitCount)
                ' StartUnitX is zero or negative, so the origin shifts right of the left margin by
                ' the width of the negative cells.
                OriginPoint.X = Margin_Left - ScaleX * StartUnitX * GridX
            End If

            ' The fitting method decides how the coefficients in a are read; M_None leaves the
            ' bitmap untouched.
            Select Case CurrentSolution.DataFitting  '首先判断图像种类
                Case enuCalMethod.M_None
                ' Linear and LogitLog fits are both drawn as a straight line from a(0) and a(1).
                Case enuCalMethod.M_Linear, enuCalMethod.M_LogitLog
                    Call MyDrawLine()
                Case enuCalMethod.M_Polynomial_A, enuCalMethod.M_Polynomial_B
                    Call MyDrawPolynomialCurve()
                Case enuCalMethod.M_4PL_A '认为Logistice_A可以用Logistice进行拟合
                    Call MyDrawLogisticCurve(True)
                Case enuCalMethod.M_4PL_B
                    Call MyDrawLogisticCurve(False)
            End Select
        Catch ex As Exception
            IsDataInitial = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "数据错误")
        End Try
    End Sub

    Private Sub DrawDefaultBg()
        On Error Resume Next
        If IsDataInitial Then Exit Sub
        '默认情况下的数据
        MaxValueX = 100 : MinValueX = 0 : MaxValueY = 100 : MinValueY = 0
        ' The default frame uses fixed 0..100 ranges with the origin at the plot area's
        ' bottom-left corner.
        OriginPoint.X = Margin_Left : OriginPoint.Y = Me.Height - Margin_Bottom
        Dim g As Graphics
        g = Graphics.FromImage(bmpBG)
        g.Clear(Color.LightGray)
        strTittle = "标准曲线"
        g.DrawString(strTittle, TittleFont, Brushes.Black, (Me.Width - g.MeasureString(strTittle, TittleFont).Width) / 2, (Margin_Top - TittleFont.Height) / 2)
        g.TranslateTransform(OriginPoint.X, OriginPoint.Y)
        ' After the translation, upward distances are negative Y values, hence the negative ends
        ' of vertical lines.
        g.DrawLine(AxisPen, New Point(0, 0), New Point(0, Margin_Bottom - Me.Height + Margin_Top))
        g.DrawLine(AxisPen, New Point(0, 0), New Point(Me.Width - Margin_Left - Margin_Right, 0))
        g.DrawString(strAxisNameX, txtFont, Brushes.Black, Me.Width - OriginPoint.X - Margin_Right - g.MeasureString(strAxisNameX, txtFont).Width, -txtFont.Height)
        ' Margin_Top - OriginPoint.Y in translated coordinates is the top margin on the bitmap.
        g.DrawString(strAxisNameY, txtFont, Brushes.Black, 0, Margin_Top - OriginPoint.Y)
        Dim TmpX, TmpY, Count As Integer
        ' Grid lines fall at each fifth of the plot, labelled 0 to 80 in steps of 20 on both axes.
        For Count = 0 To 4
            TmpX = (Me.Width - Margin_Left - Margin_Right) * Count / 5
            TmpY = (Me.Height - Margin_Top - Margin_Bottom) * Count / 5
            g.DrawLine(GridPen, New Point(TmpX, 0), New Point(TmpX, Margin_Bottom - Me.Height + Margin_Top)) '竖线
            g.DrawLine(GridPen, New Point(0, -TmpY), New Point(Me.Width - Margin_Left - Margin_Right, -TmpY))
            Dim str As String = 20 * Count
            g.DrawString(str, txtFont, Brushes.Black, TmpX - g.MeasureString(str, txtFont).Width / 2, 0)
            g.DrawString(str, txtFont, Brushes.Black, -g.MeasureString(str, txtFont).Width, -TmpY - txtFont.Height / 2)
        Next
        g.Dispose()
        Me.Refresh()
    End Sub

    Public Function SaveImg(ByVal Fn As String) As Boolean
        Try
            Dim tmpSplit() As String, strType As String
            ' The format comes from the text after the last dot, in upper case; a name without a
            ' dot uses the whole name.
            tmpSplit = Fn.Split(".")
            strType = tmpSplit(tmpSplit.Length - 1)
            strType = strType.ToUpper
            Select Case strType
                Case "JPG", "JPEG"
                    bmpBG.Save(Fn, Imaging.ImageFormat.Jpeg)
                Case "BMP"
                    bmpBG.Save(Fn, Imaging.ImageFormat.Bmp)
                Case "PNG"
                    bmpBG.Save(Fn, Imaging.ImageFormat.Png)
                Case "TIF", "TIFF"
                    bmpBG.Save(Fn, Imaging.ImageFormat.Tiff)
                Case "GIF"
                    bmpBG.Save(Fn, Imaging.ImageFormat.Gif)
                Case Else
                    ' The Catch below turns this into a message box and a False result.
                    Throw New NotSupportedException("不支持此文件格式！")
            End Select
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "图像保存出错")
            Return False
        End Try
    End Function

#End Region

    Sub New()
        ' Pens, fonts and margins come first, so the Resize that InitializeComponent raises can draw.
        AxisPen = New Pen(Color.Black, 2)
        GridPen = New Pen(Color.DarkGray, 1)
        LinePen = New Pen(Color.Blue, 2)
        PointPen = New Pen(Color.Red, 2)
        TittleFont = New Font("宋体", 14, FontStyle.Bold)
        txtFont = New Font("宋体", 10)
        ' The top margin holds the title and two text lines (formula and R2) as DrawAxisex stacks
        ' them; the bottom margin holds X labels and the footer.
        Margin_Top = TittleFont.Height + 2 * txtFont.Height + 20
        Margin_Bottom = 2 * txtFont.Height + 20
        Margin_Left = 40
        Margin_Right = 20
        InitializeComponent()
    End Sub

#Region " 成员函数 "
    ''' <summary>
    ''' 这个函数很有用
    ''' </summary>
    Private Sub GetGridSet(ByVal MaxValue As Double, ByRef unit As Double, ByRef Count As Integer)
        ' Picks a grid step and cell count covering MaxValue from the leading digit and exponent
        ' of its scientific-notation text. Errors are swallowed, leaving unit and Count unchanged.
        Try
            If MaxValue < 0 Then MaxValue = -MaxValue
            ' The "E" format gives one digit, six decimals and a three-digit exponent: 80 becomes
            ' 8.000000E+001, so Mid from character 9 is E+001.
            Dim strValue As String = Format(MaxValue, "E")
            Count = CInt("" & strValue(0)) + 1
            If Count < 6 Then
                ' For 30 the leading digit is 3, so unit is 0.5E+001 = 5 and Count is 30/5 + 1 =
                ' 7, a grid reaching 35.
                unit = CDbl("0.5" & Mid(strValue, 9))
                Count = (MaxValue / unit) + 1
            Else
                ' For 80 the leading digit is 8, so unit is 1.0E+001 = 10 and Count stays 9, a
                ' grid reaching 90.
                unit = CDbl("1.0" & Mid(strValue, 9))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DrawAxisex(ByRef g As Graphics)
        g.DrawString(strTittle, TittleFont, Brushes.Black, Margin_Left, 10)
        g.DrawString(strGongShi, txtFont, Brushes.Black, Margin_Left, TittleFont.Height + 10)
        g.DrawString(strR2, txtFont, Brushes.Black, Margin_Left, txtFont.Height + TittleFont.Height + 10)
        ' Footer with the current time, the application's major.minor version and an unregistered
        ' suffix when IsRegisted is false, centred under the plot.
        Dim str As String = Now.ToString & " " & "Created by 酶免助手V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor _
        & IIf(IsRegisted, "", "(未注册)")
        g.DrawString(str, txtFont, Brushes.Black, (Me.Width - Margin_Left - Margin_Right - g.MeasureString(str, txtFont).Width) / 2 + Margin_Left, Me.Height - txtFont.Height - 10)
        ' The translation stays on g after return; the plotting routines rely on it and reset it
        ' themselves.
        g.TranslateTransform(OriginPoint.X, OriginPoint.Y)
        Dim strX As String = "0", strY As String
        Dim xi, yi As Integer
        ' The Y axis spans cells StartUnitY to EndUnitY; the X axis runs from the first X cell to
        ' the right margin.
        g.DrawLine(AxisPen, New Point(0, -StartUnitY * GridY * ScaleY), New Point(0, -EndUnitY * GridY * ScaleY))
        g.DrawLine(AxisPen, New Point(ScaleX * GridX * StartUnitX, 0), New Point(Me.Width - Margin_Right - OriginPoint.X, 0))
        g.DrawString(strAxisNameX, txtFont, Brushes.Black, Me.Width - OriginPoint.X - Margin_Right - g.MeasureString(strAxisNameX, txtFont).Width, -txtFont.Height)
        g.DrawString(strAxisNameY, txtFont, Brushes.Black, 0, Margin_Top - OriginPoint.Y)
        For xi = StartUnitX To EndUnitX
            '竖线
            Dim x As Integer = ScaleX * GridX * xi  'X轴上刻度
            g.DrawLine(GridPen, New Point(x, -StartUnitY * GridY * ScaleY), New Point(x, -EndUnitY * GridY * ScaleY))
            strX = GridX * xi
            g.DrawString(strX, txtFont, Brushes.Black, x - g.MeasureString(strX, txtFont).Width / 2, 0)
        Next
        ' One horizontal line per Y cell, labelled GridY*yi and right-aligned against the axis.
        For yi = StartUnitY To EndUnitY
            '横线
            Dim y As Integer = ScaleY * GridY * yi 'Y轴上刻度
            g.DrawLine(GridPen, New Point(ScaleX * GridX * StartUnitX, -y), New Point(Me.Width - Margin_Right - OriginPoint.X, -y))
            strY = GridY * yi
            g.DrawString(strY, txtFont, Brushes.Black, -g.MeasureString(strY, txtFont).Width, -y - txtFont.Height / 2)
        Next
    End Sub
#End Region
End Class
