' Part of the point-of-sale form: it adds tickets to the order grid and clears the order, works
' out change from the amount received, prints web sales by reference through an encrypted web
' service call, reopens the login when the session expires, opens the top-menu dialogs, and draws
' a clickable venue map. The map path is PedirMapa, then ClearMapa, PintarImagen and PintarMapa,
' which calls PintarSubZonas and getPuntos for each subzone. The outlines are stored in puntos and
' the image in imageMapa, so PanelCanvas_Paint can redraw them and SubZonaEn can hit-test the
' cursor and clicks. A click on a subzone swaps the map for the seat grid. Most handlers catch
' exceptions, show them with ProcesoError and, in most cases, also send an EnvioErrores record
' through envioError.
Imports CLCargando
Imports CLGeneral
Imports CLJSon
Imports CLPuntoVenta
Imports CLWebService
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Punto_Venta
Partial Public Class FPuntoVenta
    Inherits Form


#Region "Variables"
    ''' <summary>
    ''' Graphics taken from PanelCanvas.CreateGraphics and replaced by ClearMapa and PintarImagen.
    ''' Anything drawn through it is lost on the next repaint, so PanelCanvas_Paint redraws from
    ''' imageMapa and puntos.
    ''' </summary>
    Dim GraficCanvas As Graphics
    ''' <summary>
    ''' Subzone outlines of the map on screen. PintarSubZonas adds to it, ClearMapa empties it, and
    ''' PanelCanvas_Paint and SubZonaEn read it. Insertion order decides which subzone wins where
    ''' outlines overlap, because SubZonaEn returns the first match.
    ''' </summary>
    Dim puntos As New List(Of ZonaMapa)
    ''' <summary>
    ''' Decoded background image of the current map. It stays Nothing when the service sends no
    ''' image or after ClearMapa.
    ''' </summary>
    Dim imageMapa As Image
    Dim Cargando As CLCargando.FCargando

    ''' <summary>
    ''' Cargo-side discount total. Limpiar resets it to 0 together with TotalDesc, so a new order
    ''' starts without discounts.
    ''' </summary>
    Dim TotalDescCargo As Double
#End Region

#Region "Controles"
#End Region


