' Keeps the order grid of the point-of-sale form in step with its prices and totals. The button
' handlers call Agregar_Quitar, CalcularPrecio and ObtenerTotal in that order. First the
' quantities of the selected DGVPedido lines change, then each line's Pedido_SubTotal is
' recomputed from its event zone price or its DGVPaquete price, and last the summary text boxes
' are rewritten from the grid. The TotalDesc field carries the order's discount across calls:
' removing units subtracts discounts from it on lines that are not CORTESIA or EXCLUSIVO. Each Sub
' catches its own exceptions, shows them through ModPrincipal.ProcesoError and sends an
' EnvioErrores record.
Imports CLJSon

Namespace Punto_Venta
Partial Public Class FPuntoVenta
    Inherits System.Windows.Forms.Form

    Dim ZonasSelect As String

    ''' <summary>
    ''' Order-wide discount that outlives single clicks: CalcularPrecio lowers it on each Quitar
    ''' pass over a qualifying line, and ObtenerTotal copies it into TBDescuento.
    ''' </summary>
    Dim TotalDesc As Double

    ''' <summary>
    ''' Tabla de eventos que LlenarComboEvento entrega al buscador de eventos.
    ''' </summary>
    Friend DataSourceEventos As DataTable


#Region "EVENTOS DE CONTROLES"

    ''' <summary>
    ''' Removes one unit from each selected line; the repricing and the total refresh happen inside
    ''' Agregar_Quitar.
    ''' </summary>
    Private Sub BRestar_Click(sender As Object, e As EventArgs) Handles BRestar.Click
        Try
            Agregar_Quitar("Quitar")
        Catch tryEx As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & tryEx.Message)
            ' Every Catch in this class follows this pattern: the message reaches the user through
            ' ProcesoError, then a record naming the class and method is sent with the API key,
            ' typed as a handled error and with empty request and response.
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = tryEx.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "BRestar_Click"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

    Private Sub BAgregar_Click(sender As Object, e As EventArgs) Handles BAgregar.Click
        Try
        Catch tryEx As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & tryEx.Message)
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = tryEx.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "BAgregar_Click"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

    ''' <summary>
    ''' Opcion "Agregar" adds a unit, and any other value is treated as removal. Only quantity cells
    ''' change here; prices and totals are then recomputed over the same selection.
    ''' </summary>
    Private Sub Agregar_Quitar(Opcion As String)
        Try
            Dim filas As Integer = DGVPedido.Rows.GetRowCount(DataGridViewElementStates.Selected)
            If filas > 0 Then
                For index As Integer = 0 To filas - 1
                    If Opcion = "Agregar" Then

                        ' A line is increased only when its Pedido_FilasId is 0. Lines with any
                        ' other value keep their quantity but are still repriced below.
                        If DGVPedido.Rows(DGVPedido.SelectedRows(index).Index).Cells("Pedido_FilasId").Value = 0 Then
                            DGVPedido.Rows(DGVPedido.SelectedRows(index).Index).Cells("Pedido_Cantidad").Value += 1
                        End If

                    Else
                        ' Quantity never drops below zero: 1 becomes 0 and then stays 0 on later
                        ' clicks. Lines that reach 0 are deleted by CalcularPrecio, not here.
                        If CInt(DGVPedido.Rows(DGVPedido.SelectedRows(index).Index).Cells("Pedido_Cantidad").Value.ToString()) > 0 Then
                            DGVPedido.Rows(DGVPedido.SelectedRows(index).Index).Cells("Pedido_Cantidad").Value = CInt(DGVPedido.Rows(DGVPedido.SelectedRows(index).Index).Cells("Pedido_Cantidad").Value.ToString()) - 1

                        End If
                    End If

                Next
            End If
            ' Must run after the quantity change, since the subtotal reads Pedido_Cantidad, and
            ' before ObtenerTotal, which sums the subtotals.
            CalcularPrecio(Opcion)
            ObtenerTotal()
        Catch trex As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & trex.Message)
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = trex.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "Agregar_Quitar"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

    ''' <summary>
    ''' Reprices each selected line from its current quantity without changing that quantity.
    ''' Calling it twice therefore gives the same subtotal, but on Quitar it subtracts the line's
    ''' discount twice.
    ''' </summary>
    Private Sub CalcularPrecio(Opcion As String)
        Try
            Dim FilasCount = DGVPedido.Rows.GetRowCount(DataGridViewElementStates.Selected)
            If FilasCount > 0 Then
                ' Backwards, so removing a line that reaches zero leaves the lines still to go.
                For UnicaFila As Integer = FilasCount - 1 To 0 Step -1
                    ' Lines with a FuncionesId above 0 are event tickets priced by zone; all other
                    ' lines are packages priced from DGVPaquete.
                    If DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_FuncionesId").Value > 0 Then

                        ' Subtotal is quantity times the ticket unit price, e.g. 3 × 150.00 =
                        ' 450.00. The price is that of the line's own event, function and zone.
                        DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_SubTotal").Value = (CDbl(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_Cantidad").Value) * ObtenerPrecioEvento(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_EventoId").Value, DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_FuncionesId").Value, DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_ZonasId").Value, "Costo Boleto"))

                        ' On Agregar only the service charge text is refreshed; TotalDesc is left
                        ' as it is.
                        If Opcion = "Agregar" Then
                            TBCargoPorServicio.Text = CalcularCargo.ToString("C")
                        Else
                            ' CORTESIA and EXCLUSIVO lines leave TotalDesc unchanged. For other
                            ' lines the whole Pedido_Descuento is taken off on every Quitar pass,
                            ' so a discount of 20.00 removed over three passes lowers TotalDesc by
                            ' 60.00.
                            If (DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_VentasBolTip").Value <> "CORTESIA" And DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_VentasBolTip").Value <> "EXCLUSIVO") Then
                                TBCargoPorServicio.Text = CalcularCargo.ToString("C")
                                TotalDesc -= CDbl(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_Descuento").Value)
                            End If

                            ' Removal happens only at quantity 0. The line's seat is released
                            ' through its Pedido_BanderaBoleto before RemoveAt, because the row's
                            ' cells can no longer be read after it is gone.
                            If CInt(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_Cantidad").Value.ToString()) = 0 Then
                                LimpiarAsiento(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_BanderaBoleto").Value)
                                DGVPedido.Rows.RemoveAt(DGVPedido.SelectedRows(UnicaFila).Index)
                            End If
                        End If

                    Else
                        ' For packages the EventoId cell is the key matched against
                        ' Paquete_PaqueteId. For example, quantity 2 with a Paquete_Precio of 300
                        ' gives 600.
                        DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_SubTotal").Value = (CDbl(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_Cantidad").Value) * ObtenerPrecioPaquete(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_EventoId").Value, "Costo Paquete"))

                        ' Unlike ticket lines, package lines refresh the service charge on both
                        ' Agregar and Quitar, CORTESIA and EXCLUSIVO lines included.
                        TBCargoPorServicio.Text = CalcularCargo.ToString("C")

                        If Opcion = "Agregar" Then
                        Else
                            If (DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_VentasBolTip").Value <> "CORTESIA" And DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_VentasBolTip").Value <> "EXCLUSIVO") Then
                                TotalDesc -= CDbl(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_Descuento").Value)
                            End If
                            If CInt(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_Cantidad").Value.ToString()) = 0 Then
                                LimpiarAsiento(DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_BanderaBoleto").Value)
                                DGVPedido.Rows.RemoveAt(DGVPedido.SelectedRows(UnicaFila).Index)
                            End If
                        End If

                    End If

                Next
            End If
        Catch trEx As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & trEx.Message)
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = trEx.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "CalcularPrecio"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

    Private Sub CalcularPrecioCortesia()
        Try
            Dim FilasCount = DGVPedido.Rows.GetRowCount(DataGridViewElementStates.Selected)
            If FilasCount > 0 Then
                For UnicaFila As Integer = 0 To FilasCount - 1
                    If DGVPedido.Rows(DGVPedido.SelectedRows(UnicaFila).Index).Cells("Pedido_FuncionesId").Value > 0 Then

                    Else

                    End If

                Next
            End If
        Catch trEx As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & trEx.Message)
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = trEx.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "CalcularPrecioCortesia"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

    ''' <summary>
    ''' Scans every DGVPaquete row without stopping at a match, so with duplicate ids the last
    ''' matching row wins. No match, or an unknown Opcion, returns 0.0. The cell text is converted
    ''' to Double on assignment, so a non-numeric price throws to the caller.
    ''' </summary>
    Public Function ObtenerPrecioPaquete(PaqueteId As Integer, Opcion As String) As Double
        ObtenerPrecioPaquete = 0.0
        For index As Integer = 0 To DGVPaquete.Rows.Count - 1
            If CInt(DGVPaquete.Rows(index).Cells("Paquete_PaqueteId").Value.ToString()) = PaqueteId Then
                Select Case Opcion
                    Case "Costo Paquete"
                        ObtenerPrecioPaquete = DGVPaquete.Rows(index).Cells("Paquete_Precio").Value.ToString()
                    Case "Cargo Servicio"
                        ObtenerPrecioPaquete = DGVPaquete.Rows(index).Cells("Paquete_CarSer").Value.ToString()
                    Case Else

                End Select
            End If
        Next
        Return ObtenerPrecioPaquete
    End Function

    ''' <summary>
    ''' Both known options pass Opcion on unchanged, with the zones of the line's own event and
    ''' function. Any other Opcion returns 0.0.
    ''' </summary>
    Public Function ObtenerPrecioEvento(EventoId As Integer, FuncionesId As Integer, ZonasId As Integer, Opcion As String) As Double
        ObtenerPrecioEvento = 0.0
        ' Takes the Zonas text of the first DTZonas row for this event and function, with both ids
        ' written into the filter as quoted values. If no row matches, indexing (0) throws, and
        ' with no Try here the exception reaches the caller's Catch.
        Dim Zonas As String = DSet.Tables("DTZonas").Select("EventoId='" & EventoId & "' AND FuncionesId='" & FuncionesId & "'")(0)("Zonas").ToString
        Select Case Opcion
            Case "Costo Boleto"
                ObtenerPrecioEvento = ObtenerCostoEvento(Zonas, Opcion, ZonasId)
            Case "Cargo Servicio"
                ObtenerPrecioEvento = ObtenerCostoEvento(Zonas, Opcion, ZonasId)
            Case Else

        End Select
        Return ObtenerPrecioEvento
    End Function

    ''' <summary>
    ''' Rebuilds every summary box from the grid and TotalDesc, so it must run after any change to
    ''' lines or discounts. An empty grid gives a subtotal of 0.
    ''' </summary>
    Private Sub ObtenerTotal()
        Try
            Dim pedidos = From DataGridViewRow In DGVPedido.Rows.Cast(Of DataGridViewRow)()
            Dim Total As Double = 0.0

            ' Counts grid lines, not the sum of Pedido_Cantidad: one line with quantity 3 shows 1.
            cantidad_boletos.Text = DGVPedido.Rows.Count 'Obtener el total de boletos del pedido

            ' A discounted line's Pedido_SubTotal already has its discount taken off, so the
            ' discount is added back here and subtracted once, from TBDescuento, below.
            Total = pedidos.Sum(Function(pedido) CDbl(pedido.Cells("Pedido_SubTotal").Value) + CDbl(pedido.Cells("Pedido_Descuento").Value))

            TBSubTotal.Text = (Total).ToString("C")
            TBDescuento.Text = TotalDesc.ToString("C")
            TBCargoPorServicio.Text = CalcularCargo.ToString("C")
            ' Uses the formatted texts written just above, converting them back to numbers, so
            ' those three assignments must stay before this line. Example: subtotal 450.00, charge
            ' 30.00 and discount 50.00 give 430.00.
            TBTotal.Text = (Total + TBCargoPorServicio.Text - TBDescuento.Text).ToString("C")
        Catch trEx As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & trEx.Message)
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = trEx.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "ObtenerTotal"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes whole lines. The current row's quantity sets how many Quitar repricing passes run
    ''' over the whole selection, and then every selected row is removed.
    ''' </summary>
    Private Sub BQuitar_Click(sender As Object, e As EventArgs) Handles BQuitar.Click
        Try
            If DGVPedido.Rows.Count > 0 Then
                Dim FilasCount = DGVPedido.Rows.GetRowCount(DataGridViewElementStates.Selected)
                Dim index As Integer = DGVPedido.CurrentRow.Index
                ' CalcularPrecio leaves quantities untouched, so each pass only repeats the
                ' repricing and the discount subtraction. A current quantity of 3 takes a
                ' qualifying selected line's discount off TotalDesc three times; a quantity of 0
                ' runs no pass.
                For fila As Integer = 1 To DGVPedido.Rows(index).Cells("Pedido_Cantidad").Value.ToString()
                    CalcularPrecio("Quitar")
                Next
                For f As Integer = 0 To FilasCount - 1
                    ' Always index 0: RemoveAt drops the row from SelectedRows, so the next
                    ' selected row moves to the front.
                    LimpiarAsiento(DGVPedido.SelectedRows(0).Cells("Pedido_BanderaBoleto").Value)
                    DGVPedido.Rows.RemoveAt(DGVPedido.SelectedRows(0).Index) 'Esto elimna el pedido del DGV
                Next
            End If
            ' Outside the If, so the summary boxes are rewritten even when the grid was already
            ' empty.
            ObtenerTotal()
        Catch ex As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & ex.Message)
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = ex.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "ObtenerTotal"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the order has lines. On a yes, the grid is emptied first, so
    ''' ActualizarPedido and Limpiar run with no lines left.
    ''' </summary>
    Private Sub BCancelarPedido_Click(sender As Object, e As EventArgs) Handles BCancelarPedido.Click
        Try
            If DGVPedido.Rows.Count > 0 Then
                Dim respuesta As Boolean = ModPrincipal.CLGeneral.MensajePregunta("¿DESEA CANCELAR EL PEDIDO?", Me.Text)
                If respuesta Then
                    TBCargoPorServicio.Text = "0"
                    DGVPedido.Rows.Clear()
                    ActualizarPedido()
                    Limpiar()
                    cantidad_boletos.Text = 0
                End If
            End If

        Catch trEx As Exception
            ModPrincipal.ProcesoError(Me, "Error: " & trEx.Message)
            Dim nuevoError As New CLJSon.EnvioErrores()
            nuevoError.clase = "FPuntoVenta"
            nuevoError.codigoError = 0
            nuevoError.descripcion = trEx.Message
            nuevoError.key = ModPrincipal.ApiKey
            nuevoError.metodo = "BCancelarPedido_Click"
            nuevoError.tipoExcepcion = TipoErrorEnvio.Controlado
            nuevoError.request = ""
            nuevoError.response = ""
            ModPrincipal.envioError(nuevoError)
        End Try
    End Sub

#End Region

End Class
End Namespace
