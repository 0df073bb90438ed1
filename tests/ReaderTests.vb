Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' The reader jobs against the reader stand-in (stubs/Reader) on a pseudo-terminal: Sys.set names
''' the model and the stand-in's port, the program's reader class opens it, and the stand-in's pump
''' raises DataReceived on a worker thread. Sys.set and the current solution are put back after each.
''' </summary>
Public Class ReaderTests
    Implements IDisposable

    ''' <summary>
    ''' Both plates are read once for all tests. A device given {Plate1, Plate2} serves Plate1 first
    ''' and Plate2 on the next read, which the dual and timed checks subtract.
    ''' </summary>
    Private Shared ReadOnly Plate1(,) As Double = Reader.ReaderDevice.LoadPlate(Path.Combine(Application.StartupPath, "plate1.txt"))
    Private Shared ReadOnly Plate2(,) As Double = Reader.ReaderDevice.LoadPlate(Path.Combine(Application.StartupPath, "plate2.txt"))
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test captures Sys.set as it was before
    ''' Connect rewrites it, and Dispose writes it back.
    ''' </summary>
    Private ReadOnly SavedSettings() As Byte = File.ReadAllBytes(SysSettingsFileName)
    Private ReadOnly SavedSolution As stSysSolution = CurrentSolution
    ''' <summary>
    ''' Counts MeasureFinished events. The event can arrive on the port's worker thread, so
    ''' OnFinished increments it with Interlocked, and the tests wait for the count to reach 1.
    ''' </summary>
    Private Finished As Integer

    ''' <summary>
    ''' Each test starts from measure mode 0, no shaking and filter 1. Tests that need another mode
    ''' override these values after construction.
    ''' </summary>
    Public Sub New()
        CurrentSolution.MeasureMod = 0
        CurrentSolution.ShakeIntensity = 0
        CurrentSolution.Filter1 = 1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllBytes(SysSettingsFileName, SavedSettings)
        CurrentSolution = SavedSolution
    End Sub

    ''' <summary>
    ''' Bound by name through CreateDelegate, so its signature must match the MeasureFinished
    ''' handler type exactly. No parameters and no return value are accepted; anything else makes
    ''' CreateDelegate throw.
    ''' </summary>
    Public Sub OnFinished()
        Interlocked.Increment(Finished)
    End Sub

    ''' <summary>
    ''' Writes the model, the device's port path and one of the supported data patterns into Sys.set
    ''' before any reader class is built, so Sys.set must be written first.
    ''' </summary>
    Private Shared Sub Configure(ByVal device As Reader.ReaderDevice, ByVal pattern As Integer)
        Dim st As New clsSettings
        st.ApplicationSettings.ReaderType = device.Model
        st.SpSettings.SpPortName = device.PortPath
        st.SpSettings.DataRegExStr = clsSupportReaderList.DataRegExStrs(pattern)
        st.SpSettings.DataLen = 577
        st.SaveSettings()
    End Sub

    ''' <summary>Points Sys.set at the device, builds the model's class as frmMain.LoadSolution does and connects.</summary>
    Private Function Connect(ByVal device As Reader.ReaderDevice, Optional ByVal pattern As Integer = 0) As Object
        Configure(device, pattern)
        Dim r As Object
        ' Maps the model name to its reader class. Any other name, 通用型 included, gets
        ' clsGeneralReader.
        Select Case device.Model
            Case "Labsystem MK3" : r = New clsMK3
            Case "BioRad 550/680" : r = New clsBioRad
            Case "BioTek 800/808" : r = New clsBioTek
            Case "Rayto" : r = New clsRayto
            Case "318MC" : r = New clsSanco
            Case Else : r = New clsGeneralReader
        End Select
        ' r is typed Object and late bound, so the event is found and hooked through reflection
        ' instead of AddHandler.
        Dim ev As Reflection.EventInfo = r.GetType().GetEvent("MeasureFinished")
        ev.AddEventHandler(r, [Delegate].CreateDelegate(ev.EventHandlerType, Me, "OnFinished"))
        r.ResetPort()
        ' ConnectReader must return the status it sets. For the one-way models that status is
        ' already 2, which OneWayReaderSendsThePlate checks without waiting.
        Dim status As Integer = r.ConnectReader()
        Assert.Equal(CInt(r.MStatus), status)
        Return r
    End Function

    Private Shared Function Pumped(ByVal r As SerialPort) As Reader.Pump
        ' Passing the reader as a SerialPort requires every reader class to be a SerialPort at run
        ' time. The Pump is given this single port, and each Using block limits it to one
        ' exchange.
        Return New Reader.Pump(Function() New SerialPort() {r})
    End Function

    ''' <summary>
    ''' Polls every 20 ms for up to 20 seconds and runs Application.DoEvents so that work posted to
    ''' the UI thread can complete. The last call to condition() lets a result that arrives at the
    ''' deadline still count.
    ''' </summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(20)
        Do Until condition() OrElse Now > deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    ''' <summary>
    ''' Checks all 96 wells, rows A to H by columns 1 to 12, to six decimal places.
    ''' </summary>
    Private Shared Sub AssertPlate(ByVal expected As Func(Of Integer, Integer, Double))
        For r As Integer = 0 To 7
            For c As Integer = 0 To 11
                Assert.Equal(expected(r, c), FinialData_OD(r, c), 6)
            Next
        Next
    End Sub

    ''' <summary>BioRad also with each reply in two chunks, the first ending inside its status.</summary>
    <Theory>
    <InlineData("Labsystem MK3", 0)>
    <InlineData("BioRad 550/680", 0)>
    <InlineData("BioRad 550/680", 6)>
    Public Sub ConnectMeasureDisconnect(ByVal model As String, ByVal firstChunk As Integer)
        ' A FirstChunk of 6 makes each reply arrive in two parts, the first ending inside the
        ' status. The reader has to join the parts before reading the plate.
        Using device As New Reader.ReaderDevice(model, {Plate1, Plate2}) With {.FirstChunk = firstChunk}, b As New Boxes
            Dim r As Object = Connect(device)
            Using Pumped(r)
                Assert.True(WaitFor(Function() r.MStatus = 2), "connected")
                Assert.True(r.MeasurePlate())
                ' Both conditions are needed: the event must have fired, and the status must be
                ' back to 2 (connected) before the plate is compared.
                Assert.True(WaitFor(Function() Finished = 1 AndAlso r.MStatus = 2), "measured")
                AssertPlate(Function(i, j) Plate1(i, j))
                r.DisConnectReader()
                Assert.True(WaitFor(Function() r.MStatus = 0 AndAlso Not r.IsOpen), "disconnected")
                ' A normal connect, measure and disconnect must pass without a single box.
                Assert.Empty(b.Texts)
            End Using
        End Using
    End Sub

    ''' <summary>Cancelling a timed read in the wait between its reads also ends the wait.</summary>
    <Theory>
    <InlineData("Labsystem MK3")>
    <InlineData("BioRad 550/680")>
    Public Sub CancelTimedReadDuringTheWait(ByVal model As String)
        ' A timed read with a span of 2 between its two reads. The test cancels during that gap.
        CurrentSolution.MeasureMod = enuMeasureMod.CD
        CurrentSolution.MeasureSpanTime = 2
        Using device As New Reader.ReaderDevice(model, {Plate1, Plate2}), b As New Boxes With {.Answer = DialogResult.Yes}
            Dim r As Object = Connect(device)
            Using Pumped(r)
                Assert.True(WaitFor(Function() r.MStatus = 2), "connected")
                r.MeasurePlate()
                ' OrigenData holding Plate1's first value shows that the first read is done and
                ' the wait has begun.
                Assert.True(WaitFor(Function() OrigenData(0, 0, 0) = Plate1(0, 0)), "first read")
                ' The test waits until 2.5 s after the first read, so a wait still running would
                ' have reached its second read by then. Only the single cancel question may have
                ' been shown.
                Dim waitEnds As Date = Now.AddSeconds(2.5)
                Thread.Sleep(300)
                r.DisConnectReader()
                Assert.True(WaitFor(Function() r.MStatus = 0 AndAlso Not r.IsOpen), "disconnected")
                WaitFor(Function() Now > waitEnds)
                Assert.Equal({"联机错误: 当前任务正在执行中，是否取消当前任务？"}, b.Texts)
            End Using
        End Using
    End Sub

    ''' <summary>Dual reads take the second filter from the first, timed reads the first read from the later.</summary>
    <Theory>
    <InlineData("Labsystem MK3", 1)>
    <InlineData("Labsystem MK3", 2)>
    <InlineData("BioRad 550/680", 1)>
    <InlineData("BioRad 550/680", 2)>
    Public Sub DualAndTimedReadsSubtractWithShaking(ByVal model As String, ByVal mode As Short)
        CurrentSolution.MeasureMod = mode
        CurrentSolution.Filter2 = 3
        CurrentSolution.ShakeIntensity = 2
        CurrentSolution.ShakeTime = 1
        CurrentSolution.MeasureSpanTime = 1
        Using device As New Reader.ReaderDevice(model, {Plate1, Plate2})
            Dim r As Object = Connect(device)
            Using Pumped(r)
                Assert.True(WaitFor(Function() r.MStatus = 2), "connected")
                r.MeasurePlate()
                Assert.True(WaitFor(Function() Finished = 1), "measured")
                ' Per the subtraction below, DC gives Plate1 - Plate2 and the other mode gives
                ' Plate2 - Plate1. For a well with 0.5 on Plate1 and 0.2 on Plate2, DC must give
                ' 0.3.
                If mode = enuMeasureMod.DC Then
                    AssertPlate(Function(i, j) Plate1(i, j) - Plate2(i, j))
                Else
                    AssertPlate(Function(i, j) Plate2(i, j) - Plate1(i, j))
                End If
            End Using
        End Using
    End Sub

    ''' <summary>The one-way models send the plate once the port is open; 318MC shows it in a box first.</summary>
    <Theory>
    <InlineData("通用型", 0)>
    <InlineData("通用型", 1)>
    <InlineData("BioTek 800/808", 0)>
    <InlineData("Rayto", 0)>
    <InlineData("318MC", 0)>
    Public Sub OneWayReaderSendsThePlate(ByVal model As String, ByVal pattern As Integer)
        ' These models send one plate without being asked, so the device is given only Plate1.
        Using device As New Reader.ReaderDevice(model, {Plate1}), b As New Boxes
            Dim r As Object = Connect(device, pattern)
            Using Pumped(r)
                ' The status is read straight after Connect with no waiting, because the one-way
                ' models count as connected once the port is open.
                Assert.Equal(2, CInt(r.MStatus))
                Assert.True(WaitFor(Function() Finished = 1), "received")
                AssertPlate(Function(i, j) Plate1(i, j))
                ' Only 318MC may show a box starting with 测量返回结果. The other models must show none.
                Assert.Equal(model = "318MC", b.Texts.Exists(Function(t) t.StartsWith("测量返回结果")))
                r.DisConnectReader()
                ' Unlike the two-way models, which are polled until closed, a one-way reader's
                ' port must already be closed when DisConnectReader returns.
                Assert.False(r.IsOpen)
            End Using
        End Using
    End Sub

    ''' <summary>A Rayto reply listing the wells column by column: a label before the last value read is found too.</summary>
    <Fact>
    Public Sub RaytoWellsInColumnOrder()
        ' The reply text is built directly in strRsData, so no port is involved. Wells are
        ' numbered column by column: A1 is 1, B1 is 2 and A2 is 9. Negative values are written
        ' with two decimals.
        Dim r As New clsRayto
        For c As Integer = 0 To 11
            For i As Integer = 0 To 7
                r.strRsData &= (c * 8 + i + 1) & "," & Chr(65 + i) & (c + 1) & ",S001,450,630,1,0,N," & Plate1(i, c).ToString(If(Plate1(i, c) < 0, "0.00", "0.000")) & vbCrLf
            Next
        Next
        ' The reply ends with the closing line that AnalysisData reads up to.
        r.strRsData &= "TRANSFER FINISH" & vbCrLf
        Assert.True(r.AnalysisData())
        AssertPlate(Function(i, j) Plate1(i, j))
    End Sub

    <Theory>
    <InlineData("Labsystem MK3", "当前时刻：", "序 列 号：" & vbCrLf & "Serial no. 3550-0001")>
    <InlineData("BioRad 550/680", "设备ID：" & vbCrLf & "BIO-RAD 550", "序列号：" & vbCrLf & "550-0012345")>
    Public Sub ReaderInformation(ByVal model As String, ByVal first As String, ByVal last As String)
        Using device As New Reader.ReaderDevice(model, {Plate1})
            Dim r As Object = Connect(device)
            Using Pumped(r)
                Assert.True(WaitFor(Function() r.MStatus = 2), "connected")
                Assert.True(r.GetReaderInfo())
                ' The status returns to 2 only when the whole exchange is over. Waiting for the
                ' last part as well as that status ensures strReaderInfo is complete before the
                ' first part is checked.
                Assert.True(WaitFor(Function() r.MStatus = 2 AndAlso r.strReaderInfo.Contains(last)), "answered")
                Assert.Contains(first, r.strReaderInfo)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' From the main window: connect, reader information as the replies come in, 退出 > 关闭端口,
    ''' then closing the window while online.
    ''' </summary>
    <Fact>
    Public Sub MainWindowReaderJobs()
        Using device As New Reader.ReaderDevice("Labsystem MK3", {Plate1}), pump As New Reader.Pump(AddressOf Reader.Pump.FormPorts)
            ' Sys.set has to name the device before the main window is built and its connect menu
            ' runs.
            Configure(device, 0)
            Dim f As New frmMain
            f.Show()
            f.mnuConnectReader.PerformClick()
            Assert.True(WaitFor(Function() f.lblTS.Text = "已联机"), "connected")
            Dim info As New frmReaderInfo
            ' The information is requested before its window opens, so the window must show the
            ' replies as they arrive.
            f.myReader.GetReaderInfo()
            info.Show()
            Assert.True(WaitFor(Function() info.txtReaderInfo.Text.Contains("Serial no. 3550-0001") AndAlso f.lblTS.Text = "已联机"), "information")
            info.Close()
            f.mnuPortClose.PerformClick()
            ' Closing the port from the menu updates the label and closes the port before
            ' PerformClick returns, so no wait is needed.
            Assert.Equal("未联机", f.lblTS.Text)
            Assert.False(f.myReader.IsOpen)
            f.mnuConnectReader.PerformClick()
            Assert.True(WaitFor(Function() f.lblTS.Text = "已联机"), "connected again")
            ' A measurement, with a Filter.txt of one line; the handlers may not touch the window
            ' from the port's thread.
            Dim filters() As Byte = File.ReadAllBytes(FilterSettingsFileName)
            Try
                File.WriteAllText(FilterSettingsFileName, "滤光片信息" & vbCrLf)
                ' With this flag set, touching a control from another thread throws
                ' InvalidOperationException, so the measurement fails if a port handler updates
                ' the window directly. The flag applies to the whole process, so it is cleared in
                ' Finally.
                Control.CheckForIllegalCrossThreadCalls = True
                Using b As New Boxes
                    f.mnuMeasure.PerformClick()
                    Assert.True(WaitFor(Function() b.Texts.Contains("祝贺!: 测量完毕")), "measured")
                End Using
                Assert.Contains("单波长测量：F2(450)", f.txtCalInfo.Text)
            Finally
                Control.CheckForIllegalCrossThreadCalls = False
                File.WriteAllBytes(FilterSettingsFileName, filters)
            End Try
            Using b As New Boxes
                f.Close()
                Assert.True(WaitFor(Function() f.IsDisposed), "closed")
                ' Closing while online must raise exactly this question, and afterwards the port
                ' must be closed.
                Assert.Equal({"提示: 设备正处于联机状态，您是否要断开连接？"}, b.Texts)
            End Using
            Assert.False(f.myReader.IsOpen)
        End Using
    End Sub

    ''' <summary>The engineering window, opened directly: its password prompt refuses an empty answer.</summary>
    <Fact>
    Public Sub EngineeringWindowSendsMK3Commands()
        Dim m As New frmMain
        Dim f As New frmTest
        Using b As New Boxes
            ' The password prompt is answered with nothing, so entry is refused. The engineering
            ' window is then shown directly.
            m.mnuProjectTest.PerformClick()
            Assert.Contains(b.Texts, Function(t) t.EndsWith("密码不正确！"))
            f.Show()
        End Using
        Using device As New Reader.ReaderDevice("Labsystem MK3", {Plate1})
            f.LstComPorts.Items.Add(device.PortPath)
            ' Selecting the device's path in the list is enough to open MySp.
            f.LstComPorts.SelectedIndex = f.LstComPorts.Items.Count - 1
            Assert.True(f.MySp.IsOpen)
            f.ChkAutoExe.Checked = True
            Using pump As New Reader.Pump(AddressOf Reader.Pump.FormPorts)
                f.BtnStart.PerformClick()
                Assert.True(WaitFor(Function() f.txtInf.Text.Contains("OK")), "R answered")
                f.BtnReturnSN.PerformClick()
                Assert.True(WaitFor(Function() f.txtInf.Text.Contains("Serial no. 3550-0001")), "N answered")
                Assert.StartsWith("执行命令[R]", f.txtInf.Text)
            End Using
            ' With no DataReceived, 取数据 shows the reply waiting in the port.
            f.BtnReturnVersion.PerformClick()
            Assert.True(WaitFor(Function() f.MySp.BytesToRead > 0), "V answered")
            f.btnGetData.PerformClick()
            Assert.Contains("firmware 1.00", f.txtInf.Text)
            ' 刷新 lists the ports again; a send with no port open and a timeout that is no number are refused in a box.
            Using b As New Boxes
                f.btnRefresh.PerformClick()
                ' Refresh rebuilds the list from the ports it finds, so the path added by hand no
                ' longer appears.
                Assert.DoesNotContain(device.PortPath, f.LstComPorts.Items.Cast(Of String))
                f.LstComPorts.Items.Add("COM9")
                f.LstComPorts.SelectedIndex = f.LstComPorts.Items.Count - 1
                ' COM9 is not open, so the send is refused in a box.
                f.btnSendCmd.PerformClick()
                f.txtTimeOut.Text = "1s"
                Raise(f.txtTimeOut, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                ' 1s is not a number, so the entry is refused and ReadTimeout keeps its 1000.
                Assert.Equal(1000, f.MySp.ReadTimeout)
                f.Close()
            End Using
            ' The main window was created only for the password prompt and is disposed of here.
            m.Dispose()
        End Using
    End Sub

End Class
