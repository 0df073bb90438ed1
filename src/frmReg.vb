' Runs a registration wizard built from group boxes that are stacked in one place and shown one at
' a time. On one path the user fills in contact and source details to produce a registration
' request file. On the other path the user enters an email and serial to register. The request
' path validates the details page and asks the user to confirm a summary. It then gets a machine
' code from the shared settings object, saves the email, and writes every field as one binary
' record into a time-stamped file in a folder the user picks. The serial path saves the email and
' serial into settings, then sets the shared IsRegisted flag from the settings object's check.
Imports System.Text.RegularExpressions

Public Class frmReg
    ''' <summary>
    ''' Record written to the request file; FilePut writes its fields in declaration order, so
    ''' reordering or retyping them changes the file's binary layout.
    ''' </summary>
    Public Structure stRegInfo
        Dim SoftWareName As String
        Dim Version As String
        Dim MenufactureName As String
        Dim ReaderType As String
        Dim TrueName As String
        Dim Company As String
        Dim Contract As String
        Dim Email As String
        Dim GetFrom As String
        Dim GetFromXiangxi As String
        Dim Jianyi As String
        ''' <summary>
        ''' Filled from GetRegCode, which is called with the entered email.
        ''' </summary>
        Dim MachineCode() As Byte
    End Structure
    ''' <summary>
    ''' One settings instance per form; loading, the request path and the serial path all read and
    ''' save through it.
    ''' </summary>
    Private g_configlib As New clsSettings
    ''' <summary>
    ''' Final step of the request path, wired to btnNext3. The source detail must be at least 5
    ''' characters after trimming, and the prompt shown depends on which source radio button is
    ''' checked.
    ''' </summary>
    Private Sub btnGetRegCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext3.Click
        Try
            txtXiangxi.Text = txtXiangxi.Text.Trim
            If txtXiangxi.Text.Length < 5 Then
                Dim strtemp As String
                If RdoInstrument.Checked Then
                    strtemp = "请填写设备厂商和代理商的全称！"
                ElseIf RdoReagent.Checked Then
                    strtemp = "请填写试剂厂商和代理商的全称！"
                Else
                    strtemp = "请填写获取方式（如果从网站获得请填写网页地址）！"
                End If
                MsgBox(strtemp, MsgBoxStyle.Information, "错误")
                txtXiangxi.Focus()
                Exit Sub
            End If
            Try
                Dim strJieguo As String = "软件名称：" & My.Application.Info.Title & ControlChars.Cr & _
                               "软件版本：" & My.Application.Info.Version.ToString & ControlChars.Cr & _
                               "酶标仪厂家：" & txtMenufactureName.Text & ControlChars.Cr & _
                               "酶标仪型号：" & txtReaderType.Text & ControlChars.Cr & _
                               "姓名：" & txtTrueName.Text & ControlChars.Cr & _
                               "单位：" & txtCompany.Text & ControlChars.Cr & _
                               "电话：" & txtContract.Text & ControlChars.Cr & _
                               "EMail：" & txtEmail.Text & ControlChars.Cr & _
                               "软件来源：" & txtXiangxi.Text & ControlChars.Cr & _
                               "其他：" & txtJianYi.Text
                Dim re As MsgBoxResult
                ' Only Yes continues; No leaves the form on the same page so fields can be
                ' corrected.
                re = MsgBox(strJieguo, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "请核实以下信息是否正确")
                If re = MsgBoxResult.Yes Then
                    Dim code() As Byte
                    ' The code is fetched before any file is created; if it is Nothing, the method
                    ' returns without saving the email or writing a file.
                    code = g_configlib.GetRegCode(txtEmail.Text)
                    If code IsNot Nothing Then
                        g_configlib.ApplicationSettings.Email = txtEmail.Text.Trim
                        g_configlib.SaveSettings()
                    Else
                        Exit Sub
                    End If
                    Dim totalRegInfo As New stRegInfo
                    totalRegInfo.SoftWareName = My.Application.Info.Title
                    totalRegInfo.Version = My.Application.Info.Version.ToString
                    totalRegInfo.MenufactureName = txtMenufactureName.Text
                    totalRegInfo.ReaderType = txtReaderType.Text
                    totalRegInfo.TrueName = txtTrueName.Text
                    totalRegInfo.Company = txtCompany.Text
                    totalRegInfo.Contract = txtContract.Text
                    totalRegInfo.Email = txtEmail.Text
                    ' Stores the caption of the checked source button, falling back to RdoOthers
                    ' when neither of the first two is checked.
                    If RdoInstrument.Checked Then
                        totalRegInfo.GetFrom = RdoInstrument.Text
                    ElseIf RdoReagent.Checked Then
                        totalRegInfo.GetFrom = RdoReagent.Text
                    Else
                        totalRegInfo.GetFrom = RdoOthers.Text
                    End If
                    totalRegInfo.GetFromXiangxi = txtXiangxi.Text
                    totalRegInfo.Jianyi = txtJianYi.Text
                    totalRegInfo.MachineCode = code
                    ''''保存机器码文件
                    Dim rtn As DialogResult = FolderBrowserDialog1.ShowDialog
                    If rtn = Windows.Forms.DialogResult.OK Then
                        ' The leading backslash joins the name to the chosen folder; the name
                        ' holds a two-digit year, month and day, then hour (hh, 12-hour), minute
                        ' and second.
                        Dim strFilechild As String = "\reg" & Now.ToString("yyMMdd_hhmmss") & ".dat"
                        Dim strFile As String
                        Try
                            strFile = FolderBrowserDialog1.SelectedPath & strFilechild
                            ' File number 1 is opened in binary mode and closed in Finally, so a
                            ' failed write still releases it.
                            FileOpen(1, strFile, OpenMode.Binary)
                            ' Writes the whole structure at byte position 1, the start of the
                            ' file.
                            FilePut(1, totalRegInfo, 1)
                        Catch ex As Exception
                            MsgBox("文件写入错误!", MsgBoxStyle.Critical, "严重错误")
                        Finally
                            FileClose(1)
                        End Try
                        MsgBox("请将下面的注册文件发送到作者邮箱以获取序列号。" & ControlChars.Cr & "路径：" & strFile, MsgBoxStyle.Information, "注册文件已生成")
                        ' Reached only after a folder was picked; cancelling the folder dialog
                        ' leaves the form open.
                        Me.Close()
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            MsgBox("未能获取机器码", MsgBoxStyle.Critical, "未知错误")
        End Try
    End Sub

    ''' <summary>
    ''' Prefills both email boxes and the serial from saved settings, and moves group boxes 2 to 4
    ''' onto GroupBox1's position so every page occupies the same spot. When already registered, it
    ''' opens on the serial page with the fields read-only and the back and register buttons
    ''' disabled.
    ''' </summary>
    Private Sub frmReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtEmail.Text = g_configlib.ApplicationSettings.Email
            txtEmail2.Text = g_configlib.ApplicationSettings.Email
            txtSN.Text = g_configlib.ApplicationSettings.SnCode
            GroupBox2.Location = GroupBox1.Location
            GroupBox3.Location = GroupBox1.Location
            GroupBox4.Location = GroupBox1.Location
            If IsRegisted Then
                Label16.Text = "软件已注册"
                Me.Text = Me.Text & "（已注册）"
                GroupBox1.Visible = False
                GroupBox4.Visible = True
                btnLast3.Enabled = False
                btnReg.Enabled = False
                txtEmail2.ReadOnly = True
                txtSN.ReadOnly = True
            Else
                txtSN.Enabled = True
                txtMenufactureName.Enabled = True
                btnNext3.Enabled = True
                btnReg.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Trims the inputs and rejects an empty serial. Settings are saved before the check runs, so
    ''' the entered values persist whether or not registration succeeds, and the form closes in both
    ''' outcomes.
    ''' </summary>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Try
            txtSN.Text = txtSN.Text.Trim
            txtEmail2.Text = txtEmail2.Text.Trim
            If txtSN.Text <> "" Then
                g_configlib.ApplicationSettings.Email = txtEmail2.Text
                g_configlib.ApplicationSettings.SnCode = txtSN.Text
                g_configlib.SaveSettings()
                IsRegisted = g_configlib.Vod()
                If IsRegisted = True Then
                    frmMain.RefreshMainFormText()
                    MsgBox("感谢您的注册！", MsgBoxStyle.Information, "注册成功！")
                Else
                    MsgBox("请核对序列号是否正确！", MsgBoxStyle.Information, "注册失败！")
                End If
                Me.Close()
            Else
                MsgBox("请输入序列号！", MsgBoxStyle.Information, "序列号错误")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "未知错误")
        End Try
    End Sub

    ''' <summary>
    ''' First page: rdo1 leads to the details page and Rdo2 to the serial page; with neither
    ''' checked, nothing changes.
    ''' </summary>
    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        If rdo1.Checked Then
            GroupBox1.Visible = False
            GroupBox2.Visible = True
        ElseIf Rdo2.Checked Then
            GroupBox1.Visible = False
            GroupBox4.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Back from the source page to the details page.
    ''' </summary>
    Private Sub btnLast2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast2.Click
        GroupBox3.Visible = False
        GroupBox2.Visible = True
    End Sub

    ''' <summary>
    ''' Back from the serial page to the first page.
    ''' </summary>
    Private Sub btnLast3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast3.Click
        GroupBox4.Visible = False
        GroupBox1.Visible = True
    End Sub

    ''' <summary>
    ''' Validates the details page after trimming its text boxes. Fields are checked in order, and
    ''' the first failure focuses that field and stops. Minimum lengths are manufacturer 5, model 2,
    ''' name 2, company 5 and phone 11.
    ''' </summary>
    Private Sub btnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext2.Click
        TrimText()
        Dim rex As New Regex("(\(\d{3,4}\)|\d{3,4}-|\s)?\d{7,14}", RegexOptions.IgnoreCase)
        If txtMenufactureName.Text = "" OrElse txtMenufactureName.Text.Length < 5 Then
            MsgBox("请输入您所使用的酶标仪的厂商全称！", MsgBoxStyle.Information, "错误")
            txtMenufactureName.Focus()
            Exit Sub
        ElseIf txtReaderType.Text.Length < 2 Then
            MsgBox("请准确填写酶标仪型号！", MsgBoxStyle.Information, "错误")
            txtReaderType.Focus()
            Exit Sub
        ElseIf txtTrueName.Text.Length < 2 Then
            MsgBox("请填写您的真实姓名！", MsgBoxStyle.Information, "错误")
            txtTrueName.Focus()
            Exit Sub
        ElseIf txtCompany.Text.Length < 5 Then
            MsgBox("请填写您的单位全称！", MsgBoxStyle.Information, "错误")
            txtCompany.Focus()
            Exit Sub
        ElseIf txtContract.Text.Length < 11 Then
            MsgBox("请检查您的电话号码！", MsgBoxStyle.Information, "错误")
            txtContract.Focus()
            Exit Sub
        ElseIf txtEmail.Text = "" Then
            MsgBox("邮件地址不能为空！", MsgBoxStyle.Information, "错误")
            txtEmail.Focus()
            Exit Sub
        End If
        rex = New Regex("[\da-zA-Z_]+@[\da-zA-Z]+?\.[a-zA-Z]{2,3}", RegexOptions.IgnoreCase)
        Dim matches As MatchCollection = rex.Matches(txtEmail.Text)
        If matches.Count <> 1 Then
            MsgBox("请检查邮件地址是否正确！", MsgBoxStyle.Information, "错误")
            txtEmail.Focus()
            Exit Sub
        End If
        GroupBox2.Visible = False
        GroupBox3.Visible = True
    End Sub

    ''' <summary>
    ''' Back from the details page to the first page.
    ''' </summary>
    Private Sub btnLast1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast1.Click
        GroupBox2.Visible = False
        GroupBox1.Visible = True
    End Sub
    Private Sub TrimText()
        ' Only direct children of GroupBox2 are visited, so text boxes inside nested containers
        ' are not trimmed.
        For Each child As Control In GroupBox2.Controls
            If TypeOf (child) Is TextBox Then
                child.Text = child.Text.Trim
            End If
        Next
    End Sub
End Class
