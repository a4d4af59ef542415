Imports System.Reflection

' Shows a program's form as its user sees it and closes each message box that it opens, keeping
' the boxes' texts in Messages (Mono's message box holds its text in the field msgbox_text).
Public Class Driver
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly form As Form
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New(ByVal form As Form)
        Me.form = form
        timer.Start()
        form.Show()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(open) open IsNot form).ToList()
            Messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        form.Close()
    End Sub
End Class
