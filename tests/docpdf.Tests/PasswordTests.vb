Imports System.Reflection

Public Class PasswordTests
    Inherits FormTest

    <Fact>
    Public Sub PasswordFromTheDialogUnlocksBothSettingsTabs()
        Using dialog As New frmChangePassword
            Dim wrapper = CType(GetType(frmChangePassword).GetField("wrapper", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), Simple3Des)
            Call New IniFile(GIniFile).Write("ClaveIni", wrapper.EncryptData("s3creto"), "DocPdfInternal")
        End Using
        Using form As New frmMain
            form.Show()
            form.tcFuncionalidades.SelectedTab = form.tpConfigPresupuesto
            form.tbPasswordPre.Text = "s3creto"
            form.btnAceptarPassPre.PerformClick()
            Assert.False(form.gbAccessPresupuesto.Visible)
            Assert.True(form.gbConfigPresupuesto.Visible)

            form.tcFuncionalidades.SelectedTab = form.tpConfiguracionPedido
            form.tbPasswordPed.Text = "s3creto"
            form.btnAceptarPassPed.PerformClick()
            Assert.False(form.gbAccessPedido.Visible)
            Assert.True(form.gbConfigPedido.Visible)
        End Using
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub DecryptDataUndoesEncryptDataAndKeepsEmptyText()
        Dim wrapper As New Simple3Des("clave")
        Dim encrypted As String = wrapper.EncryptData("contraseña 1")
        Assert.NotEqual("contraseña 1", encrypted)
        Assert.Equal("contraseña 1", wrapper.DecryptData(encrypted))
        Assert.Equal("", wrapper.DecryptData(""))
    End Sub
End Class
