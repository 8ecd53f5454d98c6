Namespace Punto_Venta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPuntoVenta_OpcionesPago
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPuntoVenta_OpcionesPago))
        Me.TBVoucher = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TBRecibo = New System.Windows.Forms.TextBox()
        Me.TBCambio = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BWCargando = New System.ComponentModel.BackgroundWorker()
        Me.BCancelarVenta = New System.Windows.Forms.Button()
        Me.BAceptarTerminal = New System.Windows.Forms.Button()
        Me.BAceptarEfectivo = New System.Windows.Forms.Button()
        Me.BAceptarVoucher = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TBVoucher
        '
        Me.TBVoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.TBVoucher.Location = New System.Drawing.Point(183, 51)
        Me.TBVoucher.MaxLength = 20
        Me.TBVoucher.Name = "TBVoucher"
        Me.TBVoucher.Size = New System.Drawing.Size(195, 38)
        Me.TBVoucher.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(188, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 24)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Número de voucher"
        '
        'TBRecibo
        '
        Me.TBRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.TBRecibo.Location = New System.Drawing.Point(475, 51)
        Me.TBRecibo.Name = "TBRecibo"
        Me.TBRecibo.Size = New System.Drawing.Size(169, 38)
        Me.TBRecibo.TabIndex = 17
        '
        'TBCambio
        '
        Me.TBCambio.Enabled = False
        Me.TBCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.TBCambio.Location = New System.Drawing.Point(746, 52)
        Me.TBCambio.Name = "TBCambio"
        Me.TBCambio.ReadOnly = True
        Me.TBCambio.Size = New System.Drawing.Size(151, 38)
        Me.TBCambio.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Label7.Location = New System.Drawing.Point(650, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 24)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Cambio $"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(384, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 24)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Recibo $"
        '
        'BWCargando
        '
        Me.BWCargando.WorkerSupportsCancellation = True
        '
        'BCancelarVenta
        '
        Me.BCancelarVenta.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BCancelarVenta.FlatAppearance.BorderSize = 0
        Me.BCancelarVenta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BCancelarVenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.BCancelarVenta.Image = CType(resources.GetObject("BCancelarVenta.Image"), System.Drawing.Image)
        Me.BCancelarVenta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BCancelarVenta.Location = New System.Drawing.Point(12, 46)
        Me.BCancelarVenta.Name = "BCancelarVenta"
        Me.BCancelarVenta.Size = New System.Drawing.Size(157, 49)
        Me.BCancelarVenta.TabIndex = 5
        Me.BCancelarVenta.Tag = "0"
        Me.BCancelarVenta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BCancelarVenta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BCancelarVenta.UseVisualStyleBackColor = True
        '
        'BAceptarTerminal
        '
        Me.BAceptarTerminal.FlatAppearance.BorderSize = 0
        Me.BAceptarTerminal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BAceptarTerminal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.BAceptarTerminal.Image = CType(resources.GetObject("BAceptarTerminal.Image"), System.Drawing.Image)
        Me.BAceptarTerminal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BAceptarTerminal.Location = New System.Drawing.Point(379, 117)
        Me.BAceptarTerminal.Name = "BAceptarTerminal"
        Me.BAceptarTerminal.Size = New System.Drawing.Size(133, 50)
        Me.BAceptarTerminal.TabIndex = 19
        Me.BAceptarTerminal.Tag = "0"
        Me.BAceptarTerminal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BAceptarTerminal.UseVisualStyleBackColor = True
        '
        'BAceptarEfectivo
        '
        Me.BAceptarEfectivo.FlatAppearance.BorderSize = 0
        Me.BAceptarEfectivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BAceptarEfectivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.BAceptarEfectivo.Image = CType(resources.GetObject("BAceptarEfectivo.Image"), System.Drawing.Image)
        Me.BAceptarEfectivo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BAceptarEfectivo.Location = New System.Drawing.Point(562, 117)
        Me.BAceptarEfectivo.Name = "BAceptarEfectivo"
        Me.BAceptarEfectivo.Size = New System.Drawing.Size(133, 50)
        Me.BAceptarEfectivo.TabIndex = 0
        Me.BAceptarEfectivo.Tag = "0"
        Me.BAceptarEfectivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BAceptarEfectivo.UseVisualStyleBackColor = True
        '
        'BAceptarVoucher
        '
        Me.BAceptarVoucher.FlatAppearance.BorderSize = 0
        Me.BAceptarVoucher.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BAceptarVoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.BAceptarVoucher.Image = CType(resources.GetObject("BAceptarVoucher.Image"), System.Drawing.Image)
        Me.BAceptarVoucher.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BAceptarVoucher.Location = New System.Drawing.Point(193, 117)
        Me.BAceptarVoucher.Name = "BAceptarVoucher"
        Me.BAceptarVoucher.Size = New System.Drawing.Size(133, 50)
        Me.BAceptarVoucher.TabIndex = 2
        Me.BAceptarVoucher.Tag = "0"
        Me.BAceptarVoucher.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BAceptarVoucher.UseVisualStyleBackColor = True
        '
        'FPuntoVenta_OpcionesPago
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BCancelarVenta
        Me.ClientSize = New System.Drawing.Size(909, 188)
        Me.ControlBox = False
        Me.Controls.Add(Me.BAceptarTerminal)
        Me.Controls.Add(Me.BAceptarEfectivo)
        Me.Controls.Add(Me.TBRecibo)
        Me.Controls.Add(Me.TBCambio)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.BAceptarVoucher)
        Me.Controls.Add(Me.TBVoucher)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BCancelarVenta)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FPuntoVenta_OpcionesPago"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PV Boletos Ejemplo Opciones de Pago"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BCancelarVenta As System.Windows.Forms.Button
    Friend WithEvents TBVoucher As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BAceptarVoucher As System.Windows.Forms.Button
    Friend WithEvents TBRecibo As System.Windows.Forms.TextBox
    Friend WithEvents TBCambio As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BAceptarEfectivo As System.Windows.Forms.Button
    Friend WithEvents BWCargando As System.ComponentModel.BackgroundWorker
    Friend WithEvents BAceptarTerminal As System.Windows.Forms.Button
End Class
End Namespace
