' Stand-in for the plate reader at the far end of the serial line (the program's clsMK3, clsBioRad,
' clsGeneralReader, clsBioTek, clsRayto and clsSanco, frmTest and frmTestReader talk to it). It
' opens a pseudo-terminal whose other end plays the serial port, and answers as the model it is
' told with the plates it is given (8 x 12 ODs each): MK3 and BioRad answer their commands; the
' one-way models send the first plate in their own format each time the program opens the port.
' MK3 commands end in LF and its replies in CR LF; BioRad's end in CR and its replies in LF.
' Successive reads return the plates in turn, starting again from the first at each connect (R,
' AQ), so a dual or timed read gets the first plate and then the second.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports LabMgr

Public Class ReaderDevice
    Implements IDisposable

    Public ReadOnly Model As String
    ''' <summary>The path the program opens: the pty's device, or the link made to it.</summary>
    Public ReadOnly PortPath As String
    Private ReadOnly Plates()(,) As Double
    Private ReadOnly Link As String
    Private ReadOnly Master As Integer
    Private ReadOnly Worker As Thread
    Private Stopping As Boolean
    Private Reads As Integer
    ''' <summary>When set, each reply goes out in two chunks, the first this many bytes long.</summary>
    Public FirstChunk As Integer
    Private Received As String = ""

    Public Sub New(ByVal modelName As String, ByVal platesRead()(,) As Double, Optional ByVal linkPath As String = Nothing)
        Model = Array.Find(New clsSupportReaderList().GetSupportReaderList(), Function(r) r.ShortName.ToUpperInvariant().Contains(modelName.ToUpperInvariant())).ShortName
        If Model Is Nothing Then Throw New ArgumentException("unknown reader model: " & modelName)
        Plates = platesRead
        Master = posix_openpt(O_RDWR Or O_NOCTTY)
        If Master < 0 OrElse grantpt(Master) <> 0 OrElse unlockpt(Master) <> 0 Then Throw New IOException("no pseudo-terminal")
        Dim slave As String = Marshal.PtrToStringAnsi(ptsname(Master))
        ' Raw line, so nothing is echoed or translated before the program sets its own attributes.
        Dim tio(255) As Byte
        tcgetattr(Master, tio) : cfmakeraw(tio) : tcsetattr(Master, 0, tio)
        ' Opening and closing the far end once makes the master report a hang-up until the program
        ' opens the port, which is how an open is seen.
        close(open(slave, O_RDWR Or O_NOCTTY))
        PortPath = slave
        If linkPath IsNot Nothing Then
            If readlink(linkPath, tio, New IntPtr(tio.Length)).ToInt64() >= 0 Then unlink(linkPath)
            If symlink(slave, linkPath) <> 0 Then Throw New IOException("cannot make the link " & linkPath & " (errno " & Marshal.GetLastWin32Error() & ")")
            Link = linkPath
            PortPath = linkPath
        End If
        Worker = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "reader stand-in"}
        Worker.Start()
    End Sub

    ''' <summary>A plate file: 8 lines of 12 ODs separated by blanks, commas or semicolons.</summary>
    Public Shared Function LoadPlate(ByVal fileName As String) As Double(,)
        Dim plate(7, 11) As Double
        Dim lines() As String = File.ReadAllLines(fileName).Where(Function(l) l.Trim() <> "").ToArray()
        For r As Integer = 0 To 7
            Dim cells() As String = lines(r).Split(New Char() {" "c, ","c, ";"c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            For c As Integer = 0 To 11
                plate(r, c) = Double.Parse(cells(c), Globalization.CultureInfo.InvariantCulture)
            Next
        Next
        Return plate
    End Function

    Private Sub Run()
        Dim isOpen As Boolean = False
        Dim buf(4095) As Byte
        Do Until Stopping
            Dim p() As PollFd = {New PollFd With {.fd = Master, .events = POLLIN}}
            poll(p, New IntPtr(1), 100)
            If (p(0).revents And POLLHUP) <> 0 Then
                isOpen = False
                Received = ""
                Thread.Sleep(50)
                Continue Do
            End If
            If Not isOpen Then
                isOpen = True
                PortOpened()
            End If
            If (p(0).revents And POLLIN) <> 0 Then
                Dim n As Integer = read(Master, buf, New IntPtr(buf.Length)).ToInt32()
                If n > 0 Then Take(Encoding.ASCII.GetString(buf, 0, n))
            End If
        Loop
    End Sub

    ''' <summary>Splits commands at their ending; a CR or LF left around one is dropped.</summary>
    Private Sub Take(ByVal text As String)
        Received &= text
        Dim ending As Char = If(Model = clsSupportReaderList.C_R_T_BioRad, vbCr, vbLf)
        Dim at As Integer = Received.IndexOf(ending)
        Do While at >= 0
            Dim cmd As String = Received.Substring(0, at).Trim(vbCr, vbLf, " "c)
            Received = Received.Substring(at + 1)
            If cmd <> "" Then
                If Model = clsSupportReaderList.C_R_T_Labsystem Then Send(AnswerMK3(cmd))
                If Model = clsSupportReaderList.C_R_T_BioRad Then Send(AnswerBioRad(cmd))
            End If
            at = Received.IndexOf(ending)
        Loop
    End Sub

    Private Function AnswerMK3(ByVal cmd As String) As String
        Dim arg As String = cmd.Substring(1)
        Select Case cmd(0)
            Case "R"c
                Reads = 0
                Return "OK" & vbCrLf
            Case "P"c
                ' Rows of 12 six-character fields, each row ended by CR LF.
                Dim plate(,) As Double = NextPlate()
                Dim sb As New StringBuilder
                For r As Integer = 0 To 7
                    For c As Integer = 0 To 11
                        sb.Append(Od(plate(r, c)).PadLeft(6))
                    Next
                    sb.Append(vbCrLf)
                Next
                Return sb.ToString()
            Case "T"c
                Return "TIME " & Now.ToString("yyyy-MM-dd HH:mm:ss") & vbCrLf
            Case "V"c
                Return "Labsystems Multiskan MK3 stand-in, firmware 1.00" & vbCrLf
            Case "N"c
                Return "Serial no. 3550-0001" & vbCrLf
            Case "F"c
                Return If(arg Like "[1-8]", "OK", "ERR") & vbCrLf
            Case "X"c
                Return If(arg Like "[1-3]", "OK", "ERR") & vbCrLf
            Case "Z"c
                Return If(arg Like "##" OrElse arg Like "###", "OK", "ERR") & vbCrLf
            Case "E"c, "I"c, "M"c, "O"c, "S"c, "Q"c
                Return "OK" & vbCrLf
        End Select
        Return "ERR" & vbCrLf
    End Function

    Private Function AnswerBioRad(ByVal cmd As String) As String
        Dim words() As String = cmd.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If words(0) <> "EIA.READER" OrElse words.Length < 2 Then Return "ERE 0001" & vbLf
        Select Case words(1)
            Case "AQ"
                Reads = 0
                Return "ERE 0000" & vbLf
            Case "RL"
                Return "ERE 0000" & vbLf
            Case "ID"
                Return "BIO-RAD 550 stand-in V1.00" & vbLf & "ERE 0000" & vbLf
            Case "GSN"
                Return "SERIAL=550-0012345" & vbLf & "ERE 0000" & vbLf
            Case "RPLATE"
                ' RPLATE 2 <shake seconds> <L|M|H> <filter> [<second filter>]: one block per filter.
                Dim ok As Boolean = (words.Length = 6 OrElse words.Length = 7) AndAlso words(2) = "2" AndAlso IsNumeric(words(3)) AndAlso words(4) Like "[LMH]"
                For i As Integer = 5 To words.Length - 1
                    ok = ok AndAlso words(i) Like "[1-8]"
                Next
                If Not ok Then Return "ERE 0003" & vbLf
                Dim sb As New StringBuilder("ERE 0000" & vbLf)
                For i As Integer = 5 To words.Length - 1
                    Dim plate(,) As Double = NextPlate()
                    sb.Append(".begin" & vbLf)
                    For r As Integer = 0 To 7
                        sb.Append(Chr(65 + r))
                        For c As Integer = 0 To 11
                            sb.Append(" " & Od(plate(r, c)))
                        Next
                        sb.Append(vbLf)
                    Next
                    sb.Append(".end" & vbLf)
                Next
                Return sb.ToString()
        End Select
        Return "ERE 0002" & vbLf
    End Function

    ''' <summary>The one-way models send the first plate once the program has opened the port.</summary>
    Private Sub PortOpened()
        If Model = clsSupportReaderList.C_R_T_Labsystem OrElse Model = clsSupportReaderList.C_R_T_BioRad Then Return
        Thread.Sleep(300)
        Dim plate(,) As Double = Plates(0)
        Dim sb As New StringBuilder
        Select Case Model
            Case clsSupportReaderList.C_R_T_Rayto
                ' One record per well: number, label, six fields, then the OD after the label's seventh comma.
                sb.Append("RT-2100C stand-in" & vbCrLf)
                For r As Integer = 0 To 7
                    For c As Integer = 0 To 11
                        Dim n As Integer = r * 12 + c + 1
                        Dim v As String = If(plate(r, c) < 0, plate(r, c).ToString("0.00", Globalization.CultureInfo.InvariantCulture), Od(plate(r, c)))
                        sb.Append(n & "," & Chr(65 + r) & (c + 1) & ",S" & n.ToString("000") & ",450,630,1,0,N," & v & vbCrLf)
                    Next
                Next
                sb.Append("TRANSFER FINISH" & vbCrLf)
            Case clsSupportReaderList.C_R_T_BioTek
                Rows(sb, plate, 2, "", 651)
            Case Else
                ' 通用型 and 318MC: the pattern and length the program's settings name.
                Dim st As New clsSettings
                Dim pattern As Integer = Math.Max(0, Array.IndexOf(clsSupportReaderList.DataRegExStrs, st.SpSettings.DataRegExStr))
                If Model = clsSupportReaderList.C_R_T_Sanco Then
                    sb.Append("FF FF 5 OH-" & Now.ToString("MM-dd-yy HH:mm:ss"))
                    Rows(sb, plate, pattern, " E", st.SpSettings.DataLen)
                Else
                    Rows(sb, plate, pattern, "", st.SpSettings.DataLen)
                End If
        End Select
        Send(sb.ToString())
    End Sub

    ''' <summary>
    ''' Appends a header line padded so the text is at least minLength long, then 8 rows of cells in
    ''' the form of DataRegExStrs(pattern): "+0.123", "+0123" or ",+0123".
    ''' </summary>
    Private Sub Rows(ByVal sb As StringBuilder, ByVal plate(,) As Double, ByVal pattern As Integer, ByVal rowEnd As String, ByVal minLength As Integer)
        Dim body As New StringBuilder
        For r As Integer = 0 To 7
            For c As Integer = 0 To 11
                Dim n As Integer = CInt(Math.Round(plate(r, c) * 1000))
                Dim sign As String = If(n < 0, "-", "+")
                If pattern = 0 Then
                    body.Append(" " & sign & Od(Math.Abs(n) / 1000))
                Else
                    body.Append(If(pattern = 2, ",", " ") & sign & Math.Abs(n).ToString("0000"))
                End If
            Next
            body.Append(If(rowEnd = "", "", rowEnd & (r + 1)) & vbCrLf)
        Next
        sb.Append(Space(Math.Max(0, minLength - sb.Length - body.Length - 2)) & vbCrLf)
        sb.Append(body)
    End Sub

    Private Function NextPlate() As Double(,)
        Reads += 1
        Return Plates((Reads - 1) Mod Plates.Length)
    End Function

    Private Shared Function Od(ByVal v As Double) As String
        Return v.ToString("0.000", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Send(ByVal text As String)
        Dim b() As Byte = Encoding.ASCII.GetBytes(text)
        If FirstChunk > 0 AndAlso b.Length > FirstChunk Then
            write(Master, b, New IntPtr(FirstChunk))
            Thread.Sleep(300)
            b = b.Skip(FirstChunk).ToArray()
        End If
        write(Master, b, New IntPtr(b.Length))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Stopping = True
        Worker.Join()
        close(Master)
        If Link IsNot Nothing Then unlink(Link)
    End Sub

#Region "libc"
    Private Const O_RDWR As Integer = 2, O_NOCTTY As Integer = &H100
    Private Const POLLIN As Short = 1, POLLHUP As Short = &H10

    Private Structure PollFd
        Public fd As Integer
        Public events As Short
        Public revents As Short
    End Structure

    <DllImport("libc", SetLastError:=True)> Private Shared Function posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc")> Private Shared Function tcgetattr(ByVal fd As Integer, ByVal tio() As Byte) As Integer
    End Function
    <DllImport("libc")> Private Shared Sub cfmakeraw(ByVal tio() As Byte)
    End Sub
    <DllImport("libc")> Private Shared Function tcsetattr(ByVal fd As Integer, ByVal actions As Integer, ByVal tio() As Byte) As Integer
    End Function
    <DllImport("libc")> Private Shared Function open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function close(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function poll(<[In], Out> ByVal fds() As PollFd, ByVal nfds As IntPtr, ByVal timeout As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function read(ByVal fd As Integer, ByVal buf() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Shared Function write(ByVal fd As Integer, ByVal buf() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function symlink(ByVal target As String, ByVal linkPath As String) As Integer
    End Function
    <DllImport("libc")> Private Shared Function readlink(ByVal path As String, ByVal buf() As Byte, ByVal size As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Shared Function unlink(ByVal path As String) As Integer
    End Function
#End Region
End Class
