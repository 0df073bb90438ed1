' Stand-in for System.Management (WMI), which Mono does not implement. It answers the three queries
' the program makes from this machine's own identifiers: Win32_Processor ProcessorID from
' /proc/cpuinfo, Win32_BIOS SerialNumber from the DMI serial or /etc/machine-id, and
' Win32_DiskDrive PNPDeviceID from the disks under /sys/block. On Windows the real one is used.
Imports System.Security.Cryptography
Imports System.Text

Namespace System.Management
    Public Class ManagementObjectSearcher
        Private ReadOnly m_Query As String

        Public Sub New(ByVal queryString As String)
            m_Query = queryString
        End Sub

        Public Function [Get]() As List(Of ManagementObject)
            Dim found As New List(Of ManagementObject)
            Dim words() As String = m_Query.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Only the word after FROM is read, so the SELECT list and any WHERE clause are
            ' ignored and every object of the class is returned, whereas WMI filters them.
            Dim className As String = words(Array.FindIndex(words, Function(w) w.ToUpperInvariant() = "FROM") + 1)
            Select Case className.ToUpperInvariant()
                Case "WIN32_PROCESSOR"
                    found.Add(New ManagementObject("ProcessorID", ProcessorID()))
                Case "WIN32_BIOS"
                    found.Add(New ManagementObject("SerialNumber", FirstText("/sys/class/dmi/id/product_serial", "/sys/class/dmi/id/product_uuid", "/etc/machine-id", "/var/lib/dbus/machine-id")))
                Case "WIN32_DISKDRIVE"
                    If Directory.Exists("/sys/block") Then
                        For Each disk As String In Directory.GetDirectories("/sys/block")
                            Dim name As String = Path.GetFileName(disk)
                            If name.StartsWith("loop") OrElse name.StartsWith("ram") OrElse Not Directory.Exists(Path.Combine(disk, "device")) Then Continue For
                            Dim serial As String = FirstText(Path.Combine(disk, "device/serial"), Path.Combine(disk, "device/wwid"), Path.Combine(disk, "serial"))
                            found.Add(New ManagementObject("PNPDeviceID", "DISK\" & name.ToUpperInvariant() & "\" & serial))
                        Next
                    End If
                    If found.Count = 0 Then found.Add(New ManagementObject("PNPDeviceID", "DISK\" & FirstText("/etc/machine-id", "/var/lib/dbus/machine-id")))
                Case Else
                    ' An unknown class raises ArgumentException here, at Get, where WMI raises
                    ' ManagementException with Invalid class.
                    Throw New ArgumentException("Invalid class " & className)
            End Select
            Return found
        End Function

        ''' <summary>16 hex digits from the processor's vendor, family, model and stepping.</summary>
        Private Shared Function ProcessorID() As String
            Dim sig As New StringBuilder
            If File.Exists("/proc/cpuinfo") Then
                For Each line As String In File.ReadAllLines("/proc/cpuinfo")
                    If line.Trim() = "" Then Exit For
                    Dim key As String = line.Split(":"c)(0).Trim()
                    If key = "vendor_id" OrElse key = "cpu family" OrElse key = "model" OrElse key = "stepping" OrElse key = "CPU implementer" OrElse key = "CPU part" Then sig.Append(line.Trim())
                Next
            End If
            Dim hash() As Byte = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(sig.ToString()))
            Return BitConverter.ToString(hash, 0, 8).Replace("-", "")
        End Function

        Private Shared Function FirstText(ByVal ParamArray files() As String) As String
            For Each f As String In files
                Try
                    If File.Exists(f) Then
                        Dim s As String = File.ReadAllText(f).Trim()
                        If s <> "" Then Return s
                    End If
                Catch ex As Exception
                End Try
            Next
            Return ""
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly m_Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal name As String, ByVal value As Object)
            m_Properties(name) = value
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' Each object holds just the one property its query names, and any other name
                ' raises ArgumentException, where WMI raises ManagementException with Not found.
                If Not m_Properties.ContainsKey(propertyName) Then Throw New ArgumentException("Not found: " & propertyName)
                Return m_Properties(propertyName)
            End Get
        End Property
    End Class
End Namespace
