Namespace Punto_Venta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLogin_ActualizarDatos
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLogin_ActualizarDatos))
        Me.TActualizar = New System.Windows.Forms.Timer(Me.components)
        Me.LActualizandoInfo = New System.Windows.Forms.Label()
        Me.TLActualizar = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'TActualizar
        '
        Me.TActualizar.Interval = 2000
        '
        'LActualizandoInfo
        '
        Me.LActualizandoInfo.AutoSize = True
        Me.LActualizandoInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.LActualizandoInfo.Location = New System.Drawing.Point(28, 24)
        Me.LActualizandoInfo.Name = "LActualizandoInfo"
        Me.LActualizandoInfo.Size = New System.Drawing.Size(470, 46)
        Me.LActualizandoInfo.TabIndex = 1
        Me.LActualizandoInfo.Text = "Actualizando Información"
        '
        'TLActualizar
        '
        Me.TLActualizar.Interval = 300
        '
        'FLogin_ActualizarDatos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 107)
        Me.ControlBox = False
        Me.Controls.Add(Me.LActualizandoInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLogin_ActualizarDatos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FLogin_ActualizarDatos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TActualizar As Timer
    Friend WithEvents LActualizandoInfo As Label
    Friend WithEvents TLActualizar As Timer
End Class
End Namespace
