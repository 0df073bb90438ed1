' Starts the program with a plate reader stand-in on its serial line: the device (ReaderDevice) on
' a pseudo-terminal linked at the path given, DataReceived raised for the forms' ports (Pump), and
' LabMgr.exe run from this folder in this process, so Application.StartupPath is its folder.
Imports System.Reflection
Imports System.Text.RegularExpressions

Module Program
    <STAThread>
    Function Main(ByVal args() As String) As Integer
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: mono Reader.exe <model> <port link, e.g. /dev/ttyUSB0 or COM1> <plate.txt> [<second plate.txt>]")
            Return 2
        End If
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Environment.GetEnvironmentVariable("MONO_CONFIG") = "" Then Return Restart(args)
        Dim plates()(,) As Double = args.Skip(2).Select(AddressOf ReaderDevice.LoadPlate).ToArray()
        Using device As New ReaderDevice(args(0), plates, args(1)), pump As New Pump(AddressOf Pump.FormPorts)
            Console.WriteLine(device.Model & " stand-in at " & device.PortPath)
            Dim entry As MethodInfo = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LabMgr.exe")).EntryPoint
            entry.Invoke(Nothing, New Object() {New String() {}})
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' Mono's SerialPort.Open sets DTR and RTS, which a pseudo-terminal refuses. This runs Mono again
    ''' with a copy of its config that maps set_signal to a harmless call.
    ''' </summary>
    Private Function Restart(ByVal args() As String) As Integer
        Dim config As String = Path.Combine(Path.GetTempPath(), "labmgr-reader-mono.config")
        File.WriteAllText(config, Regex.Replace(File.ReadAllText("/etc/mono/config"), "<dllmap dll=""MonoPosixHelper""([^>]*?)\s*/>",
            "<dllmap dll=""MonoPosixHelper""$1><dllentry dll=""libMonoPosixHelper.so"" name=""set_signal"" target=""get_bytes_in_buffer""/></dllmap>"))
        Dim start As New ProcessStartInfo("mono", """" & Assembly.GetEntryAssembly().Location & """ """ & String.Join(""" """, args) & """") With {.UseShellExecute = False}
        start.EnvironmentVariables("MONO_CONFIG") = config
        Using p As Process = Process.Start(start)
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module
