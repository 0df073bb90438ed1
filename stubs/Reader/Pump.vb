' Stand-in for the part of the .NET serial port that Mono lacks: Mono's SerialPort never raises
' DataReceived. A worker thread, as on .NET, raises it through SerialPort's own OnDataReceived for
' each open port it is given whenever bytes are waiting.
Imports System.Reflection

Public Class Pump
    Implements IDisposable

    Private Shared ReadOnly Raise As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing)
    Private Shared ReadOnly Chars As Object = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing)
    Private ReadOnly Ports As Func(Of IEnumerable(Of SerialPort))
    Private ReadOnly Seen As New Dictionary(Of SerialPort, Date)
    Private ReadOnly Worker As Thread
    Private Stopping As Boolean

    Public Sub New(ByVal openPorts As Func(Of IEnumerable(Of SerialPort)))
        Ports = openPorts
        Worker = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "DataReceived"}
        Worker.Start()
    End Sub

    ''' <summary>The serial ports held in the fields of the open forms (myReader, MySp, mySp).</summary>
    Public Shared Function FormPorts() As IEnumerable(Of SerialPort)
        Dim found As New List(Of SerialPort)
        For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToArray()
            For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                Dim sp As SerialPort = TryCast(fi.GetValue(f), SerialPort)
                If sp IsNot Nothing Then found.Add(sp)
            Next
        Next
        Return found
    End Function

    ''' <summary>
    ''' Raises DataReceived on the calling thread when bytes are waiting. Bytes that a handler leaves
    ''' unread are offered again only after a pause, so an unread buffer is not raised on every round.
    ''' </summary>
    Public Sub Raised(ByVal sp As SerialPort)
        Dim n As Integer = If(sp.IsOpen, sp.BytesToRead, 0)
        Dim notBefore As Date
        If n = 0 OrElse (Seen.TryGetValue(sp, notBefore) AndAlso Now < notBefore) Then Return
        Raise.Invoke(sp, New Object() {Chars})
        ' The same count after the handler may also be new bytes that came in while it read (a
        ' reply as long as the last), so those are offered again after the pause too.
        Seen(sp) = If(sp.IsOpen AndAlso sp.BytesToRead = n, Now.AddMilliseconds(200), Date.MinValue)
    End Sub

    Private Sub Run()
        Do Until Stopping
            Dim ports As IEnumerable(Of SerialPort) = {}
            Try
                ports = Me.Ports()
            Catch ex As Exception
                ' The forms changing while they are looked at: the next round sees them again.
            End Try
            For Each sp As SerialPort In ports
                Try
                    Raised(sp)
                Catch ex As Exception
                    ' A port closing while it is read.
                End Try
            Next
            Thread.Sleep(20)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Stopping = True
        Worker.Join()
    End Sub
End Class
