Imports docpdf.IniFile
Public Class frmLogoDialog

    Private Sub bAceptar_Click(sender As System.Object, e As System.EventArgs) Handles bAceptar.Click
        Me.Close()

    End Sub


    ''' <summary>
    ''' Runs on every close, whether from bAceptar or the window frame. It records
    ''' MostrarMensajeLogo=No in DocPdfInternal only when the checkbox is ticked.
    ''' </summary>
    Private Sub frmLogoDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If cbNoVolverMostrarMensaje.Checked Then
            Dim archivoIni As New IniFile(Nothing)
            archivoIni.Write("MostrarMensajeLogo", "No", "DocPdfInternal")
        End If
    End Sub
End Class
