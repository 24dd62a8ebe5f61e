Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Loads the globals, and hands PDFsharp a font resolver: where it finds no font of the
        ''' system's (as on Linux), RenderDocument would throw.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            CargarGlobales()
            PdfSharp.Fonts.GlobalFontSettings.FallbackFontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
        End Sub
    End Class
End Namespace
