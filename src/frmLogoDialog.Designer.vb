<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogoDialog
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbNoVolverMostrarMensaje = New System.Windows.Forms.CheckBox()
        Me.lMensaje = New System.Windows.Forms.Label()
        Me.bAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cbNoVolverMostrarMensaje
        '
        Me.cbNoVolverMostrarMensaje.AutoSize = True
        Me.cbNoVolverMostrarMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNoVolverMostrarMensaje.Location = New System.Drawing.Point(12, 78)
        Me.cbNoVolverMostrarMensaje.Name = "cbNoVolverMostrarMensaje"
        Me.cbNoVolverMostrarMensaje.Size = New System.Drawing.Size(211, 19)
        Me.cbNoVolverMostrarMensaje.TabIndex = 0
        Me.cbNoVolverMostrarMensaje.Text = "No volver a mostrar este mensaje."
        Me.cbNoVolverMostrarMensaje.UseVisualStyleBackColor = True
        '
        'lMensaje
        '
        Me.lMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lMensaje.ForeColor = System.Drawing.Color.Red
        Me.lMensaje.Location = New System.Drawing.Point(12, 9)
        Me.lMensaje.Name = "lMensaje"
        Me.lMensaje.Size = New System.Drawing.Size(406, 59)
        Me.lMensaje.TabIndex = 1
        Me.lMensaje.Text = "La imagen seleccionada se ajustará a un tamaño determinado, pero se recomienda qu" & _
    "e no supere los 80 pixeles de altura."
        '
        'bAceptar
        '
        Me.bAceptar.Location = New System.Drawing.Point(313, 74)
        Me.bAceptar.Name = "bAceptar"
        Me.bAceptar.Size = New System.Drawing.Size(75, 23)
        Me.bAceptar.TabIndex = 2
        Me.bAceptar.Text = "Aceptar"
        Me.bAceptar.UseVisualStyleBackColor = True
        '
        'frmLogoDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 112)
        Me.Controls.Add(Me.bAceptar)
        Me.Controls.Add(Me.lMensaje)
        Me.Controls.Add(Me.cbNoVolverMostrarMensaje)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLogoDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "¡¡Atención!!"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbNoVolverMostrarMensaje As System.Windows.Forms.CheckBox
    Friend WithEvents lMensaje As System.Windows.Forms.Label
    Friend WithEvents bAceptar As System.Windows.Forms.Button
End Class
