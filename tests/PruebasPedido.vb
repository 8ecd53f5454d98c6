''' <summary>Reglas del pedido: quitar, cancelar, tipo de boleto, descuento y formas de pago.</summary>
Public Class PruebasPedido

    ''' <summary>
    ''' Looks the type column up by name, so the simulated cell clicks hit it wherever the designer
    ''' placed it.
    ''' </summary>
    Private Function ColumnaTipo(f As FPuntoVenta) As Integer
        Return f.DGVPedido.Columns("Pedido_TipoBoleto").Index
    End Function

    <Fact>
    Public Sub QuitarRenglon_VolverANormalConSuFuncion_YCancelarPedidoSoloAlConfirmar()
        Dim f = Entrar()
        Elegir(f, 1, 11)
        ' After B2 and zone 103, removing the selected first row leaves one row, and the total
        ' falls to that row's $132.00.
        f.B2.PerformClick()
        BotonZona(f, 103).PerformClick()
        f.DGVPedido.Rows(0).Selected = True
        f.DGVPedido.CurrentCell = f.DGVPedido.Rows(0).Cells("Pedido_Lugar")
        f.BQuitar.PerformClick()
        Assert.Equal(1, f.DGVPedido.Rows.Count)
        Assert.Equal("$132.00", f.TBTotal.Text)
        ' Choosing another function with Elegir does not reprice the remaining row. CORTESIA makes
        ' it $0.00, and NORMAL brings back the same $132.00.
        Elegir(f, 1, 12)
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_TipoBoleto)(Sub(d) CType(d.Controls.Find("BCORTESIA", True)(0), Button).PerformClick())
        Llamar(f, "DGVPedido_CellClick", f.DGVPedido, New DataGridViewCellEventArgs(ColumnaTipo(f), 0))
        Assert.Equal("$0.00", f.TBTotal.Text)
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_TipoBoleto)(Sub(d) CType(d.Controls.Find("BNORMAL", True)(0), Button).PerformClick())
        Llamar(f, "DGVPedido_CellClick", f.DGVPedido, New DataGridViewCellEventArgs(ColumnaTipo(f), 0))
        Assert.Equal("$132.00", f.TBTotal.Text)
        ' BCancelarPedido asks first. With RespuestaAutomatica False the order stays; with True it
        ' empties, and the total drops to $0.00.
        CLGeneral.CLGeneral.RespuestaAutomatica = False
        Llamar(f, "BCancelarPedido_Click", f, EventArgs.Empty)
        Assert.Equal(1, f.DGVPedido.Rows.Count)
        CLGeneral.CLGeneral.RespuestaAutomatica = True
        Llamar(f, "BCancelarPedido_Click", f, EventArgs.Empty)
        Assert.Equal(0, f.DGVPedido.Rows.Count)
        Assert.Equal("$0.00", f.TBTotal.Text)
        Salir(f)
    End Sub

    <Fact>
    Public Sub Descuento_PorcentajeYCortesiaRechazadaEnRenglonConDescuento()
        Dim f = Entrar()
        Elegir(f, 1, 11)
        BotonZona(f, 101).PerformClick()
        ' The first discount in the list is applied to the one-row order through the ticket-type
        ' dialog.
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_TipoBoleto)(Sub(d)
                                                              d.LBDescuentos.SelectedIndex = 0
                                                              d.BAplicarDescuento.PerformClick()
                                                          End Sub)
        Llamar(f, "DGVPedido_CellClick", f.DGVPedido, New DataGridViewCellEventArgs(ColumnaTipo(f), 0))
        ' Worked numbers: the row's 350 less a 70 discount (20%) gives 280. The 35 service charge
        ' is added without discount, so the total is 280 + 35 = 315.
        Assert.Equal("70", f.DGVPedido.Rows(0).Cells("Pedido_Descuento").Value.ToString())
        Assert.Equal("280", f.DGVPedido.Rows(0).Cells("Pedido_SubTotal").Value.ToString())
        Assert.Equal("$350.00", f.TBSubTotal.Text)
        Assert.Equal("$70.00", f.TBDescuento.Text)
        Assert.Equal("$35.00", f.TBCargoPorServicio.Text)
        Assert.Equal("$315.00", f.TBTotal.Text)

        ' CORTESIA is refused on a row that already carries a discount, so the row's type stays
        ' NORMAL.
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_TipoBoleto)(Sub(d) CType(d.Controls.Find("BCORTESIA", True)(0), Button).PerformClick())
        Llamar(f, "DGVPedido_CellClick", f.DGVPedido, New DataGridViewCellEventArgs(ColumnaTipo(f), 0))
        Assert.Equal("NORMAL", f.DGVPedido.Rows(0).Cells("Pedido_VentasBolTip").Value)
        ' Un renglón de dos boletos: el 20% de los dos y, sin descuento al cargo, el cargo de los dos.
        Assert.Equal(140.0, f.ObtenerDescuentoPrecio(1, 11, 1, 700, 2, 0))
        Assert.Equal(70.0, f.ObtenerDescuentoCargo(1, 11, 1, 35, 2, 0))
        Salir(f)
    End Sub

    <Fact>
    Public Sub Cortesia_ParaTodosSeVendeDirectoEnEfectivo()
        Dim f = Entrar()
        Elegir(f, 1, 12)
        ' B3 with zone 103 yields the three tickets that are printed later.
        f.B3.PerformClick()
        BotonZona(f, 103).PerformClick()
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_TipoBoleto)(Sub(d) CType(d.Controls.Find("BCORTESIA", True)(0), Button).PerformClick())
        ' Un clic en el encabezado "Tipo", como lo recibe la tabla del ratón.
        Dim encabezado = f.DGVPedido.GetCellDisplayRectangle(ColumnaTipo(f), -1, False)
        ' Clicks the type header through the grid's own mouse methods, 5 pixels inside its
        ' rectangle, where row index -1 names the header. Down, up and click are raised in the
        ' order a mouse produces them, and the result sets every row to CORTESIA.
        Dim clic As New MouseEventArgs(MouseButtons.Left, 1, encabezado.X + 5, encabezado.Y + 5, 0)
        Llamar(f.DGVPedido, "OnMouseDown", clic)
        Llamar(f.DGVPedido, "OnMouseUp", clic)
        Llamar(f.DGVPedido, "OnMouseClick", clic)
        Assert.True(f.DGVPedido.Rows.Cast(Of DataGridViewRow).All(Function(r) r.Cells("Pedido_VentasBolTip").Value = "CORTESIA"))
        Assert.Equal("$0.00", f.TBTotal.Text)
        ' No payment dialog is prepared here. An all-courtesy order at $0.00 skips payment, prints
        ' one file per ticket, and is recorded with every ticket as CORTESIA paid in EFECTIVO.
        Dim antes = Impresos().Length
        Cerrar(Of CLPuntoVenta.FPuntoVenta_ImprimirMSG)()
        f.BFinalizar.PerformClick()
        Assert.Equal(antes + 3, Impresos().Length)
        Dim venta = Taquilla.Reservaciones.Last()
        Assert.True(venta("Venta").All(Function(b) b("Tipo").ToString() = "CORTESIA" AndAlso b("FormaPago").ToString() = "EFECTIVO"))
        Salir(f)
    End Sub

    <Fact>
    Public Sub Voucher_VacioRechazadoYTerminalDeclinadaLiberaLugares()
        Dim f = Entrar()
        Elegir(f, 2, 21)
        BotonZona(f, 201).PerformClick()
        Dim antes = IO.File.Exists(CLImprimir.CLImprimir.Archivo) AndAlso IO.File.ReadAllText(CLImprimir.CLImprimir.Archivo).Contains("DECLINADA")
        ' The empty voucher folio is rejected and the payment dialog stays open. The terminal
        ' option is then tried and is declined.
        AlAbrir(Of FPuntoVenta_OpcionesPago)(Sub(op)
                                                   op.BAceptarVoucher.PerformClick()
                                                   Assert.True(op.Visible)
                                                   op.BAceptarTerminal.PerformClick()
                                               End Sub)
        f.BFinalizar.PerformClick()
        Assert.Contains("Debe ingresar el folio del voucher", CLGeneral.CLGeneral.Mensajes)
        Assert.Contains("TRANSACCION DECLINADA", CLGeneral.CLGeneral.Mensajes)
        ' The declined voucher is printed to CLImprimir's file, and every item of the reservation
        ' is freed.
        Assert.Contains("Voucher: DECLINADA", IO.File.ReadAllText(CLImprimir.CLImprimir.Archivo))
        Dim reserva = Taquilla.Reservaciones.Last()
        Assert.True(reserva("Items").All(Function(i) i("Estado").ToString() = "LIBERADO"))
        Salir(f)
    End Sub

    <Fact>
    Public Sub RegistroCliente_TrasLaVentaPideNombreYCorreo()
        Dim f = Entrar()
        ' Registration is turned on and reloaded before the sale. It is turned off again at the
        ' end so later tests start without it.
        cambiarRegistroClientes(True)
        registroClientes()
        Elegir(f, 2, 21)
        BotonZona(f, 201).PerformClick()
        Dim clientes = Taquilla.Clientes.Count
        AlAbrir(Of FPuntoVenta_OpcionesPago)(Sub(op) op.BAceptarEfectivo.PerformClick())
        Cerrar(Of CLPuntoVenta.FPuntoVenta_ImprimirMSG)()
        f.BFinalizar.PerformClick()
        ' The registration form stays open after the sale, so it is found among the open forms.
        ' Accepting it empty only shows the required-fields message.
        Dim registro = Application.OpenForms.OfType(Of FRegistroCliente)().Single()
        registro.btnAceptar.PerformClick()
        Assert.Contains("El nombre y el correo son obligatorios", CLGeneral.CLGeneral.Mensajes)
        registro.TBNombre.Text = "ANA LOPEZ"
        registro.TBCorreo.Text = "ana@correo.mx"
        ' Closes the message box raised when the customer is saved.
        AlAbrir(Of Form)(Sub(m) If m.GetType().Name = "MessageBoxForm" Then m.Close())
        registro.btnAceptar.PerformClick()
        ' Exactly one new customer is stored, linked to the sale by its reference. The joined
        ' message log serves as the failure text.
        Assert.True(clientes + 1 = Taquilla.Clientes.Count, String.Join(" | ", CLGeneral.CLGeneral.Mensajes))
        Assert.Equal(Taquilla.Reservaciones.Last()("referencia").ToString(), Taquilla.Clientes.Last()("Referencia").ToString())
        cambiarRegistroClientes(False)
        registroClientes()
        Salir(f)
    End Sub

    <Fact>
    Public Sub Sesion_AlVencerVuelveElInicioDeSesion()
        Dim f = Entrar()
        Dim llave = ApiKey
        ' Putting the session time one minute in the past makes the next TSesion tick treat the
        ' session as expired.
        Sesion = Date.Now.AddMinutes(-1)
        Dim inicio As FLogin_InicioSesion = Nothing
        AlAbrir(Of FLogin_InicioSesion)(Sub(l)
                                              inicio = l
                                              l.TBUsuario.Text = "ventas"
                                              l.TBPassword.Text = "ventas123"
                                              l.BAceptar.PerformClick()
                                          End Sub)
        ' The tick shows the login, which is answered as ventas. Afterwards the session has a new
        ' ApiKey and user, the timer runs again, and the login form is disposed.
        Llamar(f, "TSesion_Tick", f, EventArgs.Empty)
        Assert.NotEqual(llave, ApiKey)
        Assert.Equal("ventas", Usuario)
        Assert.True(f.TSesion.Enabled)
        Assert.True(inicio.IsDisposed)
        Salir(f)
    End Sub
End Class