#Region "Metodos Puntos de Venta"

    ''' <summary>
    ''' Agrega el Evento al Datagrid Pedido
    ''' </summary>
    ''' <param name="EventoId">ID del Evento</param>
    ''' <param name="ZonasId">ID De la Zona</param>
    ''' <param name="SubzonasId">ID de la Subzona</param>
    ''' <param name="FilasId">ID de la Fila</param>
    ''' <param name="LugaresId">ID del Lugar</param>
    ''' <param name="Lugar">Fila - Asiento</param>
    ''' <param name="Precio">Precio del Boleto</param>
    ''' <param name="EventoNom">Descripcion del Evento</param>
    ''' <param name="VentasBolTip">0 = Normal / 1= Sellado</param>
    Private Sub AgregarEvento(ByVal EventoId As Integer, ByVal FuncionesId As Integer, ByVal ZonasId As Integer, ByVal SubzonasId As String, ByVal FilasId As String, ByVal LugaresId As String, ByVal Lugar As String, ByVal Precio As Double, ByVal CargoPorServicio As Double, ByVal EventoNom As String, ByVal Fila As Integer, ByVal Columna As Integer, ByVal VentasBolTip As String, ByVal ToolTip As String, ByVal BanderaBoleto As String)
        Try
            Dim bandera As Boolean = False

            If Not bandera Then
                ' TBNumero works as a multiplier. A value n other than "0" adds n identical rows,
                ' so "3" adds three rows, and "0" still adds one. Text that CInt cannot convert,
                ' empty text included, throws, so no row is added and the error path runs.
                If TBNumero.Text <> "0" Then
                    For j As Integer = 0 To (CInt(TBNumero.Text) - 1)
                        ' Positional row values: quantity "1", discount "0", price as text
                        ' formatted "N2" (1234.5 becomes "1,234.50" in a culture that uses those
                        ' separators), grid position, ticket type, an empty cell, the ticket flag,
                        ' 0, the service charge, the unformatted price and the service charge
                        ' again. Their order must match the grid's column order.
                        DGVPedido.Rows.Add(EventoId, FuncionesId, ZonasId, SubzonasId, FilasId, LugaresId, Lugar, "1", EventoNom, "0", Convert.ToDecimal(Precio).ToString("N2"), Fila, Columna, VentasBolTip, Nothing, BanderaBoleto, 0, CargoPorServicio, Precio, CargoPorServicio)
                    Next
                Else
                    DGVPedido.Rows.Add(EventoId, FuncionesId, ZonasId, SubzonasId, FilasId, LugaresId, Lugar, "1", EventoNom, "0", Convert.ToDecimal(Precio).ToString("N2"), Fila, Columna, VentasBolTip, Nothing, BanderaBoleto, 0, CargoPorServicio, Precio, CargoPorServicio)
                End If

                ' Only the last row added gets the tooltip. When several copies were added, the
                ' earlier ones have none.
                DGVPedido.Rows(DGVPedido.Rows.Count - 1).Cells("Pedido_TipoBoleto").ToolTipText = ToolTip
            End If
            ' The calculator is cleared only after the rows are in. When adding fails, control
            ' jumps to the Catch and the calculator is left as it was.
            LimpiarCalculadora()

        Catch ex As Exception
            ' Standard reporting for a handled failure: the message is shown locally, then a
            ' record with code 0, kind Controlado, this method's name and empty request/response
            ' is sent.
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "AgregarEvento"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    ''' <summary>
    ''' Limpia el Pedido
    ''' </summary>
    Friend Sub Limpiar()
        Try
            ' Re-enables finishing a sale, since any new order starts from this state.
            BFinalizar.Enabled = True

            ' Removing every row also discards all repeated copies added by AgregarEvento.
            DGVPedido.Rows.Clear()
            TBSubTotal.Text = "$0.00"
            TBDescuento.Text = "$0.00"
            TBCargoPorServicio.Text = "$0.00"
            TBTotal.Text = "$0.00"
            TBDescripcion.Text = ""
            cantidad_boletos.Text = ""
            ' Discount accumulators go back to zero so the next order's discount does not carry
            ' over.
            TotalDesc = 0
            TotalDescCargo = 0
            ' Received amount and change are cleared after the totals, so both fields are empty
            ' before the next sale.
            resetCambio()

            ' ObjListFn may not exist yet. It is cleared only when present, so an order can be
            ' cleared before it is ever filled.
            If ObjListFn IsNot Nothing Then
                ObjListFn.Clear()
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "Limpiar"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Prints when the typed reference has a valid length. The field is cleared only after
    ''' ImprimirWebReferencia returns, so a rejected reference stays visible for correction.
    ''' </summary>
    Private Sub BImprimirWeb_Click(sender As Object, e As EventArgs) Handles BImprimirWeb.Click
        Try
            If TBReferencia.Text.Length > 0 Then
                ' 10- and 16-character references are accepted, as ImprimirWebReferencia takes
                ' both. Empty text does nothing.
                If TBReferencia.Text.Length = 10 Or TBReferencia.Text.Length = 16 Then
                    ImprimirWebReferencia(TBReferencia.Text)
                    TBReferencia.Text = ""
                Else
                    CLGeneral.MensajeCritico("Debes de introducir una referencia Valida", Me.Text)
                End If
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "BImprimirWeb_Click"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the print dialog modally and passes the reference, API key, startup path and user
    ''' through its labels. An empty reference does nothing. ImprimirWebReferencia falls back to it
    ''' for references that are not 10 or 16 characters, and BBuscar calls it directly.
    ''' </summary>
    Private Sub ImprimirWeb()
        Try
            If TBReferencia.Text.Length > 0 Then
                Dim objFImpresion As New FPuntoVenta_Impresion
                objFImpresion.LReferencia.Text = TBReferencia.Text
                objFImpresion.LApiKey.Text = ApiKey
                objFImpresion.LBRutaApp.Text = Application.StartupPath
                objFImpresion.LUsuario.Text = Usuario
                objFImpresion.ShowDialog()
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "ImprimirWeb"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    ''' <summary>
    ''' One handler shared by several controls. Any mouse movement over them calls Tiempo.
    ''' </summary>
    Private Sub FPuntoVenta_MouseMove(sender As Object, e As MouseEventArgs) Handles BFinalizar.MouseMove, BRestar.MouseMove, BAgregar.MouseMove, DGVPedido.MouseMove, TPExpress.MouseMove, TPMapa.MouseMove, DGVPaquete.MouseMove, TPDescripcion.MouseMove, BBuscar.MouseMove, BImprimirWeb.MouseMove
        Try
            Tiempo()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "FPuntoVenta_MouseMove"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

#Region "Sesiones"

    Private Sub TSesion_Tick(sender As Object, e As EventArgs) Handles TSesion.Tick
        Try
            ' Sesion is a point in time. The login opens once the current time has reached or
            ' passed it.
            If Sesion <= Date.Now Then
                ' The timer is stopped before the modal login opens. Timer ticks still arrive
                ' while a dialog is shown, so this keeps a second login window from stacking up.
                ' Closing the login without logging in ends the program, so once it returns the
                ' session is good and the timer runs again.
                TSesion.Enabled = False
                Dim objFLogin As New FLogin_InicioSesion
                objFLogin.ShowDialog()
                ' The login form is disposed right after its modal run, so each expiry builds a
                ' new one.
                objFLogin.Dispose()
                TSesion.Enabled = True
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "TSesion_Tick"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    Private Sub BBuscar_Click(sender As Object, e As EventArgs) Handles BBuscar.Click
        Try
            ' The search button goes straight to the dialog-based print path, with no length check
            ' on the reference.
            ImprimirWeb()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "TSesion_Tick"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    Private Sub ImprimirWebReferencia(Referencia As String)
        Try
            ' The length check reads TBReferencia, not the Referencia argument. From
            ' BImprimirWeb_Click the two are the same text.
            If TBReferencia.Text.Length = 10 Or TBReferencia.Text.Length = 16 Then

                Dim objImp As New ImpresionWeb
                Dim Resultado As String = ""
                objImp.referencia = Referencia
                objImp.correo = ""
                objImp.key = ApiKey

                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "INICIO", "INICIO DE PROCESO DE IMPRESION WEB CON REFERENCIA: " & Referencia)

                ' The request is serialized to JSON, AES-encrypted with Key and sent. The reply is
                ' a string encrypted with the same Key, decrypted on the next line before parsing.
                Resultado = WSAutenticacion.WebService.impresionWeb(Cifrar.Encriptar_AES(Newtonsoft.Json.JsonConvert.SerializeObject(objImp), Key))

                Dim objResultado As JObject = JsonConvert.DeserializeObject(Cifrar.Desencriptar_AES(Resultado, Key))

                'Si la Respuesta es Correcto
                If CInt(objResultado("codigo").ToString) = 0 Then
                    CLImprimir.ImprimeBoletos(objResultado("respuesta")("venta"))
                Else
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "WS", objResultado("mensaje"))
                    Dim objErrores As New CLJSon.EnvioErrores
                    objErrores.clase = "FPuntoVenta"
                    objErrores.codigoError = objResultado("codigo")
                    objErrores.descripcion = objResultado("mensaje")
                    objErrores.key = ApiKey
                    objErrores.metodo = "impresionWeb (WS)"
                    objErrores.tipoExcepcion = TipoErrorEnvio.SP
                    objErrores.request = JsonConvert.SerializeObject(objImp)
                    objErrores.response = objResultado.ToString
                    envioError(objErrores)

                    CLGeneral.MensajeCritico(objResultado("mensaje"), Me.Text)
                End If

            Else
                ' Unexpected lengths go to the dialog-based print form instead of the direct
                ' service call.
                ImprimirWeb()
            End If

            ' The closing log entry is written after both the success and error branches, but not
            ' when an exception jumps to the Catch.
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Me.Name, "FIN", "TERMINA EL PROCESO DE IMPRESION WEB")

        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "ImprimirWebReferencia"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

#End Region

#Region "Corte Parcial"


    Private Sub TBRecibo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TBRecibo.KeyPress

        Try
            ' Digits, control keys such as Backspace, and separators such as space are let
            ' through. Every other key, including '.' and ',', is blocked, so only whole amounts
            ' can be typed. Pasted text does not raise KeyPress and is not filtered.
            If (Char.IsDigit(e.KeyChar)) Then
                e.Handled = False
            ElseIf (Char.IsControl(e.KeyChar)) Then
                e.Handled = False
            ElseIf (Char.IsSeparator(e.KeyChar)) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "TBRecibo_KeyPress"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    ''' <summary>
    ''' Change is received minus total, so 500 received against 350.5 gives 149.5. Return Nothing
    ''' from a Double function yields 0, so an empty field or a conversion failure gives 0 change.
    ''' </summary>
    Private Function getResta() As Double
        Try
            If TBRecibo.Text.Length > 0 And TBTotal.Text.Length > 0 Then
                Return CDbl(TBRecibo.Text) - CDbl(TBTotal.Text)

            Else
                Return Nothing
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Change is recalculated whenever either the received amount or the total changes.
    ''' </summary>
    Private Sub TBRecibo_TextChanged(sender As Object, e As EventArgs) Handles TBRecibo.TextChanged
        getCambio()
    End Sub

    Private Sub TBTotal_TextChanged(sender As Object, e As EventArgs) Handles TBTotal.TextChanged
        getCambio()
    End Sub

    Private Sub setCambio(cambio As Double)
        ' The Double is converted to text without formatting, so 149.5 shows as "149.5", not
        ' "$149.50".
        TBCambio.Text = cambio
    End Sub

    Private Sub getCambio()
        ' Any edit to the received amount or the total re-enables TPedido before the change is
        ' written.
        TPedido.Enabled = True
        setCambio(getResta())
    End Sub

    Private Sub resetCambio()
        ' If TBRecibo held text, clearing it raises TextChanged, and getCambio then writes 0 back
        ' into TBCambio. TBCambio ends empty only when TBRecibo was already empty.
        TBCambio.Text = ""
        TBRecibo.Text = ""
    End Sub


