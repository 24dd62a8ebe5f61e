<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePassword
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePassword))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbAntigua = New System.Windows.Forms.TextBox()
        Me.tbNueva = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbNueva2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnChangePass = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Antigua contraseña: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbAntigua
        '
        Me.tbAntigua.Location = New System.Drawing.Point(125, 15)
        Me.tbAntigua.Name = "tbAntigua"
        Me.tbAntigua.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbAntigua.Size = New System.Drawing.Size(147, 20)
        Me.tbAntigua.TabIndex = 0
        '
        'tbNueva
        '
        Me.tbNueva.Location = New System.Drawing.Point(125, 41)
        Me.tbNueva.Name = "tbNueva"
        Me.tbNueva.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbNueva.Size = New System.Drawing.Size(147, 20)
        Me.tbNueva.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Nueva contraseña: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbNueva2
        '
        Me.tbNueva2.Location = New System.Drawing.Point(125, 67)
        Me.tbNueva2.Name = "tbNueva2"
        Me.tbNueva2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbNueva2.Size = New System.Drawing.Size(147, 20)
        Me.tbNueva2.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Repita contraseña: "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnChangePass
        '
        Me.btnChangePass.Location = New System.Drawing.Point(196, 94)
        Me.btnChangePass.Name = "btnChangePass"
        Me.btnChangePass.Size = New System.Drawing.Size(75, 23)
        Me.btnChangePass.TabIndex = 3
        Me.btnChangePass.Text = "Aceptar"
        Me.btnChangePass.UseVisualStyleBackColor = True
        '
        'frmChangePassword
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 128)
        Me.Controls.Add(Me.btnChangePass)
        Me.Controls.Add(Me.tbNueva2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbNueva)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbAntigua)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmChangePassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambiar contraseña"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbAntigua As System.Windows.Forms.TextBox
    Friend WithEvents tbNueva As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbNueva2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnChangePass As System.Windows.Forms.Button
End Class
