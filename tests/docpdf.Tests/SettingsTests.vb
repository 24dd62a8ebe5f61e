''' <summary>
''' Checks how settings move between the copied settings file, frmMain's fields and the globals; it
''' also covers the logo notice, the logo change, and IniFile's own reading and writing. Each test
''' starts from FormTest's fresh copy, so nothing written here reaches the shipped file, and
''' Messages shows which boxes appeared.
''' </summary>
Public Class SettingsTests
    Inherits FormTest

    <Fact>
    Public Sub MainFormShowsTheSettingsAndSetsTheGlobals()
        ' Sections and keys match without regard to case, as in Windows INI files.
        File.WriteAllLines(Ini, {"[docpdfconfig]", "margenmuebles=12", "MargenAccesorios=15", "MargenElectrodomesticos=20",
                                 "Instalacion=100", "Transporte=50", "IVA=21", "DescuentoBruto=40", "DescuentoPlanificacion=20",
                                 "DescuentoPorModelos=10", "DescuentoNeto=5", "Modelos=SPEED,RIO",
                                 "[DocPdfInternal]", "FileLogo=logopdf.jpg"})
        Using form As New frmMain
            form.Show()
            Assert.Equal("12", form.tbMargenMuebles.Text)
            Assert.Equal("40", form.tbDescuentoBruto.Text)
            Assert.Equal("SPEED,RIO", form.tbModelosDescuento.Text)
        End Using
        ' Percent discounts become fractions (40 to 0.4, 20 to 0.2, 5 to 0.05), while margins and
        ' IVA stay as written.
        Assert.Equal(12.0, GMargenMuebles)
        Assert.Equal(21.0, GIVA)
        Assert.Equal(0.4, GDescuentoBruto)
        Assert.Equal(0.2, GDescuentoPlanificacion)
        Assert.Equal(0.05, GDescuentoNeto)
        Assert.Equal("SPEED,RIO", GModelsForDiscount)
        ' Loading this file raises no message box.
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub OneSaveButtonWritesTheFieldsOfEveryTabAndSetsTheGlobals()
        Using form As New frmMain
            form.Show()
            form.tcFuncionalidades.SelectedTab = form.tpConfigComplementos
            form.tbMargenMuebles.Text = "12"
            form.tbIVA.Text = "10"
            form.tbDescuentoPlanificacion.Text = "30"
            ' The button on the complementos tab also saves the margin and the planning discount,
            ' which are fields of other tabs.
            form.bGuardarConfigComplementos.PerformClick()
        End Using
        Dim settings As New IniFile(Ini)
        Assert.Equal("12", settings.Read("MargenMuebles", "DocPdfConfig"))
        Assert.Equal("10", settings.Read("IVA", "DocPdfConfig"))
        Assert.Equal("30", settings.Read("DescuentoPlanificacion", "DocPdfConfig"))
        Assert.Equal(12.0, GMargenMuebles)
        Assert.Equal(10.0, GIVA)
        ' 30 per cent becomes 0.3.
        Assert.Equal(0.3, GDescuentoPlanificacion)
        Assert.Equal({"Operación correcta"}, Messages)
    End Sub

    <Fact>
    Public Sub LogoNoticeTickedIsNotShownAgain()
        Using dialog As New frmLogoDialog
            dialog.Show()
            dialog.cbNoVolverMostrarMensaje.Checked = True
            dialog.bAceptar.PerformClick()
        End Using
        ' frmMain's IniFile, on GIniFile, shows the notice only while this reads "Si".
        Assert.Equal("No", New IniFile(GIniFile).Read("MostrarMensajeLogo", "DocPdfInternal"))
        Assert.Equal("logopdf.jpg", New IniFile(GIniFile).Read("FileLogo", "DocPdfInternal"))
    End Sub

    <Fact>
    Public Sub LogoChosenBesideTheProgramIsKeptWhenItsOverwriteIsConfirmed()
        Dim settings As New IniFile(Ini)
        ' With the notice off, the only box the logo change raises is the warning checked below.
        settings.Write("MostrarMensajeLogo", "No", "DocPdfInternal")
        ChosenFile = Path.GetFullPath(ExecutablePath() & "logoprueba.jpg")
        ' Copying the shipped logo means the chosen file already sits beside the program under its
        ' own name.
        File.Copy(ExecutablePath() & "logopdf.jpg", ChosenFile, True)
        Try
            Using form As New frmMain
                form.Show()
                form.btnCambiarLogo.PerformClick()
            End Using
            Assert.Equal({"¡¡Atención!!"}, Messages)
            Assert.True(File.Exists(ChosenFile))
            ' The settings keep the bare file name, while GImagenLogo holds the full path under
            ' ExecutablePath.
            Assert.Equal("logoprueba.jpg", settings.Read("FileLogo", "DocPdfInternal"))
            Assert.Equal(ExecutablePath() & "logoprueba.jpg", GImagenLogo)
        Finally
            File.Delete(ChosenFile)
            ' Restoring the shipped logo keeps later tests, such as StartTests's check of
            ' GImagenLogo, independent of this one.
            GImagenLogo = ExecutablePath() & "logopdf.jpg"
        End Try
    End Sub

    <Fact>
    Public Sub ReadGivesEmptyWhereMissingAndWriteKeepsTheOtherLines()
        Dim settings As New IniFile(Ini)
        File.Delete(Ini)
        ' With the file deleted, Read gives empty.
        Assert.Equal("", settings.Read("IVA", "DocPdfConfig"))
        File.WriteAllLines(Ini, {"; ajustes", "[DocPdfConfig]", "IVA=21", "", "[DocPdfInternal]", "FileLogo=logo.png"})
        Assert.Equal("", settings.Read("Transporte", "DocPdfConfig"))
        Assert.Equal("", settings.Read("IVA", "Otra"))
        ' A key of another section is not found.
        Assert.Equal("", settings.Read("FileLogo", "DocPdfConfig"))

        ' Transporte goes in at sectionEnd 3, just after IVA=21 and ahead of the blank line. IVA
        ' is replaced in place though the section is named in lower case, and [Nueva] is appended
        ' at the end.
        settings.Write("Transporte", "50", "DocPdfConfig")
        settings.Write("IVA", "10", "docpdfconfig")
        settings.Write("ClaveIni", "x", "Nueva")
        Assert.Equal({"; ajustes", "[DocPdfConfig]", "IVA=10", "Transporte=50", "", "[DocPdfInternal]", "FileLogo=logo.png", "[Nueva]", "ClaveIni=x"},
                     File.ReadAllLines(Ini))
    End Sub
End Class