#End Region

#Region "Menu Superior"
    Private Sub TSMCorteCaja_Click(sender As Object, e As EventArgs) Handles TSMCorteCaja.Click
        Try
            ' The cash-cut dialog gets the API key through a label and runs modally.
            Dim objFCorteCaja = New FPuntoVenta_CorteCaja
            objFCorteCaja.LBApiKey.Text = ApiKey
            objFCorteCaja.ShowDialog()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "TSMCorteCaja_Click"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    Private Sub TSMRepimpresion_Click(sender As Object, e As EventArgs) Handles TSMRepimpresion.Click
        Try
            ' The reprint dialog gets the key, user and startup path through its labels, in the
            ' same way as the web print dialog.
            Dim objReImpresion As New FPuntoVenta_Reimpresion
            objReImpresion.LApiKey.Text = ApiKey
            objReImpresion.LUsuario.Text = Usuario
            objReImpresion.LBRutaApp.Text = Application.StartupPath
            objReImpresion.ShowDialog()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "TSMRepimpresion_Click"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    Private Sub TSMOpcionesAvanzadas_Click(sender As Object, e As EventArgs) Handles TSMOpcionesAvanzadas.Click
        Try
            ' Advanced options open modally, with no data passed in.
            Dim objFOpcionesAvanzadas As New FOpcionesAvanzadas_Opciones
            objFOpcionesAvanzadas.ShowDialog()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "TSMOpcionesAvanzadas_Click"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub

    Private Sub TSMActualizarInfo_Click(sender As Object, e As EventArgs) Handles TSMActualizarInfo.Click
        Try
            ' Both lists are unbound only when the refresh runs, so declining leaves them as
            ' they were.
            If DGVPedido.Rows.Count > 0 Then
                ' The question is asked only when there is an unfinished order. Limpiar discards
                ' that order before the refresh dialog opens.
                If CLGeneral.MensajePregunta("Al realizar una actualización de Eventos y Paquetes, cualquier venta no concluida se cancelará ¿Desea continuar con la Actualización?", Me.Text) Then
                    CBEvento.DataSource = Nothing
                    CBFuncion.DataSource = Nothing
                    Limpiar()
                    ' The refresh form is shown through its default instance.
                    FLogin_ActualizarDatos.ShowDialog()
                End If
            Else
                ' With an empty order there is nothing to lose, so the refresh runs without
                ' asking.
                If ObjListFn IsNot Nothing Then
                    ObjListFn.Clear()
                End If
                CBEvento.DataSource = Nothing
                CBFuncion.DataSource = Nothing

                FLogin_ActualizarDatos.ShowDialog()
            End If

        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
            Dim objReporteError As New CLJSon.EnvioErrores
            objReporteError.clase = "FPuntoVenta"
            objReporteError.codigoError = 0
            objReporteError.descripcion = ex.Message
            objReporteError.key = ApiKey
            objReporteError.metodo = "TSMActualizarInfo_Click"
            objReporteError.tipoExcepcion = TipoErrorEnvio.Controlado
            objReporteError.request = ""
            objReporteError.response = ""
            envioError(objReporteError)
        End Try
    End Sub
