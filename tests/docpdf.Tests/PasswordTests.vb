''' <summary>
''' Drives frmChangePassword and frmMain on the copied settings file. It checks that a password set
''' through the dialog is stored in ClaveIni under DocPdfInternal and opens both the quote and the
''' order settings tabs, and that Simple3Des round-trips text. FormTest answers each message box OK
''' and keeps its title, so Messages counts the boxes shown.
''' </summary>
Public Class PasswordTests
    Inherits FormTest

    <Fact>
    Public Sub PasswordFromTheDialogUnlocksBothSettingsTabs()
        ' No password is stored yet, so the old one is empty; two new ones that differ store nothing.
        Using dialog As New frmChangePassword
            dialog.Show()
            dialog.tbNueva.Text = "s3creto"
            dialog.tbNueva2.Text = "s3cretO"
            dialog.btnChangePass.PerformClick()
            ' A mismatch writes nothing, so the key is still missing and Read gives empty.
            Assert.Equal("", New IniFile(Ini).Read("ClaveIni", "DocPdfInternal"))
            dialog.tbNueva2.Text = "s3creto"
            dialog.btnChangePass.PerformClick()
        End Using
        ' One box for the two that differ, one for the change.
        Assert.Equal(2, Messages.Count)
        ' A built-in master value neither changes the password nor unlocks a tab.
        Dim stored As String = New IniFile(Ini).Read("ClaveIni", "DocPdfInternal")
        Using dialog As New frmChangePassword
            dialog.Show()
            dialog.tbAntigua.Text = MASTER_KEY
            dialog.tbNueva.Text = "otra"
            dialog.tbNueva2.Text = "otra"
            dialog.btnChangePass.PerformClick()
        End Using
        ' The stored encrypted value is unchanged, so the change was refused.
        Assert.Equal(stored, New IniFile(Ini).Read("ClaveIni", "DocPdfInternal"))
        Using form As New frmMain
            form.Show()
            form.tcFuncionalidades.SelectedTab = form.tpConfigPresupuesto
            ' This text leaves the access group shown; the password set above hides it and shows
            ' the settings group.
            form.tbPasswordPre.Text = "MASTER_PASSWORD_PLACEHOLDER"
            form.btnAceptarPassPre.PerformClick()
            Assert.True(form.gbAccessPresupuesto.Visible)
            form.tbPasswordPre.Text = "s3creto"
            form.btnAceptarPassPre.PerformClick()
            Assert.False(form.gbAccessPresupuesto.Visible)
            Assert.True(form.gbConfigPresupuesto.Visible)

            ' The order tab has its own password box and is checked separately.
            form.tcFuncionalidades.SelectedTab = form.tpConfiguracionPedido
            form.tbPasswordPed.Text = "MASTER_PASSWORD_PLACEHOLDER"
            form.btnAceptarPassPed.PerformClick()
            Assert.True(form.gbAccessPedido.Visible)
            form.tbPasswordPed.Text = "s3creto"
            form.btnAceptarPassPed.PerformClick()
            Assert.False(form.gbAccessPedido.Visible)
            Assert.True(form.gbConfigPedido.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DecryptDataUndoesEncryptDataAndKeepsEmptyText()
        Dim wrapper As New Simple3Des("clave")
        Dim encrypted As String = wrapper.EncryptData("contraseña 1")
        ' The Base64 ciphertext must differ from the plain text.
        Assert.NotEqual("contraseña 1", encrypted)
        Assert.Equal("contraseña 1", wrapper.DecryptData(encrypted))
        Assert.Equal("", wrapper.DecryptData(""))
    End Sub
End Class
