' Edits the pricing and discount settings kept in the DocPdfConfig section of an ini file and
' starts PDF generation for orders and quotes from the XML held in GxmlFromScene. On load the text
' boxes are filled from the ini file. AGlobales then copies them into global variables and turns
' the four discount percentages into fractions, and CargarLogo shows the logo named in the
' DocPdfInternal section. Saving writes the boxes back and calls AGlobales again, so document
' generation uses the values from the last load or save, not unsaved edits. The configuration
' panels appear only after the typed password equals the value obtained from ClaveIni through
' wrapper.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports System.IO
Imports System.Xml.XPath

Public Class frmMain
    Dim iniFile As New IniFile(GIniFile)
    Private clavePrivada As String = "PRIVATE_KEY_PLACEHOLDER"
    ''' <summary>
    ''' VB runs field initializers in declaration order, so clavePrivada already holds its value
    ''' when wrapper is built here.
    ''' </summary>
    Private wrapper As New Simple3Des(clavePrivada)
    Dim claveIni As String = ""
    Dim claveInicialDesencriptada As String = ""

    Private Sub btnGenerarPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerarPedido.Click
        Try
            ' The PDF is opened at Orders\Ped_ plus GReferenciaScene under the executable path, so
            ' that path must match the one SaveToFile writes to.
            Dim documentoPedido As New InvoiceSample(GxmlFromScene)
            documentoPedido.CreateDocument()

            ' Convert document.
            documentoPedido.SaveToFile()
            Process.Start(ExecutablePath() & "Orders\" & "Ped_" & GReferenciaScene & ".pdf")
        Catch ex As Exception
            ' Any failure in building, saving or opening the document ends here with its stack
            ' trace shown; nothing is rethrown.
            MessageBox.Show("Error: " & ex.Message & Environment.NewLine & "Pila de llamadas: " & Environment.NewLine & ex.StackTrace, "¡¡Atención!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbMargenMuebles.Text = iniFile.Read("MargenMuebles", "DocPdfConfig")
        tbMargenAccesorios.Text = iniFile.Read("MargenAccesorios", "DocPdfConfig")
        tbMargenElectrodomesticos.Text = iniFile.Read("MargenElectrodomesticos", "DocPdfConfig")
        tbInstalacion.Text = iniFile.Read("Instalacion", "DocPdfConfig")
        tbTransporte.Text = iniFile.Read("Transporte", "DocPdfConfig")
        tbIVA.Text = iniFile.Read("IVA", "DocPdfConfig")
        tbDescuentoBruto.Text = iniFile.Read("DescuentoBruto", "DocPdfConfig")
        tbDescuentoPlanificacion.Text = iniFile.Read("DescuentoPlanificacion", "DocPdfConfig")
        tbDescuentoPorModelos.Text = iniFile.Read("DescuentoPorModelos", "DocPdfConfig")
        tbDescuentoNeto.Text = iniFile.Read("DescuentoNeto", "DocPdfConfig")
        tbModelosDescuento.Text = iniFile.Read("Modelos", "DocPdfConfig")
        ' Must follow the reads above, because AGlobales takes its values from the text boxes
        ' rather than from the ini file.
        AGlobales()
        CargarLogo()
        ' Decrypted once at load; both password handlers read it again, so a password changed
        ' through frmChangePassword takes effect without restarting.
        claveIni = iniFile.Read("ClaveIni", "DocPdfInternal")
        claveInicialDesencriptada = wrapper.DecryptData(claveIni)
    End Sub

    ''' <summary>
    ''' One handler serves the save buttons of three tabs, and each of them writes the same eleven
    ''' keys.
    ''' </summary>
    Private Sub bGuardarConfigPresupuesto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bGuardarConfigPresupuesto.Click, bGuardarConfigComplementos.Click, bGuardarConfigPedido.Click
        Try
            iniFile.Write("MargenMuebles", tbMargenMuebles.Text, "DocPdfConfig")
            iniFile.Write("MargenAccesorios", tbMargenAccesorios.Text, "DocPdfConfig")
            iniFile.Write("MargenElectrodomesticos", tbMargenElectrodomesticos.Text, "DocPdfConfig")
            iniFile.Write("Instalacion", tbInstalacion.Text, "DocPdfConfig")
            iniFile.Write("Transporte", tbTransporte.Text, "DocPdfConfig")
            iniFile.Write("IVA", tbIVA.Text, "DocPdfConfig")
            iniFile.Write("DescuentoBruto", tbDescuentoBruto.Text, "DocPdfConfig")
            iniFile.Write("DescuentoPlanificacion", tbDescuentoPlanificacion.Text, "DocPdfConfig")
            iniFile.Write("DescuentoPorModelos", tbDescuentoPorModelos.Text, "DocPdfConfig")
            iniFile.Write("DescuentoNeto", tbDescuentoNeto.Text, "DocPdfConfig")
            iniFile.Write("Modelos", tbModelosDescuento.Text, "DocPdfConfig")
            ' The keys are written before AGlobales converts them, so non-numeric text is still
            ' saved. AGlobales reports its own error and the success message follows it.
            AGlobales()
            MessageBox.Show("Datos de configuración guardados correctamente", "Operación correcta", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' MsgBox takes its third argument as the title, so the exception text appears in the
            ' title bar.
            MsgBox("Error al guardar la configuración", vbCritical, ex.Message)
        End Try
    End Sub

    Private Sub btnGenerarPresupuesto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerarPresupuesto.Click
        Try
            Dim generarPresupuesto As New Presupuesto(GxmlFromScene)
            generarPresupuesto.CreateDocument()
            generarPresupuesto.SaveToFile()
            ' Same flow as the order button, with the Presupuesto builder and the Pre_ file
            ' prefix.
            Process.Start(ExecutablePath() & "Orders\" & "Pre_" & GReferenciaScene & ".pdf")
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message & Environment.NewLine & "Pila de llamadas: " & Environment.NewLine & ex.StackTrace, "¡¡Atención!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub AGlobales()
        Try
            GMargenMuebles = tbMargenMuebles.Text
            GMargenAccesorios = tbMargenAccesorios.Text
            GMargenElectro = tbMargenElectrodomesticos.Text
            GInstalacion = tbInstalacion.Text
            GTransporte = tbTransporte.Text
            GIVA = tbIVA.Text
            GModelsForDiscount = tbModelosDescuento.Text
            GDescuentoBrutoTexto = tbDescuentoBruto.Text
            GDescuentoNetoTexto = tbDescuentoNeto.Text
            GDescuentoPlanificacionTexto = tbDescuentoPlanificacion.Text
            GDescuentoPorModelosTexto = tbDescuentoPorModelos.Text

            ' VB converts the text to Double using the current culture before dividing. For
            ' example, "15" gives 0.15, while an empty or non-numeric box throws and jumps to the
            ' catch, leaving the remaining globals unset. Margins, installation, transport and VAT
            ' are stored unconverted.
            GDescuentoBruto = GDescuentoBrutoTexto / 100

            GDescuentoNeto = GDescuentoNetoTexto / 100

            GDescuentoPlanificacion = GDescuentoPlanificacionTexto / 100

            GDescuentoPorModelos = GDescuentoPorModelosTexto / 100

            ' Set even if the file is missing. CargarLogo overwrites it with the same path only
            ' when the file exists.
            GImagenLogo = iniFile.Read("FileLogo", "DocPdfInternal")
            GImagenLogo = ExecutablePath() & GImagenLogo
        Catch ex As Exception
            Dim s As String = "Alguna de las variables de configuración numéricas no es correcta."
            ' The hint to open the configuration is added only when neither configuration tab is
            ' showing, for example at load.
            If Not tcFuncionalidades.SelectedTab.Equals(tpConfigPresupuesto) And Not tcFuncionalidades.SelectedTab.Equals(tpConfiguracionPedido) Then
                s = s & Environment.NewLine & "Accede a la configuración para modificarla o surgirán errores en la generación del presupuesto."
            End If
            MessageBox.Show(s, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCambiarLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCambiarLogo.Click
        ' Read before the write below, so it still names the previous logo, which may need
        ' deleting.
        Dim fileFromIni As String = iniFile.Read("FileLogo", "DocPdfInternal")
        If iniFile.Read("MostrarMensajeLogo", "DocPdfInternal") = "Si" Then
            Dim dialogoLogo As New frmLogoDialog
            dialogoLogo.ShowDialog()
            dialogoLogo.Dispose()
        End If
        Dim ofd As New OpenFileDialog
        ofd.Title = "Elige un archivo de imagen"
        ofd.Filter = "Archivos .jpg (*.jpg)|*.jpg|Archivos .png (*.png)|*.png|Archivos .bmp (*.bmp)|*.bmp|Todos los archivos de imagen(*.jpg, *.png, *.bmp)|*.jpg;*.png;*.bmp"
        ofd.FilterIndex = 1
        ofd.CheckFileExists = True
        If ofd.ShowDialog() = DialogResult.OK Then
            Dim overwrite As Boolean = True
            Dim existParFileName As Boolean = False
            Dim parFileName As String = Path.GetFileName(ofd.FileName)
            ' Only the bare file name is stored, so the logo must live in the executable folder.
            ' The key is updated before the overwrite question, and a cancel there leaves it
            ' pointing at the existing file of that name.
            iniFile.Write("FileLogo", parFileName, "DocPdfInternal")
            If File.Exists(ExecutablePath() & parFileName) Then
                overwrite = (MessageBox.Show("Se va a sobreescribir el fichero de logo. ¿Désea continuar?", "¡¡Atención!!", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK)
                existParFileName = True
            End If
            ' Computed before any file changes. The default logopdf.jpg and a file that already
            ' has the chosen name are never removed. The full path compares the chosen file with
            ' its place in the executable folder whatever separator ExecutablePath() ends with.
            Dim deleteActualFile As Boolean = fileFromIni <> FILE_NAME_DEFAULT_LOGO And ofd.FileName <> Path.GetFullPath(ExecutablePath() & parFileName) And fileFromIni <> parFileName
            If overwrite Then
                If existParFileName And ofd.FileName <> Path.GetFullPath(ExecutablePath() & parFileName) Then
                    ' File.Copy without the overwrite flag throws if the destination exists, so
                    ' the old file is removed first, unless it is the chosen file itself.
                    File.Delete(ExecutablePath() & parFileName)
                End If
                ' Picking the file already in the executable folder skips the copy, since
                ' File.Copy onto itself would fail.
                If ofd.FileName <> Path.GetFullPath(ExecutablePath() & parFileName) Then
                    File.Copy(ofd.FileName, ExecutablePath() & parFileName)
                End If
            End If
            If deleteActualFile Then
                If File.Exists(ExecutablePath() & fileFromIni) Then
                    File.Delete(ExecutablePath() & fileFromIni)
                End If
            End If
            ' Reloads from the ini entry written above, refreshing both pbLogo and GImagenLogo.
            CargarLogo()
        End If
    End Sub

    Private Sub CargarLogo()
        Dim fileFromIni As String = iniFile.Read("FileLogo", "DocPdfInternal")
        ' If the file is missing, pbLogo and GImagenLogo keep their previous values.
        If File.Exists(ExecutablePath() & fileFromIni) Then
            ' Image.FromFile would lock the file until the image is disposed, and
            ' btnCambiarLogo_Click deletes logo files. An image needs its stream for as long as it
            ' lives, so pbLogo gets a copy and the stream is closed even when the file is no image.
            Using fs As New System.IO.FileStream(ExecutablePath() & fileFromIni, FileMode.Open, FileAccess.Read), logo As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                pbLogo.Image = New System.Drawing.Bitmap(logo)
                GImagenLogo = ExecutablePath() & fileFromIni
            End Using
        End If
    End Sub

    Private Sub btnAceptarPassPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarPassPre.Click
        ' Reread on every attempt so that a password saved by frmChangePassword is picked up.
        claveIni = iniFile.Read("ClaveIni", "DocPdfInternal")
        claveInicialDesencriptada = wrapper.DecryptData(claveIni)
        ' An empty entry is rejected before the comparison is made.
        If tbPasswordPre.Text = "" Then
            MessageBox.Show("El campo CONTRASEÑA se encuentra vacío")
            Exit Sub
        End If
        If tbPasswordPre.Text.CompareTo(claveInicialDesencriptada) = 0 Then
            ' A match swaps the access group for the configuration group. This handler offers no
            ' path back to the access group.
            gbAccessPresupuesto.Visible = False
            gbConfigPresupuesto.Visible = True
        Else
            MessageBox.Show("CONTRASEÑA incorrecta")
        End If
    End Sub

    Private Sub btnAceptarPassPed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarPassPed.Click
        claveIni = iniFile.Read("ClaveIni", "DocPdfInternal")
        ' Same check as the quote tab, guarding the order configuration group instead.
        claveInicialDesencriptada = wrapper.DecryptData(claveIni)
        If tbPasswordPed.Text = "" Then
            MessageBox.Show("El campo CONTRASEÑA se encuentra vacío")
            Exit Sub
        End If
        If tbPasswordPed.Text.CompareTo(claveInicialDesencriptada) = 0 Then
            gbAccessPedido.Visible = False
            gbConfigPedido.Visible = True
        Else
            MessageBox.Show("CONTRASEÑA incorrecta")
        End If
    End Sub

    ''' <summary>
    ''' Both change-password buttons open the same dialog. The new value is read from the ini file
    ''' at the next accept click.
    ''' </summary>
    Private Sub btnChangePassPed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePassPed.Click, btnChangePassPre.Click
        Dim changePassword As New frmChangePassword
        changePassword.ShowDialog()
        changePassword.Dispose()
    End Sub

    Private Sub bHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHelp.Click
        Try
            ' Opens the help page with the default handler for the address; a failure only shows a
            ' message.
            Process.Start("http://www.fenvimex3d.example/applicats/docpdf/ellavia/docpdf.html#Configuracion")
        Catch ex As Exception
            MessageBox.Show("No se puede abrir la página", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