#End Region

#Region "Mapa"

    Private Sub PedirMapa()
        Try
            ' The map is requested only while the second tab (index 1) is selected.
            If TCSeleccion.SelectedIndex = 1 Then
                IniciarCargando("Cargando Mapa")
                Dim objMapa As New CLJSon.Mapa
                Dim Resultado As String
                objMapa.key = ApiKey
                ' CInt of an empty selection gives 0, so the request then asks for event or
                ' function 0.
                objMapa.EventoId = CInt(CBEvento.SelectedValue)
                objMapa.FuncionesId = CInt(CBFuncion.SelectedValue)
                Resultado = WSAutenticacion.WebService.getMapaCoordenadas(Cifrar.Encriptar_AES(Newtonsoft.Json.JsonConvert.SerializeObject(objMapa), Key))

                JsonArray = JsonConvert.DeserializeObject(Cifrar.Desencriptar_AES(Resultado, Key))
                ' The old map is cleared before the code is checked, so a failed response leaves a
                ' blank white canvas with no outlines.
                ClearMapa()
                If CInt(JsonArray("codigo").ToString) = 0 Then
                    ' The image is painted before the outlines so the outlines lie on top of it.
                    PintarImagen(JsonArray("respuesta")("ImagenMapa"))
                    PintarMapa(JsonArray("respuesta")("Coordenadas"))
                Else
                    Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Me.Name, "WS", JsonArray("mensaje").ToString)

                    Dim objErrores As New CLJSon.EnvioErrores
                    objErrores.clase = "FPuntoVenta"
                    objErrores.codigoError = JsonArray("codigo").ToString
                    objErrores.descripcion = JsonArray("mensaje").ToString
                    objErrores.key = ApiKey
                    objErrores.metodo = "getMapaCoordenadas (WS)"
                    objErrores.tipoExcepcion = TipoErrorEnvio.SP
                    objErrores.request = JsonConvert.SerializeObject(objMapa)
                    objErrores.response = JsonArray.ToString
                    envioError(objErrores)

                End If
                ' The loading indicator is stopped on both branches, and also in the Catch, so a
                ' failure does not leave it running.
                DetenerCargando()
            End If
        Catch ex As Exception
            DetenerCargando()
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub


    Private Sub PintarMapa(coordenadas As Object)
        Try
            ' Each element supplies ZonasId, Subzonas.SubzonaId and Subzonas.Coordenadas. Any
            ' exception ends the loop silently, and the subzones already drawn remain.
            For Each va In coordenadas
                PintarSubZonas(CInt(va("ZonasId").ToString), CInt(va("Subzonas")("SubzonaId").ToString), va("Subzonas")("Coordenadas"))
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ClearMapa()
        Try
            ' The outlines of the previous map are dropped together with its image.
            puntos.Clear()
            imageMapa = Nothing
            ' A new Graphics for the panel. Painting it white affects only what is on screen now,
            ' and the next Paint redraws from the emptied state.
            GraficCanvas = PanelCanvas.CreateGraphics
            GraficCanvas.Clear(Color.White)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PintarSubZonas(zona As Integer, subzona As Integer, coordenadas As Object)
        Try
            ' If the coordinate text cannot be parsed, getPuntos throws before anything is added,
            ' and that subzone is skipped silently.
            Dim contorno As Point() = getPuntos(coordenadas)

            ' The outline is stored before drawing, so hit-testing still finds the subzone if
            ' drawing fails.
            Dim zp As New ZonaMapa
            zp.zona = zona
            zp.subzona = subzona
            zp.p = contorno
            puntos.Add(zp)

            ' A pen of width 0 draws a one-pixel line whatever the transform.
            Dim MyPen As New Pen(Color.Black, 0)
            Dim grafico As Graphics = PanelCanvas.CreateGraphics
            grafico.DrawPolygon(MyPen, contorno)
            grafico.Dispose()
            MyPen.Dispose()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub PintarImagen(stringImage As String)
        Try
            ' A missing or empty image skips all of this, leaving imageMapa Nothing and the panel
            ' at its previous size.
            If stringImage <> Nothing And stringImage <> "" Then
                imageMapa = Base64ToImage(stringImage)
                ' The panel takes the image's size, so the outline coordinates, in image pixels,
                ' map one to one onto the panel.
                PanelCanvas.Width = imageMapa.Width
                PanelCanvas.Height = imageMapa.Height
                GraficCanvas = PanelCanvas.CreateGraphics
                GraficCanvas.DrawImage(imageMapa, New Point(0, 0))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Convierte el texto "x1,y1,x2,y2,..." de una subzona en los puntos de su contorno.
    ''' </summary>
    Private Function getPuntos(coordenadas As Object) As Point()
        ' For "10,20, 30,40,50" the values are 10,20,30,40,50. Integer division 5\2 gives 2
        ' points, (10,20) and (30,40), and the odd trailing value is dropped. A non-numeric value
        ' makes CInt throw.
        Dim valores As Integer() = coordenadas.ToString.Split(","c).Select(Function(v) CInt(v.Trim)).ToArray
        Return Enumerable.Range(0, valores.Length \ 2).Select(Function(i) New Point(valores(2 * i), valores(2 * i + 1))).ToArray
    End Function

    ''' <summary>
    ''' La subzona cuyo contorno contiene el punto, o Nothing.
    ''' </summary>
    Private Function SubZonaEn(punto As Point) As ZonaMapa
        ' A GraphicsPath is built and disposed for each outline on every call. Because this runs
        ' on every mouse move, its cost grows with the number of subzones.
        For Each zp As ZonaMapa In puntos
            Using contorno As New Drawing2D.GraphicsPath
                contorno.AddPolygon(zp.p)
                If contorno.IsVisible(punto) Then Return zp
            End Using
        Next
        Return Nothing
    End Function

    Private Sub PanelCanvas_Paint(sender As Object, e As PaintEventArgs) Handles PanelCanvas.Paint
        ' Lo dibujado con CreateGraphics se pierde al repintar, así que se vuelve a dibujar aquí.
        If imageMapa IsNot Nothing Then
            ' The image is drawn first and the outlines after it, the same order used when the map
            ' loads.
            e.Graphics.DrawImage(imageMapa, New Point(0, 0))
        End If
        Using Lapiz As New Pen(Color.Black, 0)
            For Each zp As ZonaMapa In puntos
                e.Graphics.DrawPolygon(Lapiz, zp.p)
            Next
        End Using
    End Sub

    Private Sub PanelCanvas_MouseMove(sender As Object, e As MouseEventArgs) Handles PanelCanvas.MouseMove
        ' The hand cursor shows only over a stored outline, the same test the click uses.
        PanelCanvas.Cursor = If(SubZonaEn(e.Location) Is Nothing, Cursors.Default, Cursors.Hand)
    End Sub

    Private Sub PanelCanvas_Click(sender As Object, e As EventArgs) Handles PanelCanvas.Click
        Try
            ' The cast depends on the click coming from the mouse. Otherwise it throws and
            ' ProcesoError reports it.
            Dim zp As ZonaMapa = SubZonaEn(CType(e, MouseEventArgs).Location)
            If zp IsNot Nothing Then
                ' The chosen zone and subzone are stored first, because LlenarLugares is given
                ' them. The seat grid is cleared, filled for the selected event and function,
                ' shown in place of the map along with its navigation buttons, and then
                ' CargarPedido runs.
                ZonaIdSelect = zp.zona
                SubZonaIdSelect = zp.subzona
                LimpiarGridDiseño()
                LlenarLugares(CBEvento.SelectedValue, CBFuncion.SelectedValue, ZonaIdSelect, SubZonaIdSelect)
                PanelCanvas.Visible = False
                DGVDiseno.Visible = True
                BRegresar.Visible = True
                BMas.Visible = True
                BMenos.Visible = True
                BBorrarSeleccion.Visible = True
                CargarPedido()
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Function Base64ToImage(base64string As String) As Image
        Dim byteBuffer As Byte()
        Dim B64String As String

        Dim ms As IO.MemoryStream

        ' Spaces are turned back into '+', so a base64 string whose plus signs became spaces still
        ' decodes. FromBase64String throws on text that is not valid base64, and PintarImagen
        ' swallows that.
        B64String = base64string.Replace(" ", "+")
        byteBuffer = Convert.FromBase64String(B64String)
        ms = New IO.MemoryStream(byteBuffer)

        ' Image.FromStream needs its stream to stay open for the image's whole lifetime, so ms is
        ' not disposed here.
        Return Image.FromStream(ms)
    End Function

#End Region
End Class
End Namespace
