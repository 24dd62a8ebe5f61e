''' <summary>
''' Base of the tests that open the program's forms. Each runs on its own copy of the shipped
''' settings file, set as GIniFile, and a message box that a form opens is closed and its title kept
''' in Messages rather than left waiting for a click.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Private ReadOnly _ShippedIni As String = GIniFile
    Protected ReadOnly Ini As String = Path.GetTempFileName()
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly _Closer As New Timer With {.Interval = 200}

    Protected Sub New()
        File.Copy(_ShippedIni, Ini, True)
        GIniFile = Ini
        AddHandler _Closer.Tick, AddressOf CloseMessageBoxes
        _Closer.Start()
    End Sub

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(box.Text)
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Closer.Dispose()
        GIniFile = _ShippedIni
        File.Delete(Ini)
    End Sub
End Class
