' Shows the seat map of one event, function, zone and subzone, lets the user click seats into the
' order grid, and drives a digit keypad and two sliding panels. LlenarLugares asks the web service
' for the seats, keeps one row per seat in DGVLugares, then groups them into DGVDiseno with one
' grid row per fila and one cell per seat, tagging row headers with FilasId and cells with
' LugaresId. DGVDiseno_CellClick turns a clicked cell back into those ids through ObtenerFilaLugar
' and adds it to DGVPedido. CargarPedido then paints green the seats already in the order.
' ActualizarPedido must clear and refill the map before CargarPedido, because painting only ever
' adds green. ZonaIdSelect and SubZonaIdSelect, together with the selected event and function,
' decide which order rows belong to the map on screen.
Imports System.Security
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.NetworkInformation
Imports System.Threading
Imports CLLog
Imports CLCargando
Imports CLImprimir
Imports CLCifrado
Imports CLReporte
Imports SearchCustomControl
Namespace Punto_Venta
Partial Public Class FPuntoVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Untyped flag that flips on every TPedido tick to alternate the toggle button's colour. It
    ''' starts as Nothing, which tests False, so the first tick takes the Else branch.
    ''' </summary>
    Dim isActivo
    ''' <summary>
    ''' Width in pixels that BtnToggle_Click takes from the order panel and gives to TCSeleccion. It
    ''' must be set before the first click, because the arithmetic on this untyped field is
    ''' late-bound.
    ''' </summary>
    Dim GBPedidoWidth
    Dim PCalculadoraWidth
    ''' <summary>
    ''' Zone and subzone of the map on screen. The map reload, the seat clicks, the green painting
    ''' and the bulk delete all filter order rows by these two values.
    ''' </summary>
    Dim ZonaIdSelect As Integer
    Dim SubZonaIdSelect As Integer
    ''' <summary>
    ''' Holds "CON CARGO" when the selected function has that type and is blank otherwise. It is set
    ''' in CBFuncion_SelectionChangeCommitted.
    ''' </summary>
    Dim EstatusFuncion As String
    ''' <summary>
    ''' Matches every order row of the shown event, function, zone and subzone against each map cell
    ''' by comparing the row header Tag (FilasId) and the cell Tag (LugaresId), both set by
    ''' LlenarLugares. It only sets cells to green and never restores the status colours, so it has
    ''' to run right after a fresh LlenarLugares.
    ''' </summary>
    Private Sub CargarPedido()
        Try
            'Recorremos el pedido, marcando en el mapa los lugares que ya forman parte del pedido
            If DGVPedido.Rows.Count > 0 Then
                For a = 0 To DGVPedido.Rows.Count - 1
                    'Primero verificamos que el lugar pertenezca al evento, funcion, zona y subzona mostrados
                    If DGVPedido.Rows(a).Cells("Pedido_EventoId").Value = CBEvento.SelectedValue And DGVPedido.Rows(a).Cells("Pedido_FuncionesId").Value = CBFuncion.SelectedValue And DGVPedido.Rows(a).Cells("Pedido_ZonasId").Value = ZonaIdSelect And DGVPedido.Rows(a).Cells("Pedido_SubzonaId").Value = SubZonaIdSelect Then
                        For b = 0 To DGVDiseno.Rows.Count - 1
                            For n = 0 To DGVDiseno.Columns.Count - 1
                                If DGVPedido.Rows(a).Cells("Pedido_FilasId").Value = DGVDiseno.Rows(b).HeaderCell.Tag And DGVPedido.Rows(a).Cells("Pedido_LugaresId").Value = DGVDiseno.Rows(b).Cells(n).Tag Then
                                    ' Green overrides the yellow, red or grey status colour, so a
                                    ' reserved seat that is in the order shows as green.
                                    DGVDiseno.Rows(b).Cells(n).Style.BackColor = Color.FromArgb(125, 235, 170)
                                End If
                            Next
                        Next

                    End If
                Next

            End If
        Catch ex As Exception
            ' The message is shown on the form and also sent through envioError, tagged with class
            ' and method name. Request and response are left empty.
            ProcesoError(Me, "Error: " + ex.Message)
            Dim objErrores As New CLJSon.EnvioErrores
            objErrores.clase = "FPuntoVenta"
            objErrores.codigoError = 0
            objErrores.descripcion = ex.Message
            objErrores.key = ApiKey
            objErrores.metodo = "CargarPedido"
            objErrores.tipoExcepcion = TipoErrorEnvio.Controlado
            objErrores.request = ""
            objErrores.response = ""
            envioError(objErrores)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the seat in DGVLugares whose Fila text joined to its seat label equals FilaLugar. For
    ''' example, Fila "B" and LugaresLug "7" give "B7". Rows with status OFF are skipped, and the
    ''' first match in DGVLugares order wins. "FILA" returns that row's FilasId and "LUGAR" its
    ''' LugaresId. No match or any other Opcion returns 0.
    ''' </summary>
    Function ObtenerFilaLugar(ByVal FilaLugar As String, ByVal Opcion As String) As Integer
        Dim Resultado As Integer = 0
        Select Case Opcion
            Case "FILA"    'Buscamos en el datagrid de los lugares el TAG dentro de los valores y obtenemos el lugar
                For a = 0 To DGVLugares.Rows.Count - 1
                    If FilaLugar = DGVLugares.Rows(a).Cells("Fila").Value.ToString() + DGVLugares.Rows(a).Cells("LugaresLug").Value.ToString() And Not DGVLugares.Rows(a).Cells("LugaresStatus").Value.ToString = "OFF" Then
                        Resultado = (DGVLugares.Rows(a).Cells("FilasId").Value)
                        Exit For
                    End If
                Next
            Case "LUGAR"
                For a = 0 To DGVLugares.Rows.Count - 1
                    If FilaLugar = DGVLugares.Rows(a).Cells("Fila").Value.ToString() + DGVLugares.Rows(a).Cells("LugaresLug").Value.ToString() And Not DGVLugares.Rows(a).Cells("LugaresStatus").Value.ToString = "OFF" Then
                        Resultado = (DGVLugares.Rows(a).Cells("LugaresId").Value)
                        Exit For
                    End If
                Next
        End Select

        Return Resultado
    End Function
    ''' <summary>
    ''' Oculta la cuadrícula de lugares y sus botones, y vuelve a mostrar el mapa.
    ''' </summary>
    Private Sub OcultarGridEvento()
        DGVDiseno.Visible = False
        BRegresar.Visible = False
        BMas.Visible = False
        BMenos.Visible = False
        BBorrarSeleccion.Visible = False
        PanelCanvas.Visible = True
    End Sub

    ''' <summary>
    ''' Columns of DGVDiseno are dropped so LlenarLugares can rebuild them for the new widest row.
    ''' DGVLugares keeps its columns, which is why LlenarLugares only creates them when the count is
    ''' zero.
    ''' </summary>
    Private Sub LimpiarGridDiseño()
        DGVDiseno.Rows.Clear()
        DGVDiseno.Columns.Clear()
        DGVLugares.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Pide al web service los lugares de una subzona y los pone en DGVLugares y en la cuadrícula
    ''' DGVDiseno: un renglón por fila (HeaderCell.Tag = FilasId) y una celda por lugar
    ''' (Tag = LugaresId). Libre en gris, RESERVADO en amarillo, vendido en rojo, OFF sin lugar.
    ''' </summary>
    Private Sub LlenarLugares(EventoId As Integer, FuncionesId As Integer, ZonasId As Integer, SubzonaId As Integer)
        ' The request is the api key plus the four ids, serialized to JSON and AES-encrypted with
        ' Key before the call to getLugares. A nonzero "codigo" throws with the service's
        ' "mensaje", which the caller's Catch shows.
        Dim Peticion As String = JsonConvert.SerializeObject(New With {.key = ApiKey, EventoId, FuncionesId, ZonasId, SubzonaId})
        Dim Resultado As JObject = strRespuestatoJson(WSAutenticacion.WebService.getLugares(Cifrar.Encriptar_AES(Peticion, Key)))
        If CInt(Resultado("codigo").ToString) <> 0 Then
            Throw New Exception(Resultado("mensaje").ToString)
        End If

        ' Columns are created on the first load only, and later loads reuse them. Every value is
        ' stored as text, so readers convert back with CInt or ToString.
        If DGVLugares.Columns.Count = 0 Then
            For Each Columna As String In {"Fila", "LugaresLug", "LugaresStatus", "FilasId", "LugaresId"}
                DGVLugares.Columns.Add(Columna, Columna)
            Next
        End If
        For Each Lugar In Resultado("respuesta")("Lugares")
            DGVLugares.Rows.Add(Lugar("Fila").ToString, Lugar("LugaresLug").ToString, Lugar("LugaresStatus").ToString, Lugar("FilasId").ToString, Lugar("LugaresId").ToString)
        Next

        ' Groups the seat rows by the (FilasId, Fila) pair, in order of first appearance, and
        ' keeps the service's seat order inside each group. For example, row A with 10 seats and
        ' row B with 12 give Filas = 2 and Columnas = 12.
        Dim FilasMapa = (From r As DataGridViewRow In DGVLugares.Rows Group By FilasId = r.Cells("FilasId").Value, Fila = r.Cells("Fila").Value Into Lugares = Group).ToList
        Filas = FilasMapa.Count
        ' The If avoids calling Max on an empty list, which would throw when the subzone has no
        ' seats.
        Columnas = If(Filas = 0, 0, FilasMapa.Max(Function(f) f.Lugares.Count))
        For c = 1 To Columnas
            DGVDiseno.Columns.Add("C" & c, "")
        Next
        For Each FilaMapa In FilasMapa
            ' Rows.Add() returns the index of the new empty row, which is used to fetch the row
            ' itself.
            Dim Renglon As DataGridViewRow = DGVDiseno.Rows(DGVDiseno.Rows.Add())
            Renglon.HeaderCell.Value = FilaMapa.Fila
            ' The header shows the Fila text, which CellClick uses to build the lookup key. The
            ' Tag holds FilasId, which CargarPedido matches against the order.
            Renglon.HeaderCell.Tag = FilaMapa.FilasId
            ' A seat's cell is its position in the service list, not its seat number. Shorter rows
            ' leave trailing cells with no value and no Tag, as in row A's cells 10 and 11 in the
            ' example above.
            For c = 0 To FilaMapa.Lugares.Count - 1
                Dim Lugar As DataGridViewRow = FilaMapa.Lugares(c)
                Select Case Lugar.Cells("LugaresStatus").Value.ToString
                    Case "OFF"
                        Renglon.Cells(c).Style.BackColor = Color.White
                    Case "RESERVADO"
                        Renglon.Cells(c).Style.BackColor = Color.Yellow
                    Case "VENDIDO"
                        Renglon.Cells(c).Style.BackColor = Color.IndianRed
                    Case Else
                        Renglon.Cells(c).Style.BackColor = Color.FromArgb(236, 236, 236)
                End Select
                ' OFF seats get a white cell with no value or Tag, so clicks on them stop at
                ' CellClick's first guard.
                If Lugar.Cells("LugaresStatus").Value.ToString <> "OFF" Then
                    Renglon.Cells(c).Value = Lugar.Cells("LugaresLug").Value
                    Renglon.Cells(c).Tag = Lugar.Cells("LugaresId").Value
                End If
            Next
        Next
        ' Applies the current zoom to the new columns and rows.
        TamañoAsientos()
    End Sub

    ''' <summary>
    ''' Aplica a la cuadrícula de lugares el tamaño de celda TamTot y de letra TamTotFuente.
    ''' </summary>
    Private Sub TamañoAsientos()
        DGVDiseno.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", TamTotFuente)
        For Each Columna As DataGridViewColumn In DGVDiseno.Columns
            Columna.Width = TamTot
        Next
        For Each Renglon As DataGridViewRow In DGVDiseno.Rows
            Renglon.Height = TamTot
        Next
    End Sub

    ''' <summary>
    ''' Each click grows the cell by TamCelda and the font by TamFuenteCelda, with no upper limit.
    ''' </summary>
    Private Sub BMas_Click(sender As Object, e As EventArgs) Handles BMas.Click
        TamTot += TamCelda
        TamTotFuente += TamFuenteCelda
        TamañoAsientos()
    End Sub

    Private Sub BMenos_Click(sender As Object, e As EventArgs) Handles BMenos.Click
        ' Shrinks only while TamTot is larger than TamCelda + TamFuenteCelda. For example, with
        ' TamCelda 10 and TamFuenteCelda 2, a TamTot of 14 passes the test and drops to 4, while
        ' 12 stays.
        If TamTot > TamCelda + TamFuenteCelda Then
            TamTot -= TamCelda
            TamTotFuente -= TamFuenteCelda
            TamañoAsientos()
        End If
    End Sub

    ''' <summary>
    ''' Un lugar libre o RESERVADO entra al pedido como un renglón; uno vendido o que ya está en el
    ''' pedido no hace nada.
    ''' </summary>
    Private Sub DGVDiseno_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVDiseno.CellClick
        Try
            ' Header clicks have index -1. Cells without a Tag are OFF seats or padding past the
            ' end of a short row.
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse DGVDiseno.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag Is Nothing Then Exit Sub
            ' Rebuilds the same "fila + seat label" key that ObtenerFilaLugar searches for, such
            ' as "B" & "7" = "B7".
            Dim Lugar As String = DGVDiseno.Rows(e.RowIndex).HeaderCell.Value.ToString & DGVDiseno.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
            Dim FilasId As Integer = ObtenerFilaLugar(Lugar, "FILA")
            Dim LugaresId As Integer = ObtenerFilaLugar(Lugar, "LUGAR")
            ' Looks up the seat's status by LugaresId, converting the stored text with CInt.
            ' FirstOrDefault gives Nothing when no row matches.
            Dim Estatus As String = (From r As DataGridViewRow In DGVLugares.Rows Where CInt(r.Cells("LugaresId").Value) = LugaresId Select Status = r.Cells("LugaresStatus").Value.ToString).FirstOrDefault
            ' A seat counts as already ordered when event, function, FilasId and LugaresId all
            ' match; zone and subzone are not compared here.
            Dim EnPedido As Boolean = DGVPedido.Rows.Cast(Of DataGridViewRow).Any(Function(r) r.Cells("Pedido_EventoId").Value = CBEvento.SelectedValue And r.Cells("Pedido_FuncionesId").Value = CBFuncion.SelectedValue And r.Cells("Pedido_FilasId").Value = FilasId And r.Cells("Pedido_LugaresId").Value = LugaresId)
            ' Sold seats and seats already in the order are ignored. RESERVADO seats go through,
            ' and their status is passed to AgregarEvento.
            If EnPedido Or Estatus = "VENDIDO" Then Exit Sub

            Tiempo()
            ' The keypad goes back to "0" before the order row is built. Ticket cost and service
            ' charge come from ObtenerCostoEvento for the selected zone, and the grid row and
            ' column indexes go into the order row.
            LimpiarCalculadora()
            AgregarEvento(CBEvento.SelectedValue, CBFuncion.SelectedValue, ZonaIdSelect, SubZonaIdSelect, FilasId, LugaresId, Lugar,
                          ObtenerCostoEvento(ZonasSelect, "Costo Boleto", ZonaIdSelect), ObtenerCostoEvento(ZonasSelect, "Cargo Servicio", ZonaIdSelect),
                          CBEvento.SelectedText, e.RowIndex, e.ColumnIndex, "NORMAL", "Boleto Normal", Estatus)
            ' The map is painted again so the new seat turns green, then the totals are
            ' recalculated.
            CargarPedido()
            ObtenerTotal()
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Quita del pedido los lugares de la subzona mostrada y vuelve a pintar la cuadrícula.
    ''' </summary>
    Private Sub BBorrarSeleccion_Click(sender As Object, e As EventArgs) Handles BBorrarSeleccion.Click
        Try
            ' The loop runs backwards so RemoveAt does not shift rows that are still to be
            ' checked. Going forwards over rows 0–3, removing row 1 would move old row 2 into
            ' index 1 and skip it.
            For i = DGVPedido.Rows.Count - 1 To 0 Step -1
                Dim Renglon As DataGridViewRow = DGVPedido.Rows(i)
                If Renglon.Cells("Pedido_EventoId").Value = CBEvento.SelectedValue And Renglon.Cells("Pedido_FuncionesId").Value = CBFuncion.SelectedValue And Renglon.Cells("Pedido_ZonasId").Value = ZonaIdSelect And Renglon.Cells("Pedido_SubzonaId").Value = SubZonaIdSelect Then
                    ' The row's discount comes off TotalDesc before the row is deleted, keeping
                    ' the running discount in step with the remaining rows.
                    TotalDesc -= CDbl(Renglon.Cells("Pedido_Descuento").Value)
                    DGVPedido.Rows.RemoveAt(i)
                End If
            Next
            ' Reloads the map from the service, so freed seats lose their green, and then
            ' recalculates the totals.
            ActualizarPedido()
            ObtenerTotal()
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
        End Try
    End Sub

    Private Sub BRegresar_Click(sender As Object, e As EventArgs) Handles BRegresar.Click
        Try
            'Evento ejecutado al hacer clic en el boton regresar para ocultar el mapa y mostrar la lista de eventos
            OcultarGridEvento()
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
            Dim objErrores As New CLJSon.EnvioErrores
            objErrores.clase = "FPuntoVenta"
            objErrores.codigoError = 0
            objErrores.descripcion = ex.Message
            objErrores.key = ApiKey
            objErrores.metodo = "BRegresar_Click"
            objErrores.tipoExcepcion = TipoErrorEnvio.Controlado
            objErrores.request = ""
            objErrores.response = ""
            envioError(objErrores)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing while the map is hidden. Otherwise it clears both grids, fetches fresh statuses
    ''' and repaints order seats, in that order, because CargarPedido cannot undo green.
    ''' </summary>
    Private Sub ActualizarPedido()
        'Limpiamos la selección previa en el DGVDiseño.
        If DGVDiseno.Visible Then
            LimpiarGridDiseño()
            'Actualizamos el mapa en DGVDiseño. 
            LlenarLugares(CBEvento.SelectedValue, CBFuncion.SelectedValue, ZonaIdSelect, SubZonaIdSelect)
            'Cargamos las ventas en el mapa. 
            CargarPedido()
        End If
    End Sub
    ''' <summary>
    ''' Works on DGVPedido's current row, and only when the map is visible and that row's event,
    ''' function, zone and subzone are the ones shown. It restores the seat's colour at the stored
    ''' Fila and Columna grid indexes: yellow for RESERVADO and the free grey otherwise. With no
    ''' current row, the access throws and is reported by the Catch.
    ''' </summary>
    Private Sub LimpiarAsiento(BanderaBoleto As String)
        Try
            If DGVDiseno.Visible AndAlso CBEvento.SelectedValue = DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Pedido_EventoId").Value.ToString And CBFuncion.SelectedValue = DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Pedido_FuncionesId").Value.ToString And DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Pedido_ZonasId").Value.ToString = ZonaIdSelect And DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Pedido_SubZonaId").Value.ToString = SubZonaIdSelect Then
                If (BanderaBoleto = "RESERVADO") Then
                    DGVDiseno.Rows(DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Fila").Value).Cells.Item(DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Columna").Value).Style().BackColor = Color.Yellow
                Else
                    DGVDiseno.Rows(DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Fila").Value).Cells.Item(DGVPedido.Rows(DGVPedido.CurrentRow.Index).Cells("Columna").Value).Style().BackColor = Color.FromArgb(236, 236, 236)
                End If

            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
            Dim objErrores As New CLJSon.EnvioErrores
            objErrores.clase = "FPuntoVenta"
            objErrores.codigoError = 0
            objErrores.descripcion = ex.Message
            objErrores.key = ApiKey
            objErrores.metodo = "ActualizarPedido"
            objErrores.tipoExcepcion = TipoErrorEnvio.Controlado
            objErrores.request = ""
            objErrores.response = ""
            envioError(objErrores)
        End Try
    End Sub

    ''' <summary>
    ''' Any committed function choice resets the keypad. A positive id sends the user back from the
    ''' map, because its seats belong to the previous function.
    ''' </summary>
    Private Sub CBFuncion_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CBFuncion.SelectionChangeCommitted
        Try
            'Limpiamos la calculadora antes de hacer consulta de las funciones
            LimpiarCalculadora()
            If CBFuncion.SelectedValue > 0 Then
                BRegresar_Click(0, e) 'Necesitamos reiniciarel el mapa, puede que haya cambiado de una funcion a otra
                'Consultamos el tipo de funcion y mnotamos los controles correspondientes
                For Each J As DataRow In DSet.Tables("DTFuncion").Select("EventoId='" & CBEvento.SelectedValue & "' AND FuncionesId='" & CBFuncion.SelectedValue & "'")
                    If (J("FuncionesTip").ToString() = "CON CARGO") Then
                        EstatusFuncion = J("FuncionesTip").ToString
                        CrearControles()
                    Else
                        EstatusFuncion = ""
                        EliminarControles()
                    End If

                    TBDescripcion.Text = J("FuncionesInfo").ToString


                Next
            Else
                ' A non-positive function id also removes the extra controls.
                EliminarControles()
            End If

        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
            Dim objErrores As New CLJSon.EnvioErrores
            objErrores.clase = "FPuntoVenta"
            objErrores.codigoError = 0
            objErrores.descripcion = ex.Message
            objErrores.key = ApiKey
            objErrores.metodo = "CBFuncion_SelectionChangeCommitted"
            objErrores.tipoExcepcion = TipoErrorEnvio.Controlado
            objErrores.request = ""
            objErrores.response = ""
            envioError(objErrores)
        End Try
    End Sub
    ''' <summary>
    ''' "&gt;&gt;" means the order panel is open. Clicking takes GBPedidoWidth from it, gives the
    ''' same width to TCSeleccion, moves the button by that amount and starts the blink timer. The
    ''' other branch reverses all of this and stops the timer.
    ''' </summary>
    Private Sub BtnToggle_Click(sender As Object, e As EventArgs) Handles BtnToggle.Click
        'Al hacer clic en el botón de despliegue de pedido, las controles se ajustarán. 
        If BtnToggle.Text = ">>" Then
            BtnToggle.Text = "<<"
            GBPedido.Width -= GBPedidoWidth
            TCSeleccion.Width += GBPedidoWidth
            BtnToggle.Location = New Drawing.Point(BtnToggle.Location.X + GBPedidoWidth, BtnToggle.Location.Y)
            TPedido.Enabled = True

        Else
            GBPedido.Width += GBPedidoWidth
            TCSeleccion.Width -= GBPedidoWidth
            BtnToggle.Location = New Drawing.Point(BtnToggle.Location.X - GBPedidoWidth, BtnToggle.Location.Y)
            BtnToggle.Text = ">>"
            TPedido.Enabled = False
            BtnToggle.BackColor = Color.FromArgb(237, 237, 237)
        End If
    End Sub

    ''' <summary>
    ''' "Ocultar" collapses the keypad panel only when it is open, and any other value opens it only
    ''' when its width is 0. Repeated calls therefore do not move or resize twice. Errors are
    ''' swallowed.
    ''' </summary>
    Private Sub VisualizarCalculadora(Opcion As String)
        Try
            'Al hacer clic en el botón de calculadora, las controles se ajustarán. 
            Select Case Opcion
                Case "Ocultar"
                    If PCalculadora.Width > 0 Then
                        TCSeleccion.Width += PCalculadoraWidth
                        ' Left edge 12 when the keypad is hidden and 188 when it is shown, so
                        ' TCSeleccion sits next to the panel.
                        TCSeleccion.Location = New Drawing.Point(12, TCSeleccion.Location.Y)
                        PCalculadora.Width -= PCalculadoraWidth
                    End If

                Case Else
                    If PCalculadora.Width = 0 Then
                        PCalculadora.Width += PCalculadoraWidth
                        TCSeleccion.Location = New Drawing.Point(188, TCSeleccion.Location.Y)
                        TCSeleccion.Width -= PCalculadoraWidth
                    End If
            End Select

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Alternates green and grey on each tick while the order has rows and its panel is collapsed.
    ''' Otherwise it sets the button white and stops the timer until the next collapse.
    ''' </summary>
    Private Sub TPedido_Tick(sender As Object, e As EventArgs) Handles TPedido.Tick
        'Hacemos parpadear el botón del pedido mientras el pedido está oculto y tiene lugares
        If DGVPedido.RowCount > 0 And GBPedido.Width <= 0 Then
            If isActivo Then
                isActivo = False
                BtnToggle.BackColor = Color.FromArgb(21, 231, 112)
            Else
                BtnToggle.BackColor = Color.FromArgb(237, 237, 237)
                isActivo = True
            End If
        Else
            BtnToggle.BackColor = Color.White
            TPedido.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each digit button passes the current display and its own caption to Calculadora and shows
    ''' the result. If Calculadora throws, the display keeps its old text.
    ''' </summary>
    Private Sub B1_Click(sender As Object, e As EventArgs) Handles B1.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B1.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub B2_Click(sender As Object, e As EventArgs) Handles B2.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B2.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub B3_Click(sender As Object, e As EventArgs) Handles B3.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B3.Text)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub B4_Click(sender As Object, e As EventArgs) Handles B4.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B4.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub B5_Click(sender As Object, e As EventArgs) Handles B5.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B5.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub B6_Click(sender As Object, e As EventArgs) Handles B6.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B6.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub B7_Click(sender As Object, e As EventArgs) Handles B7.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B7.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub B8_Click(sender As Object, e As EventArgs) Handles B8.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B8.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub B9_Click(sender As Object, e As EventArgs) Handles B9.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B9.Text)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same digit handling as B1–B9, using B0's caption.
    ''' </summary>
    Private Sub B0_Click(sender As Object, e As EventArgs) Handles B0.Click
        Try
            TBNumero.Text = Calculadora(TBNumero.Text, B0.Text)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BLimpiar_Click(sender As Object, e As EventArgs) Handles BLimpiar.Click
        Try
            LimpiarCalculadora()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' "0" is the empty keypad value, used here and before every seat is added to the order.
    ''' </summary>
    Private Sub LimpiarCalculadora()
        Try
            TBNumero.Text = "0"
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CBEvento2_KeyUp(sender As Object, e As KeyEventArgs) Handles CBEvento2.KeyUp

    End Sub

    Private Sub CBEvento2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CBEvento2.SelectionChangeCommitted
        Try


        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
        End Try
    End Sub
End Class
End Namespace
