Imports Newtonsoft.Json.Linq

''' <summary>Inicio de sesión y venta por botones de zona, con el servidor de taquilla.</summary>
Public Class PruebasVenta

    ''' <summary>
    ''' A failed login must leave the dialog open with no key set, and the retry with the right
    ''' password must then close it and store the session.
    ''' </summary>
    <Fact>
    Public Sub InicioSesion_RechazaPasswordYDespuesGuardaLaSesion()
        Preparar()
        ' Cleared so the check inside the callback shows that a rejected password stores no key.
        ApiKey = ""
        Dim intentos = 0
        ' Registered before ShowDialog, which blocks, so this callback types the credentials and
        ' clicks while the modal login is open.
        AlAbrir(Of FLogin_InicioSesion)(Sub(l)
                                              l.TBUsuario.Text = "cajero"
                                              l.TBPassword.Text = "mala"
                                              l.BAceptar.PerformClick()
                                              Assert.True(l.Visible)
                                              Assert.Equal("", ApiKey)
                                              l.TBPassword.Text = "cajero123"
                                              l.BAceptar.PerformClick()
                                          End Sub)
        Dim login As New FLogin_InicioSesion
        login.ShowDialog()
        ' The rejection message from the first attempt is still recorded after the successful
        ' retry.
        Assert.Contains("USUARIO O CONTRASEÑA INCORRECTOS", CLGeneral.CLGeneral.Mensajes)
        Assert.Equal("CAJERO UNO", NombreUsuario)
        Assert.Contains("CORTESIA", Permisos)
        Assert.True(Taquilla.Sesiones.ContainsKey(ApiKey))
        ' The stored session expiry must lie more than 39 minutes ahead of now.
        Assert.True(Sesion > Date.Now.AddMinutes(39))
    End Sub

    <Fact>
    Public Sub BotonesDeZona_VentaEnEfectivoImprimeLosBoletos()
        Dim f = Entrar()
        Elegir(f, 1, 11)
        ' Expected free seats are 60 minus every item, in any reservation, for function 11 and
        ' zone 101 whose state is not LIBERADO.
        Dim disponibles = 60 - Taquilla.Reservaciones.SelectMany(Function(r) r("Items")).Count(Function(i) CInt(i("FuncionesId")) = 11 AndAlso CInt(i("ZonasId")) = 101 AndAlso i("Estado").ToString() <> "LIBERADO")
        Assert.Equal("PLATEA" & vbCr & "$385.00" & vbCr & disponibles & " disp. ", BotonZona(f, 101).Text)
        f.B2.PerformClick()
        BotonZona(f, 101).PerformClick()
        Assert.Equal(2, f.DGVPedido.Rows.Count)
        ' Two seats at 350 each give 700, the 70 service charge is 10% of that, and the 770 total
        ' equals two times the button's 385.
        Assert.Equal("$700.00", f.TBSubTotal.Text)
        Assert.Equal("$70.00", f.TBCargoPorServicio.Text)
        Assert.Equal("$770.00", f.TBTotal.Text)

        Dim antes = Impresos().Length
        Dim cambio As String = ""
        ' Paying 1000 in cash against 770 should show change of 1000 − 770 = 230, which is read
        ' before accepting.
        AlAbrir(Of FPuntoVenta_OpcionesPago)(Sub(op)
                                                   op.TBRecibo.Text = "1000"
                                                   cambio = op.TBCambio.Text
                                                   op.BAceptarEfectivo.PerformClick()
                                               End Sub)
        Cerrar(Of CLPuntoVenta.FPuntoVenta_ImprimirMSG)()
        f.BFinalizar.PerformClick()
        Assert.Equal("230", cambio)
        ' One ticket is printed per seat, so there are two more than before.
        Assert.Equal(antes + 2, Impresos().Length)
        Assert.Equal(0, f.DGVPedido.Rows.Count)
        Dim venta = Taquilla.Reservaciones.Last()
        ' The last reservation's Venta holds two entries, and the first one is paid in EFECTIVO.
        Assert.Equal(2, venta("Venta").Count())
        Assert.Equal("EFECTIVO", venta("Venta")(0)("FormaPago").ToString())
        Salir(f)
    End Sub
End Class
