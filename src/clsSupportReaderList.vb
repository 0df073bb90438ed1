''' <summary>
''' Keeps a fixed table of the reader models the program knows, each with its display name, enabled
''' flag, default filters, expected data length and default serial settings. The constructor fills
''' the table once. GetSupportReaderList copies out the enabled entries in table order, and
''' GetSupportReaderByName returns one entry by short name. Shared pattern and sample arrays
''' describe the value formats that reader replies may use.
''' </summary>
Public Class clsSupportReaderList

    Public Const C_R_T_General As String = "通用型"

    Public Const C_R_T_Labsystem As String = "Labsystem MK3"
    Public Const C_R_T_BioRad As String = "BioRad 550/680"
    Public Const C_R_T_BioTek As String = "BioTek 800/808"
    Public Const C_R_T_Rayto As String = "Rayto"
    Public Const C_R_T_Sanco As String = "318MC"
    Public Const C_R_T_HumaReader As String = "HumaReader"


    ''' <summary>
    ''' ShortName is the key GetSupportReaderByName compares. FullName is the display text and
    ''' differs from ShortName only for the last two table entries.
    ''' </summary>
    Public Structure stReaderInfo
        Public ShortName As String       '在程序中使用的名称
        Public FullName As String        '在程序中显示的名称
        Public ReaderIndex As Integer
        Public Enabled As Boolean
        Public IsDoubleTongxun As Boolean        '是否双向通信
        Public DefaultFilters As String
        Public DataLen As Integer               '长度
        Public SingleDataStyleIndex As Integer  '数据类型
        Public DefaultBaudRate As Integer       '默认波特率
        Public DefaultDataBits As Integer       '默认数据位数
        Public DefaultStopBits As String        '默认停止位
        Public DefaultDtr As Boolean            '默认DTR
        Public DefaultRts As Boolean            '默认RTS
        Public DefaultTimeOut As Integer            '默认超时
        Public Memo As String          '注释


        ''' <summary>
        ''' All arguments after the names are optional. Stop bits are stored as text, so entries
        ''' passing a number depend on implicit conversion to String.
        ''' </summary>
        Public Sub New(ByVal ReaderShortName As String, ByVal ReaderFullName As String, Optional ByVal IsEnabled As Boolean = True, Optional ByVal RIsDoubleTongxun As Boolean = False, _
  Optional ByVal DefFilters As String = "405,450,492,630", Optional ByVal RDataLen As Integer = 577, Optional ByVal RSingleDataStyleIndex As Integer = 0, Optional ByVal DefBaudRate As Integer = 9600, Optional ByVal DefDataBits As Integer = 8, Optional ByVal DefStopBits As String = "1", Optional ByVal DefTimeOut As Integer = 500, Optional ByVal DefDtr As Boolean = True, Optional ByVal DefRts As Boolean = False, Optional ByVal ReaderMemo As String = "")
            ShortName = ReaderShortName
            FullName = ReaderFullName
            Enabled = IsEnabled
            IsDoubleTongxun = RIsDoubleTongxun
            DefaultFilters = DefFilters
            DataLen = RDataLen
            SingleDataStyleIndex = RSingleDataStyleIndex
            DefaultBaudRate = DefBaudRate
            DefaultDataBits = DefDataBits
            DefaultStopBits = DefStopBits
            DefaultDtr = DefDtr
            DefaultRts = DefRts
            DefaultTimeOut = DefTimeOut
            Memo = ReaderMemo
        End Sub

    End Structure


    ''' <summary>
    ''' These are parallel arrays: the sample at each index shows the text form that the pattern at
    ''' the same index captures. The third pattern requires a leading comma.
    ''' </summary>
    Public Shared DataRegExStrs() As String = {"([+,-]?\d\.\d{3})", "([+,-]?\d{4})", _
                                         "\,([+,-]?\d{4})"}
    Public Shared DataStrSamples() As String = {"[+,-]1.234", "[+,-]1234", _
                                                ",[+,-]1234"}

    '读数器型号， 端口默认设置。


    Private SupportReaderList() As stReaderInfo

    ''' <summary>
    ''' Entries keep this order in GetSupportReaderList. The first entry is the fallback for
    ''' GetSupportReaderByName, so reordering changes what unknown names resolve to.
    ''' </summary>
    Public Sub New()
        '波特率 300 600 1200 2400 4800 9600 19200 38400 57600 115200
        ' Labsystem （Microplate 3 Program）   波特率9600  ,数据位8 , DTR ON,流控制 RTS/CTS, 停止位：1，无奇偶性。610*16*0.001
        ' BioRad 数据位8位，流控制 RTS/CTS,停止位：1，无奇偶性，DTR ON 700*12*0.001
        ' BioTek 波特率2400, 停止位2 1000*8*0.001
        ' Sanco： 波特率4800，无奇偶校验，停止位1，数据位8   744*8*0.001
        SupportReaderList = New stReaderInfo() { _
            New stReaderInfo(C_R_T_General, C_R_T_General, True, False, "405,450,492,630", 577, 0, 9600, 8, "1", 500, True, False, ""), _
            New stReaderInfo(C_R_T_Labsystem, C_R_T_Labsystem, True, True, "405,450,492,630", 577, 0, 9600, 8, "1", 500, True, False, ""), _
            New stReaderInfo(C_R_T_BioRad, C_R_T_BioRad, True, True, "405,450,492,630", 577, 0, 9600, 8, "1", 500, True, False, ""), _
            New stReaderInfo(C_R_T_BioTek, C_R_T_BioTek, True, False, "405,450,492,630", 577, 0, 2400, 8, 2, 500, True, False, ""), _
            New stReaderInfo(C_R_T_Rayto, C_R_T_Rayto, True, False, "405,450,492,630", 577, 0, 2400, 8, 2, 500, True, False, ""), _
            New stReaderInfo(C_R_T_Sanco, "318MC(试用)", True, False, "405,450,492,630", 577, 0, 4800, 8, 1, 500, True, False, ""), _
            New stReaderInfo(C_R_T_HumaReader, "HumaReader(试用)", False, False, "405,450,492,630", 577, 0, 9600, 8, "1", 500, True, False, "")}
    End Sub

    ''' <summary>
    ''' 显示所有可用的酶标仪型号
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSupportReaderList() As stReaderInfo()
        Dim RsList() As stReaderInfo
        ' Starts as an empty array rather than Nothing, so the result has length zero when no
        ' entry is enabled.
        ReDim RsList(-1)
        Dim j As Integer = 0
        For i As Integer = 0 To SupportReaderList.Length - 1
            If SupportReaderList(i).Enabled Then
                ReDim Preserve RsList(j)
                RsList(j) = SupportReaderList(i)
                j = j + 1
            End If
        Next
        Return RsList
    End Function

    ''' <summary>
    ''' Matches an enabled entry by ShortName. An empty, unknown or disabled name returns the first
    ''' entry instead of failing, so 'HumaReader' gives the general entry.
    ''' </summary>
    Public Function GetSupportReaderByName(ByVal ReaderName As String) As stReaderInfo
        Dim index As Integer = -1
        For i As Integer = 0 To SupportReaderList.Length - 1
            If ReaderName = SupportReaderList(i).ShortName AndAlso SupportReaderList(i).Enabled Then
                index = i
                Exit For
            End If
        Next
        If index < 0 Then index = 0
        Return SupportReaderList(index)
    End Function

End Class
