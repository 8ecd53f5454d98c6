Namespace Punto_Venta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPuntoVenta_InformacionGeneral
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPuntoVenta_InformacionGeneral))
        Me.LBIp = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LBIp
        '
        Me.LBIp.AutoSize = True
        Me.LBIp.Location = New System.Drawing.Point(13, 13)
        Me.LBIp.Name = "LBIp"
        Me.LBIp.Size = New System.Drawing.Size(13, 13)
        Me.LBIp.TabIndex = 0
        Me.LBIp.Text = "§"
        '
        'FPuntoVenta_InformacionGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 519)
        Me.Controls.Add(Me.LBIp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FPuntoVenta_InformacionGeneral"
        Me.Text = "FPuntoVenta_InformacionGeneral"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LBIp As Label
End Class
End Namespace
