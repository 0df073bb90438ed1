' Drives the main window of a plate-reading program: it loads the system settings and the chosen
' solution file, creates one reader object for the configured reader type, and wires that reader's
' measure, status and progress events back to this form. Plate data reaches the EiaDV grid by
' several paths: a finished measurement, the open-file dialog, drag and drop, or the recent-data
' menu. Each path runs CalculateFinialData before ShowEia_Con, so computed values exist before
' they are shown. Loaded and saved files go into a recent-data menu that is mirrored to the
' DataHistoryList file and cut to ten entries when rewritten. Closing while the reader is online
' is deferred: the form disconnects first and closes itself once the reader reports the offline
' status.
Imports System.IO
Imports System.Math
Public Class frmMain
    ''' <summary>
    ''' Declared without a type, so every call on it (ConnectReader, ResetPort, MStatus and so on)
    ''' is resolved at run time against whichever reader class LoadSolution assigned. It is Nothing
    ''' until LoadSolution(True) has run.
    ''' </summary>
    Public myReader
    ''' <summary>
    ''' Set when the user agrees to disconnect while closing. ReaderStatusChanged closes the form
    ''' when the offline status arrives while this is True. A manual disconnect clears it, so going
    ''' offline then leaves the form open.
    ''' </summary>
    Private IsOnFormQuit As Boolean
    ''' <summary>
    ''' Replaced by a new instance on every save and print preview. The save result comes back
    ''' through its SaveFinished event.
    ''' </summary>
    Private WithEvents DataIO As clsDataInputOutput

    ''' <summary>
    ''' Results tells whether the save worked. On success the title and file box are refreshed and
    ''' the saved file is added to the recent-data menu and history file.
    ''' </summary>
    Private Sub DataIO_SaveFinished(ByVal Fn As String, ByVal Results As Boolean)
        ' The event may arrive off the UI thread, so the call is re-posted with the same arguments
        ' and this pass returns. The body then runs once, on the UI thread.
        If InvokeRequired Then BeginInvoke(New Action(Of String, Boolean)(AddressOf DataIO_SaveFinished), Fn, Results) : Return
        If Results Then
            RefreshMainFormText()
            MsgBox("数据已保存到：" & vbCrLf & Fn, MsgBoxStyle.Information, "保存成功")
            ReFreshDataHistory(Fn)
        Else
            MsgBox("数据保存时出现错误，未能完成保存！", MsgBoxStyle.Critical, "保存失败")
        End If
    End Sub

    '刷新主窗体标题
    Public Sub RefreshMainFormText()
        Dim formText As String

        ' Only the major and minor version numbers are used. For example, version 2.3 gives
        ' "V2.3", followed by a space when registered or the unregistered mark when not.
        formText = "酶免助手V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & IIf(IsRegisted, " ", "(未注册)")
        ' In VB, comparing a String with Nothing treats Nothing as an empty string. An empty
        ' solution name therefore also leaves out the angle-bracket part.
        If CurrentSolutionName <> Nothing Then
            formText = formText & "<" & CurrentSolutionName & ">"
        End If
        ' The path box is only overwritten when a data file name is known; otherwise it keeps its
        ' earlier text.
        If CurrentDataFileName <> "" Then
            txtFilePath.Text = CurrentDataFileName
        End If
        Me.Text = formText
    End Sub

    ' 载入参数设置
    Private Sub LoadSetting_DropDownItemClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bLoadOK As Boolean
        Dim st As System.Windows.Forms.ToolStripMenuItem
        Dim stSys As clsSettings

        Try
            bLoadOK = stSysSolution.LoadSolution(CurrentSolution, StdList, sender.tag)

            ' Only a successful load moves the check mark and stores the name in the system
            ' settings, so the next start reselects this solution.
            If bLoadOK Then
                '更新选择标记
                For Each st In mnuLoadSetting.DropDownItems
                    If st.Checked Then
                        st.Checked = False
                    End If
                Next

                sender.checked = True
                '更新系统配置文件
                stSys = New clsSettings
                ' The menu text is the file name without ".Sol", which is the form LoadSolution
                ' compares against when it marks the current solution.
                stSys.ApplicationSettings.SolutionName = sender.text
                stSys.SaveSettings()
            End If

            ' LoadSolution(False) rebuilds the solution menu, colours and output paths without
            ' touching the reader. It runs even when bLoadOK is False.
            LoadSolution(False)
        Catch ex As Exception
            ' An exception here returns before the success message below.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "参数错误")
            Return
        End Try
        MsgBox("参数已载入！", MsgBoxStyle.Information, "参数设置")
    End Sub

    '载入最近数据文件
    Private Sub LoadRecentData_DropDownItemClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Only a load that returns True is recalculated and shown. The calculation text
            ' replaces whatever the box held before.
            If clsDataInputOutput.LoadEiaDataFromFile(sender.tag) Then
                CalculateFinialData()
                txtCalInfo.Text = CalInfo
                ShowEia_Con()
                RefreshMainFormText()
                ' ReFreshDataHistory returns early when this path is already in the menu, so
                ' reopening a recent file does not move it to the top.
                ReFreshDataHistory(sender.tag)
                MsgBox("数据已载入！", MsgBoxStyle.Information, "数据载入")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "数据载入错误")
        End Try
    End Sub

    Public Sub ShowEia_OD()
        ' The menu checks and toolbar buttons are set so that the view already shown cannot be
        ' chosen again; ShowEia_Con does the mirror image.
        mnuViewOD.Checked = True
        mnuViewCon.Checked = False
        mViewOD.Enabled = False
        mViewCon.Enabled = True

        ' With fitting M_None no computed values exist, so the OD array is passed in both data
        ' positions; every other mode passes FinialData_VL as the second array.
        Select Case CurrentSolution.DataFitting
            Case enuCalMethod.M_None '非量取法不画曲线
                EiaDV.LoadEiaData(FinialData_OD, FinialData_OD, CurrentSolution.PositiveOperator, PositiveMinValue, CurrentSolution.NegativeOperator, NegativeMaxValue)
            Case Else
                EiaDV.LoadEiaData(FinialData_OD, FinialData_VL, CurrentSolution.PositiveOperator, PositiveMinValue, CurrentSolution.NegativeOperator, NegativeMaxValue)
        End Select

    End Sub

    Public Sub ShowEia_Con()
        mnuViewOD.Checked = False
        mnuViewCon.Checked = True
        mViewOD.Enabled = True
        mViewCon.Enabled = False

        Select Case CurrentSolution.DataFitting
            ' Only fitting modes 1 to 7 produce concentrations. Any other mode falls back to the
            ' OD view, which also resets the menu checks and buttons.
            Case enuCalMethod.M_S_CO To enuCalMethod.M_4PL_B
                EiaDV.LoadEiaData(FinialData_VL, FinialData_VL, CurrentSolution.PositiveOperator, PositiveMinValue, CurrentSolution.NegativeOperator, NegativeMaxValue)
            Case Else
                ShowEia_OD()
        End Select

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any exception, including a late-bound call on a myReader that is still Nothing, is
        ' swallowed, and e.Cancel stays False, so the form closes.
        Try
            ' An offline reader lets the close go ahead unchanged.
            If myReader.MStatus <> MK3Status.eErrOffline Then
                ' A second close request while already quitting is cancelled again and the
                ' disconnect is retried; the real close comes from ReaderStatusChanged.
                If IsOnFormQuit Then
                    e.Cancel = True
                    DisconnectReader()
                Else
                    ' OK marks the form as quitting, cancels this close and starts the disconnect;
                    ' Cancel keeps the form open and the reader connected.
                    Select Case MsgBox("设备正处于联机状态，您是否要断开连接？", vbOKCancel + MsgBoxStyle.Question, "提示")
                        Case MsgBoxResult.Ok
                            IsOnFormQuit = True
                            e.Cancel = True
                            DisconnectReader()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                    End Select
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The reader and save event handlers, raised on the port's and the save's threads, pass
        ' themselves to the UI thread with BeginInvoke. With this check off, WinForms does not
        ' throw for other control access off the UI thread.
        CheckForIllegalCrossThreadCalls = False
        ' The recent-data menu is filled first; LoadSolution(True) then creates the reader, resets
        ' its port and builds the solution menu.
        LoadDataHistory()
        LoadSolution(True)
    End Sub

    ''' <summary>
    ''' Reads the history file into the recent-data menu. A missing file leaves the menu as it is,
    ''' and any read error is ignored.
    ''' </summary>
    Private Sub LoadDataHistory()
        Dim SysInfo As FileInfo
        Dim myList As ArrayList
        Dim ts As String
        Dim mt As ToolStripMenuItem
        Dim i As Integer

        Try

            myList = New ArrayList

            SysInfo = New FileInfo(DataHistoryList)
            If Not SysInfo.Exists Then
                Exit Sub
            End If
            Using sr As StreamReader = New StreamReader(DataHistoryList)
                ' Reads at most 11 entries. Blank or whitespace-only lines are skipped and do not
                ' count toward the limit.
                While myList.Count < 11 '指定最大容量
                    ts = sr.ReadLine
                    If ts Is Nothing Then '如果结尾了
                        Exit While
                    End If
                    ts = ts.Trim
                    If ts.Length > 0 Then 'trim后如果不空,载入
                        myList.Add(ts)
                    End If
                End While
                sr.Close()
            End Using
            Try
                With Me.mnuRecentData
                    .DropDownItems.Clear()
                    For i = 0 To myList.Count - 1
                        ' A rooted path (a drive path, or "/" here) is absolute. Anything else is
                        ' taken as relative to DataPathDefaults, as ReFreshDataHistory writes entries.
                        If Path.IsPathRooted(myList(i)) Then '完整路径
                            SysInfo = New FileInfo(myList(i)) '初始化子目录FileInfo类
                        Else '相对路径、文件名
                            SysInfo = New FileInfo(DataPathDefaults & myList(i))
                        End If
                        ' Entries whose file no longer exists are dropped without notice. For
                        ' example, 11 lines with 3 missing files give 8 menu items.
                        If SysInfo.Exists Then
                            mt = New ToolStripMenuItem
                            mt.Text = SysInfo.Name
                            ' The full path in Tag is what LoadRecentData_DropDownItemClicked
                            ' opens and what ReFreshDataHistory compares new files against.
                            mt.Tag = SysInfo.FullName
                            AddHandler mt.Click, AddressOf Me.LoadRecentData_DropDownItemClicked
                            .DropDownItems.Add(mt)
                        End If
                    Next
                    ' When nothing is left, a disabled placeholder is added. ReFreshDataHistory
                    ' recognises it by its text and removes it.
                    If .DropDownItems.Count < 1 Then
                        mt = New ToolStripMenuItem
                        mt.Text = "<空>"
                        mt.Enabled = False
                        .DropDownItems.Add(mt)
                    End If
                End With
            Catch ex As Exception
                'Do Nothing
            End Try


        Catch
            '数据文件错误
        End Try
    End Sub

    ''' <summary>
    ''' Works in two stages, each with its own error handling: first the menu is updated, then the
    ''' history file is rewritten from the menu.
    ''' </summary>
    Private Sub ReFreshDataHistory(ByVal NewFile As String)
        Dim SysInfo As FileInfo
        Dim mt As ToolStripMenuItem
        Dim i As Integer


        '更新MainForm菜单
        Try
            SysInfo = New FileInfo(NewFile)

            If Me.mnuRecentData.DropDownItems.Count > 0 Then
                ' The placeholder is removed before the duplicate check, so it is never matched
                ' and never written to the file.
                If Me.mnuRecentData.DropDownItems(0).Text = "<空>" Then
                    Me.mnuRecentData.DropDownItems.RemoveAt(0)
                End If
            End If

            For i = 0 To Me.mnuRecentData.DropDownItems.Count - 1
                ' NewFile is compared as given against the stored full paths. A match exits the
                ' whole method, so neither the menu order nor the history file changes.
                If NewFile = Me.mnuRecentData.DropDownItems(i).Tag Then
                    Exit Sub
                End If
            Next

            mt = New ToolStripMenuItem
            With mt
                .Text = SysInfo.Name
                .Tag = SysInfo.FullName
            End With
            AddHandler mt.Click, AddressOf Me.LoadRecentData_DropDownItemClicked
            ' The newest file is inserted at the top of the list.
            Me.mnuRecentData.DropDownItems.Insert(0, mt)

        Catch ex As Exception ' do nothing here
        End Try

        '更新历史记录文件
        Try
            Dim iCount As Integer
            iCount = Me.mnuRecentData.DropDownItems.Count
            ' Items from the end down to index 10 are removed, keeping the first ten. For example,
            ' 11 items lose index 10 and iCount becomes 10.
            If iCount > 10 Then
                For i = iCount - 1 To 10 Step -1
                    Me.mnuRecentData.DropDownItems.RemoveAt(i)
                Next
                iCount = Me.mnuRecentData.DropDownItems.Count
            End If

            ' The history file is overwritten, not appended to, so it always mirrors the trimmed
            ' menu.
            Using sw As StreamWriter = New StreamWriter(DataHistoryList)
                Dim ts As String = NewFile
                For i = 0 To iCount - 1
                    ts = Me.mnuRecentData.DropDownItems(i).Tag
                    ' InStr with a binary compare returns 1 only for a case-exact prefix. For
                    ' example, with DataPathDefaults "C:\Data\", "C:\Data\Sol\a.xls" is written as
                    ' "Sol\a.xls", which LoadDataHistory later prefixes again.
                    If InStr(ts, DataPathDefaults, CompareMethod.Binary) = 1 Then
                        ts = Mid(ts, DataPathDefaults.Length + 1)
                    End If
                    sw.WriteLine(ts)
                Next
                sw.Close()
            End Using
        Catch ex As Exception
            MsgBox("保存历史记录出错！", vbOKOnly + vbInformation, "数据记录")
        End Try
    End Sub


    '载入通用设置
    Public Sub LoadSolution(ByVal WithReader As Boolean)
        Dim stSys As clsSettings = Nothing
        Dim SysFileInfo As FileInfo
        Dim reader As clsMK3
        Dim BioTekReader As clsBioTek
        Dim BioRadReader As clsBioRad
        Dim RaytoReader As clsRayto
        Dim SancoReader As clsSanco
        Dim HumaReader As clsHumaReader
        Dim GeneralRead As clsGeneralReader

        '初始化各参数为隐藏状态

        mViewCon.Enabled = False

        Try
            SysFileInfo = New FileInfo(SysSettingsFileName)
            ' Without the system settings file the program shows a message and ends at once.
            If Not SysFileInfo.Exists Then
                MsgBox("重要配置文件缺失!", MsgBoxStyle.Critical, "严重错误")
                End
            End If

            stSys = New clsSettings

            ' If the settings did not load, nothing below runs and no message is shown.
            If stSys.IsDataLoaded Then
                Try
                    '检查SerialPort,如果存在,先释放串口,然后再新建协议类
                    If WithReader Then
                        Try
                            If myReader Is Nothing Then

                            Else
                                ' The old reader is disconnected before a new one is created, so
                                ' its port is released first. Any error is ignored and the
                                ' reference is dropped either way.
                                myReader.DisConnectReader() '出问题时全部杀掉
                            End If
                        Catch ex As Exception
                        End Try
                        myReader = Nothing

                        Dim ReadInfo As New clsSupportReaderList
                        ' The reader type name from the settings is looked up, and its ShortName
                        ' selects the class to create.
                        Dim myReaderInfo As clsSupportReaderList.stReaderInfo = ReadInfo.GetSupportReaderByName(stSys.ApplicationSettings.ReaderType)
                        ' Every named case attaches all three handlers. The general reader in Case
                        ' Else gets no UpdataProcess handler, so the progress bar is not driven
                        ' for it.
                        Select Case myReaderInfo.ShortName
                            Case clsSupportReaderList.C_R_T_Labsystem
                                reader = New clsMK3
                                AddHandler reader.MeasureFinished, AddressOf ReaderMeasureFinished
                                AddHandler reader.ReaderStatusChanged, AddressOf ReaderStatusChanged
                                AddHandler reader.UpdataProcess, AddressOf ReaderUpdataProcess
                                myReader = reader

                            Case clsSupportReaderList.C_R_T_BioTek
                                BioTekReader = New clsBioTek
                                AddHandler BioTekReader.MeasureFinished, AddressOf ReaderMeasureFinished
                                AddHandler BioTekReader.ReaderStatusChanged, AddressOf ReaderStatusChanged
                                AddHandler BioTekReader.UpdataProcess, AddressOf ReaderUpdataProcess
                                myReader = BioTekReader

                            Case clsSupportReaderList.C_R_T_BioRad
                                BioRadReader = New clsBioRad
                                AddHandler BioRadReader.MeasureFinished, AddressOf ReaderMeasureFinished
                                AddHandler BioRadReader.ReaderStatusChanged, AddressOf ReaderStatusChanged
                                AddHandler BioRadReader.UpdataProcess, AddressOf ReaderUpdataProcess
                                myReader = BioRadReader

                            Case clsSupportReaderList.C_R_T_Rayto
                                RaytoReader = New clsRayto
                                AddHandler RaytoReader.MeasureFinished, AddressOf ReaderMeasureFinished
                                AddHandler RaytoReader.ReaderStatusChanged, AddressOf ReaderStatusChanged
                                AddHandler RaytoReader.UpdataProcess, AddressOf ReaderUpdataProcess
                                myReader = RaytoReader

                            Case clsSupportReaderList.C_R_T_Sanco
                                SancoReader = New clsSanco
                                AddHandler SancoReader.MeasureFinished, AddressOf ReaderMeasureFinished
                                AddHandler SancoReader.ReaderStatusChanged, AddressOf ReaderStatusChanged
                                AddHandler SancoReader.UpdataProcess, AddressOf ReaderUpdataProcess
                                myReader = SancoReader

                            Case clsSupportReaderList.C_R_T_HumaReader
                                HumaReader = New clsHumaReader
                                AddHandler HumaReader.MeasureFinished, AddressOf ReaderMeasureFinished
                                AddHandler HumaReader.ReaderStatusChanged, AddressOf ReaderStatusChanged
                                AddHandler HumaReader.UpdataProcess, AddressOf ReaderUpdataProcess
                                myReader = HumaReader

                            Case Else
                                GeneralRead = New clsGeneralReader
                                AddHandler GeneralRead.MeasureFinished, AddressOf ReaderMeasureFinished
                                AddHandler GeneralRead.ReaderStatusChanged, AddressOf ReaderStatusChanged
                                myReader = GeneralRead

                        End Select

                        ' The measure menu item and button are enabled only when IsDoubleTongxun
                        ' is True for the chosen reader.
                        If myReaderInfo.IsDoubleTongxun Then
                            mMeasure.Enabled = True
                            mnuMeasure.Enabled = True
                        Else
                            mMeasure.Enabled = False
                            mnuMeasure.Enabled = False
                        End If
                        Me.lblReaderType.Text = myReaderInfo.FullName

                        Try

                            ' A port failure is shown, but loading continues with the solution and
                            ' output settings. The label lists port name, baud rate, DTR and RTS.
                            myReader.ResetPort()

                            With myReader
                                lblInf.Text = .PortName & "," & .BaudRate & "," & .DtrEnable & "," & .RtsEnable
                            End With
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    End If

                    CurrentSolutionName = stSys.ApplicationSettings.SolutionName '保留当前配置文件

                    ' 载入配置文件
                    Dim SolInfo As New DirectoryInfo(SolutionPathDefaults)

                    Dim SolFiles() As FileInfo
                    ' Each *.Sol file in SolutionPathDefaults becomes one menu item, and the list
                    ' is rebuilt from scratch each time.
                    SolFiles = SolInfo.GetFiles("*.Sol")
                    With mnuLoadSetting
                        .DropDownItems.Clear()
                        Dim fi As FileInfo
                        For Each fi In SolFiles
                            Dim mMenu As ToolStripMenuItem
                            mMenu = New ToolStripMenuItem
                            Dim MenuText As String
                            ' The last four characters are removed, so "Test.Sol" shows as "Test".
                            MenuText = Strings.Left(fi.Name, Len(fi.Name) - 4) '去掉最后的.sol字符
                            mMenu.Text = MenuText
                            mMenu.Tag = fi.FullName
                            ' The comparison ignores case. Only the matching file is loaded into
                            ' CurrentSolution and StdList; if none matches, CurrentSolution keeps
                            ' its earlier contents.
                            If String.Compare(MenuText, CurrentSolutionName, True) = 0 Then
                                stSysSolution.LoadSolution(CurrentSolution, StdList, fi.FullName)

                                mMenu.Checked = True
                                RefreshMainFormText()
                            End If
                            .DropDownItems.Add(mMenu)
                            AddHandler mMenu.Click, AddressOf Me.LoadSetting_DropDownItemClicked
                        Next
                    End With

                    ' The grid colours and special-well lists come from the solution just loaded,
                    ' so this must follow the menu loop.
                    EiaDV.LoadSpecialColorSolution( _
                            False, _
                            CurrentSolution.ABSColor, _
                            CurrentSolution.PCColor, _
                            CurrentSolution.NCColor, _
                            CurrentSolution.GrayColor, _
                            CurrentSolution.StdColor, _
                            CurrentSolution.QCColor, _
                            CurrentSolution.CVColor, _
                            CurrentSolution.DefColor, _
                            CurrentSolution.ABSList, _
                            CurrentSolution.StdList, _
                            CurrentSolution.NCList, _
                            CurrentSolution.PCList, _
                            CurrentSolution.QCList, CurrentSolution.CVList _
                        )

                    '载入数据配置
                    OutputSettings = stSys.OutputSettings
                    ' A path containing ":" is taken as absolute; any other path is appended to
                    ' the startup folder. For example, "\Data" becomes StartupPath & "\Data\".
                    ' Both get a trailing backslash.
                    If InStr(OutputSettings.DefaultPath, ":", CompareMethod.Binary) > 0 Then
                        DataPathDefaults = OutputSettings.DefaultPath & "\"
                    Else
                        DataPathDefaults = Application.StartupPath & OutputSettings.DefaultPath & "\"
                    End If

                    '卸载通用设置
                    stSys = Nothing

                Catch ex As Exception
                    MsgBox(ex.Message, vbOKOnly + vbCritical, "配置错误")
                End Try
            End If
        Catch ex As Exception
            ' Any failure outside the inner block, such as a settings object that cannot be built,
            ' ends here with a generic file message.
            MsgBox("重要配置文件缺失或数据已经损坏，请尝试修复安装！", MsgBoxStyle.Critical, "文件错误")
        End Try
    End Sub

    Private Sub ConnectReader()
        Try
            ' Connection errors are shown to the user but not rethrown.
            myReader.ConnectReader()
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbCritical, "端口错误")
        End Try
    End Sub

    Private Sub DisconnectReader()
        Try
            myReader.DisConnectReader()
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbCritical, "端口错误")
        End Try
    End Sub

    Private Sub mnuConnectReader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConnectReader.Click, mConnectReader.Click
        ConnectReader()
    End Sub

    Private Sub mnuDisconnectReader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisconnectReader.Click, mDisconnectReader.Click
        ' A manual disconnect clears the quit flag, so the offline status that follows does not
        ' close the form.
        IsOnFormQuit = False
        DisconnectReader()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click, mAbout.Click
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the engineering test window only when the text typed into the input box matches the
    ''' expected value exactly.
    ''' </summary>
    Private Sub mnuProjectTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProjectTest.Click
        Try

            Dim fm As String
            fm = InputBox( _
                    "本功能仅为工程调试专用，终端用户请匆使用" & vbCrLf & "请输入工程调试密码", _
                    "工程调试窗口" _
                )
            If fm <> "<ENGINEERING_PASSWORD>" Then
                MsgBox("密码不正确！")
                Exit Sub
            End If


            frmTest.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub mnuEditSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditSetting.Click, mShowSolution.Click
        frmSetSol.ShowDialog()
    End Sub

    Private Sub mnuFrmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFrmClose.Click, mExit.Click
        Me.Close()
    End Sub

    Private Sub mnuViewOD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewOD.Click, mViewOD.Click
        ShowEia_OD()
    End Sub

    Private Sub mnuViewCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewCon.Click, mViewCon.Click
        ShowEia_Con()
    End Sub

    ''' <summary>
    ''' Only file drops are accepted; other data leaves the drop effect unset.
    ''' </summary>
    Private Sub EiaDV_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EiaDV.DragEnter
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' The first dropped file whose extension is XLS or TXT, in any case, is loaded, and the method
    ''' then exits. A failed load stops without trying the remaining files.
    ''' </summary>
    Private Sub EiaDV_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EiaDV.DragDrop
        Try

            If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
                Dim strFileName() As String
                strFileName = e.Data.GetData(DataFormats.FileDrop)
                Dim i As Integer

                Dim ts As String

                For i = 0 To strFileName.Length - 1
                    ' Only the last three characters are checked: "plate.xls" gives "XLS", while
                    ' "plate.xlsx" gives "LSX" and is skipped.
                    ts = Strings.Right(strFileName(i), 3)
                    ts = ts.ToUpper
                    If ts = "XLS" OrElse ts = "TXT" Then
                        If Not clsDataInputOutput.LoadEiaDataFromFile(strFileName(i)) Then
                            Exit Sub
                        End If
                        CalculateFinialData()
                        txtCalInfo.Text = CalInfo
                        ShowEia_Con()
                        RefreshMainFormText()
                        ReFreshDataHistory(strFileName(i))
                        MsgBox("数据已载入！", vbOKOnly + vbInformation, "数据载入")
                        Exit Sub
                    End If
                Next

            End If
        Catch ex As Exception
            'do nothing here
        End Try
    End Sub

    Private Sub EiaDV_SelectCellChanged(ByVal e As MouseEventArgs) Handles EiaDV.SelectCellChanged
        Try
            ' The row index is turned into a letter from 65 ("A"), and the column becomes 1-based.
            ' For example, row 2, column 4 shows "C5".
            lblCU.Text = Chr(Me.EiaDV.SelectedCell.RowIndex + 65) & Me.EiaDV.SelectedCell.ColIndex + 1
            txtCU.Text = Me.EiaDV.SelectedCell.CellData
        Catch ex As Exception


        End Try

    End Sub

    Private Sub mnuSaveDataToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveDataToFile.Click, mSaveDataToFile.Click
        Dim rs As DialogResult
        Dim formatstyle As Integer
        Dim datatypestyle As Integer

        Try

            ' The dialog opens in a subfolder named after the current solution, under the data
            ' path.
            dlgSaveFile.InitialDirectory = DataPathDefaults & CurrentSolutionName & "\"
            rs = dlgSaveFile.ShowDialog
            If rs = DialogResult.OK Then

                ' The saved data follows the current view: 0 for OD, 1 for computed values.
                If mnuViewOD.Checked Then '值为True代表显示的类型是OD值
                    datatypestyle = 0
                Else
                    datatypestyle = 1
                End If

                ' The file format is chosen by extension; any other extension aborts the save with
                ' a message.
                Select Case Strings.Right(dlgSaveFile.FileName, 3).ToUpper
                    Case "TXT"
                        formatstyle = FileType_TXT
                    Case "XLS"
                        formatstyle = FileType_XLS
                    Case Else
                        MsgBox("暂时不支持将数据导出到此文件格式！", MsgBoxStyle.Critical, "数据导出错误")
                        Exit Sub
                End Select
                DataIO = New clsDataInputOutput(dlgSaveFile.FileName, datatypestyle, formatstyle, OutputSettings.IsIncludeTblTittle, txtCalInfo.Lines)
                ' The handler is attached to each new instance; the outcome is reported later
                ' through DataIO_SaveFinished.
                AddHandler DataIO.SaveFinished, AddressOf DataIO_SaveFinished
                DataIO.OutPutDataToFile()
            End If
        Catch ex As Exception
            'Do Nothing here

        End Try
    End Sub

    Private Sub mnuSystemSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSystemSetup.Click, mSystemSetup.Click
        ' Errors in this method do not stop it, so the setup dialog and reload are still reached.
        On Error Resume Next
        If Not myReader.mStatus = MK3Status.eErrOffline Then
            Select Case (MsgBox("此操作将使设备断开，是否继续？", vbOKCancel + MsgBoxStyle.Question, "设备正处于联机中"))
                Case MsgBoxResult.Ok
                    ' Disconnecting through the menu handler also clears the quit flag.
                    mnuDisconnectReader_Click(sender, e)
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        frmSystemSetup.ShowDialog()
        ' The reader is rebuilt after the dialog, so a changed reader type or port setting takes
        ' effect at once.
        LoadSolution(True)
    End Sub

    Private Sub mnuGetReaderinfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGetReaderinfo.Click
        Dim ri As Boolean 'get reader info

        Try
            ' On True the reader's text is shown in the dialog. On False only the text is set and
            ' the dialog is not opened. An exception opens the dialog with the failure text.
            ri = myReader.GetReaderInfo
            If ri Then
                frmReaderInfo.txtReaderInfo.Text = myReader.strReaderInfo
                frmReaderInfo.ShowDialog()
            Else
                frmReaderInfo.txtReaderInfo.Text = "未能获取信息"
            End If
        Catch ex As Exception
            frmReaderInfo.txtReaderInfo.Text = "未能获取信息"
            frmReaderInfo.ShowDialog()
        End Try
    End Sub

    Private Sub mnuMeasure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMeasure.Click, mMeasure.Click
        '启动测量
        myReader.MeasurePlate()
    End Sub

    ''' <summary>
    ''' Runs when the reader finishes a plate: it writes the header, optionally subtracts the blank,
    ''' recalculates, shows the results and may save them automatically.
    ''' </summary>
    Private Sub ReaderMeasureFinished()
        If InvokeRequired Then BeginInvoke(New MethodInvoker(AddressOf ReaderMeasureFinished)) : Return
        Dim i As Integer
        Dim j As Integer
        Dim filestr As String
        Dim fltds() As String
        Dim x As Double

        ' The calculation box is reset to a timestamp, so text from earlier runs is dropped.
        Me.txtCalInfo.Text = Now.ToString & vbCrLf & vbCrLf

        fltds = Nothing
        Try
            Using sr As StreamReader = New StreamReader(FilterSettingsFileName)
                ' The first line of the filter file is skipped; the second holds the filter names
                ' separated by ";".
                sr.ReadLine()
                filestr = sr.ReadLine
                sr.Close()
            End Using
            fltds = filestr.Split(";")
            ' Fewer than eight names, or a missing file, falls back to a built-in list of eight.
            If fltds.Length < 8 Then
                filestr = "F1(405);F2(450);F3(492);F4(630);F5;F6;F7;F8"
                fltds = filestr.Split(";")
            End If
        Catch ex As Exception
            MsgBox("滤光片配置文件丢失!", MsgBoxStyle.Critical, "配置读取错误")
            fltds = "F1(405);F2(450);F3(492);F4(630);F5;F6;F7;F8".Split(";")
        End Try

        Select Case CurrentSolution.MeasureMod
            Case enuMeasureMod.MonoChromatic
                ' Filter1 is used as a zero-based index into the names; for example, Filter1 = 2
                ' picks the third entry.
                Me.txtCalInfo.Text &= "单波长测量：" & fltds(CurrentSolution.Filter1) & vbCrLf
            Case enuMeasureMod.DC
                Me.txtCalInfo.Text &= "双波长测量：" & fltds(CurrentSolution.Filter1) & Space(5) & fltds(CurrentSolution.Filter2) & vbCrLf
            Case enuMeasureMod.CD
                Me.txtCalInfo.Text &= "固定时间测量：" & fltds(CurrentSolution.Filter1) & Space(5) & "时间间隔(s):" & CurrentSolution.MeasureSpanTime & vbCrLf
        End Select
        If CurrentSolution.IsAutoDeductBlank Then
            '自动扣除本底
            x = CalSpeacial(CurrentSolution.ABSList, FinialData_OD, 0, 0)
            For i = 0 To 7
                For j = 0 To 11
                    FinialData_OD(i, j) -= x
                Next
            Next
            Me.txtCalInfo.Text &= "已扣除本底:" & x
        End If
        CalculateFinialData()
        Me.txtCalInfo.Text &= CalInfo
        ShowEia_Con()
        MsgBox("测量完毕", MsgBoxStyle.Information, "祝贺!")

        If OutputSettings.IsAutoOutput Then
            '自动保存数据
            Dim fn As String
            fn = ""
            ' Automatic output uses TargetData and TargetFileType from the output settings instead
            ' of the current view and a file extension.
            DataIO = New clsDataInputOutput(fn, OutputSettings.TargetData, OutputSettings.TargetFileType, OutputSettings.IsIncludeTblTittle, txtCalInfo.Lines)
            AddHandler DataIO.SaveFinished, AddressOf DataIO_SaveFinished
            DataIO.OutPutDataToFile()
        End If
    End Sub

    ''' <summary>
    ''' Updates the status label for the three known states; any other value leaves the label
    ''' unchanged.
    ''' </summary>
    Private Sub ReaderStatusChanged(ByVal MStatus As Integer)
        If InvokeRequired Then BeginInvoke(New Action(Of Integer)(AddressOf ReaderStatusChanged), MStatus) : Return
        Select Case MStatus
            Case MK3Status.eNoError 'NoError

                Me.lblTS.BackColor = Color.LimeGreen
                Me.lblTS.Text = "已联机"
            Case MK3Status.eActive 'Active

                Me.lblTS.BackColor = Color.Yellow
                Me.lblTS.Text = "等待…"
            Case MK3Status.eErrOffline 'ErrOffline

                Me.lblTS.BackColor = Me.BackColor
                Me.lblTS.Text = "未联机"
                ' This finishes the deferred close begun in FormClosing. The new close sees the
                ' offline status and is not cancelled.
                If IsOnFormQuit Then
                    Me.Close()
                End If
        End Select

    End Sub

    Private Sub ReaderUpdataProcess(ByVal Percent As Integer)
        If InvokeRequired Then BeginInvoke(New Action(Of Integer)(AddressOf ReaderUpdataProcess), Percent) : Return
        ' Percent must lie within the bar's Minimum and Maximum, or setting Value throws.
        Me.ProgressBar.Value = Percent
    End Sub

    Private Sub mnuCalConcentration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalConcentration.Click, mCal.Click
        '计算
        If Not CalculateFinialData() Then
            MsgBox("数据未初始化，或未设置计算方案！", MsgBoxStyle.Critical, "数据计算未完成")
            Exit Sub
        End If
        Me.txtCalInfo.Text &= CalInfo
        ShowEia_Con()
    End Sub

    Private Sub mnuHelpContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContent.Click
        Try

            System.Diagnostics.Process.Start(Application.StartupPath & "\用户手册.pdf")

        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub mnuPortClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPortClose.Click
        ' Calls ResetPort directly, with no error handling here.
        myReader.ResetPort()
    End Sub

    Private Sub mLoadDataFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadDataFromFile.Click, mLoadDataFromFile.Click
        Try
            dlgOpen.InitialDirectory = DataPathDefaults
            Select Case dlgOpen.ShowDialog
                Case DialogResult.OK
                    ' Only a successful load is recalculated and shown. The path box is set
                    ' directly, and the window title is not refreshed on this path.
                    If clsDataInputOutput.LoadEiaDataFromFile(dlgOpen.FileName) Then

                        CalculateFinialData()
                        txtCalInfo.Text = CalInfo
                        ShowEia_Con()
                        txtFilePath.Text = dlgOpen.FileName
                        ReFreshDataHistory(dlgOpen.FileName)
                        MsgBox("数据已载入！", MsgBoxStyle.Information, "数据载入")
                    End If
            End Select
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnShowCurve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowCurve.Click, mnuShowCurve.Click
        ' The curve tab's Selecting check runs first and may cancel this switch.
        tabMain.SelectTab("TabCurve")
    End Sub

    Private Sub munReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles munReg.Click
        frmReg.ShowDialog()
    End Sub

    Private Sub mnuShowAllData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowAllData.Click
        Try
            ' The data folder is created when missing, so the shell always has a folder to open.
            Dim dirx As DirectoryInfo = New System.IO.DirectoryInfo(DataPathDefaults)
            If (Not dirx.Exists) Then
                dirx.Create()
            End If
            System.Diagnostics.Process.Start(DataPathDefaults)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub mPrintView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click, mPrintView.Click
        Dim datatypestyle As Integer
        Try
            If mnuViewOD.Checked Then '值为True代表显示的类型是OD值
                datatypestyle = 0
            Else
                datatypestyle = 1
            End If
            ' Print preview always uses the .xls format, whatever extension the last save used.
            DataIO = New clsDataInputOutput(dlgSaveFile.FileName, datatypestyle, FileType_XLS, OutputSettings.IsIncludeTblTittle, txtCalInfo.Lines)
            DataIO.DataPrintPreview()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuViewHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewHomePage.Click
        Try

            ' The home-page tab is shown first; WebBrowser1_Navigated selects it again after each
            ' navigation.
            tabMain.SelectTab("Tabhomepage")
            WebBrowser1.Navigate("http://www.authorhome.example")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuSaveImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveImg.Click
        If DlgSave.ShowDialog = DialogResult.OK Then
            ' The success message appears only when SaveImg returns True; a False result shows
            ' nothing.
            If CurveShower1.SaveImg(DlgSave.FileName) Then
                MsgBox("图像保存成功", MsgBoxStyle.Information, "完成")
            End If
        End If
    End Sub

    Private Sub tabMain_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabMain.Selecting
        Dim Tn As String
        Tn = e.TabPage.Name

        Select Case Tn
            Case "TabCurve"
                Try
                    ' The curve tab is refused unless data has been fitted and the fitting method
                    ' is at or after M_Linear in the enum order. Cancelling keeps the current tab.
                    If Not IsDataFitted OrElse CurrentSolution.DataFitting < enuCalMethod.M_Linear Then
                        MsgBox("当前曲线不可用！", vbCritical + vbOKOnly, "曲线错误")
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' Curve data is reloaded on every switch to the tab, so it reflects the latest
                    ' calculation.
                    CurveShower1.LoadCurveData()
                Catch ex As Exception
                    MsgBox(ex.Message, vbCritical + vbOKOnly, "曲线载入错误")
                End Try
            Case "TabHomePage"
                ' The local default page is loaded only the first time, while the browser has no
                ' URL yet.
                If Me.WebBrowser1.Url Is Nothing Then
                    Me.WebBrowser1.Navigate(Application.StartupPath & "\defaults.html")
                End If
        End Select
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        ' Every completed navigation brings the browser tab to the front, including those started
        ' from other tabs.
        tabMain.SelectTab("TabHomepage")
    End Sub

    Private Sub mnuWincalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWincalc.Click, mWinCalc.Click
        Try
            ' The system calculator is started from the Windows system folder; a failure is
            ' ignored.
            System.Diagnostics.Process.Start(Environment.SystemDirectory.ToString & "\calc.exe")
        Catch ex As Exception
            ' do nothing
        End Try
    End Sub
End Class
