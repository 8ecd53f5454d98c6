''' <summary>Ventana de opciones y menús de la forma principal.</summary>
Public Class PruebasOpciones

    <Fact>
    Public Sub Opciones_AvisosVentanasYRegistroGuardado()
        Dim f = Entrar()
        Dim abiertas As New List(Of String)
        ' Each window opened from the options dialog is recorded and closed at once. The cancel
        ' and report windows record the ApiKey they were given, so the assert can check it was
        ' passed along.
        AlAbrir(Of CLPuntoVenta.FCancelaciones_PasswordAdmin)(Sub(v)
                                                                    abiertas.Add("CANCELAR " & v.ApiKey)
                                                                    v.Close()
                                                                End Sub)
        AlAbrir(Of CLReporte.FReporteCarrera)(Sub(v)
                                                    abiertas.Add("REPORTE " & v.LApiKey.Text)
                                                    v.Close()
                                                End Sub)
        AlAbrir(Of CLTerminal.FCargarLlave)(Sub(v)
                                                  abiertas.Add("LLAVE")
                                                  v.Close()
                                              End Sub)
        ' The options dialog is driven entirely inside its open callback. Each button is pressed,
        ' the registration box is checked and its Click handler called directly, and then the
        ' dialog closes.
        AlAbrir(Of FOpcionesAvanzadas_Opciones)(Sub(o)
                                                      o.BFormatoBoleto.PerformClick()
                                                      o.BDescuento.PerformClick()
                                                      o.BCancelarVenta.PerformClick()
                                                      o.BReporte.PerformClick()
                                                      o.BCargarLlave.PerformClick()
                                                      o.CBRegistarCliente.Checked = True
                                                      Llamar(o, "CBRegistarCliente_Click", o, EventArgs.Empty)
                                                      o.Close()
                                                  End Sub)
        ' This line only opens the options dialog; the messages and recorded windows come from the
        ' callbacks above. The format and discount buttons only raise messages.
        Llamar(f, "TSMOpcionesAvanzadas_Click", f, EventArgs.Empty)
        Assert.Contains("SELECCION DE FORMATO DE BOLETO", CLGeneral.CLGeneral.Mensajes)
        Assert.Contains("APLICAR DESCUENTO", CLGeneral.CLGeneral.Mensajes)
        Assert.Equal({"CANCELAR " & ApiKey, "REPORTE " & ApiKey, "LLAVE"}, abiertas.ToArray())
        ' The checkbox handler stored the setting, so registroClientes reads it back as True, and
        ' VisualizaRegistro is set.
        Assert.True(registroClientes())
        Assert.True(VisualizaRegistro)
        ' Turns the setting off again and calls registroClientes, as was done before asserting, so
        ' later tests do not start with registration on.
        cambiarRegistroClientes(False)
        registroClientes()
        Salir(f)
    End Sub

    <Fact>
    Public Sub NuevaUrl_AlCerrarOpcionesPideSesionYActualiza()
        Dim f = Entrar()
        ' The callback enters a URL on the local test port and accepts it.
        AlAbrir(Of FOpcionesAvanzadas_ConfigurarWS)(Sub(c)
                                                          c.TBUrl.Text = "http://localhost:" & Puerto & "/"
                                                          c.BAceptar.PerformClick()
                                                      End Sub)
        ' The configuration form is shown modally and kept afterwards. Accepting leaves 1 in
        ' BAceptar.Tag and writes the URL to HKCU\Software\UrlTaquilla under the value UrlWs.
        Dim configurar = Forma(Of FOpcionesAvanzadas_ConfigurarWS)()
        configurar.ShowDialog()
        Assert.Equal(1, configurar.BAceptar.Tag)
        Assert.Equal("http://localhost:" & Puerto & "/", My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\UrlTaquilla", "UrlWs", Nothing))
        ' The old ApiKey is kept to prove that a new session was started.
        Dim llave = ApiKey
        AlAbrir(Of FLogin_InicioSesion)(Sub(l)
                                              l.TBUsuario.Text = "cajero"
                                              l.TBPassword.Text = "cajero123"
                                              l.BAceptar.PerformClick()
                                          End Sub)
        ' Closing the options dialog after the URL change brings up the login, answered as cajero.
        ' The new session gets a new ApiKey, and the event combo is refilled with three events.
        AlAbrir(Of FOpcionesAvanzadas_Opciones)(Sub(o) o.Close())
        Llamar(f, "TSMOpcionesAvanzadas_Click", f, EventArgs.Empty)
        Assert.NotEqual(llave, ApiKey)
        Assert.Equal(3, CType(f.CBEvento.DataSource, DataTable).Rows.Count)
        ' Clears the Tag that accepting set, before the kept form is closed.
        configurar.BAceptar.Tag = Nothing
        Salir(configurar)
        Salir(f)
    End Sub

    <Fact>
    Public Sub Menus_VentanasConLoQueSeLesEntrega()
        Dim f = Entrar()
        Dim vistas As New List(Of String)
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_CorteCaja)(Sub(v)
                                                             vistas.Add(v.LBApiKey.Text)
                                                             v.Close()
                                                         End Sub)
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_Reimpresion)(Sub(v)
                                                               vistas.Add(v.LApiKey.Text & " " & v.LUsuario.Text & " " & v.LBRutaApp.Text)
                                                               v.Close()
                                                           End Sub)
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_CantBoletosDuros)(Sub(v)
                                                                    vistas.Add(v.Controls.Find("LEventos", True)(0).Text)
                                                                    v.Close()
                                                                End Sub)
        ' Las cinco opciones de la barra ocupan cada una los 134 pixeles de ancho del diseñador.
        Dim opciones = Enumerable.Range(0, 5).Select(Function(k) f.MSPrincipal.GetItemAt(f.MSPrincipal.Items(0).Bounds.X + 134 * k + 67, 20)).ToArray()
        ' Each item's centre is the first item's left edge plus 134 for every preceding item plus
        ' 67, half of 134, taken at height 20. For example, item 2 sits at X + 335. The assert
        ' checks that these points hit the five items in order.
        Assert.Equal(f.MSPrincipal.Items.Cast(Of ToolStripItem)().ToArray(), opciones)
        ' Items 0, 1 and 4 open FPuntoVenta_CorteCaja, FPuntoVenta_Reimpresion and
        ' FPuntoVenta_CantBoletosDuros. These windows record the ApiKey, then ApiKey with user and
        ' startup path, then the event count.
        opciones(0).PerformClick()
        opciones(1).PerformClick()
        opciones(4).PerformClick()
        Assert.Equal({ApiKey, ApiKey & " cajero " & Application.StartupPath, "Eventos: 3"}, vistas.ToArray())
        Salir(f)
    End Sub

    <Fact>
    Public Sub ActualizarInformacion_ConPedidoPreguntaAntes()
        Dim f = Entrar()
        Elegir(f, 1, 12)
        BotonZona(f, 103).PerformClick()
        ' With an order row pending, answering no to the refresh question keeps the row, but
        ' events and functions are still reloaded. Answering yes clears the order.
        CLGeneral.CLGeneral.RespuestaAutomatica = False
        f.TSMActualizarInfo.PerformClick()
        Assert.Equal(1, f.DGVPedido.Rows.Count)
        Assert.Equal(3, CType(f.CBEvento.DataSource, DataTable).Rows.Count)
        Assert.NotNull(f.CBFuncion.DataSource)
        CLGeneral.CLGeneral.RespuestaAutomatica = True
        f.TSMActualizarInfo.PerformClick()
        Assert.Equal(0, f.DGVPedido.Rows.Count)
        Assert.Equal(3, CType(f.CBEvento.DataSource, DataTable).Rows.Count)
        Salir(f)
    End Sub
End Class
