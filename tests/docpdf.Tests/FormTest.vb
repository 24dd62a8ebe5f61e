''' <summary>
''' Base of the tests that open the program's forms. Each runs on its own copy of the shipped
''' settings file, set as GIniFile. A message box that a form opens is answered OK and its title kept
''' in Messages rather than left waiting for a click, and an open-file dialog is answered with
''' ChosenFile.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Private ReadOnly _ShippedIni As String = GIniFile
    Protected ReadOnly Ini As String = Path.GetTempFileName()
    Protected ReadOnly Messages As New List(Of String)
    Protected ChosenFile As String
    Private _SeenDialog As Form
    Private ReadOnly _Closer As New Timer With {.Interval = 200}

    Protected Sub New()
        File.Copy(_ShippedIni, Ini, True)
        GIniFile = Ini
        AddHandler _Closer.Tick, AddressOf AnswerDialogs
        _Closer.Start()
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(box.Text)
            box.DialogResult = DialogResult.OK
        Next
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "DialogForm").ToList()
            ' Mono's dialog hangs when it is closed while it still makes thumbnails of the pictures
            ' it lists, so it is answered one tick after it is first seen.
            If dialog Is _SeenDialog Then
                dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = ChosenFile
                dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
            End If
            _SeenDialog = dialog
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Closer.Dispose()
        GIniFile = _ShippedIni
        File.Delete(Ini)
    End Sub
End Class
