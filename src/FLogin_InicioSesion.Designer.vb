Namespace Punto_Venta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLogin_InicioSesion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLogin_InicioSesion))
        Me.LUsuario = New System.Windows.Forms.Label()
        Me.TBUsuario = New System.Windows.Forms.TextBox()
        Me.LPassword = New System.Windows.Forms.Label()
        Me.TBPassword = New System.Windows.Forms.TextBox()
        Me.BAceptar = New System.Windows.Forms.Button()
        Me.BConfigurarWS = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LUsuario
        '
        Me.LUsuario.AutoSize = True
        Me.LUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.LUsuario.Location = New System.Drawing.Point(24, 26)
        Me.LUsuario.Name = "LUsuario"
        Me.LUsuario.Text = "Usuario:"
        '
        'TBUsuario
        '
        Me.TBUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TBUsuario.Location = New System.Drawing.Point(130, 23)
        Me.TBUsuario.Name = "TBUsuario"
        Me.TBUsuario.Size = New System.Drawing.Size(220, 26)
        Me.TBUsuario.TabIndex = 0
        '
        'LPassword
        '
        Me.LPassword.AutoSize = True
        Me.LPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.LPassword.Location = New System.Drawing.Point(24, 66)
        Me.LPassword.Name = "LPassword"
        Me.LPassword.Text = "Contraseña:"
        '
        'TBPassword
        '
        Me.TBPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TBPassword.Location = New System.Drawing.Point(130, 63)
        Me.TBPassword.Name = "TBPassword"
        Me.TBPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TBPassword.Size = New System.Drawing.Size(220, 26)
        Me.TBPassword.TabIndex = 1
        '
        'BAceptar
        '
        Me.BAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.BAceptar.Location = New System.Drawing.Point(230, 106)
        Me.BAceptar.Name = "BAceptar"
        Me.BAceptar.Size = New System.Drawing.Size(120, 36)
        Me.BAceptar.TabIndex = 2
        Me.BAceptar.Text = "ENTRAR"
        Me.BAceptar.UseVisualStyleBackColor = True
        '
        'BConfigurarWS
        '
        Me.BConfigurarWS.Location = New System.Drawing.Point(24, 112)
        Me.BConfigurarWS.Name = "BConfigurarWS"
        Me.BConfigurarWS.Size = New System.Drawing.Size(120, 26)
        Me.BConfigurarWS.TabIndex = 3
        Me.BConfigurarWS.Text = "Web Service"
        Me.BConfigurarWS.UseVisualStyleBackColor = True
        '
        'FLogin_InicioSesion
        '
        Me.AcceptButton = Me.BAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 160)
        Me.Controls.Add(Me.LUsuario)
        Me.Controls.Add(Me.TBUsuario)
        Me.Controls.Add(Me.LPassword)
        Me.Controls.Add(Me.TBPassword)
        Me.Controls.Add(Me.BAceptar)
        Me.Controls.Add(Me.BConfigurarWS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FLogin_InicioSesion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FLogin_InicioSesion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LUsuario As Label
    Friend WithEvents TBUsuario As TextBox
    Friend WithEvents LPassword As Label
    Friend WithEvents TBPassword As TextBox
    Friend WithEvents BAceptar As Button
    Friend WithEvents BConfigurarWS As Button
End Class
End Namespace
