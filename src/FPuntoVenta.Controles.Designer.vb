Namespace Punto_Venta
Partial Class FPuntoVenta
    Inherits System.Windows.Forms.Form

    Friend WithEvents TBReferencia As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GBPago As System.Windows.Forms.GroupBox
    Friend WithEvents BFinalizar As System.Windows.Forms.Button
    Friend WithEvents GBPedido As System.Windows.Forms.GroupBox
    Friend WithEvents BQuitar As System.Windows.Forms.Button
    Friend WithEvents TBTotal As System.Windows.Forms.TextBox
    Friend WithEvents BRestar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BAgregar As System.Windows.Forms.Button
    Friend WithEvents TBCargoPorServicio As System.Windows.Forms.TextBox
    Friend WithEvents TBSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DGVPedido As System.Windows.Forms.DataGridView
    Friend WithEvents TCSeleccion As System.Windows.Forms.TabControl
    Friend WithEvents TPExpress As System.Windows.Forms.TabPage
    Friend WithEvents TPMapa As System.Windows.Forms.TabPage
    Friend WithEvents GBEvento As System.Windows.Forms.GroupBox
    Friend WithEvents DGVPaquete As System.Windows.Forms.DataGridView
    Friend WithEvents TPDescripcion As System.Windows.Forms.TabPage
    Friend WithEvents TBDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TSesion As System.Windows.Forms.Timer
    Friend WithEvents BBuscar As System.Windows.Forms.Button
    Friend WithEvents TBCambio As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TBRecibo As System.Windows.Forms.TextBox
    Friend WithEvents MSPrincipal As System.Windows.Forms.MenuStrip
    Friend WithEvents TSMCorteCaja As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMRepimpresion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMActualizarInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMOpcionesAvanzadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Paquete_PaqueteId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Paquete_Precio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Paquete_CarSer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Paquete_Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Paquete_PaqueteNom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelCanvas As Panel
    Friend WithEvents DGVLugares As System.Windows.Forms.DataGridView
    Friend WithEvents BBorrarSeleccion As System.Windows.Forms.Button
    Friend WithEvents BMenos As System.Windows.Forms.Button
    Friend WithEvents BMas As System.Windows.Forms.Button
    Friend WithEvents BRegresar As Button
    Friend WithEvents CBEvento2 As ComboBox
    Friend WithEvents CBFuncion As ComboBox
    Friend WithEvents FLPContenedor As FlowLayoutPanel
    Friend WithEvents BtnToggle As Button
    Friend WithEvents TPedido As Timer
    Friend WithEvents PCalculadora As Panel
    Friend WithEvents TBNumero As TextBox
    Friend WithEvents BLimpiar As Button
End Class
End Namespace
