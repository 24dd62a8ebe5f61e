''' <summary>
''' Opens frmMain on the copied settings and checks that its icon, button images and logo load
''' without any message box.
''' </summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub MainFormOpensWithItsButtonImagesAndTheLogo()
        Using form As New frmMain
            form.Show()
            Assert.NotNull(form.Icon)
            Assert.NotNull(form.bHelp.Image)
            Assert.NotNull(form.btnSalir.Image)
            Assert.NotNull(form.btnGenerarPresupuesto.Image)
            Assert.NotNull(form.btnGenerarPedido.Image)
            ' The shipped logo, found beside docpdf.exe through ExecutablePath.
            Assert.NotNull(form.pbLogo.Image)
            ' GImagenLogo starts as the shipped logopdf.jpg beside the program, and that file
            ' exists.
            Assert.Equal(ExecutablePath() & "logopdf.jpg", GImagenLogo)
            Assert.True(File.Exists(GImagenLogo))
        End Using
        Assert.Empty(Messages)
    End Sub
End Class
