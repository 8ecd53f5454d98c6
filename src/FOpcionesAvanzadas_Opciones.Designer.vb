Namespace Punto_Venta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FOpcionesAvanzadas_Opciones
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FOpcionesAvanzadas_Opciones))
        Me.BCancelarVenta = New System.Windows.Forms.Button()
        Me.BFormatoBoleto = New System.Windows.Forms.Button()
        Me.BDescuento = New System.Windows.Forms.Button()
        Me.BReporte = New System.Windows.Forms.Button()
        Me.BCargarLlave = New System.Windows.Forms.Button()
        Me.CkbVerCalendario = New System.Windows.Forms.CheckBox()
        Me.CkbEscanear = New System.Windows.Forms.CheckBox()
        Me.CBRegistarCliente = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'BCancelarVenta
        '
        Me.BCancelarVenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.BCancelarVenta.Location = New System.Drawing.Point(121, 12)
        Me.BCancelarVenta.Name = "BCancelarVenta"
        Me.BCancelarVenta.Size = New System.Drawing.Size(80, 56)
        Me.BCancelarVenta.TabIndex = 1
        Me.BCancelarVenta.Text = "CANCELAR VENTA"
        Me.BCancelarVenta.UseVisualStyleBackColor = True
        '
        'BFormatoBoleto
        '
        Me.BFormatoBoleto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.BFormatoBoleto.Location = New System.Drawing.Point(12, 12)
        Me.BFormatoBoleto.Name = "BFormatoBoleto"
        Me.BFormatoBoleto.Size = New System.Drawing.Size(82, 56)
        Me.BFormatoBoleto.TabIndex = 0
        Me.BFormatoBoleto.Text = "FORMATO BOLETO"
        Me.BFormatoBoleto.UseVisualStyleBackColor = True
        '
        'BDescuento
        '
        Me.BDescuento.Location = New System.Drawing.Point(228, 12)
        Me.BDescuento.Name = "BDescuento"
        Me.BDescuento.Size = New System.Drawing.Size(84, 56)
        Me.BDescuento.TabIndex = 2
        Me.BDescuento.Text = "&DESCUENTO"
        Me.BDescuento.UseVisualStyleBackColor = True
        '
        'BReporte
        '
        Me.BReporte.Location = New System.Drawing.Point(337, 12)
        Me.BReporte.Name = "BReporte"
        Me.BReporte.Size = New System.Drawing.Size(80, 56)
        Me.BReporte.TabIndex = 3
        Me.BReporte.Text = "&REPORTE CARRERA"
        Me.BReporte.UseVisualStyleBackColor = True
        '
        'BCargarLlave
        '
        Me.BCargarLlave.Location = New System.Drawing.Point(446, 12)
        Me.BCargarLlave.Name = "BCargarLlave"
        Me.BCargarLlave.Size = New System.Drawing.Size(80, 56)
        Me.BCargarLlave.TabIndex = 4
        Me.BCargarLlave.Text = "&CARGAR LLAVE"
        Me.BCargarLlave.UseVisualStyleBackColor = True
        '
        'CkbVerCalendario
        '
        Me.CkbVerCalendario.AutoSize = True
        Me.CkbVerCalendario.Location = New System.Drawing.Point(537, 33)
        Me.CkbVerCalendario.Name = "CkbVerCalendario"
        Me.CkbVerCalendario.Size = New System.Drawing.Size(114, 17)
        Me.CkbVerCalendario.TabIndex = 5
        Me.CkbVerCalendario.Text = "Mostrar Calendario"
        Me.CkbVerCalendario.UseVisualStyleBackColor = True
        '
        'CkbEscanear
        '
        Me.CkbEscanear.AutoSize = True
        Me.CkbEscanear.Location = New System.Drawing.Point(657, 33)
        Me.CkbEscanear.Name = "CkbEscanear"
        Me.CkbEscanear.Size = New System.Drawing.Size(109, 17)
        Me.CkbEscanear.TabIndex = 6
        Me.CkbEscanear.Text = "Escanear Boletos"
        Me.CkbEscanear.UseVisualStyleBackColor = True
        '
        'CBRegistarCliente
        '
        Me.CBRegistarCliente.AutoSize = True
        Me.CBRegistarCliente.Location = New System.Drawing.Point(772, 33)
        Me.CBRegistarCliente.Name = "CBRegistarCliente"
        Me.CBRegistarCliente.Size = New System.Drawing.Size(103, 17)
        Me.CBRegistarCliente.TabIndex = 7
        Me.CBRegistarCliente.Text = "Registrar Cliente"
        Me.CBRegistarCliente.UseVisualStyleBackColor = True
        '
        'FOpcionesAvanzadas_Opciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(878, 81)
        Me.Controls.Add(Me.CBRegistarCliente)
        Me.Controls.Add(Me.CkbEscanear)
        Me.Controls.Add(Me.CkbVerCalendario)
        Me.Controls.Add(Me.BCargarLlave)
        Me.Controls.Add(Me.BReporte)
        Me.Controls.Add(Me.BCancelarVenta)
        Me.Controls.Add(Me.BFormatoBoleto)
        Me.Controls.Add(Me.BDescuento)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FOpcionesAvanzadas_Opciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FOpcionesAvanzadas_Opciones"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BCancelarVenta As Button
    Friend WithEvents BFormatoBoleto As Button
    Friend WithEvents BDescuento As Button
    Friend WithEvents BReporte As Button
    Friend WithEvents BCargarLlave As Button
    Friend WithEvents CkbVerCalendario As CheckBox
    Friend WithEvents CkbEscanear As CheckBox
    Friend WithEvents CBRegistarCliente As CheckBox
End Class
End Namespace
