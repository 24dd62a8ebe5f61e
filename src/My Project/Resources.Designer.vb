Namespace My.Resources

    ''' <summary>
    ''' The images of My Project\Resources.resx that frmMain's buttons show.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("docpdf.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property help() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("help"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pedido() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pedido"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property presupuesto() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("presupuesto"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property salir2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("salir2"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
