''' <summary>Escaneo de boletos, impresión web por referencia y calendario.</summary>
Public Class PruebasTaquilla

    ''' <summary>
    ''' Sells through Elegir(f, 1, 12) and zone 103 in cash, then returns the last recorded sale.
    ''' That record holds the tickets under "Venta" and the "referencia".
    ''' </summary>
    Private Function Vender(f As FPuntoVenta) As Newtonsoft.Json.Linq.JObject
        Elegir(f, 1, 12)
        BotonZona(f, 103).PerformClick()
        AlAbrir(Of FPuntoVenta_OpcionesPago)(Sub(op) op.BAceptarEfectivo.PerformClick())
        Cerrar(Of CLPuntoVenta.FPuntoVenta_ImprimirMSG)()
        f.BFinalizar.PerformClick()
        Return Taquilla.Reservaciones.Last()
    End Function

    Private Sub Escanear(f As FPuntoVenta, numero As String)
        f.TBScanear.Text = numero
        ' Called before the Enter key press, the same order used before BFinalizar, so a window
        ' raised by the scan is closed instead of left waiting.
        Cerrar(Of Form)()
        ' Enter in the scan box is what triggers the lookup.
        Llamar(f, "TBScanear_KeyPress", f.TBScanear, New KeyPressEventArgs(ChrW(Keys.Enter)))
    End Sub

    <Fact>
    Public Sub Escaneo_EntraUnaVezYElSegundoSeRechaza()
        Dim f = Entrar()
        Dim boleto = Vender(f)("Venta")(0)
        Dim errores = Taquilla.Errores.Count
        ' The first scan marks the ticket Escaneado and logs no error. A repeat scan logs YA FUE
        ' UTILIZADO, and an unknown number logs NO EXISTE.
        Escanear(f, boleto("BoletoNumero").ToString())
        Assert.True(CBool(boleto("Escaneado")))
        Assert.Equal(errores, Taquilla.Errores.Count)
        Escanear(f, boleto("BoletoNumero").ToString())
        Assert.Contains("YA FUE UTILIZADO", Taquilla.Errores.Last()("descripcion").ToString())
        Escanear(f, "999999999999")
        Assert.Contains("NO EXISTE", Taquilla.Errores.Last()("descripcion").ToString())
        errores = Taquilla.Errores.Count
        ' A value with letters logs no error, and the box is emptied.
        Escanear(f, "12AB")
        Assert.Equal(errores, Taquilla.Errores.Count)
        Assert.Equal("", f.TBScanear.Text)
        Salir(f)
    End Sub

    <Fact>
    Public Sub ImpresionWeb_PorReferencia()
        Dim f = Entrar()
        Dim referencia = Vender(f)("referencia").ToString()
        Dim antes = Impresos().Length
        f.TBReferencia.Text = referencia
        ' A valid reference prints one file and clears the box.
        f.BImprimirWeb.PerformClick()
        Assert.Equal(antes + 1, Impresos().Length)
        Assert.Equal("", f.TBReferencia.Text)
        ' An unknown reference shows a message and logs the error under impresionWeb (WS). The
        ' error is also written to the day's log file under the startup path, named Log_ plus the
        ' date as yyyyMMdd.
        f.TBReferencia.Text = "ZZZZZZZZZZZZZZZZ"
        f.BImprimirWeb.PerformClick()
        Assert.Contains("NO EXISTE UNA VENTA CON LA REFERENCIA ZZZZZZZZZZZZZZZZ", CLGeneral.CLGeneral.Mensajes)
        Assert.Equal("impresionWeb (WS)", Taquilla.Errores.Last()("metodo").ToString())
        Assert.Contains("NO EXISTE UNA VENTA CON LA REFERENCIA ZZZZZZZZZZZZZZZZ", IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "Log", "Log_" & Date.Now.ToString("yyyyMMdd") & ".txt")))
        Dim abierta As Boolean = False
        AlAbrir(Of CLPuntoVenta.FPuntoVenta_Impresion)(Sub(i)
                                                             abierta = (i.LReferencia.Text = "ABC" AndAlso i.LUsuario.Text = "cajero")
                                                             i.Close()
                                                         End Sub)
        ' Enter in the reference box opens FPuntoVenta_Impresion with that reference and the
        ' signed-in user.
        f.TBReferencia.Text = "ABC"
        Llamar(f, "TBReferencia_KeyPress", f.TBReferencia, New KeyPressEventArgs(ChrW(Keys.Enter)))
        Assert.True(abierta)
        Salir(f)
    End Sub

    <Fact>
    Public Sub Calendario_FuncionesDelDiaElegido()
        Dim f = Entrar()
        ' Turning the calendar on hides the function combo.
        cambiarOpcionVerCalendario(True)
        visualizarCalendario(True)
        Assert.False(f.CBFuncion.Visible)
        ' Three days ahead, event 1 lists two functions and zone button 101 shows. Ten days later
        ' there are none, and with no event selected there are none either.
        Dim dia = Date.Today.AddDays(3)
        f.CBEvento.SelectedValue = 1
        Llamar(ObjCalendar, "changeDate", MonthCalendarFn, New DateRangeEventArgs(dia, dia))
        Assert.Equal(2, ObjListFn.getCount())
        Assert.True(BotonZona(f, 101).Visible)
        Llamar(ObjCalendar, "changeDate", MonthCalendarFn, New DateRangeEventArgs(dia.AddDays(10), dia.AddDays(10)))
        Assert.Equal(0, ObjListFn.getCount())
        f.CBEvento.SelectedValue = Nothing
        Llamar(ObjCalendar, "changeDate", MonthCalendarFn, New DateRangeEventArgs(dia, dia))
        Assert.Equal(0, ObjListFn.getCount())
        ' Turning the calendar off shows the combo again and puts TCSeleccion back at (188, 109).
        visualizarCalendario(False)
        cambiarOpcionVerCalendario(False)
        Assert.True(f.CBFuncion.Visible)
        Assert.Equal(New Point(188, 109), f.TCSeleccion.Location)
        Salir(f)
    End Sub
End Class
