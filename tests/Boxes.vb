''' <summary>
''' Runs code that may show message boxes or modal dialogs and answers them, so that a test under
''' Xvfb is not left waiting. A WinForms timer ticks inside the modal loop and closes every form
''' opened after the start, recording the text of each message box; a file dialog is answered
''' with its preset FileName, an input box with Typed.
''' </summary>
Public Class Boxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly Before As New List(Of Form)
    Private WithEvents Tick As New Timer With {.Interval = 150}
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>Answers for the next boxes and dialogs, in order, before Answer.</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Private Pressing, Quieted As Form
    ''' <summary>When set, typed into an input box (a modal form's first TextBox) before it is answered.</summary>
    Public Typed As String

    Public Sub New()
        For Each f As Form In Application.OpenForms
            Before.Add(f)
        Next
        Tick.Start()
    End Sub

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        ' Only the topmost modal form is answered, as by a user: a form below it may wait for it.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) Not Before.Contains(o) AndAlso o.Modal).Reverse().Take(1).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                ' Mono's message box draws its text and keeps it in a private field.
                Texts.Add(f.Text & ": " & f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
            ElseIf Answer = DialogResult.OK AndAlso TypeOf Field(f, "owner") Is FileDialog Then
                ' Mono's file dialog gives OK only through its Open/Save button, which reads the name
                ' box: the preset FileName goes there and the button is clicked from the message loop,
                ' so a prompt it raises is answered too. A tick before, the file view's thumbnail
                ' thread is told to stop: a click while it waits on this thread deadlocks.
                Dim d As FileDialog = Field(f, "owner")
                If f IsNot Quieted Then
                    Dim thumbs As Object = Field(Field(d, "mwfFileView", GetType(FileDialog)), "thumbCreator")
                    thumbs?.GetType().GetField("stopped", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(thumbs, True)
                    Quieted = f
                ElseIf f IsNot Pressing Then
                    Pressing = f
                    CType(Field(d, "fileNameComboBox", GetType(FileDialog)), Control).Text = d.FileName
                    f.BeginInvoke(New Action(Sub()
                                                 f.AcceptButton.PerformClick()
                                                 Pressing = Nothing
                                                 Quieted = Nothing
                                             End Sub))
                End If
                Continue For
            ElseIf Typed IsNot Nothing Then
                Dim t As Control = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                If t IsNot Nothing Then t.Text = Typed
            End If
            f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), Answer)
        Next
    End Sub

    Private Shared Function Field(o As Object, name As String, Optional t As Type = Nothing) As Object
        If o Is Nothing Then Return Nothing
        Return If(t, o.GetType()).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(o)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Stop()
        Tick.Dispose()
    End Sub
End Class
