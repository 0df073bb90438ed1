''' <summary>
''' Calculating per method through ModCalculate.CalculateFinialData, with plates made from a known
''' curve; the curve tab through frmMain.
''' </summary>
Public Class CalculateTests

    ''' <summary>
    ''' Sets up a solution and a plate as the program does, from concentrations on a known curve, and
    ''' calculates. Standards in rows A and B (duplicates, column i for standard i), NC in C1,C2 at
    ''' lo, PC in D1,D2 at hi, blank in E1, CV wells F1 to F3 at 0.9, 1 and 1.1 times the middle of
    ''' lo..hi, every other well spread over lo..hi. Returns the concentrations of the wells.
    ''' </summary>
    Private Shared Function Run(ByVal method As enuCalMethod, ByVal stds() As Double, ByVal od As Func(Of Double, Double), ByVal lo As Double, ByVal hi As Double, Optional ByVal logFormat As Integer = 0, Optional ByVal b0 As Boolean = False) As Double(,)
        Dim sol As New stSysSolution With {.DataFitting = method, .LogFormat = logFormat, .WithB_B0 = b0,
            .NCList = "C1,C2", .PCList = "D1,D2", .ABSList = "E1", .CVList = "F1,F2,F3", .CutOffExpression = "N*2+P/10"}
        sol.StdList = String.Join("|", stds.Select(Function(s, i) s & ":A" & (i + 1) & ",B" & (i + 1)))
        CurrentSolution = sol
        Dim c(7, 11) As Double
        For r = 0 To 7
            For k = 0 To 11
                c(r, k) = lo + (hi - lo) * ((r * 12 + k) Mod 11) / 10
            Next
        Next
        For i = 0 To stds.Length - 1
            c(0, i) = stds(i) : c(1, i) = stds(i)
        Next
        c(2, 0) = lo : c(2, 1) = lo : c(3, 0) = hi : c(3, 1) = hi
        c(5, 0) = 0.45 * (lo + hi) : c(5, 1) = 0.5 * (lo + hi) : c(5, 2) = 0.55 * (lo + hi)
        For r = 0 To 7
            For k = 0 To 11
                FinialData_OD(r, k) = od(c(r, k))
            Next
        Next
        CalculateFinialData()
        Return c
    End Function

    ''' <summary>
    ''' Runs a fitted method and checks every well with a nonzero concentration comes back, R2, the
    ''' cutoff N*2+P/10 from the control concentrations, and the info text.
    ''' </summary>
    Private Shared Sub Check(ByVal method As enuCalMethod, ByVal stds() As Double, ByVal od As Func(Of Double, Double), Optional ByVal logFormat As Integer = 0, Optional ByVal b0 As Boolean = False)
        Dim c(,) As Double
        Using b As New Boxes
            c = Run(method, stds, od, 2, 90, logFormat, b0)
            Assert.Empty(b.Texts)
        End Using
        Assert.True(IsDataFitted)
        Assert.InRange(R2, 0.9999, 1.0000001)
        For r = 0 To 7
            For k = 0 To 11
                If c(r, k) > 0 Then Assert.True(Math.Abs(FinialData_VL(r, k) - c(r, k)) < 0.001 * c(r, k), "ABCDEFGH"(r) & (k + 1) & ": " & FinialData_VL(r, k) & " for " & c(r, k))
            Next
        Next
        Assert.Equal(2 * 2 + 90 / 10, CutOffValue, 2)
        Assert.Contains("Cutoff值：" & Math.Round(CutOffValue, 3) & vbCrLf & "CV(OD)：", CalInfo)
        Assert.Contains("CV(浓度)：10%", CalInfo)
        Assert.Contains("标准曲线：" & GongShi & vbCrLf & "R2=", CalInfo)
    End Sub

    <Fact>
    Public Sub NoneGivesCutoffFromControlODs()
        Run(enuCalMethod.M_None, {}, Function(c) c, 0.2, 2)
        Assert.False(IsDataFitted)
        Assert.Equal(0.2 * 2 + 2 / 10, CutOffValue, 6)
        Assert.Contains("Cutoff值：0.6" & vbCrLf & "CV(OD)：10%" & vbCrLf, CalInfo)
        Assert.DoesNotContain("CV(浓度)", CalInfo)
        ' Chained subtractions and divisions go from left to right.
        CurrentSolution.CutOffExpression = "P-N-N/2/2"
        CalCutOff()
        Assert.Equal(2 - 0.2 - 0.2 / 2 / 2, CutOffValue, 6)
    End Sub

    <Fact>
    Public Sub SCODividesByCutoff()
        Dim c(,) As Double = Run(enuCalMethod.M_S_CO, {}, Function(x) x, 0.2, 2)
        Assert.True(IsDataFitted)
        Assert.Equal(0.6, CutOffValue, 6)
        Assert.Equal(c(4, 7) / 0.6, FinialData_VL(4, 7), 6)
        Assert.Contains("CV(OD)：10%" & vbCrLf, CalInfo)
    End Sub

    <Fact>
    Public Sub SCOAfterA4PLOverflowHasNoOverflowNote()
        ' Wells at concentration 0 read below the curve's floor, so 4PL lists them.
        Using b As New Boxes
            Run(enuCalMethod.M_4PL_A, {10, 25, 50, 75, 100}, Function(c) If(c = 0, 0.01, 0.05 + 2 / (1 + Math.Exp(-0.06 * (c - 40)))), 0, 90)
        End Using
        Assert.Contains("溢出", CalInfo)
        Run(enuCalMethod.M_S_CO, {}, Function(x) x, 0.2, 2)
        Assert.DoesNotContain("溢出", CalInfo)
    End Sub

    <Fact>
    Public Sub LinearPlain()
        Check(enuCalMethod.M_Linear, {0, 10, 20, 50, 100}, Function(c) 0.1 + 0.02 * c)
        Assert.Equal("Y=0.02X+0.1", GongShi)
        ' A standard list that fails its check leaves nothing fitted on the last plate's standards.
        Using New Boxes
            Run(enuCalMethod.M_Linear, {10}, Function(c) 0.1 + 0.02 * c, 2, 90)
        End Using
        Assert.False(IsDataFitted)
    End Sub

    <Fact>
    Public Sub LinearLgXLeavesOutTheZeroStandard()
        Check(enuCalMethod.M_Linear, {0, 1, 10, 100}, Function(c) If(c = 0, 0.05, 0.2 + 0.8 * Math.Log10(c)), enuLogFlag.lgX)
        Assert.Equal("Y=0.8X+0.2", GongShi)
        Assert.Equal("X=lg浓度,Y=OD", GongShiMemo)
        Assert.Equal(3, FittingData.Length)
    End Sub

    <Fact>
    Public Sub LinearB_B0KeepsTheODs()
        Check(enuCalMethod.M_Linear, {0, 10, 25, 50, 100}, Function(c) 2 - 0.016 * c, b0:=True)
        Assert.Equal("Y=-0.8X+100", GongShi)
        Assert.Equal(2 - 0.016 * 10, FinialData_OD(0, 1), 9)
    End Sub

    <Fact>
    Public Sub LogitLog()
        Check(enuCalMethod.M_LogitLog, {0, 1, 5, 20, 100}, Function(c) If(c = 0, 2.5, 2.5 / (1 + Math.Exp(1.5 * Math.Log10(c) - 1.2))))
        Assert.Equal("Y=-1.5X+1.2", GongShi)
        Assert.Equal(4, FittingData.Length)
    End Sub

    <Fact>
    Public Sub CubicA()
        ' Concentration = 10(OD + 0.5)^3 = 10OD^3 + 15OD^2 + 7.5OD + 1.25.
        Check(enuCalMethod.M_Polynomial_A, {2, 5, 10, 40, 100}, Function(c) (c / 10) ^ (1 / 3) - 0.5)
        Assert.Equal({1.25, 7.5, 15, 10}, a.Select(Function(x) Math.Round(x, 3)))
    End Sub

    <Fact>
    Public Sub CubicB()
        Check(enuCalMethod.M_Polynomial_B, {0, 10, 25, 50, 75, 100}, Function(c) 0.05 + 0.03 * c - 0.0002 * c ^ 2 + 0.000001 * c ^ 3)
    End Sub

    <Fact>
    Public Sub FourPL_A()
        Check(enuCalMethod.M_4PL_A, {0, 10, 25, 50, 75, 100}, Function(c) 0.05 + 2 / (1 + Math.Exp(-0.06 * (c - 40))))
        ' Exactly four standards: the last QR step has one row left.
        Check(enuCalMethod.M_4PL_A, {10, 30, 60, 100}, Function(c) 0.05 + 1.5 / (1 + Math.Exp(-0.1 * (c - 50))))
    End Sub

    <Fact>
    Public Sub FourPL_B()
        Check(enuCalMethod.M_4PL_B, {5, 10, 25, 50, 100, 200}, Function(c) (0.05 - 2.2) / (1 + (c / 40) ^ 1.5) + 2.2)
        ' A rising curve whose middle lies above the top standard.
        Check(enuCalMethod.M_4PL_B, {1, 5, 20, 50, 100, 200}, Function(c) (0.1 - 2) / (1 + c / 300) + 2)
    End Sub

    <Fact>
    Public Sub SingularCubicLeavesDataUnfitted()
        IsDataFitted = True
        ' Two distinct ODs cannot fix four coefficients.
        Run(enuCalMethod.M_Polynomial_A, {1, 2, 5, 10}, Function(c) If(c < 4, 0.3, 0.7), 1, 10)
        Assert.False(IsDataFitted)
    End Sub

    <Fact>
    Public Sub GridShowsConcentrationsForEveryMethodButNone()
        Dim f As New frmMain
        Try
            f.Show()
            For m = enuCalMethod.M_None To enuCalMethod.M_4PL_B
                CurrentSolution.DataFitting = m
                f.ShowEia_Con()
                Assert.Equal(m <> enuCalMethod.M_None, f.mnuViewCon.Checked)
            Next
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CurveTabDrawsTheCurveThroughEveryStandard()
        Dim f As New frmMain
        Try
            f.Show()
            ' lg of the concentrations and the logits both run from below 0 to above it.
            Run(enuCalMethod.M_LogitLog, {0, 0.5, 1, 5, 20, 100}, Function(c) If(c = 0, 2.5, 2.5 / (1 + Math.Exp(1.5 * Math.Log10(c) - 2.5))), 2, 90)
            Using b As New Boxes
                f.tabMain.SelectTab("TabCurve")
                Application.DoEvents()
                Assert.Empty(b.Texts)
            End Using
            Dim fn As String = Path.Combine(Path.GetTempPath, "LabMgrCurve.png")
            Assert.True(f.CurveShower1.SaveImg(fn))
            Dim marks As New List(Of Point), line As New List(Of Point)
            Using bmp As New Bitmap(fn)
                For x = 0 To bmp.Width - 1
                    For y = 0 To bmp.Height - 1
                        Dim p As Color = bmp.GetPixel(x, y)
                        If p.R > 200 AndAlso p.G < 80 AndAlso p.B < 80 AndAlso Not marks.Any(Function(m) Math.Abs(m.X - x) < 8 AndAlso Math.Abs(m.Y - y) < 8) Then marks.Add(New Point(x, y))
                        If p.B > 200 AndAlso p.R < 80 AndAlso p.G < 80 Then line.Add(New Point(x, y))
                    Next
                Next
            End Using
            File.Delete(fn)
            ' One square per fitted standard, each on the drawn line.
            Assert.Equal(5, marks.Count)
            Assert.All(marks, Sub(m) Assert.Contains(line, Function(l) Math.Abs(l.X - m.X - 2) < 6 AndAlso Math.Abs(l.Y - m.Y - 2) < 6))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

End Class
