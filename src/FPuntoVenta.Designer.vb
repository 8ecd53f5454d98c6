Namespace Punto_Venta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPuntoVenta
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPuntoVenta))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BBuscar = New System.Windows.Forms.Button()
        Me.BImprimirWeb = New System.Windows.Forms.Button()
        Me.TBReferencia = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GBPago = New System.Windows.Forms.GroupBox()
        Me.BCancelarPedido = New System.Windows.Forms.Button()
        Me.BFinalizar = New System.Windows.Forms.Button()
        Me.GBPedido = New System.Windows.Forms.GroupBox()
        Me.cantidad_boletos = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TBDescuento = New System.Windows.Forms.TextBox()
        Me.TBRecibo = New System.Windows.Forms.TextBox()
        Me.TBCambio = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BQuitar = New System.Windows.Forms.Button()
        Me.TBTotal = New System.Windows.Forms.TextBox()
        Me.BRestar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BAgregar = New System.Windows.Forms.Button()
        Me.TBCargoPorServicio = New System.Windows.Forms.TextBox()
        Me.TBSubTotal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DGVPedido = New System.Windows.Forms.DataGridView()
        Me.Pedido_EventoId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_FuncionesId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_ZonasId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_SubzonaId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_FilasId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_LugaresId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_Lugar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_Descuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_SubTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fila = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Columna = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_VentasBolTip = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_TipoBoleto = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Pedido_BanderaBoleto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_DescuentosId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_DescuentoCargo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_PrecioReal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pedido_CargoReal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TCSeleccion = New System.Windows.Forms.TabControl()
        Me.TPExpress = New System.Windows.Forms.TabPage()
        Me.TPMapa = New System.Windows.Forms.TabPage()
        Me.DGVDiseno = New System.Windows.Forms.DataGridView()
        Me.PanelCanvas = New System.Windows.Forms.Panel()
        Me.TPDescripcion = New System.Windows.Forms.TabPage()
        Me.TBDescripcion = New System.Windows.Forms.TextBox()
        Me.DGVLugares = New System.Windows.Forms.DataGridView()
        Me.BRegresar = New System.Windows.Forms.Button()
        Me.BMas = New System.Windows.Forms.Button()
        Me.BBorrarSeleccion = New System.Windows.Forms.Button()
        Me.BMenos = New System.Windows.Forms.Button()
        Me.GBEvento = New System.Windows.Forms.GroupBox()
        Me.DGVPaquete = New System.Windows.Forms.DataGridView()
        Me.Paquete_PaqueteId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Paquete_Precio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Paquete_CarSer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Paquete_Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Paquete_PaqueteNom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TSesion = New System.Windows.Forms.Timer(Me.components)
        Me.MSPrincipal = New System.Windows.Forms.MenuStrip()
        Me.TSMCorteCaja = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMRepimpresion = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMActualizarInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMOpcionesAvanzadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.IMPBOLDUROSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CBEvento2 = New System.Windows.Forms.ComboBox()
        Me.CBFuncion = New System.Windows.Forms.ComboBox()
        Me.FLPContenedor = New System.Windows.Forms.FlowLayoutPanel()
        Me.BtnToggle = New System.Windows.Forms.Button()
        Me.TPedido = New System.Windows.Forms.Timer(Me.components)
        Me.PCalculadora = New System.Windows.Forms.Panel()
        Me.TBNumero = New System.Windows.Forms.TextBox()
        Me.BLimpiar = New System.Windows.Forms.Button()
        Me.B2 = New System.Windows.Forms.Button()
        Me.B0 = New System.Windows.Forms.Button()
        Me.B1 = New System.Windows.Forms.Button()
        Me.B9 = New System.Windows.Forms.Button()
        Me.B3 = New System.Windows.Forms.Button()
        Me.B8 = New System.Windows.Forms.Button()
        Me.B4 = New System.Windows.Forms.Button()
        Me.B7 = New System.Windows.Forms.Button()
        Me.B5 = New System.Windows.Forms.Button()
        Me.B6 = New System.Windows.Forms.Button()
        Me.BWCargando = New System.ComponentModel.BackgroundWorker()
        Me.CBEvento = New SearchCustomControl.SearchUserControl()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TBScanear = New System.Windows.Forms.TextBox()
        Me.GBPago.SuspendLayout()
        Me.GBPedido.SuspendLayout()
        CType(Me.DGVPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TCSeleccion.SuspendLayout()
        Me.TPMapa.SuspendLayout()
        CType(Me.DGVDiseno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TPDescripcion.SuspendLayout()
        CType(Me.DGVLugares, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBEvento.SuspendLayout()
        CType(Me.DGVPaquete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MSPrincipal.SuspendLayout()
        Me.FLPContenedor.SuspendLayout()
        Me.PCalculadora.SuspendLayout()
        Me.SuspendLayout()
        '
        'BBuscar
        '
        Me.BBuscar.FlatAppearance.BorderSize = 0
        Me.BBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BBuscar.Image = CType(resources.GetObject("BBuscar.Image"), System.Drawing.Image)
        Me.BBuscar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BBuscar.Location = New System.Drawing.Point(803, 11)
        Me.BBuscar.Name = "BBuscar"
        Me.BBuscar.Size = New System.Drawing.Size(107, 44)
        Me.BBuscar.TabIndex = 14
        Me.BBuscar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BBuscar.UseVisualStyleBackColor = True
        '
        'BImprimirWeb
        '
        Me.BImprimirWeb.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BImprimirWeb.FlatAppearance.BorderSize = 0
        Me.BImprimirWeb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BImprimirWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BImprimirWeb.Image = CType(resources.GetObject("BImprimirWeb.Image"), System.Drawing.Image)
        Me.BImprimirWeb.Location = New System.Drawing.Point(683, 14)
        Me.BImprimirWeb.Margin = New System.Windows.Forms.Padding(0)
        Me.BImprimirWeb.Name = "BImprimirWeb"
        Me.BImprimirWeb.Size = New System.Drawing.Size(115, 39)
        Me.BImprimirWeb.TabIndex = 13
        Me.BImprimirWeb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BImprimirWeb.UseVisualStyleBackColor = True
        '
        'TBReferencia
        '
        Me.TBReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TBReferencia.Location = New System.Drawing.Point(1000, 12)
        Me.TBReferencia.Name = "TBReferencia"
        Me.TBReferencia.Size = New System.Drawing.Size(168, 26)
        Me.TBReferencia.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label4.Location = New System.Drawing.Point(911, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 34)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Referencia o " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Email:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GBPago
        '
        Me.GBPago.Controls.Add(Me.BCancelarPedido)
        Me.GBPago.Controls.Add(Me.BFinalizar)
        Me.GBPago.Location = New System.Drawing.Point(4, 542)
        Me.GBPago.Margin = New System.Windows.Forms.Padding(0)
        Me.GBPago.Name = "GBPago"
        Me.GBPago.Size = New System.Drawing.Size(408, 72)
        Me.GBPago.TabIndex = 11
        Me.GBPago.TabStop = False
        '
        'BCancelarPedido
        '
        Me.BCancelarPedido.BackgroundImage = CType(resources.GetObject("BCancelarPedido.BackgroundImage"), System.Drawing.Image)
        Me.BCancelarPedido.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BCancelarPedido.FlatAppearance.BorderSize = 0
        Me.BCancelarPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BCancelarPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BCancelarPedido.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BCancelarPedido.Location = New System.Drawing.Point(68, 19)
        Me.BCancelarPedido.Margin = New System.Windows.Forms.Padding(0)
        Me.BCancelarPedido.Name = "BCancelarPedido"
        Me.BCancelarPedido.Size = New System.Drawing.Size(160, 40)
        Me.BCancelarPedido.TabIndex = 10
        Me.BCancelarPedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BCancelarPedido.UseVisualStyleBackColor = True
        '
        'BFinalizar
        '
        Me.BFinalizar.BackgroundImage = CType(resources.GetObject("BFinalizar.BackgroundImage"), System.Drawing.Image)
        Me.BFinalizar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BFinalizar.FlatAppearance.BorderSize = 0
        Me.BFinalizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BFinalizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BFinalizar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BFinalizar.Location = New System.Drawing.Point(244, 19)
        Me.BFinalizar.Name = "BFinalizar"
        Me.BFinalizar.Size = New System.Drawing.Size(160, 40)
        Me.BFinalizar.TabIndex = 9
        Me.BFinalizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BFinalizar.UseVisualStyleBackColor = True
        '
        'GBPedido
        '
        Me.GBPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBPedido.Controls.Add(Me.cantidad_boletos)
        Me.GBPedido.Controls.Add(Me.Label8)
        Me.GBPedido.Controls.Add(Me.Label3)
        Me.GBPedido.Controls.Add(Me.TBDescuento)
        Me.GBPedido.Controls.Add(Me.TBRecibo)
        Me.GBPedido.Controls.Add(Me.TBCambio)
        Me.GBPedido.Controls.Add(Me.Label7)
        Me.GBPedido.Controls.Add(Me.Label6)
        Me.GBPedido.Controls.Add(Me.Label5)
        Me.GBPedido.Controls.Add(Me.BQuitar)
        Me.GBPedido.Controls.Add(Me.TBTotal)
        Me.GBPedido.Controls.Add(Me.BRestar)
        Me.GBPedido.Controls.Add(Me.Label2)
        Me.GBPedido.Controls.Add(Me.BAgregar)
        Me.GBPedido.Controls.Add(Me.TBCargoPorServicio)
        Me.GBPedido.Controls.Add(Me.GBPago)
        Me.GBPedido.Controls.Add(Me.TBSubTotal)
        Me.GBPedido.Controls.Add(Me.Label1)
        Me.GBPedido.Controls.Add(Me.DGVPedido)
        Me.GBPedido.Location = New System.Drawing.Point(759, 72)
        Me.GBPedido.Name = "GBPedido"
        Me.GBPedido.Size = New System.Drawing.Size(418, 621)
        Me.GBPedido.TabIndex = 10
        Me.GBPedido.TabStop = False
        Me.GBPedido.Text = "Pedido"
        '
        'cantidad_boletos
        '
        Me.cantidad_boletos.AutoSize = True
        Me.cantidad_boletos.Location = New System.Drawing.Point(149, 301)
        Me.cantidad_boletos.Name = "cantidad_boletos"
        Me.cantidad_boletos.Size = New System.Drawing.Size(83, 13)
        Me.cantidad_boletos.TabIndex = 18
        Me.cantidad_boletos.Text = "cantidadBoletos"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(98, 301)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Cantidad:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(192, 432)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 17)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Descuento:"
        '
        'TBDescuento
        '
        Me.TBDescuento.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBDescuento.Location = New System.Drawing.Point(278, 419)
        Me.TBDescuento.Name = "TBDescuento"
        Me.TBDescuento.ReadOnly = True
        Me.TBDescuento.Size = New System.Drawing.Size(130, 35)
        Me.TBDescuento.TabIndex = 14
        Me.TBDescuento.Text = "$0.00"
        '
        'TBRecibo
        '
        Me.TBRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBRecibo.Location = New System.Drawing.Point(146, 521)
        Me.TBRecibo.Name = "TBRecibo"
        Me.TBRecibo.Size = New System.Drawing.Size(100, 23)
        Me.TBRecibo.TabIndex = 13
        '
        'TBCambio
        '
        Me.TBCambio.Enabled = False
        Me.TBCambio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TBCambio.Location = New System.Drawing.Point(308, 520)
        Me.TBCambio.Name = "TBCambio"
        Me.TBCambio.ReadOnly = True
        Me.TBCambio.Size = New System.Drawing.Size(100, 23)
        Me.TBCambio.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(252, 526)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Cambio $"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(90, 527)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Recibo $"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label5.Location = New System.Drawing.Point(145, 389)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 17)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Cargo por servicio:"
        '
        'BQuitar
        '
        Me.BQuitar.BackgroundImage = CType(resources.GetObject("BQuitar.BackgroundImage"), System.Drawing.Image)
        Me.BQuitar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.BQuitar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BQuitar.Location = New System.Drawing.Point(278, 292)
        Me.BQuitar.Name = "BQuitar"
        Me.BQuitar.Size = New System.Drawing.Size(130, 37)
        Me.BQuitar.TabIndex = 5
        Me.BQuitar.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.BQuitar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BQuitar.UseVisualStyleBackColor = True
        '
        'TBTotal
        '
        Me.TBTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBTotal.Location = New System.Drawing.Point(278, 460)
        Me.TBTotal.Name = "TBTotal"
        Me.TBTotal.ReadOnly = True
        Me.TBTotal.Size = New System.Drawing.Size(130, 35)
        Me.TBTotal.TabIndex = 7
        Me.TBTotal.Text = "$0.00"
        '
        'BRestar
        '
        Me.BRestar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.BRestar.Image = CType(resources.GetObject("BRestar.Image"), System.Drawing.Image)
        Me.BRestar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BRestar.Location = New System.Drawing.Point(21, 389)
        Me.BRestar.Name = "BRestar"
        Me.BRestar.Size = New System.Drawing.Size(74, 45)
        Me.BRestar.TabIndex = 4
        Me.BRestar.Text = "RESTAR"
        Me.BRestar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BRestar.UseVisualStyleBackColor = True
        Me.BRestar.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(192, 460)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 31)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Total:"
        '
        'BAgregar
        '
        Me.BAgregar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.BAgregar.Image = CType(resources.GetObject("BAgregar.Image"), System.Drawing.Image)
        Me.BAgregar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BAgregar.Location = New System.Drawing.Point(21, 328)
        Me.BAgregar.Name = "BAgregar"
        Me.BAgregar.Size = New System.Drawing.Size(74, 45)
        Me.BAgregar.TabIndex = 3
        Me.BAgregar.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AGREGAR"
        Me.BAgregar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BAgregar.UseVisualStyleBackColor = True
        Me.BAgregar.Visible = False
        '
        'TBCargoPorServicio
        '
        Me.TBCargoPorServicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBCargoPorServicio.Location = New System.Drawing.Point(278, 376)
        Me.TBCargoPorServicio.Name = "TBCargoPorServicio"
        Me.TBCargoPorServicio.ReadOnly = True
        Me.TBCargoPorServicio.Size = New System.Drawing.Size(130, 35)
        Me.TBCargoPorServicio.TabIndex = 4
        Me.TBCargoPorServicio.Text = "$0.00"
        '
        'TBSubTotal
        '
        Me.TBSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSubTotal.Location = New System.Drawing.Point(278, 335)
        Me.TBSubTotal.Name = "TBSubTotal"
        Me.TBSubTotal.ReadOnly = True
        Me.TBSubTotal.Size = New System.Drawing.Size(130, 35)
        Me.TBSubTotal.TabIndex = 2
        Me.TBSubTotal.Text = "$0.00"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(203, 348)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SubTotal:"
        '
        'DGVPedido
        '
        Me.DGVPedido.AllowUserToAddRows = False
        Me.DGVPedido.AllowUserToDeleteRows = False
        Me.DGVPedido.AllowUserToResizeColumns = False
        Me.DGVPedido.AllowUserToResizeRows = False
        Me.DGVPedido.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVPedido.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Pedido_EventoId, Me.Pedido_FuncionesId, Me.Pedido_ZonasId, Me.Pedido_SubzonaId, Me.Pedido_FilasId, Me.Pedido_LugaresId, Me.Pedido_Lugar, Me.Pedido_Cantidad, Me.Pedido_Descripcion, Me.Pedido_Descuento, Me.Pedido_SubTotal, Me.Fila, Me.Columna, Me.Pedido_VentasBolTip, Me.Pedido_TipoBoleto, Me.Pedido_BanderaBoleto, Me.Pedido_DescuentosId, Me.Pedido_DescuentoCargo, Me.Pedido_PrecioReal, Me.Pedido_CargoReal})
        For Each NombreColumna As String In {"Pedido_ZPreciosId", "Pedido_Pedido_BoleteriasId", "Pedido_CajerosId", "Pedido_BoletosNumero", "Pedido_NumeroPase", "Pedido_VBTTitulo", "ReservacionId"}
            Me.DGVPedido.Columns.Add(NombreColumna, NombreColumna)
            Me.DGVPedido.Columns(NombreColumna).Visible = False
        Next
        Me.DGVPedido.Location = New System.Drawing.Point(6, 23)
        Me.DGVPedido.Margin = New System.Windows.Forms.Padding(0)
        Me.DGVPedido.MultiSelect = False
        Me.DGVPedido.Name = "DGVPedido"
        Me.DGVPedido.ReadOnly = True
        Me.DGVPedido.RowHeadersVisible = False
        Me.DGVPedido.RowTemplate.Height = 40
        Me.DGVPedido.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVPedido.Size = New System.Drawing.Size(402, 262)
        Me.DGVPedido.TabIndex = 0
        '
        'Pedido_EventoId
        '
        Me.Pedido_EventoId.HeaderText = "EventoId"
        Me.Pedido_EventoId.Name = "Pedido_EventoId"
        Me.Pedido_EventoId.ReadOnly = True
        Me.Pedido_EventoId.Visible = False
        '
        'Pedido_FuncionesId
        '
        Me.Pedido_FuncionesId.HeaderText = "FuncionesId"
        Me.Pedido_FuncionesId.Name = "Pedido_FuncionesId"
        Me.Pedido_FuncionesId.ReadOnly = True
        Me.Pedido_FuncionesId.Visible = False
        '
        'Pedido_ZonasId
        '
        Me.Pedido_ZonasId.HeaderText = "ZonasId"
        Me.Pedido_ZonasId.Name = "Pedido_ZonasId"
        Me.Pedido_ZonasId.ReadOnly = True
        Me.Pedido_ZonasId.Visible = False
        '
        'Pedido_SubzonaId
        '
        Me.Pedido_SubzonaId.HeaderText = "SubzonaId"
        Me.Pedido_SubzonaId.Name = "Pedido_SubzonaId"
        Me.Pedido_SubzonaId.ReadOnly = True
        Me.Pedido_SubzonaId.Visible = False
        '
        'Pedido_FilasId
        '
        Me.Pedido_FilasId.HeaderText = "FilasId"
        Me.Pedido_FilasId.Name = "Pedido_FilasId"
        Me.Pedido_FilasId.ReadOnly = True
        Me.Pedido_FilasId.Visible = False
        '
        'Pedido_LugaresId
        '
        Me.Pedido_LugaresId.HeaderText = "LugaresId"
        Me.Pedido_LugaresId.Name = "Pedido_LugaresId"
        Me.Pedido_LugaresId.ReadOnly = True
        Me.Pedido_LugaresId.Visible = False
        '
        'Pedido_Lugar
        '
        Me.Pedido_Lugar.HeaderText = "Lugar"
        Me.Pedido_Lugar.Name = "Pedido_Lugar"
        Me.Pedido_Lugar.ReadOnly = True
        Me.Pedido_Lugar.Width = 40
        '
        'Pedido_Cantidad
        '
        Me.Pedido_Cantidad.HeaderText = "Cantidad"
        Me.Pedido_Cantidad.Name = "Pedido_Cantidad"
        Me.Pedido_Cantidad.ReadOnly = True
        Me.Pedido_Cantidad.Visible = False
        Me.Pedido_Cantidad.Width = 60
        '
        'Pedido_Descripcion
        '
        Me.Pedido_Descripcion.HeaderText = "Descripción"
        Me.Pedido_Descripcion.Name = "Pedido_Descripcion"
        Me.Pedido_Descripcion.ReadOnly = True
        Me.Pedido_Descripcion.Width = 145
        '
        'Pedido_Descuento
        '
        Me.Pedido_Descuento.HeaderText = "Descuento"
        Me.Pedido_Descuento.Name = "Pedido_Descuento"
        Me.Pedido_Descuento.ReadOnly = True
        Me.Pedido_Descuento.Width = 60
        '
        'Pedido_SubTotal
        '
        Me.Pedido_SubTotal.HeaderText = "SubTotal"
        Me.Pedido_SubTotal.Name = "Pedido_SubTotal"
        Me.Pedido_SubTotal.ReadOnly = True
        Me.Pedido_SubTotal.Width = 60
        '
        'Fila
        '
        Me.Fila.HeaderText = "Fila"
        Me.Fila.Name = "Fila"
        Me.Fila.ReadOnly = True
        Me.Fila.Visible = False
        '
        'Columna
        '
        Me.Columna.HeaderText = "Columna"
        Me.Columna.Name = "Columna"
        Me.Columna.ReadOnly = True
        Me.Columna.Visible = False
        '
        'Pedido_VentasBolTip
        '
        Me.Pedido_VentasBolTip.HeaderText = "VentasBolTip"
        Me.Pedido_VentasBolTip.Name = "Pedido_VentasBolTip"
        Me.Pedido_VentasBolTip.ReadOnly = True
        Me.Pedido_VentasBolTip.Visible = False
        '
        'Pedido_TipoBoleto
        '
        Me.Pedido_TipoBoleto.HeaderText = "Tipo"
        Me.Pedido_TipoBoleto.Image = My.Resources.Resources.boleto_normal
        Me.Pedido_TipoBoleto.Name = "Pedido_TipoBoleto"
        Me.Pedido_TipoBoleto.ReadOnly = True
        Me.Pedido_TipoBoleto.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Pedido_TipoBoleto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Pedido_TipoBoleto.Width = 32
        '
        'Pedido_BanderaBoleto
        '
        Me.Pedido_BanderaBoleto.HeaderText = "BanderaBoleto"
        Me.Pedido_BanderaBoleto.Name = "Pedido_BanderaBoleto"
        Me.Pedido_BanderaBoleto.ReadOnly = True
        Me.Pedido_BanderaBoleto.Visible = False
        '
        'Pedido_DescuentosId
        '
        Me.Pedido_DescuentosId.HeaderText = "DescuentosId"
        Me.Pedido_DescuentosId.Name = "Pedido_DescuentosId"
        Me.Pedido_DescuentosId.ReadOnly = True
        Me.Pedido_DescuentosId.Visible = False
        '
        'Pedido_DescuentoCargo
        '
        Me.Pedido_DescuentoCargo.HeaderText = "DescuentoCargo"
        Me.Pedido_DescuentoCargo.Name = "Pedido_DescuentoCargo"
        Me.Pedido_DescuentoCargo.ReadOnly = True
        Me.Pedido_DescuentoCargo.Visible = False
        '
        'Pedido_PrecioReal
        '
        Me.Pedido_PrecioReal.HeaderText = "Precio" & Global.Microsoft.VisualBasic.ChrW(160) & "Real"
        Me.Pedido_PrecioReal.Name = "Pedido_PrecioReal"
        Me.Pedido_PrecioReal.ReadOnly = True
        Me.Pedido_PrecioReal.Visible = False
        '
        'Pedido_CargoReal
        '
        Me.Pedido_CargoReal.HeaderText = "Cargo"
        Me.Pedido_CargoReal.Name = "Pedido_CargoReal"
        Me.Pedido_CargoReal.ReadOnly = True
        Me.Pedido_CargoReal.Visible = False
        '
        'TCSeleccion
        '
        Me.TCSeleccion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TCSeleccion.Controls.Add(Me.TPExpress)
        Me.TCSeleccion.Controls.Add(Me.TPMapa)
        Me.TCSeleccion.Controls.Add(Me.TPDescripcion)
        Me.TCSeleccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TCSeleccion.ItemSize = New System.Drawing.Size(110, 23)
        Me.TCSeleccion.Location = New System.Drawing.Point(188, 109)
        Me.TCSeleccion.Multiline = True
        Me.TCSeleccion.Name = "TCSeleccion"
        Me.TCSeleccion.SelectedIndex = 0
        Me.TCSeleccion.Size = New System.Drawing.Size(555, 581)
        Me.TCSeleccion.TabIndex = 1
        '
        'TPExpress
        '
        Me.TPExpress.AutoScroll = True
        Me.TPExpress.BackColor = System.Drawing.SystemColors.Control
        Me.TPExpress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TPExpress.Location = New System.Drawing.Point(4, 27)
        Me.TPExpress.Name = "TPExpress"
        Me.TPExpress.Padding = New System.Windows.Forms.Padding(3)
        Me.TPExpress.Size = New System.Drawing.Size(547, 550)
        Me.TPExpress.TabIndex = 0
        Me.TPExpress.Text = "Exprés"
        '
        'TPMapa
        '
        Me.TPMapa.AutoScroll = True
        Me.TPMapa.Controls.Add(Me.DGVDiseno)
        Me.TPMapa.Controls.Add(Me.PanelCanvas)
        Me.TPMapa.Location = New System.Drawing.Point(4, 27)
        Me.TPMapa.Name = "TPMapa"
        Me.TPMapa.Padding = New System.Windows.Forms.Padding(3)
        Me.TPMapa.Size = New System.Drawing.Size(547, 550)
        Me.TPMapa.TabIndex = 1
        Me.TPMapa.Text = "Mapa"
        Me.TPMapa.UseVisualStyleBackColor = True
        '
        'DGVDiseno
        '
        Me.DGVDiseno.AllowUserToAddRows = False
        Me.DGVDiseno.AllowUserToDeleteRows = False
        Me.DGVDiseno.AllowUserToResizeColumns = False
        Me.DGVDiseno.AllowUserToResizeRows = False
        Me.DGVDiseno.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVDiseno.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVDiseno.ColumnHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVDiseno.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGVDiseno.Location = New System.Drawing.Point(4, 0)
        Me.DGVDiseno.Name = "DGVDiseno"
        Me.DGVDiseno.ReadOnly = True
        Me.DGVDiseno.RowHeadersWidth = 60
        Me.DGVDiseno.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGVDiseno.Size = New System.Drawing.Size(541, 547)
        Me.DGVDiseno.TabIndex = 2
        Me.DGVDiseno.Visible = False
        '
        'PanelCanvas
        '
        Me.PanelCanvas.Location = New System.Drawing.Point(6, 6)
        Me.PanelCanvas.Name = "PanelCanvas"
        Me.PanelCanvas.Size = New System.Drawing.Size(514, 529)
        Me.PanelCanvas.TabIndex = 0
        '
        'TPDescripcion
        '
        Me.TPDescripcion.Controls.Add(Me.TBDescripcion)
        Me.TPDescripcion.Location = New System.Drawing.Point(4, 27)
        Me.TPDescripcion.Name = "TPDescripcion"
        Me.TPDescripcion.Padding = New System.Windows.Forms.Padding(3)
        Me.TPDescripcion.Size = New System.Drawing.Size(547, 550)
        Me.TPDescripcion.TabIndex = 2
        Me.TPDescripcion.Text = "Info"
        Me.TPDescripcion.UseVisualStyleBackColor = True
        '
        'TBDescripcion
        '
        Me.TBDescripcion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBDescripcion.Location = New System.Drawing.Point(7, 11)
        Me.TBDescripcion.Multiline = True
        Me.TBDescripcion.Name = "TBDescripcion"
        Me.TBDescripcion.ReadOnly = True
        Me.TBDescripcion.Size = New System.Drawing.Size(526, 580)
        Me.TBDescripcion.TabIndex = 0
        '
        'DGVLugares
        '
        Me.DGVLugares.AllowUserToAddRows = False
        Me.DGVLugares.AllowUserToDeleteRows = False
        Me.DGVLugares.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVLugares.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVLugares.Location = New System.Drawing.Point(13, 536)
        Me.DGVLugares.Name = "DGVLugares"
        Me.DGVLugares.ReadOnly = True
        Me.DGVLugares.Size = New System.Drawing.Size(123, 64)
        Me.DGVLugares.TabIndex = 1
        Me.DGVLugares.Visible = False
        '
        'BRegresar
        '
        Me.BRegresar.Image = CType(resources.GetObject("BRegresar.Image"), System.Drawing.Image)
        Me.BRegresar.Location = New System.Drawing.Point(10, 3)
        Me.BRegresar.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.BRegresar.Name = "BRegresar"
        Me.BRegresar.Size = New System.Drawing.Size(45, 35)
        Me.BRegresar.TabIndex = 17
        Me.BRegresar.UseVisualStyleBackColor = True
        Me.BRegresar.Visible = False
        '
        'BMas
        '
        Me.BMas.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.BMas.Image = CType(resources.GetObject("BMas.Image"), System.Drawing.Image)
        Me.BMas.Location = New System.Drawing.Point(75, 3)
        Me.BMas.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.BMas.Name = "BMas"
        Me.BMas.Size = New System.Drawing.Size(45, 35)
        Me.BMas.TabIndex = 14
        Me.BMas.UseVisualStyleBackColor = True
        Me.BMas.Visible = False
        '
        'BBorrarSeleccion
        '
        Me.BBorrarSeleccion.Image = CType(resources.GetObject("BBorrarSeleccion.Image"), System.Drawing.Image)
        Me.BBorrarSeleccion.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BBorrarSeleccion.Location = New System.Drawing.Point(205, 3)
        Me.BBorrarSeleccion.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.BBorrarSeleccion.Name = "BBorrarSeleccion"
        Me.BBorrarSeleccion.Size = New System.Drawing.Size(45, 35)
        Me.BBorrarSeleccion.TabIndex = 16
        Me.BBorrarSeleccion.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BBorrarSeleccion.UseVisualStyleBackColor = True
        Me.BBorrarSeleccion.Visible = False
        '
        'BMenos
        '
        Me.BMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.BMenos.Image = CType(resources.GetObject("BMenos.Image"), System.Drawing.Image)
        Me.BMenos.Location = New System.Drawing.Point(140, 3)
        Me.BMenos.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.BMenos.Name = "BMenos"
        Me.BMenos.Size = New System.Drawing.Size(45, 35)
        Me.BMenos.TabIndex = 15
        Me.BMenos.UseVisualStyleBackColor = True
        Me.BMenos.Visible = False
        '
        'GBEvento
        '
        Me.GBEvento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GBEvento.Controls.Add(Me.DGVPaquete)
        Me.GBEvento.Location = New System.Drawing.Point(7, 606)
        Me.GBEvento.Name = "GBEvento"
        Me.GBEvento.Size = New System.Drawing.Size(200, 77)
        Me.GBEvento.TabIndex = 8
        Me.GBEvento.TabStop = False
        Me.GBEvento.Text = "Evento"
        Me.GBEvento.Visible = False
        '
        'DGVPaquete
        '
        Me.DGVPaquete.AllowUserToAddRows = False
        Me.DGVPaquete.AllowUserToDeleteRows = False
        Me.DGVPaquete.AllowUserToResizeColumns = False
        Me.DGVPaquete.AllowUserToResizeRows = False
        Me.DGVPaquete.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVPaquete.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Paquete_PaqueteId, Me.Paquete_Precio, Me.Paquete_CarSer, Me.Paquete_Descripcion, Me.Paquete_PaqueteNom})
        Me.DGVPaquete.Location = New System.Drawing.Point(6, 19)
        Me.DGVPaquete.MultiSelect = False
        Me.DGVPaquete.Name = "DGVPaquete"
        Me.DGVPaquete.ReadOnly = True
        Me.DGVPaquete.RowHeadersVisible = False
        Me.DGVPaquete.RowTemplate.Height = 50
        Me.DGVPaquete.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVPaquete.Size = New System.Drawing.Size(169, 300)
        Me.DGVPaquete.TabIndex = 5
        '
        'Paquete_PaqueteId
        '
        Me.Paquete_PaqueteId.HeaderText = "PaqueteId"
        Me.Paquete_PaqueteId.Name = "Paquete_PaqueteId"
        Me.Paquete_PaqueteId.ReadOnly = True
        Me.Paquete_PaqueteId.Visible = False
        '
        'Paquete_Precio
        '
        Me.Paquete_Precio.HeaderText = "Precio"
        Me.Paquete_Precio.Name = "Paquete_Precio"
        Me.Paquete_Precio.ReadOnly = True
        Me.Paquete_Precio.Visible = False
        '
        'Paquete_CarSer
        '
        Me.Paquete_CarSer.HeaderText = "CarSer"
        Me.Paquete_CarSer.Name = "Paquete_CarSer"
        Me.Paquete_CarSer.ReadOnly = True
        Me.Paquete_CarSer.Visible = False
        '
        'Paquete_Descripcion
        '
        Me.Paquete_Descripcion.HeaderText = "Descripcion"
        Me.Paquete_Descripcion.Name = "Paquete_Descripcion"
        Me.Paquete_Descripcion.ReadOnly = True
        Me.Paquete_Descripcion.Visible = False
        '
        'Paquete_PaqueteNom
        '
        Me.Paquete_PaqueteNom.HeaderText = "Paquete"
        Me.Paquete_PaqueteNom.Name = "Paquete_PaqueteNom"
        Me.Paquete_PaqueteNom.ReadOnly = True
        Me.Paquete_PaqueteNom.Width = 160
        '
        'TSesion
        '
        Me.TSesion.Interval = 1000
        '
        'MSPrincipal
        '
        Me.MSPrincipal.Dock = System.Windows.Forms.DockStyle.None
        Me.MSPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMCorteCaja, Me.TSMRepimpresion, Me.TSMActualizarInfo, Me.TSMOpcionesAvanzadas, Me.IMPBOLDUROSToolStripMenuItem})
        Me.MSPrincipal.Location = New System.Drawing.Point(5, 12)
        Me.MSPrincipal.Name = "MSPrincipal"
        Me.MSPrincipal.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MSPrincipal.Size = New System.Drawing.Size(678, 45)
        Me.MSPrincipal.TabIndex = 14
        Me.MSPrincipal.Text = "MenuStrip1"
        '
        'TSMCorteCaja
        '
        Me.TSMCorteCaja.Image = CType(resources.GetObject("TSMCorteCaja.Image"), System.Drawing.Image)
        Me.TSMCorteCaja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TSMCorteCaja.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSMCorteCaja.Name = "TSMCorteCaja"
        Me.TSMCorteCaja.Padding = New System.Windows.Forms.Padding(0)
        Me.TSMCorteCaja.Size = New System.Drawing.Size(134, 41)
        Me.TSMCorteCaja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TSMCorteCaja.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TSMRepimpresion
        '
        Me.TSMRepimpresion.Image = CType(resources.GetObject("TSMRepimpresion.Image"), System.Drawing.Image)
        Me.TSMRepimpresion.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TSMRepimpresion.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSMRepimpresion.Name = "TSMRepimpresion"
        Me.TSMRepimpresion.Padding = New System.Windows.Forms.Padding(0)
        Me.TSMRepimpresion.Size = New System.Drawing.Size(134, 41)
        Me.TSMRepimpresion.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TSMRepimpresion.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TSMActualizarInfo
        '
        Me.TSMActualizarInfo.Image = CType(resources.GetObject("TSMActualizarInfo.Image"), System.Drawing.Image)
        Me.TSMActualizarInfo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TSMActualizarInfo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSMActualizarInfo.Name = "TSMActualizarInfo"
        Me.TSMActualizarInfo.Padding = New System.Windows.Forms.Padding(0)
        Me.TSMActualizarInfo.Size = New System.Drawing.Size(134, 41)
        Me.TSMActualizarInfo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TSMActualizarInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TSMOpcionesAvanzadas
        '
        Me.TSMOpcionesAvanzadas.Image = CType(resources.GetObject("TSMOpcionesAvanzadas.Image"), System.Drawing.Image)
        Me.TSMOpcionesAvanzadas.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TSMOpcionesAvanzadas.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSMOpcionesAvanzadas.Name = "TSMOpcionesAvanzadas"
        Me.TSMOpcionesAvanzadas.Padding = New System.Windows.Forms.Padding(0)
        Me.TSMOpcionesAvanzadas.Size = New System.Drawing.Size(134, 41)
        Me.TSMOpcionesAvanzadas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TSMOpcionesAvanzadas.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'IMPBOLDUROSToolStripMenuItem
        '
        Me.IMPBOLDUROSToolStripMenuItem.Image = CType(resources.GetObject("IMPBOLDUROSToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IMPBOLDUROSToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.IMPBOLDUROSToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.IMPBOLDUROSToolStripMenuItem.Name = "IMPBOLDUROSToolStripMenuItem"
        Me.IMPBOLDUROSToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0)
        Me.IMPBOLDUROSToolStripMenuItem.Size = New System.Drawing.Size(134, 41)
        Me.IMPBOLDUROSToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CBEvento2
        '
        Me.CBEvento2.DropDownHeight = 200
        Me.CBEvento2.DropDownWidth = 300
        Me.CBEvento2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CBEvento2.FormattingEnabled = True
        Me.CBEvento2.IntegralHeight = False
        Me.CBEvento2.Location = New System.Drawing.Point(7, 386)
        Me.CBEvento2.Name = "CBEvento2"
        Me.CBEvento2.Size = New System.Drawing.Size(194, 23)
        Me.CBEvento2.TabIndex = 16
        Me.CBEvento2.Visible = False
        '
        'CBFuncion
        '
        Me.CBFuncion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBFuncion.DropDownWidth = 300
        Me.CBFuncion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CBFuncion.FormattingEnabled = True
        Me.CBFuncion.Location = New System.Drawing.Point(336, 66)
        Me.CBFuncion.Name = "CBFuncion"
        Me.CBFuncion.Size = New System.Drawing.Size(194, 23)
        Me.CBFuncion.TabIndex = 17
        '
        'FLPContenedor
        '
        Me.FLPContenedor.Controls.Add(Me.BRegresar)
        Me.FLPContenedor.Controls.Add(Me.BMas)
        Me.FLPContenedor.Controls.Add(Me.BMenos)
        Me.FLPContenedor.Controls.Add(Me.BBorrarSeleccion)
        Me.FLPContenedor.Location = New System.Drawing.Point(432, 92)
        Me.FLPContenedor.Name = "FLPContenedor"
        Me.FLPContenedor.Size = New System.Drawing.Size(280, 38)
        Me.FLPContenedor.TabIndex = 18
        '
        'BtnToggle
        '
        Me.BtnToggle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnToggle.Location = New System.Drawing.Point(718, 71)
        Me.BtnToggle.Name = "BtnToggle"
        Me.BtnToggle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnToggle.Size = New System.Drawing.Size(34, 35)
        Me.BtnToggle.TabIndex = 19
        Me.BtnToggle.Text = ">>"
        Me.BtnToggle.UseVisualStyleBackColor = True
        '
        'TPedido
        '
        Me.TPedido.Interval = 600
        '
        'PCalculadora
        '
        Me.PCalculadora.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PCalculadora.Controls.Add(Me.TBNumero)
        Me.PCalculadora.Controls.Add(Me.BLimpiar)
        Me.PCalculadora.Controls.Add(Me.B2)
        Me.PCalculadora.Controls.Add(Me.B0)
        Me.PCalculadora.Controls.Add(Me.B1)
        Me.PCalculadora.Controls.Add(Me.B9)
        Me.PCalculadora.Controls.Add(Me.B3)
        Me.PCalculadora.Controls.Add(Me.B8)
        Me.PCalculadora.Controls.Add(Me.B4)
        Me.PCalculadora.Controls.Add(Me.B7)
        Me.PCalculadora.Controls.Add(Me.B5)
        Me.PCalculadora.Controls.Add(Me.B6)
        Me.PCalculadora.Location = New System.Drawing.Point(13, 115)
        Me.PCalculadora.Name = "PCalculadora"
        Me.PCalculadora.Size = New System.Drawing.Size(169, 251)
        Me.PCalculadora.TabIndex = 33
        '
        'TBNumero
        '
        Me.TBNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.TBNumero.Location = New System.Drawing.Point(8, 12)
        Me.TBNumero.Name = "TBNumero"
        Me.TBNumero.ReadOnly = True
        Me.TBNumero.Size = New System.Drawing.Size(153, 38)
        Me.TBNumero.TabIndex = 30
        Me.TBNumero.Text = "0"
        Me.TBNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BLimpiar
        '
        Me.BLimpiar.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.BLimpiar.Location = New System.Drawing.Point(114, 199)
        Me.BLimpiar.Name = "BLimpiar"
        Me.BLimpiar.Size = New System.Drawing.Size(47, 38)
        Me.BLimpiar.TabIndex = 29
        Me.BLimpiar.Text = "C"
        Me.BLimpiar.UseVisualStyleBackColor = True
        '
        'B2
        '
        Me.B2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B2.Location = New System.Drawing.Point(61, 67)
        Me.B2.Name = "B2"
        Me.B2.Size = New System.Drawing.Size(47, 38)
        Me.B2.TabIndex = 20
        Me.B2.Text = "2"
        Me.B2.UseVisualStyleBackColor = True
        '
        'B0
        '
        Me.B0.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B0.Location = New System.Drawing.Point(8, 199)
        Me.B0.Name = "B0"
        Me.B0.Size = New System.Drawing.Size(100, 38)
        Me.B0.TabIndex = 28
        Me.B0.Text = "0"
        Me.B0.UseVisualStyleBackColor = True
        '
        'B1
        '
        Me.B1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B1.Location = New System.Drawing.Point(8, 67)
        Me.B1.Name = "B1"
        Me.B1.Size = New System.Drawing.Size(47, 38)
        Me.B1.TabIndex = 19
        Me.B1.Text = "1"
        Me.B1.UseVisualStyleBackColor = True
        '
        'B9
        '
        Me.B9.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B9.Location = New System.Drawing.Point(114, 155)
        Me.B9.Name = "B9"
        Me.B9.Size = New System.Drawing.Size(47, 38)
        Me.B9.TabIndex = 27
        Me.B9.Text = "9"
        Me.B9.UseVisualStyleBackColor = True
        '
        'B3
        '
        Me.B3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B3.Location = New System.Drawing.Point(114, 67)
        Me.B3.Name = "B3"
        Me.B3.Size = New System.Drawing.Size(47, 38)
        Me.B3.TabIndex = 21
        Me.B3.Text = "3"
        Me.B3.UseVisualStyleBackColor = True
        '
        'B8
        '
        Me.B8.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B8.Location = New System.Drawing.Point(61, 155)
        Me.B8.Name = "B8"
        Me.B8.Size = New System.Drawing.Size(47, 38)
        Me.B8.TabIndex = 26
        Me.B8.Text = "8"
        Me.B8.UseVisualStyleBackColor = True
        '
        'B4
        '
        Me.B4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B4.Location = New System.Drawing.Point(8, 111)
        Me.B4.Name = "B4"
        Me.B4.Size = New System.Drawing.Size(47, 38)
        Me.B4.TabIndex = 22
        Me.B4.Text = "4"
        Me.B4.UseVisualStyleBackColor = True
        '
        'B7
        '
        Me.B7.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B7.Location = New System.Drawing.Point(6, 155)
        Me.B7.Name = "B7"
        Me.B7.Size = New System.Drawing.Size(47, 38)
        Me.B7.TabIndex = 25
        Me.B7.Text = "7"
        Me.B7.UseVisualStyleBackColor = True
        '
        'B5
        '
        Me.B5.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B5.Location = New System.Drawing.Point(61, 111)
        Me.B5.Name = "B5"
        Me.B5.Size = New System.Drawing.Size(47, 38)
        Me.B5.TabIndex = 23
        Me.B5.Text = "5"
        Me.B5.UseVisualStyleBackColor = True
        '
        'B6
        '
        Me.B6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.B6.Location = New System.Drawing.Point(114, 111)
        Me.B6.Name = "B6"
        Me.B6.Size = New System.Drawing.Size(47, 38)
        Me.B6.TabIndex = 24
        Me.B6.Text = "6"
        Me.B6.UseVisualStyleBackColor = True
        '
        'BWCargando
        '
        Me.BWCargando.WorkerReportsProgress = True
        Me.BWCargando.WorkerSupportsCancellation = True
        '
        'CBEvento
        '
        Me.CBEvento.AutoSize = True
        Me.CBEvento.BackColor = System.Drawing.Color.Transparent
        Me.CBEvento.DataSource = Nothing
        Me.CBEvento.DisplayMember = ""
        Me.CBEvento.DroppedDown = False
        Me.CBEvento.HeightSize = 24
        Me.CBEvento.Location = New System.Drawing.Point(13, 66)
        Me.CBEvento.Name = "CBEvento"
        Me.CBEvento.SelectedText = ""
        Me.CBEvento.SelectedValue = Nothing
        Me.CBEvento.Size = New System.Drawing.Size(317, 24)
        Me.CBEvento.TabIndex = 34
        Me.CBEvento.ValueMember = ""
        Me.CBEvento.WidthSize = 317
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label9.Location = New System.Drawing.Point(934, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 17)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Boleto:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBScanear
        '
        Me.TBScanear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TBScanear.Location = New System.Drawing.Point(1000, 48)
        Me.TBScanear.Name = "TBScanear"
        Me.TBScanear.Size = New System.Drawing.Size(168, 26)
        Me.TBScanear.TabIndex = 36
        '
        'FPuntoVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1177, 690)
        Me.Controls.Add(Me.TBScanear)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CBEvento)
        Me.Controls.Add(Me.PCalculadora)
        Me.Controls.Add(Me.BtnToggle)
        Me.Controls.Add(Me.FLPContenedor)
        Me.Controls.Add(Me.TCSeleccion)
        Me.Controls.Add(Me.CBFuncion)
        Me.Controls.Add(Me.DGVLugares)
        Me.Controls.Add(Me.CBEvento2)
        Me.Controls.Add(Me.BBuscar)
        Me.Controls.Add(Me.TBReferencia)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BImprimirWeb)
        Me.Controls.Add(Me.MSPrincipal)
        Me.Controls.Add(Me.GBPedido)
        Me.Controls.Add(Me.GBEvento)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MSPrincipal
        Me.MinimumSize = New System.Drawing.Size(1189, 726)
        Me.Name = "FPuntoVenta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FPuntoVenta"
        Me.GBPago.ResumeLayout(False)
        Me.GBPedido.ResumeLayout(False)
        Me.GBPedido.PerformLayout()
        CType(Me.DGVPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TCSeleccion.ResumeLayout(False)
        Me.TPMapa.ResumeLayout(False)
        CType(Me.DGVDiseno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TPDescripcion.ResumeLayout(False)
        Me.TPDescripcion.PerformLayout()
        CType(Me.DGVLugares, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBEvento.ResumeLayout(False)
        CType(Me.DGVPaquete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MSPrincipal.ResumeLayout(False)
        Me.MSPrincipal.PerformLayout()
        Me.FLPContenedor.ResumeLayout(False)
        Me.PCalculadora.ResumeLayout(False)
        Me.PCalculadora.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
