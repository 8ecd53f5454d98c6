Namespace Punto_Venta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FOpcionesAvanzadas_ConfigurarWS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FOpcionesAvanzadas_ConfigurarWS))
        Me.LUrl = New System.Windows.Forms.Label()
        Me.TBUrl = New System.Windows.Forms.TextBox()
        Me.BAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LUrl
        '
        Me.LUrl.AutoSize = True
        Me.LUrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.LUrl.Location = New System.Drawing.Point(20, 24)
        Me.LUrl.Name = "LUrl"
        Me.LUrl.Text = "URL:"
        '
        'TBUrl
        '
        Me.TBUrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TBUrl.Location = New System.Drawing.Point(70, 21)
        Me.TBUrl.Name = "TBUrl"
        Me.TBUrl.Size = New System.Drawing.Size(360, 26)
        Me.TBUrl.TabIndex = 0
        '
        'BAceptar
        '
        Me.BAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.BAceptar.Location = New System.Drawing.Point(310, 62)
        Me.BAceptar.Name = "BAceptar"
        Me.BAceptar.Size = New System.Drawing.Size(120, 36)
        Me.BAceptar.TabIndex = 1
        Me.BAceptar.Text = "ACEPTAR"
        Me.BAceptar.UseVisualStyleBackColor = True
        '
        'FOpcionesAvanzadas_ConfigurarWS
        '
        Me.AcceptButton = Me.BAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 112)
        Me.Controls.Add(Me.LUrl)
        Me.Controls.Add(Me.TBUrl)
        Me.Controls.Add(Me.BAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FOpcionesAvanzadas_ConfigurarWS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FOpcionesAvanzadas_ConfigurarWS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LUrl As Label
    Friend WithEvents TBUrl As TextBox
    Friend WithEvents BAceptar As Button
End Class
End Namespace
