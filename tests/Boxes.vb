''' <summary>
''' Runs code that may show message boxes or modal dialogs and answers them, so that a test under
''' Xvfb is not left waiting. A WinForms timer ticks inside the modal loop and closes every form
''' opened after the start, recording the text of each message box.
''' </summary>
Public Class Boxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly Before As New List(Of Form)
    Private WithEvents Tick As New Timer With {.Interval = 150}
    Public Answer As DialogResult = DialogResult.OK

    Public Sub New()
        For Each f As Form In Application.OpenForms
            Before.Add(f)
        Next
        Tick.Start()
    End Sub

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If Before.Contains(f) OrElse Not f.Modal Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                ' Mono's message box draws its text and keeps it in a private field.
                Texts.Add(f.Text & ": " & f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
            End If
            f.DialogResult = Answer
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Stop()
        Tick.Dispose()
    End Sub
End Class
