' Handles the sale screen's order: the grid rows become an encrypted order request, seats are
' reserved through the web service, and then the order is either handed to a payment-options form
' or sold and printed directly. BFinalizar_Click drives that flow. getPedido and its helpers build
' the request from DGVPedido, and Reservar sends it. The zone buttons come from the zones JSON of
' the selected event and function. CrearControles stores that JSON in ZonasSelect, and Boton_click
' later reads it back through ObtenerCostoEvento to price the ticket it adds.
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports CLJSon
Imports CLCifrado
Imports CLGeneral

Namespace Punto_Venta
Partial Public Class FPuntoVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the parsed reservation reply. The catch blocks of BFinalizar_Click test it to decide
    ''' whether the reservation request and reply are written to the log.
    ''' </summary>
    Public Respuesta As JObject

    ''' <summary>
    ''' Does nothing unless the order grid has rows. The request is built and encrypted once, before
    ''' any server call. Which branch runs depends on VerificarTiposBoleto. With at least one NORMAL
    ''' ticket, payment is finished in FPuntoVenta_OpcionesPago. With no NORMAL ticket, the sale is
    ''' inserted here as cash and the tickets are printed.
    ''' </summary>
    Private Sub BFinalizar_Click(sender As Object, e As EventArgs) Handles BFinalizar.Click
        Dim json As String
        Dim exito As Boolean
        Dim fallos As Integer
        Dim metodoError As String
        Dim respuesta2 As JObject = Nothing
        Dim ErrorTB As EnvioErrores
        Dim respuestaTB As String
        Dim FormOP As New FPuntoVenta_OpcionesPago
        Dim errorServidor As Boolean
        Dim objBoleto As JObject
        json = String.Empty
        errorServidor = False
        metodoError = String.Empty
        ErrorTB = New EnvioErrores
        respuestaTB = String.Empty
        ' Assigning Nothing to an Integer gives 0, so the retry count starts at zero.
        fallos = Nothing

        Try

            If DGVPedido.Rows.Count > 0 Then
                ' The loading indicator must be stopped on every exit. Each branch and both catch
                ' blocks call DetenerCargando for this.
                IniciarCargando("Enviando Datos al Servidor")
                json = getPedido()

                ' Every path that handles the order ends in Exit Do. A false result here adds one
                ' to fallos and calls PeticionWS again. fallos reaches 3 only when the loop runs
                ' out of tries without a success.
                exito = PeticionWS(Me)
                Do
                    If exito Then

                        ' Any row typed NORMAL sends the whole order down the payment-options
                        ' path, even when other rows have other types.
                        If VerificarTiposBoleto() = True Then
                            ' The payment form gets the cash received and change already entered
                            ' on this form.
                            FormOP.TBRecibo.Text = TBRecibo.Text
                            FormOP.TBCambio.Text = TBCambio.Text


                            ' A codigo of 0 means the reservation succeeded. Any other codigo is
                            ' raised with errorServidor set, so it is reported as a server rejection.
                            respuestaTB = Reservar(json)
                            Respuesta = strRespuestatoJson(respuestaTB)


                            If Not IsNothing(Respuesta) Then

                                If CInt(Respuesta("codigo").ToString) = 0 Then
                                    ' A non-empty message in a successful reply is shown to the
                                    ' cashier as a question before payment continues.
                                    If Respuesta("respuesta").Item("mensaje").ToString <> String.Empty Then

                                        If CLGeneral.MensajePregunta(Respuesta("respuesta").Item("mensaje").ToString + ", ¿Desea proceder con la venta?", Me.Text) = True Then
                                            DetenerCargando()
                                            FormOP.ShowDialog()
                                            FormOP.Dispose()
                                        Else
                                            ' When the cashier declines, the payment form releases
                                            ' the seats that were just reserved, and its dialog is
                                            ' not shown.
                                            FormOP.LiberarLugares()
                                            DetenerCargando()
                                        End If
                                    Else
                                        DetenerCargando()
                                        FormOP.ShowDialog()
                                        FormOP.Dispose()
                                    End If


                                Else
                                    ' errorServidor and metodoError make the catch block log which
                                    ' web service call failed. They also make it report
                                    ' tipoExcepcion 1 instead of 2.
                                    errorServidor = True
                                    metodoError = "reservarBoletos (WS)"
                                    Throw New Exception(Respuesta("mensaje").ToString)
                                End If
                                ' Limpiar and ActualizarPedido run only when no exception was
                                ' thrown, so a failed reservation leaves the order in the grid for
                                ' another try.
                                Limpiar()
                                ActualizarPedido()
                            Else
                                ' A reply that does not parse to an object reaches the general
                                ' catch with this message. It is not treated as a server
                                ' rejection.
                                Throw New Exception("Lo sentimos no se pudó realizar la reservación de lugares, intente de nuevo por favor.")
                            End If

                        Else
                            respuestaTB = Reservar(json)
                            Respuesta = strRespuestatoJson(respuestaTB)

                            If Not IsNothing(Respuesta) Then
                                If CInt(Respuesta("codigo").ToString) = 0 Then


                                    ' Se verifica que todos los boletos esten reservados
                                    If PedidoSoloReservado() Then
                                        CLGeneral.MensajeInformativo("LOS LUGARES SE RESERVARON CON EXITO", Me.Text)
                                    Else
                                        ' The reservation reference from the reply ties the sale
                                        ' to the reserved seats. The payment type is fixed to
                                        ' "EFECTIVO".
                                        json = getVenta(Respuesta("respuesta").Item("referencia").ToString, "", "EFECTIVO", ExisteExclusivo(DGVPedido))
                                        ' The sale request replaces json, and its reply replaces
                                        ' respuestaTB. From here on the catch blocks log the sale
                                        ' data, not the reservation data.
                                        respuestaTB = InsertarVenta(json)
                                        respuesta2 = strRespuestatoJson(respuestaTB)
                                        If CInt(respuesta2("codigo").ToString) = 0 Then

                                            objBoleto = respuesta2("respuesta")
                                            ' Tickets are printed only when the reply carries a
                                            ' "venta" property. Otherwise the cashier is told to
                                            ' reprint from the reprint module.
                                            If Not objBoleto.Property("venta") Is Nothing Then
                                                CLImprimir.ImprimeBoletos(respuesta2("respuesta").Item("venta"))

                                                DetenerCargando()
                                                FPuntoVenta_ImprimirMSG.ShowDialog()

                                            Else
                                                DetenerCargando()
                                                ProcesoError(Me, "Es posible que no se concrete la impresión de boletos, por favor vaya al módulo de reimpresión para imprimir los boletos de las ultimas transacciones")
                                            End If

                                        Else
                                            errorServidor = True
                                            metodoError = "insertarVenta (WS)"
                                            Throw New Exception(respuesta2("mensaje").ToString)
                                        End If
                                    End If

                                    Limpiar()
                                    ActualizarPedido()

                                Else
                                    errorServidor = True
                                    metodoError = "reservarBoletos (WS)"
                                    Throw New Exception(Respuesta("mensaje").ToString)
                                End If
                            Else
                                Throw New Exception("Lo sentimos no se pudó realizar la reservación de lugares, intente de nuevo por favor.")
                            End If

                        End If

                        ' Any success, whether or not the order was sold, leaves the retry loop at
                        ' once.
                        Exit Do
                    End If

                    ' This check runs again only after a failed result, and at most three times in all.
                    fallos += 1
                    If fallos < 3 Then exito = PeticionWS(Me)
                Loop While fallos <= 2

                ' After three failed tries, fallos is 3, and the exception below sends the cashier
                ' to the general catch.
                DetenerCargando()
                If fallos = 3 Then
                    Throw New Exception("NO SE PODRA REALIZAR LA OPCION DE PAGO")
                End If

            End If

        Catch ex1 As JsonException

            ErrorTB.clase = "FPuntoVenta"
            ErrorTB.codigoError = 0
            ErrorTB.descripcion = ex1.Message
            ErrorTB.key = ApiKey
            ErrorTB.metodo = "BFinalizar_Click"
            ErrorTB.tipoExcepcion = TipoErrorEnvio.Controlado
            ' json is still encrypted at this point, so it is decrypted before being stored in the
            ' error report.
            ErrorTB.request = Cifrar.Desencriptar_AES(json, Key)
            ErrorTB.response = IIf(Not IsNothing(respuestaTB), Cifrar.Desencriptar_AES(respuestaTB, Key), "")
            ' Unlike the general handler, this one also writes the exception message itself to the
            ' local log.
            Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", ex1.Message)
            If Not IsNothing(Respuesta) Then
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Reserva Lugares: " + Cifrar.Desencriptar_AES(json, Key))
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Reserva Lugares: " + Cifrar.Desencriptar_AES(respuestaTB, Key))
            End If
            If Not IsNothing(respuesta2) Then

                ' After the sale request, json holds it.
                ErrorTB.request = Cifrar.Desencriptar_AES(json, Key)
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Venta: " + Cifrar.Desencriptar_AES(json, Key))
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Venta: " + Cifrar.Desencriptar_AES(respuestaTB, Key))
            End If
            envioError(ErrorTB)
            DetenerCargando()
            ProcesoError(Me, "Lo sentimos no se pudó realizar la reservación de lugares, intente de nuevo por favor.")
        Catch ex As Exception
            ' The report sent to the server always uses codigoError 0. Only the method label and
            ' tipoExcepcion change with errorServidor.
            ErrorTB.clase = "FPuntoVenta"
            ErrorTB.codigoError = 0
            ErrorTB.descripcion = ex.Message
            ErrorTB.key = ApiKey
            ' Example: a rejected sale insert gives "BFinalizar_Click: insertarVenta (WS)" with
            ' tipoExcepcion SP, while a local failure gives just "BFinalizar_Click" with
            ' Controlado.
            ErrorTB.metodo = IIf(errorServidor = True, "BFinalizar_Click: " + metodoError, "BFinalizar_Click")
            ErrorTB.tipoExcepcion = IIf(errorServidor = True, TipoErrorEnvio.SP, TipoErrorEnvio.Controlado)
            ErrorTB.request = Cifrar.Desencriptar_AES(json, Key)
            ErrorTB.response = IIf(Not IsNothing(respuestaTB), Cifrar.Desencriptar_AES(respuestaTB, Key), "")
            If Not IsNothing(Respuesta) Then
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Reserva Lugares: " + Cifrar.Desencriptar_AES(json, Key))
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Reserva Lugares: " + Cifrar.Desencriptar_AES(respuestaTB, Key))
            End If
            If Not IsNothing(respuesta2) Then
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Envío Venta: " + Cifrar.Desencriptar_AES(json, Key))
                Log.GuardarLog(Application.StartupPath, DateTime.Now, Usuario, "ERROR", Me.Name, "ERROR SISTEMA", "Respuesta Venta: " + Cifrar.Desencriptar_AES(respuestaTB, Key))
            End If
            envioError(ErrorTB)
            DetenerCargando()
            ' The exception text is shown to the cashier. This includes the server's own "mensaje"
            ' for rejected requests.
            ProcesoError(Me, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one row's ticket type is "NORMAL". An empty grid returns False.
    ''' Reading Value.ToString requires every checked cell to hold a value.
    ''' </summary>
    Public Function VerificarTiposBoleto() As Boolean
        Dim ExisteNormal As Boolean = False
        For i = 0 To DGVPedido.Rows.Count - 1
            If DGVPedido.Rows(i).Cells("Pedido_VentasBolTip").Value.ToString = "NORMAL" Then
                ExisteNormal = True
                Exit For
            End If
        Next
        Return ExisteNormal
    End Function

    Private Function Reservar(ByVal json As String) As String
        ' Sends the encrypted order string as it is and returns the raw reply string.
        ' BFinalizar_Click parses that reply with strRespuestatoJson.
        Return WSAutenticacion.WebService.reservarBoletos(json)
    End Function

    ''' <summary>
    ''' The order is sent as AES-encrypted JSON under Key. The catch blocks of BFinalizar_Click
    ''' decrypt it with the same Key for their logs.
    ''' </summary>
    Private Function getPedido() As String
        Dim Pedido As PedidoItem()
        Dim Paquetes As PaqueteItem()
        Dim Pedidos As String
        Pedido = getPrePedido()
        Paquetes = getPrePaquete()
        Pedidos = getPedidoJson(Pedido, Paquetes)
        ' The null values of the serialized order are removed before it is encrypted.
        Pedidos = QuitarNulos(Pedidos)
        Return Cifrar.Encriptar_AES(Pedidos, Key)
    End Function

    Private Function getPrePedido() As PedidoItem()
        ' One PedidoItem is made for each distinct combination of the fourteen grouped cells.
        ' Example: three rows with the same event, function, zone, price, cashier and type but
        ' different seats give one PedidoItem with three Boleto entries. The seat, row, subzone
        ' and discount cells are not grouping keys, so rows that differ only in those stay
        ' together.
        Dim query = From BolD As DataGridViewRow In DGVPedido.Rows
                        Group By EventoId = BolD.Cells("Pedido_EventoId").Value,
                        FuncionesId = BolD.Cells("Pedido_FuncionesId").Value,
                        ZonasId = BolD.Cells("Pedido_ZonasId").Value,
                        ZPreciosId = BolD.Cells("Pedido_ZPreciosId").Value,
                        BoleteriasId = BolD.Cells("Pedido_Pedido_BoleteriasId").Value,
                        CajerosId = BolD.Cells("Pedido_CajerosId").Value,
                        PrecioBol = BolD.Cells("Pedido_PrecioReal").Value,
                        CargoSer = BolD.Cells("Pedido_CargoReal").Value,
                        Titulo = BolD.Cells("Pedido_Descripcion").Value,
                        BoletosNumero = BolD.Cells("Pedido_BoletosNumero").Value,
                        NumeroPase = BolD.Cells("Pedido_NumeroPase").Value,
                        VentasBolTip = BolD.Cells("Pedido_VentasBolTip").Value,
                        VentasBolTipTitulo = BolD.Cells("Pedido_VBTTitulo").Value,
                        ReservacionId = BolD.Cells("ReservacionId").Value
                            Into g = Group
                        Select New PedidoItem With {
                        .EventoId = EventoId,
                        .FuncionesId = FuncionesId,
                        .ZonasId = ZonasId,
                        .ZPreciosId = ZPreciosId,
                        .BoleteriasId = BoleteriasId,
                        .CajerosId = CajerosId,
                        .PrecioBol = PrecioBol, .CargoSer = CargoSer,
                        .Titulo = Titulo,
                        .BoletosNumero = BoletosNumero,
                        .NumeroPase = NumeroPase,
                        .CID = IIf(VentasBolTip = "EXPRESS", "100000000100", ""),
                        .VentasBolTip = VentasBolTip,
                        .TipoBoleto = getTipoBoleto(g),
                        .VentasBolTipTitulo = VentasBolTipTitulo,
                        .Concesiones = getConcesion(g),
                        .ReservacionId = ReservacionId,
                        .Total = getCantidad(g, CargoSer, PrecioBol)}
        ' ToArray runs the query at once, so the grid's values are read at the moment the order is
        ' built.
        Return query.ToArray
    End Function

    ''' <summary>
    ''' Los boletos del grupo: tipo, lugar y descuento de cada renglón.
    ''' </summary>
    Private Function getTipoBoleto(ByVal g As IEnumerable(Of DataGridViewRow)) As Boleto()
        ' Makes one Boleto for each row of the group, in the group's row order, so the ticket
        ' count matches the number of grid rows in that group.
        Return (From BolD In g Select New Boleto With {
                    .VentasBolTip = BolD.Cells("Pedido_VentasBolTip").Value,
                    .SubzonaId = BolD.Cells("Pedido_SubzonaId").Value,
                    .FilasId = BolD.Cells("Pedido_FilasId").Value,
                    .LugaresId = BolD.Cells("Pedido_LugaresId").Value,
                    .Lugar = BolD.Cells("Pedido_Lugar").Value,
                    .DescuentosId = BolD.Cells("Pedido_DescuentosId").Value}).ToArray
    End Function

    ''' <summary>
    ''' Los descuentos aplicados en el grupo, con cuántos boletos y cuánto descuenta cada uno.
    ''' </summary>
    Private Function getConcesion(ByVal g As IEnumerable(Of DataGridViewRow)) As Concesion()
        ' Rows with discount id 0 are skipped. The remaining rows are grouped by discount id.
        ' Example: ids 5, 5, 0, 7 with discounts 10, 10, -, 20 give {5, Cantidad 2, Descuento 20}
        ' and {7, 1, 20}.
        Return (From BolD In g Where CInt(BolD.Cells("Pedido_DescuentosId").Value) <> 0
                Group By DescuentosId = CInt(BolD.Cells("Pedido_DescuentosId").Value) Into d = Group
                Select New Concesion With {
                    .DescuentosId = DescuentosId,
                    .Cantidad = d.Count,
                    .Descuento = d.Sum(Function(r) CDbl(r.Cells("Pedido_Descuento").Value))}).ToArray
    End Function

    ''' <summary>
    ''' Importe del grupo: sus subtotales más el cargo por servicio de los tipos que lo pagan.
    ''' </summary>
    Private Function getCantidad(ByVal g As IEnumerable(Of DataGridViewRow), ByVal CargoSer As Object, ByVal PrecioBol As Object) As Double
        ' The total is built from each row's Pedido_SubTotal. Pedido_DescuentoCargo is added only
        ' for rows where PagaCargo is True. Example: two rows with subtotal 100, where only one
        ' pays the charge of 15, give 215.
        Dim Total As Double = 0
        For Each BolD In g
            Total += CDbl(BolD.Cells("Pedido_SubTotal").Value)
            If PagaCargo(BolD) Then
                Total += CDbl(BolD.Cells("Pedido_DescuentoCargo").Value)
            End If
        Next
        Return Total
    End Function

    Private Function getPrePaquete() As PaqueteItem()
        ' The array starts with one empty slot. If no row is a package, the result is a
        ' one-element array whose element is Nothing.
        Dim Paquete(0) As PaqueteItem
        Dim i As Integer = 0
        For Each row In DGVPedido.Rows
            ' Rows with a function id below 1 are taken as packages. For those rows, the EventoId
            ' cell holds the package id.
            If row.Cells("Pedido_FuncionesId").Value < 1 Then
                Dim Bol As New PaqueteItem
                Bol.PaqueteId = row.Cells("Pedido_EventoId").Value
                Bol.Cantidad = row.Cells("Pedido_Cantidad").Value
                ' ReDim Preserve grows the array to i + 1 elements and keeps the earlier packages,
                ' so the first match fills slot 0.
                ReDim Preserve Paquete(i)
                Paquete(i) = Bol
                i += 1

            End If
        Next
        Return Paquete
    End Function

    Private Function getPedidoJson(ByVal Pedido As PedidoItem(), ByVal Paquetes As PaqueteItem()) As String
        Dim ObjPedido As Pedido
        ObjPedido = New Pedido
        ObjPedido.key = ApiKey
        ' Grupo is sent as 1 or 0, depending on pedidosAgrupados.
        ObjPedido.Grupo = IIf(pedidosAgrupados() = True, 1, 0)
        ObjPedido.Boletos = Pedido
        ' The header total is read from TBTotal. Text that does not convert to Single throws, and
        ' that exception reaches the general catch of BFinalizar_Click.
        ObjPedido.Total = CSng(TBTotal.Text)
        ObjPedido.Paquetes = Paquetes
        Return JsonConvert.SerializeObject(ObjPedido)
    End Function

    ''' <summary>
    ''' Clears every zone button from the express tab and resets the second tab's title.
    ''' </summary>
    Sub EliminarControles()
        Try

            Dim ctr As Control
            TCSeleccion.TabPages(1).Text = "Mapa"
            ' The loop walks backward because each Remove shifts later controls down one index. A
            ' forward loop would skip every other control.
            For i = (TPExpress.Controls.Count - 1) To 0 Step -1
                ctr = TPExpress.Controls(i)
                TPExpress.Controls.Remove(ctr)
                ' Each removed control is disposed, so its handle and its Click handler are
                ' released along with it.
                ctr.Dispose()
            Next
        Catch ex As Exception
            ' A failure is shown to the cashier and then reported with empty request and response
            ' fields.
            ProcesoError(Me, "Error: " & ex.Message)


            Dim errores As New EnvioErrores

            errores.clase = "FPuntoVenta"
            errores.codigoError = 0
            errores.descripcion = ex.Message
            errores.key = ApiKey
            errores.metodo = "EliminarControles"
            errores.tipoExcepcion = TipoErrorEnvio.Controlado
            errores.request = ""
            errores.response = ""

            envioError(errores)

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the zone buttons for the selected event and function. Nothing happens unless both
    ''' combo boxes hold a value above zero.
    ''' </summary>
    Private Sub CrearControles()
        Try

            TCSeleccion.TabPages(1).Text = "Mapa"
            If CBEvento.SelectedValue > 0 And CBFuncion.SelectedValue > 0 Then

                Dim cont2 As Integer
                Dim i As Integer
                cont2 = 0
                i = 0

                ' When several rows match, ZonasSelect keeps the Zonas text of the last one. When
                ' none match, it keeps the text from the previous selection. Boton_click later
                ' prices tickets from this same field.
                Dim Rows As DataRow() = DSet.Tables("DTZonas").Select("EventoId='" & CBEvento.SelectedValue & "' AND FuncionesId='" & CBFuncion.SelectedValue & "'")
                For Each r As DataRow In Rows
                    ZonasSelect = r("Zonas").ToString
                Next
                Dim Zonas As JArray = JsonConvert.DeserializeObject(ZonasSelect)

                ' The old buttons are removed only after the new zones JSON has been parsed, so a
                ' parse error leaves the current buttons in place.
                EliminarControles()

                Botones.Left = 0


                ' The loop runs to Zonas.Count inclusive. The extra last pass adds one hidden
                ' button named "BOTON" plus the count, with no zone tag.
                For k = 0 To Zonas.Count
                    If k = Zonas.Count Then
                        Botones = New Button
                        Botones.Left = 0
                        Botones.Height = 100
                        Botones.Width = 150
                        ' The hidden button is placed 150·k + 2 pixels from the left. Example:
                        ' with 4 zones it sits at 602.
                        Botones.Left = (Botones.Width * k) + 2
                        Botones.Text = "BOTON" & k
                        Botones.Name = "BOTON" & k
                        Botones.Visible = False

                        AddHandler Botones.Click, AddressOf Boton_click
                        TPExpress.Controls.Add(Botones)
                    Else
                        Botones = New Button
                        If k <> 0 Then
                            ' Buttons are laid out three per row. Each time the column counter
                            ' reaches 3, it returns to 0 and the top moves down 110 (a height of
                            ' 100 plus a gap of 10). Example: k = 0, 1, 2 sit at left 0, 160 and
                            ' 320 on top 0, and k = 3 starts a new row at top 110, left 0.
                            If (cont2 Mod 3) = 0 Then
                                cont2 = 0
                                i += 110
                            End If
                        End If
                        Botones.Top = i
                        Botones.Height = 100
                        Botones.Width = 150
                        Botones.Left = (Botones.Width + 10) * cont2
                        ' The price shown is the ticket cost plus the service charge, formatted
                        ' with two decimals. Example: 250 + 25 shows "$275.00".
                        Dim costo1 As Decimal = Convert.ToDecimal(CDbl(Zonas(k).Item("ZonasCosBol").ToString) + CDbl(Zonas(k).Item("ZonasCarSer").ToString))
                        Dim costo As String = costo1.ToString("N2")
                        ' When a zone has no "disponibles" entry, Item returns Nothing and
                        ' ToString throws. The button then shows only the alias and the price.
                        Try
                            Botones.Text = Zonas(k).Item("ZonasAli").ToString + vbCr + "$" + costo + vbCr + Zonas(k).Item("disponibles").ToString + " disp. "
                        Catch ex As Exception
                            Botones.Text = Zonas(k).Item("ZonasAli").ToString + vbCr + "$" + costo
                        End Try

                        Botones.Name = Zonas(k).Item("ZonasAli").ToString + k.ToString
                        ' Tag holds the zone's ZonasId token. Boton_click turns it into a string
                        ' and an integer to identify the zone.
                        Botones.Tag = Zonas(k).Item("ZonasId")
                        Botones.Font = New Font("Microsoft Sans Serif", 13)
                        AddHandler Botones.Click, AddressOf Boton_click
                        TPExpress.Controls.Add(Botones)
                        cont2 += 1
                    End If
                Next

            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)


            Dim errores As New EnvioErrores

            errores.clase = "FPuntoVenta"
            errores.codigoError = 0
            errores.descripcion = ex.Message
            errores.key = ApiKey
            errores.metodo = "CrearControles"
            errores.tipoExcepcion = TipoErrorEnvio.Controlado
            errores.request = ""
            errores.response = ""

            envioError(errores)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one NORMAL ticket for the clicked zone and then recomputes the order total. The
    ''' seat-related arguments are passed as "0".
    ''' </summary>
    Private Sub Boton_click(sender As Object, e As EventArgs) Handles Botones.Click

        Try
            Tiempo()

            ' The ticket cost and the service charge are looked up separately in ZonasSelect. Each
            ' lookup parses the zones JSON again, and both depend on ZonasSelect still holding the
            ' zones the button was built from.
            AgregarEvento(CBEvento.SelectedValue, CBFuncion.SelectedValue,
                          CType(sender, Button).Tag.ToString, "0", "0", "0", "0",
                          ObtenerCostoEvento(ZonasSelect, "Costo Boleto", CInt(CType(sender, Button).Tag.ToString)),
                          ObtenerCostoEvento(ZonasSelect, "Cargo Servicio", CInt(CType(sender, Button).Tag.ToString)),
                          CBEvento.SelectedText, "0", "0", "NORMAL", "Boleto Normal", "NORMAL")
            ObtenerTotal()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)


            Dim errores As New EnvioErrores

            errores.clase = "FPuntoVenta"
            errores.codigoError = 0
            errores.descripcion = ex.Message
            errores.key = ApiKey
            errores.metodo = "Boton_click"
            errores.tipoExcepcion = TipoErrorEnvio.Controlado
            errores.request = ""
            errores.response = ""

            envioError(errores)
        End Try
    End Sub
    ''' <summary>
    ''' Scans every zone and returns the last value that matches ZonasId for the requested option.
    ''' An unknown zone or an option other than the two listed returns 0. Example: for "Cargo
    ''' Servicio" with ZonasId 3, the result is that zone's ZonasCarSer.
    ''' </summary>
    Function ObtenerCostoEvento(ByVal Cadena As String, ByVal Opcion As String, ByVal ZonasId As Integer) As Double
        Dim Costo As Double = 0
        ' Cadena must be a JSON array. Any other JSON makes the assignment to JArray fail.
        Dim Zonas As JArray = JsonConvert.DeserializeObject(Cadena)
        For k = 0 To Zonas.Count - 1
            Select Case Opcion
                Case "Costo Boleto"
                    If ZonasId = CInt(Zonas(k).Item("ZonasId").ToString) Then
                        Costo = Convert.ToDouble(Zonas(k).Item("ZonasCosBol").ToString)
                    End If
                Case "Cargo Servicio"
                    If ZonasId = CInt(Zonas(k).Item("ZonasId").ToString) Then
                        Costo = Convert.ToDouble(Zonas(k).Item("ZonasCarSer").ToString)
                    End If
            End Select
        Next
        Return Costo
    End Function
End Class
End Namespace
