' Refreshes the point-of-sale screen FPuntoVenta with sale data from the web service and shows an
' animated "updating" label meanwhile. On load the form clears that screen and starts two timers.
' The first TActualizar tick stops both timers and sends one encrypted request. It decrypts the
' reply and fills the package grid, then the event, function and zone tables in DSet, then the
' discounts table. After that the form closes. The request, response, parsed object and
' web-service flags are kept in fields so the tick's error handlers can report them after a
' failure.
Imports CLJSon
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data
Imports CLGeneral

Namespace Punto_Venta
Public Class FLogin_ActualizarDatos

    Private Delegate Sub dlgUpdateTable(ByVal tableName As DataTable)

    ''' <summary>
    ''' Set by LlenarLoad and read only by the TActualizar_Tick handlers, which decrypt them again
    ''' to attach the request and response to the error report.
    ''' </summary>
    Private dataPeticion As String = String.Empty
    Private jsonResponse As String = String.Empty
    Private datos As JObject = Nothing

    ''' <summary>
    ''' True only when the server answered with a non-zero code, which makes the report use type SP
    ''' and append metodoActualWS to the method name.
    ''' </summary>
    Private exceptionWS As Boolean = False
    Private metodoActualWS As String = String.Empty

    ''' <summary>
    ''' Limpiar runs before the timers start, so the sale screen is empty before the refresh refills
    ''' it.
    ''' </summary>
    Private Sub FLoginActualizarDatos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Text = ModPrincipal.TituloForma(Me.Name)
            Call Limpiar()
            TLActualizar.Enabled = True
            TActualizar.Enabled = True
        Catch ex As Exception
            Call ModPrincipal.ProcesoError(Me, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The request is the JSON of a Peticion holding ApiKey, AES-encrypted with ModPrincipal.Key.
    ''' The reply is decrypted with the same key and parsed. A codigo of "0" means success; any
    ''' other code throws the server's mensaje.
    ''' </summary>
    Private Sub LlenarLoad()
        Dim peticion As New Peticion With {.key = ApiKey}
        dataPeticion = Cifrar.Encriptar_AES(JsonConvert.SerializeObject(peticion), ModPrincipal.Key)
        jsonResponse = WSAutenticacion.WebService.getInformacionVenta(dataPeticion)
        datos = JsonConvert.DeserializeObject(Cifrar.Desencriptar_AES(jsonResponse, ModPrincipal.Key))

        If Not IsNothing(datos) Then
            If datos("codigo").ToString() = "0" Then
                Call LlenarPaquetes(datos("respuesta")("Paquetes"))
                Call LlenarEventos(datos("respuesta")("Eventos"))
                Call LlenarDescuentos(datos("respuesta")("Descuentos"))
            Else
                ' The flags are set before the throw because the catch blocks read them to label
                ' the failure as coming from the web service.
                exceptionWS = True
                metodoActualWS = "getInformacionVenta (WS)"
                Throw New Exception(datos("mensaje").ToString())
            End If
        Else
            Throw New Exception("Error al cargar la información, es posible que se haya tenido un problema de conexión hacia el servidor.")
        End If
    End Sub

    ''' <summary>
    ''' Parameters typed Object are read through late binding, so each Item lookup is resolved at
    ''' run time. The five values must follow the column order of DGVPaquete.
    ''' </summary>
    Private Sub LlenarPaquetes(paquetes As Object)
        For Each paquete In paquetes
            FPuntoVenta.DGVPaquete.Rows.Add(paquete.Item("PaqueteId"), paquete.Item("PaqueteCos"), paquete.Item("PaqueteCarSer"), paquete.Item("PaqueteDes"), paquete.Item("PaqueteNom"))
        Next
    End Sub

    Private Sub LlenarEventos(eventos As Object)
        'Se limpian las tablas temporales de Eventos, Funciones y Zonas
        DSet.Tables("DTEvento").Rows.Clear()
        DSet.Tables("DTFuncion").Rows.Clear()
        DSet.Tables("DTZonas").Rows.Clear()

        ' Each function adds one DTFuncion row and one DTZonas row, both keyed by EventoId and
        ' FuncionesId. For example, 2 events with 3 functions each give 2 event rows, 6 function
        ' rows and 6 zone rows.
        For Each evento In eventos
            DSet.Tables("DTEvento").Rows.Add(evento.Item("EventoId"), evento.Item("EventoTitulo"))
            For Each funcion In evento.Item("Funciones")
                DSet.Tables("DTFuncion").Rows.Add(evento.Item("EventoId"), funcion.Item("FuncionesId"), funcion.Item("FuncionesTexto"), funcion.Item("FuncionesFecHor"),
                                                  funcion.Item("FuncionesSta"), funcion.Item("FuncionesTip"), funcion.Item("FuncionesInfo"))
                ' Las zonas de la función se guardan como el texto JSON que lee CrearControles.
                DSet.Tables("DTZonas").Rows.Add(evento.Item("EventoId"), funcion.Item("FuncionesId"), JsonConvert.SerializeObject(funcion.Item("Zonas")))
            Next
        Next

        ' DisplayMember and ValueMember are set before DataSource, so the combo binds with the
        ' title shown and the id as its value.
        Dim CBEventos As ComboBox = LlenarComboEvento(DSet.Tables("DTEvento"))
        FPuntoVenta.CBEvento.DisplayMember = "EventoTitulo"
        FPuntoVenta.CBEvento.ValueMember = "EventoId"
        FPuntoVenta.CBEvento.DataSource = CBEventos.DataSource

        ' Assigns the same DataTable instance as DSet, not a copy, and refreshes the calendar only
        ' if it already exists.
        DTVFuncionesTable = DSet.Tables("DTFuncion")
        If ObjCalendar IsNot Nothing Then
            ObjCalendar.setDataTable(DTVFuncionesTable)
        End If
    End Sub

    ''' <summary>
    ''' Rows are added as an array in the column order of DTDescuentos, and the coupon code is
    ''' stored upper-cased.
    ''' </summary>
    Private Sub LlenarDescuentos(ListadoDescuentos As Object)
        'Se limpia la tabla temporal de Descuentos
        DSet.Tables("DTDescuentos").Rows.Clear()

        For Each item In ListadoDescuentos
            ' Only the PORCENTAJE and EFECTIVO patterns are kept; a discount with any other
            ' DescuentosPat value is dropped.
            If item.Item("DescuentosPat") = "PORCENTAJE" Or item.Item("DescuentosPat") = "EFECTIVO" Then
                DSet.Tables("DTDescuentos").Rows.Add({item.Item("EventoId"), item.Item("FuncionesId"), item.Item("ZonasId"),
                                                     item.Item("SubzonaId"), item.Item("FilasId"), item.Item("LugaresId"), item.Item("DescuentosId"),
                                                     item.Item("DescuentosDes"), item.Item("DescuentosPat"), item.Item("DescuentosCan"),
                                                     item.Item("DescuentosValRef"), item.Item("DescuentosValIdRef"), item.Item("DescuentosExis"),
                                                     item.Item("DescuentosUso"), item.Item("CuponesCod").ToString.ToUpper, item.Item("DescuentoCargo"), item.Item("IdLugar")})
            End If
        Next
    End Sub

    Private Sub TActualizar_Tick(sender As Object, e As EventArgs) Handles TActualizar.Tick
        Dim EnvioError As New EnvioErrores
        Try
            ' Both timers stop before the load, so the request is sent only once and the label
            ' stops animating. On success the form closes straight away.
            TLActualizar.Enabled = False
            TActualizar.Enabled = False
            Call LlenarLoad()
            Me.Close()
        Catch ex As JsonException
            With EnvioError
                .clase = "FPuntoVenta"
                .codigoError = 0
                .descripcion = ex.Message
                .key = ApiKey
                .metodo = IIf(exceptionWS, "TActualizar_Tick: " & metodoActualWS, "TActualizar_Tick")
                .tipoExcepcion = IIf(exceptionWS, TipoErrorEnvio.SP, TipoErrorEnvio.Controlado)
                .request = IIf(dataPeticion <> String.Empty, Cifrar.Desencriptar_AES(dataPeticion, ModPrincipal.Key).ToString(), "")
                .response = Cifrar.Desencriptar_AES(jsonResponse, ModPrincipal.Key)
            End With
            ' The log gets the real message, but the user sees only the generic connection
            ' message.
            ModPrincipal.Log.GuardarLog(Application.StartupPath, Date.Now, ModPrincipal.Usuario, "ERROR", Me.Name, "ERROR SISTEMA", ex.Message)
            ModPrincipal.envioError(EnvioError)

            Call ModPrincipal.ProcesoError(Me, "Error al cargar la información, es posible que se haya tenido un problema de conexión hacia el servidor.")
            Me.Close()
        Catch ex As Exception
            With EnvioError
                .clase = "FPuntoVenta"
                .codigoError = 0
                .descripcion = ex.Message
                .key = ApiKey
                .metodo = IIf(exceptionWS, "TActualizar_Tick: " & metodoActualWS, "TActualizar_Tick")
                .tipoExcepcion = IIf(exceptionWS, TipoErrorEnvio.SP, TipoErrorEnvio.Controlado)
                .request = IIf(dataPeticion <> String.Empty, Cifrar.Desencriptar_AES(dataPeticion, ModPrincipal.Key).ToString(), "")
                ' When a parsed reply exists, the request and response are also written to the
                ' local log.
                If Not IsNothing(datos) Then
                    .response = datos.ToString()
                    Dim peticionLog As String = Cifrar.Desencriptar_AES(dataPeticion, ModPrincipal.Key)
                    ' ApiKey is replaced with "***" before the decrypted request is logged.
                    If peticionLog IsNot Nothing AndAlso Not String.IsNullOrEmpty(ApiKey) Then peticionLog = peticionLog.Replace(ApiKey, "***")
                    ModPrincipal.Log.GuardarLog(Application.StartupPath, Date.Now, ModPrincipal.Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Información Venta: " & JsonConvert.SerializeObject(peticionLog))
                    ModPrincipal.Log.GuardarLog(Application.StartupPath, Date.Now, ModPrincipal.Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Información Venta: " & datos.ToString)
                Else
                    .response = ""
                End If
            End With
            ModPrincipal.envioError(EnvioError)

            Call ModPrincipal.ProcesoError(Me, ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The checks run from five dots down to none so that each tick advances only one step; in the
    ''' opposite order a single tick would cascade from no dots straight to five. The step from five
    ''' dots back to none leaves at once, so the empty state is shown for a tick too. At 300 ms per
    ''' tick, the six states cycle every 1.8 s.
    ''' </summary>
    Private Sub TLActualizar_Tick(sender As Object, e As EventArgs) Handles TLActualizar.Tick
        Try
            ' Checking five dots first and leaving at once turns five dots back into none, instead
            ' of falling into the checks below.
            If LActualizandoInfo.Text = "Actualizando Información....." Then
                LActualizandoInfo.Text = "Actualizando Información"
                Exit Sub
            End If
            If LActualizandoInfo.Text = "Actualizando Información...." Then
                LActualizandoInfo.Text = "Actualizando Información....."
            End If
            If LActualizandoInfo.Text = "Actualizando Información..." Then
                LActualizandoInfo.Text = "Actualizando Información...."
            End If
            If LActualizandoInfo.Text = "Actualizando Información.." Then
                LActualizandoInfo.Text = "Actualizando Información..."
            End If
            If LActualizandoInfo.Text = "Actualizando Información." Then
                LActualizandoInfo.Text = "Actualizando Información.."
            End If
            If LActualizandoInfo.Text = "Actualizando Información" Then
                LActualizandoInfo.Text = "Actualizando Información."
            End If
        Catch ex As Exception
            Call ModPrincipal.ProcesoError(Me, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grids, description and dynamic controls that LlenarLoad and the rest of the
    ''' screen repopulate.
    ''' </summary>
    Private Sub Limpiar()
        FPuntoVenta.DGVPaquete.Rows.Clear()
        FPuntoVenta.DGVPedido.Rows.Clear()
        FPuntoVenta.TBDescripcion.Text = ""
        Call EliminarControles()

    End Sub

    Private Sub EliminarControles()
        Dim Controles As Control
        ' The loop runs backwards because each Remove shifts the later indexes down; a forward
        ' loop would skip every other control. Each removed control is disposed so its window
        ' handle is released.
        For i As Integer = FPuntoVenta.TPExpress.Controls.Count - 1 To 0 Step -1
            Controles = FPuntoVenta.TPExpress.Controls(i)
            FPuntoVenta.TPExpress.Controls.Remove(Controles)
            Controles.Dispose()
        Next
    End Sub
End Class
End Namespace
