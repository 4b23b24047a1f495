''' <summary>
''' Closes the modal windows a click opens (MsgBox, frmMessage) from a timer on the UI thread,
''' keeping the text of each one it closed.
''' </summary>
Public Class ModalCloser
    Implements IDisposable

    Public ReadOnly Closed As New List(Of String)
    Private ReadOnly _keep As New List(Of Form)
    Private WithEvents _timer As New Timer With {.Interval = 200}

    Public Sub New(ParamArray keep() As Form)
        _keep.AddRange(keep)
        _timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If _keep.Contains(f) OrElse Not f.Modal Then Continue For
            ' Mono's MessageBox paints its text instead of holding it in a control.
            Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Closed.Add(f.Text & ":" & String.Join("|", AllText(f)) & If(msg Is Nothing, "", "|" & CStr(msg.GetValue(f))))
            f.Close()
        Next
    End Sub

    Private Shared Iterator Function AllText(c As Control) As IEnumerable(Of String)
        For Each child As Control In c.Controls
            If child.Text <> "" Then Yield child.Text
            For Each t In AllText(child)
                Yield t
            Next
        Next
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
