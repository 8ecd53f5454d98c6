''' <summary>Reglas de ModPrincipal y del filtro de funciones.</summary>
Public Class PruebasReglas

    <Fact>
    Public Sub Calculadora_ReemplazaElCeroYNoPasaDeTresCifras()
        ' Calculadora replaces a lone "0" with the digit and otherwise appends it, ignoring a
        ' fourth digit. An empty display throws InvalidCastException.
        Assert.Equal("5", Calculadora("0", "5"))
        Assert.Equal("123", Calculadora("12", "3"))
        Assert.Equal("123", Calculadora("123", "4"))
        Assert.Throws(Of InvalidCastException)(Function() Calculadora("", "1"))
    End Sub

    <Fact>
    Public Sub EtiquetaActualizando_UnPasoPorTickConSuEstadoVacio()
        ' From five dots, a tick goes back to no dots, and the next tick adds one.
        Dim a As New FLogin_ActualizarDatos
        a.LActualizandoInfo.Text = "Actualizando Información....."
        Llamar(a, "TLActualizar_Tick", a, EventArgs.Empty)
        Assert.Equal("Actualizando Información", a.LActualizandoInfo.Text)
        Llamar(a, "TLActualizar_Tick", a, EventArgs.Empty)
        Assert.Equal("Actualizando Información.", a.LActualizandoInfo.Text)
        a.Dispose()
    End Sub

    <Fact>
    Public Sub TituloForma_UsaElTituloQueSeEntrega()
        Preparar()
        ' A known form name maps to its own title, and any other name gets the pending-title text.
        ' The login title begins with the prefix PruebasInicio searches for.
        Assert.Equal("PUNTO DE VENTA - CAMBIAR URL WEBSERVICE", TituloForma("FOpcionesAvanzadas_ConfigurarWS"))
        Assert.Equal("PUNTO DE VENTA - PENDIENTE DE TITULO", TituloForma("OtraForma"))
        Assert.StartsWith("PUNTO DE VENTA -  Ver: ", TituloForma("FLogin_InicioSesion"))
    End Sub

    ''' <summary>
    ''' Rebuilds DTFuncion with three functions: two of event 1 on different days, and one of event
    ''' 2 on the first of those days.
    ''' </summary>
    Private Function Funciones() As DataTable
        Preparar()
        Dim t = DSet.Tables("DTFuncion")
        t.Rows.Clear()
        t.Rows.Add("1", "11", "NOCHE", "2026-12-20 20:00", "", "CON CARGO", "")
        t.Rows.Add("1", "12", "TARDE", "2026-12-21 17:00", "", "CON CARGO", "")
        t.Rows.Add("2", "21", "ESTRENO", "2026-12-20 19:30", "", "CON CARGO", "")
        Return t
    End Function

    <Fact>
    Public Sub LlenarComboFuncion_UnSoloMarcadorPrimeroYSoloElEvento()
        Dim t = Funciones()
        ' Filled twice so that the second result shows the placeholder still appears only once,
        ' followed only by event 1's functions.
        LlenarComboFuncion(t, 1)
        Dim vista As DataView = LlenarComboFuncion(t, 1).DataSource
        Assert.Equal({"SELECCIONAR FUNCION", "NOCHE", "TARDE"}, vista.Cast(Of DataRowView).Select(Function(r) r("FuncionesTexto").ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub FiltrarFunciones_PorEventoYDia()
        Dim filtro As New FiltrarFunciones With {.dtFuncion = Funciones(), .eventoId = 1, .fechaSeleccionada = "2026-12-20"}
        ' Searched twice for the same reason. On the chosen day only event 1's NOCHE matches,
        ' since ESTRENO belongs to event 2.
        filtro.buscarFunciones()
        filtro.buscarFunciones()
        Assert.Equal({"SELECCIONAR FUNCION", "NOCHE"}, filtro.funcionesFiltradas.Cast(Of DataRowView).Select(Function(r) r("FuncionesTexto").ToString()).ToArray())
        Assert.True(filtro.existenFunciones())
        ' A day with no functions leaves none, and event id 0 counts as no event.
        filtro.fechaSeleccionada = "2026-12-22"
        filtro.buscarFunciones()
        Assert.False(filtro.existenFunciones())
        filtro.eventoId = 0
        Assert.False(filtro.existeEvento())
    End Sub

    <Fact>
    Public Sub ValidarEmail_CorreoCompleto()
        ' The address needs a local part before the @.
        Assert.True(Validar_Email("ana.lopez@correo.com.mx"))
        Assert.False(Validar_Email("@correo.com"))
    End Sub
End Class
