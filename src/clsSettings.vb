Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Security.Cryptography
Imports System.Management

''' <summary>
''' Holds the application, serial-port and output settings that are read from and written to one
''' binary settings file. It also builds and checks a registration code that is tied to the email
''' address and to hardware identifiers.
''' </summary>
Public Class clsSettings
    Public IsDataLoaded As Boolean
    ''' <summary>
    ''' A loaded file is accepted only if its stored Version equals this value. The check is in
    ''' AutoLoadSettings.
    ''' </summary>
    Public Const SysSetFileVersion As Integer = 5
    Public ApplicationSettings As stApplicationSettings = New stApplicationSettings()
    Public SpSettings As stSpSettings = New stSpSettings()
    Public OutputSettings As stOutputSettings = New stOutputSettings()

#Region "配置文件结构定义"

    ''' <summary>
    ''' The order of these fields is the byte layout that FileGet and FilePut use. Reordering them
    ''' or changing a type makes existing settings files unreadable.
    ''' </summary>
    Structure stApplicationSettings    '程序配置
        Public FileTypeChar1 As Char    '文件格式标示
        Public FileTypeChar2 As Char
        Public Version As Integer        '版本号
        Public SolutionName As String   '方案名字
        Public ReaderType As String     '阅读器型号
        Public Email As String          '用户名
        Public RegCode As Byte()        '注册码
        Public SnCode As String         '序列号
        ''' <summary>
        ''' Stored XOR-masked with Asc("i"). GetRegCode unmasks it before importing it as an RSA key
        ''' blob.
        ''' </summary>
        Public KeyData As Byte()        '密钥保存
    End Structure
    Structure stSpSettings                      '串口设置
        Public SpPortName As String      '端口
        Public SpBaudRate As Integer     '波特率
        Public SpReadTimeout As Integer  '超时设置
        Public SpDtrEnable As Boolean     'dtr控制
        Public SpRtsEnable As Boolean    'rts控制
        Public SpStopBits As Single     '停止位
        Public SpDataBits As Integer     '数据位

        Public DataLen As Integer           '数据长度
        Public DataRegExStr As String
    End Structure
    Structure stOutputSettings
        Public IsAutoOutput As Boolean      '是否自动输出
        Public TargetFileType As Byte       '输出目标文件类型
        Public IsIncludeTblTittle As Boolean    '是否输出标头
        Public TargetData As Byte           '输出数据格式
        Public DefaultPath As String        '默认路径
    End Structure

#End Region

#Region "计算机码相关函数"
    ''' <summary>
    ''' Concatenates the ProcessorID of every processor. If the result is empty or "ERR", it uses a
    ''' fixed fallback. Right then keeps at most the last 16 characters, and a shorter string is
    ''' kept whole. Any WMI failure returns "ERR", which callers test for.
    ''' </summary>
    Private Function getCpuID() As String
        'cpu序列号
        Dim strcpu As String
        Dim objmc As Management.ManagementObject
        Dim objoc As System.Management.ManagementObjectSearcher
        Try
            objoc = New System.Management.ManagementObjectSearcher("SELECT ProcessorID FROM Win32_Processor")
            strcpu = ""
            For Each objmc In objoc.Get
                strcpu += objmc("ProcessorID").ToString.Trim
            Next
            If strcpu = "ERR" OrElse strcpu = "" Then
                strcpu = "WINKING-000006E8"
            End If
            strcpu = Right(strcpu, 16)
            getCpuID = strcpu
        Catch e As Exception
            Return "ERR"
        End Try
    End Function
    ''' <summary>
    ''' Concatenates the BIOS serial numbers. Any WMI failure returns "ERR".
    ''' </summary>
    Private Function getBiosID() As String
        'BIOS序列号
        Dim strcpu As String
        Dim objmc As Management.ManagementObject
        Dim objoc As System.Management.ManagementObjectSearcher
        Try
            objoc = New System.Management.ManagementObjectSearcher("SELECT SerialNumber FROM Win32_BIOS")
            strcpu = ""
            For Each objmc In objoc.Get
                strcpu += objmc("SerialNumber").ToString.Trim
            Next
            getBiosID = strcpu
        Catch e As Exception
            Return "ERR"
        End Try
    End Function
    ''' <summary>
    ''' Uses only the first disk: its PNPDeviceID is MD5-hashed and Base64-encoded, so 16 bytes
    ''' become a 24-character string. With no disks it returns Nothing, and on error it shows the
    ''' message and returns "".
    ''' </summary>
    Function GetHardDiskID() As String
        Try
            Dim searcher As New ManagementObjectSearcher( _
                                "SELECT * FROM Win32_DiskDrive")

            Dim hardDisk As ManagementObject
            Dim hdid As String = Nothing

            For Each hardDisk In searcher.Get()
                hdid = hardDisk("PNPDeviceID").ToString.Trim

                Dim utf8 As New System.Text.UTF8Encoding()
                Dim data As Byte() = utf8.GetBytes(hdid)
                Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()

                data = md5.ComputeHash(data)
                hdid = Convert.ToBase64String(data)

                Exit For
            Next

            Return hdid
        Catch e As Exception
            MsgBox(e.Message)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' The trimmed input must contain exactly one email-like match, otherwise it returns Nothing.
    ''' </summary>
    Public Function GetRegCode(ByVal strUserName As String) As Byte()

        strUserName = strUserName.Trim()

        Dim reg As Regex = New Regex("[\da-zA-Z_]+@[\da-zA-Z]+?\.[a-zA-Z]{2,3}", RegexOptions.IgnoreCase)
        Dim cs As MatchCollection = reg.Matches(strUserName)

        If (cs.Count <> 1) Then
            MsgBox("请检查邮件地址是否正确！", MsgBoxStyle.Information, "错误")
            Return Nothing
        End If
        Try
            Dim cpu As String = getCpuID()
            Dim bios As String = getBiosID()
            Dim disk As String = GetHardDiskID()

            Dim str As String = Nothing
            Dim mystr As String = strUserName

            If cpu <> "ERR" Then mystr += cpu
            If bios <> "ERR" Then mystr += bios
            ' The fingerprint is "email|cpu|bios|disk". Vod rebuilds the same layout from the
            ' stored Email to check the serial.
            str = strUserName + "|" + cpu + "|" + bios + "|" + disk
            Dim ByteMystr As Byte()
            Dim ByteKeyData As Byte()
            Dim rv As Byte()

            Try
                Dim asciiEnc As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
                ' 要加密的内容
                ByteMystr = asciiEnc.GetBytes(str)
                ' TransKey XORs every byte with Asc("X") = 88. For example, "A" (65) becomes 25.
                ByteMystr = TransKey(ByteMystr, Asc("X"))

                ' 密钥
                ByteKeyData = TransKey(ApplicationSettings.KeyData, Asc("i"))

                Dim rsa As RSACryptoServiceProvider = New RSACryptoServiceProvider()
                rsa.ImportCspBlob(ByteKeyData)
                ByteKeyData = Nothing
                ' False selects PKCS#1 v1.5 padding. The fingerprint must fit within the key's
                ' modulus size minus 11 bytes, otherwise a CryptographicException is shown and
                ' Nothing is returned.
                rv = rsa.Encrypt(ByteMystr, False)

                ' The result is kept in the settings, so it is written out by the next
                ' SaveSettings.
                ApplicationSettings.RegCode = rv
                GetRegCode = rv

            Catch ex As CryptographicException
                MsgBox(ex.Message)
                Return Nothing
            End Try
        Catch ex As Exception
            MsgBox("获取机器码时出错，可能原因是配置文件损坏或您未以管理员身份登陆，如果无法解决该问题请联系作者。", MsgBoxStyle.Critical, "未能获得机器码")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True only if SnCode matches the MD5 hash of the fingerprint. Every failure,
    ''' including any exception, yields False.
    ''' </summary>
    Public Function Vod() As Boolean
        Try
            Dim cpu As String = getCpuID()
            Dim bios As String = getBiosID()
            Dim disk As String = GetHardDiskID()
            ' The stored Email must have at least two non-blank characters.
            If ApplicationSettings.Email = Nothing Then Return False
            If ApplicationSettings.Email.Trim.Length < 2 Then Return False
            Dim mystr As String = ApplicationSettings.Email + "|" + cpu + "|" + bios + "|" + disk

            Dim rv As Byte() = Nothing
            Dim compareRv As Byte()
            Dim sncode As String
            Dim tmpvalue As Integer
            Dim ByteMystr As Byte()
            Dim strTmp As Integer
            Dim arg As Integer
            Dim bl As Boolean

            Dim utf8Enc As Text.UTF8Encoding = New Text.UTF8Encoding()
            ByteMystr = utf8Enc.GetBytes(mystr)

            ' The fingerprint is UTF-8 encoded, masked with Asc("{"), then hashed to 16 bytes.
            ' Each hash byte is compared with one character pair of SnCode.
            ByteMystr = TransKey(ByteMystr, Asc("{"))

            Dim md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
            ByteMystr = md5.ComputeHash(ByteMystr)

            sncode = ApplicationSettings.SnCode
            If sncode = Nothing Then Return False
            ' Sixteen pairs need 32 characters, and any extra characters are ignored.
            If sncode.Length < 32 Then Return False


            compareRv = New Byte(31) {}
            bl = True
            For n As Integer = 0 To 15
                strTmp = n * 2
                arg = Asc(sncode(strTmp))
                ' If the first character of a pair has a code of 71 or more, its code minus 71 is
                ' the high nibble and the second character is read as a hex digit. For example,
                ' "H3" gives (72-71)*16+3 = 19. Otherwise the value is the second character's code
                ' minus 71.
                If arg < 71 Then
                    tmpvalue = (Asc(sncode(strTmp + 1)) - 71)
                Else
                    tmpvalue = (Asc(sncode(strTmp)) - 71)
                    tmpvalue = tmpvalue * 16 + Convert.ToInt32(CStr(sncode(strTmp + 1)), 16)
                End If

                ' The first mismatched byte stops the loop and makes the result False.
                If (tmpvalue <> ByteMystr(n)) Then
                    bl = False
                    Exit For
                End If
            Next
            Return bl
        Catch e As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' XORs each byte with the low byte of dat and returns a new array, so the input is left
    ''' unchanged. Applying it twice with the same dat restores the original.
    ''' </summary>
    Private Function TransKey(ByVal keyByte As Byte(), ByVal dat As Integer) As Byte()
        Dim retv As Byte() = New Byte(keyByte.Length - 1) {}
        Dim n As Integer
        For n = keyByte.Length - 1 To 0 Step -1
            retv(n) = CByte(keyByte(n) Xor dat)
        Next
        Return retv
    End Function

#End Region

    Public Sub New()
        ' Loading happens at construction. IsDataLoaded records whether both the read and the
        ' signature check succeeded.
        IsDataLoaded = AutoLoadSettings()
    End Sub

    ''' <summary>
    ''' 自动从配置文件读入配置信息
    ''' </summary>
    ''' <returns>读入是否成功</returns>
    ''' <remarks></remarks>
    Private Function AutoLoadSettings() As Boolean
        Dim strTypeCode As String
        Try
            ' Uses file number 1 in Binary mode. The three structures are read back to back from
            ' position 1, in the same order that SaveSettings writes them.
            FileOpen(1, SysMod.SysSettingsFileName, OpenMode.Binary)
            FileGet(1, ApplicationSettings, 1)      '读入程序配置
            FileGet(1, SpSettings)               '读入串口配置
            FileGet(1, OutputSettings)           '读入输出配置
        Catch ex As Exception
            MsgBox("重要配置文件损坏!", MsgBoxStyle.Critical, "严重错误")
            Return False
        Finally
            ' Runs on success and on failure, so file number 1 is released before any later
            ' FileOpen(1).
            FileClose(1)
        End Try
        strTypeCode = ApplicationSettings.FileTypeChar1 & ApplicationSettings.FileTypeChar2
        ' The first two characters must be "ST" and Version must equal SysSetFileVersion. A
        ' mismatch rejects the file even though it was read.
        If strTypeCode <> "ST" OrElse ApplicationSettings.Version <> SysSetFileVersion Then
            MsgBox("配置文件类型不符或版本过低！", MsgBoxStyle.Critical, "请载入正确的配置文件")
            Return False
        End If

        ' The registration state is computed only after a valid file has loaded.
        SysMod.IsRegisted = Vod()

        Return True
    End Function

    Public Function SaveSettings() As Boolean
        '保存软件配置到配置文件
        Try
            ' Settings that did not load are not written over the file.
            If IsDataLoaded = False Then MsgBox("数据未加载！", MsgBoxStyle.Critical, "保存配置出错") : Return False
            ' Overwrites from position 1 in the same structure order that AutoLoadSettings reads.
            FileOpen(1, SysMod.SysSettingsFileName, OpenMode.Binary)
            FilePut(1, ApplicationSettings, 1)    '写入应用配置
            FilePut(1, SpSettings)        '写入串口配置
            FilePut(1, OutputSettings)      '写入输出配置
            SaveSettings = True
        Catch ex As Exception
            MsgBox("文件写入错误!", MsgBoxStyle.Critical, "严重错误")
            SaveSettings = False
        Finally
            FileClose(1)
        End Try
    End Function
End Class
