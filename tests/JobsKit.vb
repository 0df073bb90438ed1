Imports System.Reflection

''' <summary>
''' What the jobs' tests share: the program's forms through their default instances, as the
''' program hands them on, its folder, plate files, and putting back the shipped files a test
''' changes.
''' </summary>
Friend Module JobsKit

    Friend Function Forms() As LabMgr.My.MyProject.MyForms
        Return LabMgr.My.MyProject.Forms
    End Function

    ''' <summary>The main window, shown as the program starts it.</summary>
    Friend Function Main() As frmMain
        If Not Forms.frmMain.Visible Then
            Using New Boxes
                Forms.frmMain.Show()
                Application.DoEvents()
            End Using
        End If
        Return Forms.frmMain
    End Function

    Friend Function Beside(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ''' <summary>A fresh path in a scratch folder for a test's own files.</summary>
    Friend Function Scratch(ByVal name As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "labmgr-jobs")
        Directory.CreateDirectory(d)
        File.Delete(Path.Combine(d, name))
        Return Path.Combine(d, name)
    End Function

    ''' <summary>Raises a control's event as the user's action does, e.g. "OnMouseDoubleClick".</summary>
    Friend Sub Raise(ByVal c As Control, ByVal onEvent As String, ByVal e As EventArgs)
        c.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>Pumps messages until the condition holds; saving runs on a thread of its own.</summary>
    Friend Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim t0 As Date = Now
        While Not done() AndAlso (Now - t0).TotalSeconds < 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' The OD of a well on the test plate: the standards of the shipped solution Default
    ''' (0:A1|5:B1|10:C1|20:D1|40:E1|80:F1) lie on OD = 0.05 + 0.035 x conc.
    ''' </summary>
    Friend Function PlateOD(ByVal r As Integer, ByVal c As Integer, Optional ByVal shift As Double = 0) As Double
        If c = 0 AndAlso r < 6 Then Return 0.05 + 0.035 * {0, 5, 10, 20, 40, 80}(r)
        Return Math.Round(0.1 + 0.02 * (r + c) + shift, 3)
    End Function

    ''' <summary>A plate in the .txt layout the program saves: column header, rows A to H.</summary>
    Friend Function PlateFile(ByVal name As String, Optional ByVal shift As Double = 0) As String
        Dim lines As New List(Of String) From {"     1     2     3     4     5     6     7     8     9    10    11    12"}
        For r As Integer = 0 To 7
            lines.Add(Chr(65 + r) & " " & String.Concat(Enumerable.Range(0, 12).Select(Function(c) " " & PlateOD(r, c, shift).ToString("0.000"))))
        Next
        Dim f As String = Scratch(name)
        File.WriteAllLines(f, lines)
        Return f
    End Function
End Module

''' <summary>
''' Keeps shipped files as they are (or that they are absent; a name ending in "/" is a folder)
''' and puts them back, then the main window reloads them.
''' </summary>
Friend Class Kept
    Implements IDisposable
    Private ReadOnly Files As New Dictionary(Of String, Byte())

    Public Sub New(ByVal ParamArray names() As String)
        For Each n As String In names
            Dim p As String = Beside(n)
            Files(p) = If(File.Exists(p), File.ReadAllBytes(p), If(Directory.Exists(p), New Byte() {}, Nothing))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each kv As KeyValuePair(Of String, Byte()) In Files
            If kv.Value IsNot Nothing AndAlso kv.Value.Length > 0 Then
                File.WriteAllBytes(kv.Key, kv.Value)
            ElseIf kv.Value Is Nothing AndAlso kv.Key.EndsWith("/") Then
                If Directory.Exists(kv.Key) Then Directory.Delete(kv.Key, True)
            ElseIf kv.Value Is Nothing Then
                File.Delete(kv.Key)
            End If
        Next
        Using New Boxes
            Main().LoadSolution(True)
        End Using
    End Sub
End Class

''' <summary>
''' Base of the jobs' test classes: after each test the forms it left open, the main window too,
''' are closed unasked, so the next test starts the program afresh (and no window is left for
''' Mono to finalize after the display has gone, which ends the run).
''' </summary>
Public MustInherit Class JobsTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ClearResultData()
    End Sub
End Class
