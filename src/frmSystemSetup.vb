''' <summary>
''' Settings form for the serial port, reader type, data format, filter aliases and output options.
''' Load fills the lists from the machine's ports, the supported reader list and the filter file,
''' then selects stored values. Choosing a reader type pushes that reader's port defaults into the
''' controls. The data-bits and stop-bits handlers copy each choice straight into SystemSetSetup, so
''' Load re-applies SavedSp afterwards. FormClosing checks every selection in a fixed order and
''' cancels the close on the first gap. Only a full pass reaches SaveSettings, and SavedSp is then
''' refreshed for the next showing.
''' </summary>
Public Class frmSystemSetup
    Dim SystemSetSetup As New clsSettings
    ' The saved port values, kept before the designer's and the reader's defaults in the data and
    ' stop bits boxes reach SystemSetSetup through the boxes' handlers; Load shows these, and
    ' closing renews them.
    Dim SavedSp As clsSettings.stSpSettings = SystemSetSetup.SpSettings
    ''' <summary>
    ''' Supplies the reader list that fills MyReaderList.
    ''' </summary>
    Dim ClsReaderList As New clsSupportReaderList
    ''' <summary>
    ''' Filled in Load in the same order as the reader-type table's rows, so a combo SelectedIndex
    ''' indexes straight into this array.
    ''' </summary>
    Dim MyReaderList() As clsSupportReaderList.stReaderInfo


    Private Sub frmSystemSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            With SystemSetSetup
                ' Port: with no selection and several candidates the user must choose; with one
                ' item, that item is taken. Load always adds at least one item.
                If cmbPortSelector.SelectedIndex > -1 Then
                    .SpSettings.SpPortName = cmbPortSelector.GetItemText(cmbPortSelector.SelectedItem)
                Else
                    If cmbPortSelector.Items.Count > 1 Then
                        MsgBox("请选择端口！", MsgBoxStyle.Critical, "端口设置错误")
                        cmbPortSelector.SelectedIndex = 0
                        cmbPortSelector.Focus()
                        e.Cancel = True
                        Exit Sub
                    Else
                        .SpSettings.SpPortName = cmbPortSelector.GetItemText(cmbPortSelector.Items.Item(0))
                    End If
                End If
                ' Each missing choice shows a message, preselects a default index, focuses the
                ' box, cancels the close and returns before anything is saved.
                If cmbBaudRate.SelectedIndex > -1 Then
                    .SpSettings.SpBaudRate = cmbBaudRate.GetItemText(cmbBaudRate.SelectedItem)
                Else
                    MsgBox("请选择波特率！", MsgBoxStyle.Critical, "端口设置错误")
                    cmbBaudRate.SelectedIndex = 6
                    cmbBaudRate.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                .SpSettings.SpDtrEnable = ChkDtr.Checked
                .SpSettings.SpRtsEnable = ChkRts.Checked
                If cmbDataBits.SelectedIndex > -1 Then
                    .SpSettings.SpDataBits = cmbDataBits.GetItemText(cmbDataBits.SelectedItem)
                Else
                    MsgBox("请选择数据位！", MsgBoxStyle.Critical, "端口设置错误")
                    cmbDataBits.SelectedIndex = 3
                    cmbDataBits.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                If cmbStopBits.SelectedIndex > -1 Then
                    .SpSettings.SpStopBits = cmbStopBits.GetItemText(cmbStopBits.SelectedItem)
                Else
                    MsgBox("请选择停止位！", MsgBoxStyle.Critical, "端口设置错误")
                    ' Index 1 is "1" in the designer's stop-bits list.
                    cmbStopBits.SelectedIndex = 1
                    cmbStopBits.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                ' The text is converted implicitly to the numeric field. Non-numeric text raises
                ' InvalidCastException, which the first Catch handles.
                .SpSettings.SpReadTimeout = txtTimeOut.Text

                ' The format box is enabled only for the reader types named in
                ' cmbReaderType_SelectedIndexChanged. Otherwise the stored pattern is left as it
                ' was.
                If cmbDataRegEx.Enabled Then
                    If cmbDataRegEx.SelectedIndex > -1 Then
                        ' The box shows DataStrSamples, but the pattern stored comes from
                        ' DataRegExStrs at the same index. The two arrays must stay aligned.
                        .SpSettings.DataRegExStr = clsSupportReaderList.DataRegExStrs(cmbDataRegEx.SelectedIndex)
                    Else
                        MsgBox("请选择数据格式！", MsgBoxStyle.Critical, "端口设置错误")
                        cmbDataRegEx.SelectedIndex = 0
                        cmbDataRegEx.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                .SpSettings.DataLen = txtbyteLen.Text

            End With
            With SystemSetSetup
                .OutputSettings.IsAutoOutput = chkAutoOutput.Checked
                .OutputSettings.IsIncludeTblTittle = chkIncludeTblTittle.Checked
                ' An unselected file type falls back to index 1 and an unselected target to index
                ' 0, the same defaults Load's output Catch uses.
                If cmbTargetFiletype.SelectedIndex > -1 Then
                    .OutputSettings.TargetFileType = cmbTargetFiletype.SelectedIndex
                Else
                    .OutputSettings.TargetFileType = 1
                End If
                If cmbTargetData.SelectedIndex > -1 Then
                    .OutputSettings.TargetData = cmbTargetData.SelectedIndex
                Else
                    .OutputSettings.TargetData = 0
                End If
                .OutputSettings.DefaultPath = txtDefaultPath.Text
            End With


            ' SelectedValue is the reader's ShortName, taken from the table's ValueMember column.
            SystemSetSetup.ApplicationSettings.ReaderType = cmbReaderType.SelectedValue

            ' Reached only when every check above has passed.
            SystemSetSetup.SaveSettings()
        Catch ex As InvalidCastException
            ' A timeout or data length that is not a number keeps the form open and saves nothing.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "参数错误")
            e.Cancel = True
        Catch ex As Exception
            '出错表示没有设置，则填入默认值，应急之用
            With SystemSetSetup
                ' Any other exception above lands here. It saves fallback serial values and reader
                ' type, while output settings keep whatever was assigned before the error. The form
                ' still closes.
                .SpSettings.SpPortName = "COM1"
                .SpSettings.SpBaudRate = 9600
                .SpSettings.SpDtrEnable = True
                .SpSettings.SpRtsEnable = False
                .SpSettings.SpDataBits = 8
                .SpSettings.SpStopBits = 1
                .SpSettings.SpReadTimeout = 500
                .SpSettings.DataRegExStr = clsSupportReaderList.DataRegExStrs(0)
                .SpSettings.DataLen = 577
            End With
            SystemSetSetup.ApplicationSettings.ReaderType = clsSupportReaderList.C_R_T_General
            SystemSetSetup.SaveSettings()
        End Try
        ' The window is shown again from the same instance, so the next Load shows these.
        SavedSp = SystemSetSetup.SpSettings
    End Sub

    Private Sub frmSystemSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim CurrentSettingsIndex As Integer
            ' The same form instance is shown again, so the list is cleared to avoid duplicate
            ' ports.
            cmbPortSelector.Items.Clear()
            '检查有效端口
            Dim i As Integer
            ' With no ports found, a single placeholder item keeps the closing handler's
            ' Items.Item(0) fallback valid.
            If My.Computer.Ports.SerialPortNames.Count < 1 Then
                MsgBox("在您的计算机中没有检测到有效端口，将载入COM3作为虚拟端口。", MsgBoxStyle.Information, "端口错误")
                cmbPortSelector.Items.Add("COM3")
                cmbPortSelector.SelectedIndex = 0
            Else
                For i = 0 To My.Computer.Ports.SerialPortNames.Count - 1
                    cmbPortSelector.Items.Add(My.Computer.Ports.SerialPortNames.Item(i))
                    ' If no port matches the stored name, nothing is selected and the closing
                    ' checks decide.
                    If My.Computer.Ports.SerialPortNames.Item(i) = SystemSetSetup.SpSettings.SpPortName Then
                        cmbPortSelector.SelectedIndex = i
                    End If
                Next
            End If

            'Initalize the Reader Type combobox
            MyReaderList = ClsReaderList.GetSupportReaderList()
            ' Each row holds the ShortName as value and the FullName as display text.
            Dim MyReaderTable As New DataTable
            MyReaderTable.Columns.Add("ValueMember")
            MyReaderTable.Columns.Add("DisplayMember")
            For i = 0 To MyReaderList.Length - 1
                MyReaderTable.Rows.Add(MyReaderList(i).ShortName, MyReaderList(i).FullName)
                ' CurrentSettingsIndex stays 0 when no reader matches, so the first reader is
                ' selected.
                If MyReaderList(i).ShortName = SystemSetSetup.ApplicationSettings.ReaderType Then
                    CurrentSettingsIndex = i
                End If
            Next
            With cmbReaderType
                .ValueMember = "ValueMember"
                .DisplayMember = "DisplayMember"
                ' DataSource is bound before SelectedIndex is set, because the index refers to the
                ' bound rows. Setting the index can fire cmbReaderType_SelectedIndexChanged, which
                ' loads that reader's port defaults and sets which boxes are enabled.
                .DataSource = MyReaderTable
                .SelectedIndex = CurrentSettingsIndex
            End With

            txtTimeOut.Text = SystemSetSetup.SpSettings.SpReadTimeout
            txtbyteLen.Text = SystemSetSetup.SpSettings.DataLen
            'Init DataRegEx Combobox
            cmbDataRegEx.Items.Clear()
            For i = 0 To clsSupportReaderList.DataStrSamples.Length - 1
                cmbDataRegEx.Items.Add(clsSupportReaderList.DataStrSamples(i))
                If clsSupportReaderList.DataRegExStrs(i) = SystemSetSetup.SpSettings.DataRegExStr Then
                    cmbDataRegEx.SelectedIndex = i
                End If
            Next
            ' Runs after the reader-type handler, so the saved port values replace the reader
            ' defaults it just put into the boxes.
            With SavedSp
                InitalPortPar(.SpBaudRate, .SpDataBits, .SpStopBits, .SpDtrEnable, .SpRtsEnable, .SpReadTimeout)
            End With

            '初始化读取滤光片配置
            Dim strLine As String = ""
            Dim strFilters() As String
            Try
                ' The file's first line is a header and is skipped. The second holds the aliases
                ' separated by semicolons.
                Using MyReader As New IO.StreamReader(FilterSettingsFileName)
                    MyReader.ReadLine()
                    strLine = MyReader.ReadLine
                    MyReader.Close()
                End Using
                strFilters = strLine.Split(";")
                cmbFilter.Items.Clear()
                cmbFilter.Items.AddRange(strFilters)
                ' This last item is a sentinel. Selecting it opens the alias editor in
                ' cmbFilter_SelectedIndexChanged.
                cmbFilter.Items.Add("更改设置…")
            Catch ex2 As Exception
                '滤光片设置文件丢失，则生成一个默认的
                MsgBox("滤光片配置文件丢失!", MsgBoxStyle.Critical, "配置读取错误")
                ' A missing or unreadable file is recreated in the same two-line layout that the
                ' read and the editor use.
                strLine = "F1(405);F2(450);F3(492);F4(630);F5;F6;F7;F8"
                Using MyWriter As New IO.StreamWriter(FilterSettingsFileName)
                    MyWriter.WriteLine("滤光片信息，请勿随意修改！")
                    MyWriter.WriteLine(strLine)
                    MyWriter.Close()
                End Using
                strFilters = strLine.Split(";")
                cmbFilter.Items.Clear()
                cmbFilter.Items.AddRange(strFilters)
                cmbFilter.Items.Add("更改设置…")
            End Try

            '初始化输出设置
            Try
                ' If any read fails, every output control gets the defaults below. Assignments
                ' made before the failure are overwritten.
                With SystemSetSetup
                    chkAutoOutput.Checked = .OutputSettings.IsAutoOutput
                    cmbTargetFiletype.SelectedIndex = .OutputSettings.TargetFileType
                    chkIncludeTblTittle.Checked = .OutputSettings.IsIncludeTblTittle
                    cmbTargetData.SelectedIndex = .OutputSettings.TargetData
                    txtDefaultPath.Text = .OutputSettings.DefaultPath
                End With
            Catch ex As Exception
                '输出设置没有，初始化
                chkAutoOutput.Checked = True
                cmbTargetFiletype.SelectedIndex = 1
                chkIncludeTblTittle.Checked = True
                cmbTargetData.SelectedIndex = 0
                txtDefaultPath.Text = Application.StartupPath & "\data"
            End Try


        Catch ex As Exception
            ' Any other failure only shows a message. The form still opens with whatever was
            ' filled so far.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "初始化端口出错")
        End Try

    End Sub

    Private Sub txtTimeOut_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeOut.TextChanged
        Try
            ' Implicit conversion runs on every edit, including when InitalPortPar sets the text.
            ' Example: "0" gives the >0 warning, while an empty box or "abc" throws and its
            ' message is shown. Neither case reverts the text.
            Dim intTimeOut As Integer = txtTimeOut.Text
            If intTimeOut < 1 Then MsgBox("超时设置必须大于0！", MsgBoxStyle.Critical, "参数错误")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbReaderType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReaderType.SelectedIndexChanged
        Try
            ' The index is negative while the list is rebound or cleared, and there is no reader
            ' to read then.
            If cmbReaderType.SelectedIndex < 0 Then Exit Sub
            ' Written into the in-memory settings at once, but persisted only by the closing
            ' handler.
            SystemSetSetup.ApplicationSettings.ReaderType = cmbReaderType.SelectedValue.ToString
            '同时更改端口参数
            With cmbReaderType
                Dim Index As Integer = .SelectedIndex
                ' These defaults fire the data-bits and stop-bits handlers, which write them into
                ' SpSettings.
                InitalPortPar(MyReaderList(Index).DefaultBaudRate, MyReaderList(Index).DefaultDataBits, MyReaderList(Index).DefaultStopBits, MyReaderList(Index).DefaultDtr, MyReaderList(Index).DefaultRts, MyReaderList(Index).DefaultTimeOut)
                If MyReaderList(Index).IsDoubleTongxun = True Then
                    txtTongXun.Text = "双向通讯"
                Else
                    txtTongXun.Text = "单向通讯"
                End If

                ' Only General and Sanco readers use a configurable data length and pattern.
                ' Disabling the pattern box makes the closing handler skip it.
                Select Case .SelectedValue.ToString
                    Case clsSupportReaderList.C_R_T_General
                        txtbyteLen.Enabled = True
                        cmbDataRegEx.Enabled = True
                    Case clsSupportReaderList.C_R_T_Sanco
                        txtbyteLen.Enabled = True
                        cmbDataRegEx.Enabled = True
                    Case Else
                        txtbyteLen.Enabled = False
                        cmbDataRegEx.Enabled = False
                End Select
            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnTestData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestData.Click
        frmTestReader.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies the choice into SpSettings immediately. This is why SavedSp is kept apart from
    ''' SystemSetSetup.
    ''' </summary>
    Private Sub cmbDataBits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataBits.SelectedIndexChanged
        Try
            If cmbDataBits.SelectedIndex < 0 Then Exit Sub
            SystemSetSetup.SpSettings.SpDataBits = cmbDataBits.GetItemText(cmbDataBits.SelectedItem)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmbStopBits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStopBits.SelectedIndexChanged
        Try
            If cmbStopBits.SelectedIndex < 0 Then Exit Sub
            SystemSetSetup.SpSettings.SpStopBits = cmbStopBits.GetItemText(cmbStopBits.SelectedItem)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Exceptions are swallowed, so a failure part way through leaves the remaining controls
    ''' untouched.
    ''' </summary>
    Private Sub InitalPortPar(ByVal BaudRate As Integer, ByVal DataBits As Integer, ByVal StopBits As Single, ByVal Dtr As Boolean, ByVal Rts As Boolean, ByVal ReadTimeOut As Integer)
        Try
            'Init BaudRate Combobox
            Dim i As Integer
            For i = 0 To cmbBaudRate.Items.Count - 1
                ' The item text is compared numerically with the value, and the first match wins.
                ' If nothing matches, the previous selection stays.
                If cmbBaudRate.GetItemText(cmbBaudRate.Items.Item(i)) = BaudRate Then
                    cmbBaudRate.SelectedIndex = i
                    Exit For
                End If
            Next
            For i = 0 To cmbDataBits.Items.Count - 1
                If cmbDataBits.GetItemText(cmbDataBits.Items.Item(i)) = DataBits Then
                    cmbDataBits.SelectedIndex = i
                    Exit For
                End If
            Next

            ' StopBits is a Single, so a fractional item text can match a fractional value.
            For i = 0 To cmbStopBits.Items.Count - 1
                If cmbStopBits.GetItemText(cmbStopBits.Items.Item(i)) = StopBits Then
                    cmbStopBits.SelectedIndex = i
                    Exit For
                End If
            Next
            ChkDtr.Checked = Dtr
            ChkRts.Checked = Rts
            ' Setting the text fires txtTimeOut_TextChanged, which can show the timeout warning.
            txtTimeOut.Text = ReadTimeOut
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtbyteLen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbyteLen.TextChanged
        Try
            Dim Bytelen As Integer = txtbyteLen.Text
            ' 577 is the same minimum the closing fallback stores. The check only warns and does
            ' not reset the box.
            If Bytelen < 577 Then MsgBox("数据长度设置不能小于577！", MsgBoxStyle.Critical, "参数错误")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilter.SelectedIndexChanged
        ' Acts only on the sentinel, the last item, and only when other items precede it.
        If cmbFilter.SelectedIndex > 0 And cmbFilter.SelectedIndex = cmbFilter.Items.Count - 1 Then
            Dim strAliases As String = cmbFilter.GetItemText(cmbFilter.Items(0))
            ' Joins all items except the sentinel. Example: items F1, F2 and the sentinel give
            ' "F1;F2" as the prompt's default.
            For i As Integer = 1 To cmbFilter.Items.Count - 2
                strAliases = strAliases & ";" & cmbFilter.GetItemText(cmbFilter.Items(i))
            Next
            '弹出输入设置框
            Dim newFilterStr As String = InputBox("每个波长用"";""隔开，如果没有则只留F1-F8及标点即可，例如：" & vbNewLine & strAliases & vbNewLine & "注：软件实际工作只是依赖滤光片的绝对位置，本设置仅为操作者便于记忆的滤光位的别名", "请按酶标仪实际的滤光片设置输入的波长", strAliases)
            ' Cancelling the InputBox returns an empty string, so the list and file stay
            ' unchanged.
            If newFilterStr = "" Then Exit Sub
            Dim FilterNames() As String = newFilterStr.Split(";")
            cmbFilter.Items.Clear()
            cmbFilter.Items.AddRange(FilterNames)
            cmbFilter.Items.Add("更改设置…")
            Try
                ' Rewritten in the header-plus-aliases layout that Load reads back.
                Using MyWriter As New IO.StreamWriter(FilterSettingsFileName)
                    MyWriter.WriteLine("滤光片信息，请勿随意修改！")
                    MyWriter.WriteLine(newFilterStr)
                    MyWriter.Close()
                End Using
            Catch ex2 As Exception
                '滤光片设置文件不能写入
                MsgBox("滤光片配置文件保存错误!", MsgBoxStyle.Critical, "配置读取错误")
            End Try

        End If
    End Sub

    Private Sub btnEditExcelMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditExcelMod.Click
        Try
            ' Opens the workbook in the startup folder with its associated program. Any failure is
            ' ignored silently.
            Process.Start(Application.StartupPath & "\Mod.xls")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbTargetFiletype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTargetFiletype.SelectedIndexChanged
        ' Only the first file type allows the table-title option. The box keeps its checked state
        ' while disabled.
        If cmbTargetFiletype.SelectedIndex > 0 Then
            chkIncludeTblTittle.Enabled = False
        Else
            chkIncludeTblTittle.Enabled = True
        End If
    End Sub

    Private Sub btnSelectPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPath.Click
        Try
            Dim MyBrowser As New FolderBrowserDialog
            With MyBrowser
                .Description = "选择文件保存的默认路径"
                .SelectedPath = DataPathDefaults
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim strPath As String = .SelectedPath
                    Dim strAppPath As String = Application.StartupPath
                    ' When the chosen folder lies under the startup folder, the startup part is
                    ' cut off. Example: startup C:\App with a chosen C:\App\data stores "\data".
                    If InStr(strPath, strAppPath) > 0 And strPath.Length > strAppPath.Length Then
                        strPath = Mid(strPath, strAppPath.Length + 1) 'This means the file goes under App dir.JUST KEEP the relative path
                    End If
                    txtDefaultPath.Text = strPath
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "路径选择错误")
        End Try
    End Sub
End Class
