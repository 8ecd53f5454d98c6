''' <summary>Mapa de la función: contornos, cuadrícula de lugares y sus botones.</summary>
Public Class PruebasMapa

    ''' <summary>
    ''' Selects the map tab, then calls the tab's Selected handler directly with the map page and
    ''' index 1, as switching tabs by hand would. This handler is what loads the map.
    ''' </summary>
    Private Sub AbrirMapa(f As FPuntoVenta)
        f.TCSeleccion.SelectedIndex = 1
        Llamar(f, "TCSeleccion_Selected", f.TCSeleccion, New TabControlEventArgs(f.TPMapa, 1, TabControlAction.Selected))
    End Sub

    Private Sub AbrirSubzona(f As FPuntoVenta, x As Integer, y As Integer)
        ' Simulates a left click at x, y on the canvas. A point inside a drawn area opens that
        ' area's seat grid.
        Llamar(f, "PanelCanvas_Click", f.PanelCanvas, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Private Sub ClicLugar(f As FPuntoVenta, fila As Integer, columna As Integer)
        ' DataGridViewCellEventArgs takes the column first, so the arguments are swapped from this
        ' helper's row, column order.
        Llamar(f, "DGVDiseno_CellClick", f.DGVDiseno, New DataGridViewCellEventArgs(columna, fila))
    End Sub

    <Fact>
    Public Sub Lugares_SeVendenUnaVezYLosReservadosSePuedenTomar()
        Dim f = Entrar()
        Elegir(f, 1, 11)
        AbrirMapa(f)
        ' The map for this function loads three areas into its point list.
        Assert.Equal(3, CType(Campo(f, "puntos"), IList).Count)

        ' (20, 20) lies outside every area, so the grid stays hidden. (100, 200) falls inside one
        ' area and opens a four-row grid with its return, zoom and clear buttons.
        AbrirSubzona(f, 20, 20)
        Assert.False(f.DGVDiseno.Visible)
        AbrirSubzona(f, 100, 200)
        Assert.True(f.DGVDiseno.Visible And f.BRegresar.Visible And f.BMas.Visible And f.BMenos.Visible And f.BBorrarSeleccion.Visible)
        Assert.Equal(4, f.DGVDiseno.Rows.Count)
        Dim ancho = f.DGVDiseno.Columns(0).Width
        ' BMas widens the columns, and BMenos undoes exactly one step, back to the original width.
        f.BMas.PerformClick()
        Assert.True(f.DGVDiseno.Columns(0).Width > ancho)
        f.BMenos.PerformClick()
        Assert.Equal(ancho, f.DGVDiseno.Columns(0).Width)

        ' Clicking the same seat twice leaves one order row, neither two nor none. With the second
        ' seat added, the order holds two rows, A1 first, for $770.00, and the chosen cell turns
        ' light green.
        ClicLugar(f, 0, 0)
        ClicLugar(f, 0, 0)
        ClicLugar(f, 0, 1)
        Assert.Equal(2, f.DGVPedido.Rows.Count)
        Assert.Equal("A1", f.DGVPedido.Rows(0).Cells("Pedido_Lugar").Value)
        Assert.Equal(Color.FromArgb(125, 235, 170), f.DGVDiseno.Rows(0).Cells(0).Style.BackColor)
        Assert.Equal("$770.00", f.TBTotal.Text)

        ' El segundo lugar se quita: su celda vuelve al gris de lugar libre.
        f.DGVPedido.Rows(1).Selected = True
        f.DGVPedido.CurrentCell = f.DGVPedido.Rows(1).Cells("Pedido_Lugar")
        f.BQuitar.PerformClick()
        Assert.Equal(Color.FromArgb(236, 236, 236), f.DGVDiseno.Rows(0).Cells(1).Style.BackColor)

        ' Answers the payment dialog with cash before BFinalizar opens it. Afterwards the sold
        ' seat shows IndianRed, and clicking it adds nothing to the order.
        AlAbrir(Of FPuntoVenta_OpcionesPago)(Sub(op) op.BAceptarEfectivo.PerformClick())
        Cerrar(Of CLPuntoVenta.FPuntoVenta_ImprimirMSG)()
        f.BFinalizar.PerformClick()
        Assert.Equal(Color.IndianRed, f.DGVDiseno.Rows(0).Cells(0).Style.BackColor)
        ClicLugar(f, 0, 0)
        Assert.Equal(0, f.DGVPedido.Rows.Count)

        ' Un pedido de solo RESERVADO se reserva sin venta; el lugar queda amarillo y se puede tomar.
        ClicLugar(f, 1, 0)
        ' The seat in row 1 becomes RESERVADO through the ticket-type dialog, which opens when the
        ' order's type cell is clicked.
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_TipoBoleto)(Sub(d) CType(d.Controls.Find("BRESERVADO", True)(0), Button).PerformClick())
        Llamar(f, "DGVPedido_CellClick", f.DGVPedido, New DataGridViewCellEventArgs(f.DGVPedido.Columns("Pedido_TipoBoleto").Index, 0))
        f.BFinalizar.PerformClick()
        Assert.Contains("LOS LUGARES SE RESERVARON CON EXITO", CLGeneral.CLGeneral.Mensajes)
        Assert.Equal(Color.Yellow, f.DGVDiseno.Rows(1).Cells(0).Style.BackColor)
        ClicLugar(f, 1, 0)
        Assert.Equal("RESERVADO", f.DGVPedido.Rows(0).Cells("Pedido_BanderaBoleto").Value)

        ' BBorrarSeleccion empties the order, and BRegresar hides the grid and returns to the
        ' canvas.
        f.BBorrarSeleccion.PerformClick()
        Assert.Equal(0, f.DGVPedido.Rows.Count)
        f.BRegresar.PerformClick()
        Assert.False(f.DGVDiseno.Visible)
        Assert.True(f.PanelCanvas.Visible)

        ' Sin servidor, el mapa avisa el error en lugar de quedar en blanco.
        CLGeneral.CLGeneral.Mensajes.Clear()
        ' Nothing is expected to answer on port 1 of localhost, so reopening the map must raise
        ' exactly one message.
        WSAutenticacion.WebService.Url = "http://localhost:1/"
        AbrirMapa(f)
        Assert.StartsWith("Error: ", CLGeneral.CLGeneral.Mensajes.Single())
        Salir(f)
    End Sub

    <Fact>
    Public Sub PedidoMixto_SiNoSeConfirmaSeLiberanLosLugaresPorCobrar()
        Dim f = Entrar()
        Elegir(f, 1, 11)
        AbrirMapa(f)
        AbrirSubzona(f, 300, 200)
        ClicLugar(f, 2, 0)
        ClicLugar(f, 2, 1)
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_TipoBoleto)(Sub(d) CType(d.Controls.Find("BRESERVADO", True)(0), Button).PerformClick())
        Llamar(f, "DGVPedido_CellClick", f.DGVPedido, New DataGridViewCellEventArgs(f.DGVPedido.Columns("Pedido_TipoBoleto").Index, 0))
        CLGeneral.CLGeneral.RespuestaAutomatica = False
        f.BFinalizar.PerformClick()
        Assert.Contains("EL PEDIDO INCLUYE BOLETOS RESERVADOS QUE QUEDARAN APARTADOS SIN COBRO, ¿Desea proceder con la venta?", CLGeneral.CLGeneral.Mensajes)
        ' The last reservation keeps the reserved item as RESERVADO and frees the one that was to
        ' be paid. The grid colours follow: yellow, then the grey of a free seat.
        Dim reserva = Taquilla.Reservaciones.Last()
        Assert.Equal({"RESERVADO", "LIBERADO"}, reserva("Items").Select(Function(i) i("Estado").ToString()).ToArray())
        Assert.Equal(Color.Yellow, f.DGVDiseno.Rows(2).Cells(0).Style.BackColor)
        Assert.Equal(Color.FromArgb(236, 236, 236), f.DGVDiseno.Rows(2).Cells(1).Style.BackColor)
        Salir(f)
    End Sub
End Class
