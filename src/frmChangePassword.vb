''' <summary>
''' Lets the user replace the password stored encrypted under ClaveIni in the DocPdfInternal section
''' of the INI file. Load decrypts the stored value once with Simple3Des. The button compares the
''' typed old password with it and, if both new entries are non-empty and equal, writes the new one
''' encrypted and closes the form.
''' </summary>
Public Class frmChangePassword
    Dim archivoIni As New IniFile(GlobalesVariables.GIniFile)

    Dim clavePrivada As String = "PRIVATE_KEY_PLACEHOLDER"

    Private wrapper As New Simple3Des(clavePrivada)

    Dim claveIni As String = ""

    Dim claveInicialDesencriptada As String = ""

    Private Sub frmChangePassword_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        claveIni = archivoIni.Read("ClaveIni", "DocPdfInternal")

        ' The value is cached here, so the click handler compares against it without rereading the
        ' file.
        claveInicialDesencriptada = wrapper.DecryptData(claveIni)
    End Sub

    Private Sub btnChangePass_Click(sender As System.Object, e As System.EventArgs) Handles btnChangePass.Click
        Dim oldPass As String = tbAntigua.Text
        Dim newPass As String = tbNueva.Text
        Dim newPass2 As String = tbNueva2.Text
        Dim correctPass As Boolean = oldPass.CompareTo(claveInicialDesencriptada) = 0
        If correctPass Then
            If newPass = "" Or newPass2 = "" Then
                MessageBox.Show("La CONTRASEÑA no puede ser vacía.")
                Return
            End If
            If newPass <> "" And newPass.CompareTo(newPass2) = 0 Then
                archivoIni.Write("ClaveIni", wrapper.EncryptData(newPass), "DocPdfInternal")
                MessageBox.Show("CONTRASEÑA cambiada correctamente.")
                Me.Close()
                Return
            End If
            MessageBox.Show("Las CONTRASEÑAS no son iguales")
            Return
        End If
        MessageBox.Show("CONTRASEÑA incorrecta")
    End Sub


End Class
