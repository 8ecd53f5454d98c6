' Finishes a point-of-sale transaction that FPuntoVenta has already reserved: by cash, by card
' with a typed voucher folio, or through a card terminal. It can also cancel the transaction and
' release the reserved seats. Every path starts from the reservation reply in
' FPuntoVenta.Respuesta, whose "respuesta.referencia" identifies the order, and gates each
' web-service call on PeticionWS, checking it at most three times. A background worker shows a
' modal loading dialog between IniciarCargando and DetenerCargando, so each path calls
' DetenerCargando before showing its own dialogs or closing. A completed sale prints tickets and
' sets SeConcretoVenta and ReferenciaVenta, which FormClosed uses to open customer registration.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Punto_Venta
Public Class FPuntoVenta_OpcionesPago
    Private Delegate Sub dlgVisualizarRegistro(visualizar As Boolean)

    ''' <summary>
    ''' Created at declaration so DetenerCargando always has an instance to call, even before the
    ''' worker has run; BWCargando_DoWork replaces it with a new dialog for each loading cycle.
    ''' </summary>
    Dim Cargando As New CLCargando.FCargando
    ''' <summary>
    ''' Reference handed to FRegistroCliente on close: the reservation reference for voucher and
    ''' cash sales, and the terminal's generated reference for terminal sales.
    ''' </summary>
    Private ReferenciaVenta As String = Nothing
    ''' <summary>
    ''' Set as soon as the service accepts a sale, before printing, so that a printing failure still
    ''' lets FormClosed open customer registration.
    ''' </summary>
    Private SeConcretoVenta As Boolean = False
    ''' <summary>
    ''' Card sale recorded against a voucher folio typed by the user. The reservation must carry
    ''' codigo 0; the order is built by getVenta with payment type "TERMINAL" and sent through
    ''' InsertarVenta, and strRespuestatoJson parses the reply string. Any failure ends in a catch
    ''' that reports the request and reply, shows a message and closes the form.
    ''' </summary>
    Private Sub BAceptarVoucher_Click(sender As Object, e As EventArgs) Handles BAceptarVoucher.Click
        Dim Respuesta As JObject = FPuntoVenta.Respuesta
        Dim Respuesta_InsertaVenta As JObject = Nothing
        Dim Respuesta_Json As JObject = Nothing
        Dim BoletosImpresion As BoletosImpresion = Nothing
        Dim PedidoJson As String = String.Empty
        Dim Reintentos As Integer = 0
        Dim SeEjecutoSP As Boolean = False
        Dim TipoErrorGenerado As String = String.Empty
        Dim DatosError As New CLJSon.EnvioErrores
        Dim Respuesta_String As String = String.Empty
        Dim OpResult As Boolean
        ' An empty folio stops here with a message, and the form stays open for another try.
        If TBVoucher.Text <> "" Then 'Validamos si el voucher se ingreso correctamente.
            Try
                IniciarCargando("Terminando Venta")
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "INICIO DEL PROCESO DE RESERVACION DE LUGARES CON TIPO DE PAGO TARJETA: ")
                If Not IsNothing(Respuesta) Then

                    ' With Option Strict off, the string code is converted to a number for this
                    ' comparison, so "0" passes; a non-numeric code raises a cast exception and
                    ' lands in the general catch.
                    If Respuesta.Item("codigo").ToString = 0 Then
                        Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "SE INICIA EL PROCESO DE VENTA CON TIPO DE PAGO TARJETA CON REFERENCIA: " + Respuesta("respuesta").Item("referencia").ToString)
                        Dim Referencia As String = Respuesta("respuesta").Item("referencia").ToString
                        ReferenciaVenta = Referencia
                        ' The connectivity check runs before the order is built; the loop below
                        ' consumes this result and only checks again after a failure.
                        OpResult = PeticionWS(Me)
                        PedidoJson = getVenta(Referencia, TBVoucher.Text, "TERMINAL", ExisteExclusivo(FPuntoVenta.DGVPedido))
                        ' Retry loop made of the initial check plus at most two re-checks. When
                        ' every check fails, Reintentos goes to 1 (re-check), 2 (re-check) and 3
                        ' (no re-check, exit), and the value 3 after the loop signals the failure.
                        ' If the second check succeeds, Reintentos stays 1 and the sale is sent
                        ' once.
                        While True
                            If OpResult Then
                                Respuesta_String = InsertarVenta(PedidoJson)
                                Respuesta_InsertaVenta = strRespuestatoJson(Respuesta_String)
                                If Respuesta_InsertaVenta.Item("codigo").ToString = 0 Then
                                    Respuesta_Json = Respuesta_InsertaVenta.Item("respuesta")
                                    BoletosImpresion = New BoletosImpresion(Respuesta_Json)
                                    SeConcretoVenta = True
                                    ' When the insert reply already holds usable tickets they are
                                    ' printed from its "venta" node. Otherwise they are fetched
                                    ' again by reference, and if that fetch fails nothing is
                                    ' printed, although the sale stands.
                                    If BoletosImpresion.validarBoletos Then
                                        CLImprimir.ImprimeBoletos(Respuesta_Json.Item("venta"))
                                        FPuntoVenta_ImprimirMSG.ShowDialog()
                                    Else
                                        If BoletosImpresion.obtenerBoletos(Referencia, ExisteExclusivo(FPuntoVenta.DGVPedido)) Then
                                            CLImprimir.ImprimeBoletos(BoletosImpresion.Boletos)
                                            FPuntoVenta_ImprimirMSG.ShowDialog()
                                        End If
                                    End If


                                Else
                                    ' Marks the error as a service-side rejection, so the catch
                                    ' reports it as TipoErrorEnvio.SP with the operation name
                                    ' appended to the method.
                                    SeEjecutoSP = True
                                    TipoErrorGenerado = "insertarVenta (WS)"
                                    Throw New System.Exception(Respuesta_InsertaVenta.Item("mensaje").ToString)
                                End If
                                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "FIN", "TERMINA EL PROCESO DE VENTA CON TIPO DE PAGO TARJETA")
                                Exit While
                            End If
                            Reintentos += 1
                            If Reintentos < 3 Then OpResult = PeticionWS(Me)
                            If Reintentos > 2 Then
                                Exit While
                            End If
                        End While
                    Else
                        Throw New System.Exception(Respuesta.Item("mensaje").ToString)
                    End If
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "FIN", "TERMINA PROCESO DE RESERVACION DE LUGARES CON TIPO DE PAGO TARJETA")
                    ' Tag 1 is set once the sale path has run, including the case where all
                    ' connectivity checks failed.
                    BAceptarVoucher.Tag = 1
                    DetenerCargando()
                    ' Thrown only after the loading dialog has been stopped, so the catch's own
                    ' DetenerCargando finds nothing left to close.
                    If Reintentos = 3 Then
                        Throw New System.Exception("No se puede realizar el pago con tarjeta, intente de nuevo por favor.")
                    End If
                Else
                    ' Without a reservation reply there is no reference to sell against, so the
                    ' general catch shows this message and closes the form.
                    Throw New System.Exception("No se pudó finalizar la venta de lugares, intente de nuevo mas tarde.")
                End If
                Me.Close()
            Catch ex As JsonException

                ' A JSON failure here usually comes from parsing a service reply, which can happen
                ' after InsertarVenta has already recorded the sale; that is why the user is
                ' pointed to the reprint module rather than shown the parser's text.
                With DatosError
                    .clase = "FPuntoVenta_OpcionesPago"
                    .codigoError = 0
                    .descripcion = ex.Message
                    .key = ApiKey
                    .metodo = "BAceptarVoucher_Click"
                    .tipoExcepcion = TipoErrorEnvio.Controlado
                    ' The request and reply strings are passed through Cifrar.Desencriptar_AES
                    ' with Key before being reported, so the log and the error report carry
                    ' readable text.
                    .request = Cifrar.Desencriptar_AES(PedidoJson, Key)
                    .response = IIf(Not IsNothing(Respuesta_String), Cifrar.Desencriptar_AES(Respuesta_String, Key), "")
                End With

                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", ex.Message)
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Venta: " + Cifrar.Desencriptar_AES(PedidoJson, Key))
                If Not IsNothing(Respuesta_String) Then
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Venta: " + Cifrar.Desencriptar_AES(Respuesta_String, Key))
                End If
                envioError(DatosError)
                DetenerCargando()
                ProcesoError(Me, "Es posible que no se concrete la impresión de boletos, por favor vaya al módulo de reimpresión para imprimir los boletos de las ultimas transacciones.")
                Me.Close()
            Catch ex As Exception
                With DatosError
                    .clase = "FPuntoVenta_OpcionesPago"
                    .codigoError = 0
                    .descripcion = ex.Message
                    .key = ApiKey
                    ' Method name and error type depend on whether the service itself rejected the
                    ' sale (SeEjecutoSP) or the failure happened on this side.
                    .metodo = IIf(SeEjecutoSP, "BAceptarVoucher_Click: " + TipoErrorGenerado, "BAceptarVoucher_Click")
                    .tipoExcepcion = IIf(SeEjecutoSP, TipoErrorEnvio.SP, TipoErrorEnvio.Controlado)
                    .request = Cifrar.Desencriptar_AES(PedidoJson, Key)
                    .response = IIf(Not IsNothing(Respuesta_String), Cifrar.Desencriptar_AES(Respuesta_String, Key), "")
                End With

                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Venta: " + Cifrar.Desencriptar_AES(PedidoJson, Key))
                If Not IsNothing(Respuesta_String) Then
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Venta: " + Cifrar.Desencriptar_AES(Respuesta_String, Key))
                End If
                envioError(DatosError)
                DetenerCargando()
                ProcesoError(Me, ex.Message)
                Me.Close()
            End Try
        Else
            ProcesoError(Me, "Debe ingresar el folio del voucher")
        End If
    End Sub

    ''' <summary>
    ''' Cash sale following the same sequence as the voucher path, but with payment type "EFECTIVO"
    ''' and an empty folio. Here the reservation's codigo is logged, not tested, and an empty order
    ''' grid skips the sale entirely.
    ''' </summary>
    Private Sub BAceptarEfectivo_Click(sender As Object, e As EventArgs) Handles BAceptarEfectivo.Click
        Dim Respuesta As JObject = FPuntoVenta.Respuesta
        Dim Respuesta_InsertaVenta As JObject = Nothing
        Dim Respuesta_Json As JObject = Nothing
        Dim BoletosImpresion As BoletosImpresion = Nothing
        Dim PedidoJson As String = String.Empty
        Dim Reintentos As Integer = 0
        Dim SeEjecutoSP As Boolean = False
        Dim TipoErrorGenerado As String = String.Empty
        Dim DatosError As New CLJSon.EnvioErrores
        Dim Respuesta_String As String = String.Empty
        Dim OpResult As Boolean
        Try
            IniciarCargando("Terminando Venta")
            If Not IsNothing(Respuesta) Then

                ' With zero rows the loop never runs and Reintentos stays 0, so execution falls
                ' through to closing the form with no sale and no error.
                If FPuntoVenta.DGVPedido.Rows.Count > 0 Then
                    OpResult = PeticionWS(Me)
                    Dim Referencia As String = Respuesta("respuesta").Item("referencia").ToString
                    ReferenciaVenta = Referencia
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "INCIO DEL PROCESO DE VENTA DE LUGARES CON TIPO DE PAGO EFECTIVO: ")
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "Class: BAceptarEfectivo_Click, Respuesta completa de Referencia: " + Respuesta.ToString)
                    PedidoJson = getVenta(Referencia, "", "EFECTIVO", ExisteExclusivo(FPuntoVenta.DGVPedido))
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "Class: BAceptarEfectivo_Click, Respuesta: " + Respuesta("codigo").ToString)
                    While True
                        If OpResult Then
                            Respuesta_String = InsertarVenta(PedidoJson)
                            Respuesta_InsertaVenta = strRespuestatoJson(Respuesta_String)
                            If Respuesta_InsertaVenta.Item("codigo").ToString = 0 Then
                                Respuesta_Json = Respuesta_InsertaVenta.Item("respuesta")
                                BoletosImpresion = New BoletosImpresion(Respuesta_Json)
                                SeConcretoVenta = True
                                If BoletosImpresion.validarBoletos Then
                                    CLImprimir.ImprimeBoletos(Respuesta_Json.Item("venta"))
                                    FPuntoVenta_ImprimirMSG.ShowDialog()
                                Else
                                    If BoletosImpresion.obtenerBoletos(Referencia, ExisteExclusivo(FPuntoVenta.DGVPedido)) Then
                                        CLImprimir.ImprimeBoletos(BoletosImpresion.Boletos)
                                        FPuntoVenta_ImprimirMSG.ShowDialog()
                                    End If
                                End If
                            Else
                                SeEjecutoSP = True
                                TipoErrorGenerado = "insertarVenta (WS)"
                                Throw New System.Exception("NO SE RESERVARON LUGARES: " + Respuesta_InsertaVenta.Item("mensaje").ToString)
                            End If
                            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "FIN", "FIN DEL PROCESO DE VENTA DE LUGARES CON TIPO DE PAGO EFECTIVO")
                            Exit While
                        End If
                        Reintentos += 1
                        If Reintentos < 3 Then OpResult = PeticionWS(Me)
                        If Reintentos > 2 Then
                            Exit While
                        End If
                    End While
                End If
                BAceptarEfectivo.Tag = 1
                DetenerCargando()
                ' Three failed connectivity checks, traced as in the voucher loop, become the
                ' user-facing cash error.
                If Reintentos = 3 Then
                    Throw New System.Exception("No se puede realizar el pago en efectivo, intente de nuevo porfavor")
                End If
            Else
                Throw New System.Exception("No se pudó finalizar la venta de lugares, intente de nuevo mas tarde")
            End If
            Me.Close()
        Catch ex As JsonException
            With DatosError
                .clase = "FPuntoVenta_OpcionesPago"
                .codigoError = 0
                .descripcion = ex.Message
                .key = ApiKey
                .metodo = "BAceptarEfectivo_Click"
                .tipoExcepcion = TipoErrorEnvio.Controlado
                .request = Cifrar.Desencriptar_AES(PedidoJson, Key)
                .response = IIf(Not IsNothing(Respuesta_String), Cifrar.Desencriptar_AES(Respuesta_String, Key), "")
            End With
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", ex.Message)
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Venta: " + Cifrar.Desencriptar_AES(PedidoJson, Key))
            If Not IsNothing(Respuesta_String) Then
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Venta: " + Cifrar.Desencriptar_AES(Respuesta_String, Key))
            End If
            envioError(DatosError)
            DetenerCargando()
            ProcesoError(Me, "Es posible que no se concrete la impresión de boletos, porfavor vaya al módulo de reimpresión para imprimir los boletos de las ultimas transacciones")
            Me.Close()
        Catch ex As Exception
            With DatosError
                .clase = "FPuntoVenta_OpcionesPago"
                .codigoError = 0
                .descripcion = ex.Message
                .key = ApiKey
                .metodo = IIf(SeEjecutoSP, "BAceptarEfectivo_Click: " + TipoErrorGenerado, "BAceptarEfectivo_Click")
                .tipoExcepcion = IIf(SeEjecutoSP, TipoErrorEnvio.SP, TipoErrorEnvio.Controlado)
                .request = Cifrar.Desencriptar_AES(PedidoJson, Key)
                .response = IIf(Not IsNothing(Respuesta_String), Cifrar.Desencriptar_AES(Respuesta_String, Key), "")
            End With

            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Venta: " + Cifrar.Desencriptar_AES(PedidoJson, Key))
            If Not IsNothing(Respuesta_String) Then
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Venta: " + Cifrar.Desencriptar_AES(Respuesta_String, Key))
            End If
            envioError(DatosError)
            DetenerCargando()
            ProcesoError(Me, ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The folio field accepts letters, digits, control keys and space separators; any other
    ''' character is swallowed by setting Handled.
    ''' </summary>
    Private Sub TBVoucher_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TBVoucher.KeyPress
        Try
            If Char.IsLetter(e.KeyChar) Then
                e.Handled = False
            ElseIf Char.IsDigit(e.KeyChar) Then
                e.Handled = False
            ElseIf Char.IsControl(e.KeyChar) Then
                e.Handled = False
            ElseIf Char.IsSeparator(e.KeyChar) Then
                e.Handled = False
            Else
                e.Handled = True
            End If

            ' Enter submits directly by calling the click handler with a placeholder sender;
            ' because this handler belongs to TBVoucher, the voucher path is the one normally
            ' taken.
            If e.KeyChar = Chr(13) Then
                If TBVoucher.Focused Then
                    BAceptarVoucher_Click(0, e)
                Else
                    BAceptarEfectivo_Click(0, e)
                End If
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the order JSON in plain text from the given tickets and packages. Total is read from
    ''' FPuntoVenta.TBTotal with CSng, which raises a cast exception if that text is not numeric.
    ''' </summary>
    Private Function getPedidoJson(Pedido As CLJSon.PedidoItem(), Paquetes As CLJSon.PaqueteItem(), formPago As String) As String
        Dim PedidoVenta As New CLJSon.Pedido
        With PedidoVenta
            .key = ApiKey
            .Boletos = Pedido
            .Total = CSng(FPuntoVenta.TBTotal.Text)
            .Paquetes = Paquetes
        End With
        Return JsonConvert.SerializeObject(PedidoVenta)
    End Function

    ''' <summary>
    ''' Serializes the release request with ApiKey and the reference, encrypts it with
    ''' Cifrar.Encriptar_AES and Key, and returns the service's raw reply for the caller to parse.
    ''' </summary>
    Private Function LiberarBoletos(referencia As String) As String

        Dim LibPedidoJson As New CLJSon.LiberarBoletos
        With LibPedidoJson
            .key = ApiKey
            .referencia = referencia
        End With

        Return WSAutenticacion.WebService.liberaLugaresPV(Cifrar.Encriptar_AES(JsonConvert.SerializeObject(LibPedidoJson), Key))
    End Function

    ''' <summary>
    ''' Change is recomputed on every edit to the received amount; any exception along the chain is
    ''' swallowed, so typing never interrupts the user.
    ''' </summary>
    Private Sub TBRecibo_TextChanged(sender As Object, e As EventArgs) Handles TBRecibo.TextChanged
        Try
            getCambio()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub getCambio()
        Try
            setCambio(getResta())
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' VB converts the Double to text implicitly, using the current culture's number format.
    ''' </summary>
    Private Sub setCambio(cambio As Double)
        Try
            TBCambio.Text = cambio
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns received minus total, or 0 when either field is empty. For example, received "500"
    ''' and total "350.5" give 149.5, while received "300" against the same total gives -50.5, which
    ''' is shown as is. A non-numeric value shows an error and yields 0.
    ''' </summary>
    Private Function getResta() As Double
        Try
            If TBRecibo.Text.Length > 0 And FPuntoVenta.TBTotal.Text.Length > 0 Then
                Return CDbl(TBRecibo.Text) - CDbl(FPuntoVenta.TBTotal.Text)
            Else
                Return 0
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
            Return 0
        End Try
    End Function

    Private Sub BCancelarVenta_Click(sender As Object, e As EventArgs) Handles BCancelarVenta.Click
        LiberarLugares()
    End Sub
    ''' <summary>
    ''' Releases the seats held under the reservation reference. It is public so it can run from
    ''' outside the cancel button, and ventaEsDeclinada also reaches it by clicking BCancelarVenta
    ''' after a declined terminal charge. On success the form is left open; only the error paths
    ''' close it.
    ''' </summary>
    Public Sub LiberarLugares()
        Dim Respuesta As JObject = FPuntoVenta.Respuesta
        Dim Reintentos As Integer = 0
        Dim ActualizarVenta As String = String.Empty
        Dim SeEjecutoSP As Boolean = False
        Dim TipoErrorGenerado As String = String.Empty
        Dim DatosError As New CLJSon.EnvioErrores
        Dim Lib_resVenta As String = String.Empty
        Dim OpResult As Boolean
        Try
            IniciarCargando("Cancelando Venta")
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "COMIENZA LA LIBERACION DE LUGARES AL CANCELAR LA VENTA CON TIPO DE PAGO TARJETA")
            OpResult = PeticionWS(Me)
            If Not IsNothing(Respuesta) Then
                ' The release request carries only the reference, so the catches report it as is
                ' rather than decrypting it.
                ActualizarVenta = Respuesta("respuesta").Item("referencia").ToString
                While True
                    If OpResult Then
                        Lib_resVenta = LiberarBoletos(ActualizarVenta)
                        ' Reuses the local Respuesta for the release reply; FPuntoVenta.Respuesta
                        ' itself is not reassigned.
                        Respuesta = strRespuestatoJson(Lib_resVenta)
                        ' Any nonzero code, compared numerically as in the sale paths, is treated
                        ' as a service rejection.
                        If Not Respuesta.Item("codigo").ToString = 0 Then
                            SeEjecutoSP = True
                            TipoErrorGenerado = "liberaLugaresPV (WS)"
                            Throw New System.Exception(Respuesta.Item("mensaje").ToString)
                        End If
                        Exit While
                    End If
                    Reintentos += 1
                    ' Same three-check retry as the sale paths; Reintentos ends at 3 only when
                    ' every check failed.
                    If Reintentos < 3 Then OpResult = PeticionWS(Me)
                    If Reintentos > 2 Then
                        Exit While
                    End If
                End While
                DetenerCargando()
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "FIN", "TERMINA PROCESO DE LIBERACION DE LUGARES CON TIPO DE PAGO TARJETA")
                If Reintentos = 3 Then
                    Throw New System.Exception("No se liberaron los lugares en cancelar con la referencia")
                End If
            Else
                Throw New System.Exception("Es posible que no se haya podido realizar la cancelación de la venta, intente de nuevo mas tarde.")
            End If
        Catch ex As JsonException
            With DatosError
                .clase = "FPuntoVenta_OpcionesPago"
                .codigoError = 0
                .descripcion = ex.Message
                .key = ApiKey
                .metodo = "FPuntoVenta_OpcionesPago"
                .tipoExcepcion = TipoErrorEnvio.Controlado
                .request = ActualizarVenta
                .response = IIf(IsNothing(Lib_resVenta), "", Cifrar.Desencriptar_AES(Lib_resVenta, Key))
            End With

            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", ex.Message)
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Cancelación Venta: " + ActualizarVenta)
            If Not IsNothing(Lib_resVenta) Then
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Cancelación Venta: " + Cifrar.Desencriptar_AES(Lib_resVenta, Key))
            End If
            envioError(DatosError)
            DetenerCargando()
            ProcesoError(Me, "No se pudó finalizar la venta de lugares, intente de nuevo mas tarde.")
            Me.Close()
        Catch ex As Exception
            With DatosError
                .clase = "FPuntoVenta_OpcionesPago"
                .codigoError = 0
                .descripcion = ex.Message
                .key = ApiKey
                .metodo = IIf(SeEjecutoSP, "BCancelarVenta_Click: " + TipoErrorGenerado, "BCancelarVenta_Click")
                .tipoExcepcion = IIf(SeEjecutoSP, TipoErrorEnvio.SP, TipoErrorEnvio.Controlado)
                .request = ActualizarVenta
                .response = IIf(ActualizarVenta = String.Empty, "", Cifrar.Desencriptar_AES(Lib_resVenta, Key))
            End With

            If Not IsNothing(Lib_resVenta) Then
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Cancelación Venta: " + Cifrar.Desencriptar_AES(Lib_resVenta, Key))
            End If
            envioError(DatosError)
            DetenerCargando()
            ProcesoError(Me, ex.Message)
            Me.Close()
        End Try
    End Sub
    Private Sub FPuntoVenta_OpcionesPago_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' The received amount accepts digits, control keys and space separators. A period counts as
    ''' punctuation, not as a separator, so it is rejected and typed amounts are whole numbers.
    ''' </summary>
    Private Sub TBRecibo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TBRecibo.KeyPress
        Try
            If Char.IsDigit(e.KeyChar) Then
                e.Handled = False
            ElseIf Char.IsControl(e.KeyChar) Then
                e.Handled = False
            ElseIf Char.IsSeparator(e.KeyChar) Then
                e.Handled = False
            Else
                e.Handled = True
            End If

            If e.KeyChar = Chr(13) Then
                ' Enter in the received field always finishes the sale as cash.
                BAceptarEfectivo_Click(0, e)
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
        End Try
    End Sub
    Private Sub FPuntoVenta_OpcionesPago_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The title comes from TituloForma; a failure leaves the designer title in place.
            Me.Text = TituloForma(Me.Name)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows the loading dialog modally on the worker thread. ShowDialog blocks that thread until
    ''' DetenerCargando closes the form through Invoke, or, when it comes before the dialog is
    ''' shown, through the Shown handler.
    ''' </summary>
    Private Sub BWCargando_DoWork(sender As Object, e As DoWorkEventArgs) Handles BWCargando.DoWork
        Try
            ' A new dialog for each cycle; its caption is TextoCargando, which IniciarCargando
            ' sets just before starting the worker.
            Cargando = New CLCargando.FCargando
            Cargando.Texto = TextoCargando
            AddHandler Cargando.Shown, Sub() If BWCargando.CancellationPending Then Cargando.Close()
            Cargando.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BWCargando_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        Try
            BWCargando.CancelAsync()
            BWCargando.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Stores the caption and starts the worker. If the worker is still busy from an earlier cycle,
    ''' RunWorkerAsync throws and the exception is swallowed, so the earlier dialog stays up with
    ''' its old caption.
    ''' </summary>
    Private Sub IniciarCargando(Texto As String)
        Try
            TextoCargando = Texto
            BWCargando.RunWorkerAsync()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Called before the worker has shown its dialog, this leaves the cancellation that the dialog's
    ''' Shown handler reads.
    ''' </summary>
    Private Sub DetenerCargando()
        Try
            BWCargando.CancelAsync()
            ' Invoke runs Close on the worker thread that owns the dialog; it throws, and the
            ' exception is ignored, when the dialog has no window handle yet.
            Cargando.Invoke(New MethodInvoker(AddressOf Cargando.Close))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Card payment through the terminal library. CLTerminal.Venta carries the user, the API key
    ''' and the reservation reference, and crearVenta must succeed before insertarVentaWS records
    ''' the sale with the service. The message shown when recording fails tells the user the charge
    ''' already went through.
    ''' </summary>
    Private Sub BAceptarTerminal_Click(sender As Object, e As EventArgs) Handles BAceptarTerminal.Click
        Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "INICIA PROCESO DE COMPRA CON TERMINAL BANREGIO")
        Dim Respuesta As JObject = FPuntoVenta.Respuesta
        Dim DatosError As New CLJSon.EnvioErrores
        Try
            IniciarCargando("Iniciando Venta")
            Dim reintento As Integer = 0
            If Not IsNothing(Respuesta) Then
                If Respuesta.Item("codigo").ToString = 0 Then
                    Dim Referencia As String = Respuesta("respuesta").Item("referencia").ToString
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "SE OBTIENE LA REFERENCIA PARA SER ACTUALIZADA, REFERENCIA: " & Referencia)

                    Dim Venta As New CLTerminal.Venta
                    With Venta
                        .User = Usuario
                        .ApiKey = ApiKey
                        .OldRereference = Referencia
                    End With

                    ' Same three-check connectivity gate as the other paths, counted in reintento.
                    Dim conexionWS As Boolean = PeticionWS(Me)
                    While (True)

                        If conexionWS Then
                            If Venta.crearVenta() Then
                                If Venta.insertarVentaWS(ExisteExclusivo(FPuntoVenta.DGVPedido)) Then
                                    ' From here on, FRegistroCliente receives the generated
                                    ' reference rather than the reservation's.
                                    ReferenciaVenta = Venta.getReferenciaGenerada
                                    Dim venta_response As JObject = Venta.Response.Item("respuesta")
                                    SeConcretoVenta = True
                                    ' Tickets are printed only when the reply has a "venta"
                                    ' property; otherwise the user is sent to the reprint module.
                                    If Not (venta_response.Property("venta") Is Nothing) Then
                                        DetenerCargando()
                                        CLImprimir.ImprimeBoletos(venta_response.Item("venta"))
                                        FPuntoVenta_ImprimirMSG.ShowDialog()
                                    Else
                                        DetenerCargando()
                                        ProcesoError(Me, "Es posible que no se concrete la impresión de boletos,por favor vaya al módulo de reimpresión para imprimir los boletos de las ultimas transacciones ")
                                    End If

                                Else
                                    DetenerCargando()
                                    ProcesoError(Me, "Se realizo el cobro pero ocurrio un error en el servidor: " & Venta.MessageError)
                                End If
                                ' The form closes once crearVenta has succeeded, whether or not
                                ' recording did; only a failed crearVenta leaves it open for
                                ' another attempt.
                                Me.Close()
                            Else
                                DetenerCargando()
                                ProcesoError(Me, Venta.MessageError)
                                ' A failed terminal sale may be a decline; in that case
                                ' ventaEsDeclinada prints the declined voucher and cancels the
                                ' reservation.
                                ventaEsDeclinada(Venta.Venta, Venta.voucherDeclinado)
                            End If

                            Exit While
                        Else
                            reintento += 1
                            If reintento < 3 Then conexionWS = PeticionWS(Me)
                            If (reintento > 2) Then
                                Exit While
                            End If
                        End If
                    End While
                    ' reintento exceeds 2 only when all three checks failed.
                    If (reintento > 2) Then
                        ProcesoError(Me, "Se perdio la conexión con el servidor, intente nuevamente")
                        DetenerCargando()
                    End If

                Else
                    ' A reservation with a nonzero codigo is reported as a service error with the
                    ' whole reply as the response, and the form stays open.
                    Dim mensaje = Respuesta.Item("mensaje").ToString
                    ProcesoError(Me, mensaje)
                    With DatosError
                        .clase = "FPuntoVenta_OpcionesPago"
                        .codigoError = 0
                        .descripcion = mensaje
                        .key = ApiKey
                        .metodo = "BAceptarVoucher_Click"
                        .tipoExcepcion = TipoErrorEnvio.SP
                        .request = ""
                        .response = Respuesta.ToString
                    End With
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "INICIO", "ERROR DE SISTEMA: " & Respuesta.ToString)
                    envioError(DatosError)
                    DetenerCargando()
                End If
            Else
                ' No reservation reply means there is nothing to charge against; this is reported
                ' as a controlled error and the form stays open.
                ProcesoError(Me, "Pago con Terminal no está disponible")
                With DatosError
                    .clase = "FPuntoVenta_OpcionesPago"
                    .codigoError = 0
                    .descripcion = "No hubo respuesta por parte de W.S. (Pago Con Terminal)"
                    .key = ApiKey
                    .metodo = "BAceptarVoucher_Click"
                    .tipoExcepcion = TipoErrorEnvio.Controlado
                    .request = ""
                    .response = ""
                End With
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "INICIO", "Error al recuperar la referencia en el proceso de pago con terminal")
                envioError(DatosError)
                DetenerCargando()
            End If
        Catch ex As Exception
            ' Reached when printing or the service reply fails, also after the card was charged.
            DetenerCargando()
            ProcesoError(Me, ex.Message)
            Me.Close()
        End Try
    End Sub

    Private Sub ventaEsDeclinada(venta As CLTerminal.PinPadVenta, ByRef voucher As JArray)
        If Not (venta Is Nothing) Then
            Dim cod_proc As String = venta.BNRG_CODIGO_PROC

            ' A processing code of "D" is what this method treats as a decline; VB compares a
            ' Nothing string as empty, so a missing code never matches.
            If Not (cod_proc Is Nothing) And cod_proc = "D" Then
                imprimirVoucherDeclinado(voucher)
                ' PerformClick runs BCancelarVenta_Click, which releases the reserved seats
                ' through LiberarLugares.
                BCancelarVenta.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Declined vouchers go through the same ticket printer; an empty or missing array prints
    ''' nothing.
    ''' </summary>
    Private Sub imprimirVoucherDeclinado(ByRef voucher As JArray)
        If Not (voucher Is Nothing) AndAlso voucher.Count > 0 Then
            CLImprimir.ImprimeBoletos(voucher)
        End If
    End Sub
    ''' <summary>
    ''' Customer registration opens after close only when VisualizaRegistro is on and one of the
    ''' payment paths reached SeConcretoVenta.
    ''' </summary>
    Private Sub FPuntoVenta_OpcionesPago_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If VisualizaRegistro Then
            If SeConcretoVenta Then
                Dim forma As New FRegistroCliente
                forma.ReferenciaVenta = ReferenciaVenta
                forma.Show()
            End If
        End If
    End Sub
End Class
End Namespace
