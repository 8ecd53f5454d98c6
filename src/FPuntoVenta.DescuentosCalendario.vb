' Computes ticket-price and service-charge discounts for the point-of-sale order, wires event and
' function selection, and validates scanned tickets. Both discount functions read matching rows of
' DTDescuentos by event, function (0 matches any function) and discount id, and add to the shared
' form totals TotalDesc and TotalDescCargo. CalcularCargo then sums the discounted charge stored
' in each order-grid row. Choosing an event refills CBFuncion, then either resets the calendar
' list or auto-commits a lone function. Ticket scanning shows the BWCargando loading indicator
' around the server call and reports failures through EnvioErrores.
Imports CLCifrado
Imports CLCargando
Imports CLJSon
Imports CLWebService
Imports System.IO.Ports
Imports CLGeneral
Imports System.ComponentModel
Imports CLImprimir
Imports CLPuntoVenta
Imports CLTerminal

Namespace Punto_Venta
Partial Public Class FPuntoVenta
    Inherits System.Windows.Forms.Form

    Private Sub BWCargando_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Try
            BWCargando.CancelAsync()
            BWCargando.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The text is stored before the worker starts so the worker can show it; a RunWorkerAsync call
    ''' while the worker is still busy throws and is silently ignored.
    ''' </summary>
    Private Sub IniciarCargando(ByVal Texto As String)
        Try
            TextoCargando = Texto

            BWCargando.RunWorkerAsync()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The close goes through Invoke so it runs on the thread that owns the Cargando form.
    ''' </summary>
    Private Sub DetenerCargando()
        Try
            BWCargando.CancelAsync()
            Cargando.Invoke(New MethodInvoker(AddressOf Cargando.Close))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the discount amount and writes the discounted subtotal to SubTotalDesc. For example,
    ''' SubTotal 300 with Cantidad 3 gives Unitario 100; EFECTIVO 20 yields SubTotalDesc 240 and a
    ''' discount of 60, while PORCENTAJE 10 yields 270 and 30. Each matching row overwrites the
    ''' previous result, so only the last one counts. With no matching row it returns 0 and leaves
    ''' SubTotalDesc untouched. Cantidad must be nonzero when SubTotal is positive.
    ''' </summary>
    Public Function ObtenerDescuentoPrecio(ByVal EventoId As Integer, ByVal FuncionesId As Integer, ByVal DescuentosId As Integer,
                                           ByVal SubTotal As Double, ByVal Cantidad As Integer, ByRef SubTotalDesc As Double) As Double
        Dim TotalDescCalculado As Double = 0
        If SubTotal > 0 Then
            Dim Unitario As Double = (SubTotal / Cantidad)
            Dim Descuentos() As DataRow =
                DSet.Tables("DTDescuentos").Select("EventoId=" & EventoId & " AND (FuncionesId=0 OR FuncionesId=" & FuncionesId & ") AND DescuentosId=" & DescuentosId)
            'Para descuentos
            For Each D As DataRow In Descuentos
                Select Case D("DescuentosPat")
                    Case "EFECTIVO"
                        TotalDescCalculado = SubTotal - (Unitario - D("DescuentosCan")) * Cantidad
                        SubTotalDesc = (Unitario - D("DescuentosCan")) * Cantidad

                    Case "PORCENTAJE"
                        TotalDescCalculado = SubTotal - (Unitario - ((Unitario * (D("DescuentosCan") / 100)))) * Cantidad
                        SubTotalDesc = (Unitario - ((Unitario * (D("DescuentosCan") / 100)))) * Cantidad

                End Select
            Next

            ' The running total gets the value rounded to two decimals, but the caller receives
            ' the unrounded figure.
            TotalDesc += CDbl(RedondearDecimales(TotalDescCalculado, 2))
        End If

        Return TotalDescCalculado
    End Function

    ''' <summary>
    ''' Unlike ObtenerDescuentoPrecio, this returns the charge still payable, not the amount taken
    ''' off. For example, Cargo 15 and Cantidad 2 give 20 with EFECTIVO 5, and 24 with PORCENTAJE
    ''' 20.
    ''' </summary>
    Public Function ObtenerDescuentoCargo(ByVal EventoId As Integer, ByVal FuncionesId As Integer, ByVal DescuentosId As Integer,
                                           ByVal Cargo As Double, ByVal Cantidad As Integer, ByRef SubTotalDesc As Double) As Double
        Dim TotalDescCalculado As Double = 0
        If Cargo > 0 Then
            Dim Descuentos() As DataRow =
                DSet.Tables("DTDescuentos").Select("EventoId=" & EventoId & " AND (FuncionesId=0 OR FuncionesId=" & FuncionesId & ") AND DescuentosId=" & DescuentosId)
            'Para descuentos
            For Each D As DataRow In Descuentos
                ' The flag must be exactly lowercase "si"; any other value keeps the full charge.
                If D("DescuentoCargo") = "si" Then
                    Select Case D("DescuentosPat")
                        Case "EFECTIVO"
                            TotalDescCalculado = (Cargo - D("DescuentosCan")) * Cantidad

                        Case "PORCENTAJE"
                            TotalDescCalculado = (Cargo - ((Cargo * (D("DescuentosCan") / 100)))) * Cantidad
                    End Select
                Else
                    ' Without a charge discount, the full Cargo comes back for every ticket.
                    TotalDescCalculado = Cargo * Cantidad
                End If
            Next

            ' This accumulation is not rounded, unlike TotalDesc.
            TotalDescCargo += TotalDescCalculado
        End If

        Return TotalDescCalculado
    End Function

    ''' <summary>
    ''' Adds the stored discounted charge of every row that pays a charge; an empty grid yields 0.
    ''' </summary>
    Public Function CalcularCargo() As Double
        Dim TotalCargos As Double = 0
        If (DGVPedido.Rows.Count > 0) Then
            For I As Integer = 0 To (DGVPedido.Rows.Count - 1)
                If PagaCargo(DGVPedido.Rows(I)) Then
                    TotalCargos = TotalCargos + CDbl(DGVPedido.Rows(I).Cells("Pedido_DescuentoCargo").Value)
                End If
            Next
        End If
        Return TotalCargos
    End Function

    Private Function PagaCargo(Renglon As DataGridViewRow) As Boolean
        ' The comparison is case-sensitive, and the cell value must not be Nothing because
        ' ToString is called on it.
        Return Not {"EXCLUSIVO", "CORTESIA", "RESERVADO"}.Contains(Renglon.Cells("Pedido_VentasBolTip").Value.ToString)
    End Function

    ''' <summary>
    ''' Math.Round rounds midpoints to even by default. The result is formatted in the current
    ''' culture, so CDbl parses it back correctly on the same machine.
    ''' </summary>
    Public Function RedondearDecimales(ByVal valor As Double, ByVal decimales As Integer) As String
        Return Math.Round(valor, decimales).ToString()
    End Function

    ''' <summary>
    ''' obtiene el estatus de agrupar compras de lugares en el prepedido
    ''' </summary>
    Private Function pedidosAgrupados() As Boolean
        ' Each item overwrites the result, so only the last item's quantity decides it; an empty
        ' prepedido returns False.
        For Each item As PedidoItem In getPrePedido()
            pedidosAgrupados = item.Cantidad > 1
        Next
    End Function

    Private Sub CBEvento_ListBoxSelectedChanged(sender As Object, e As EventArgs) Handles CBEvento.ListBoxSelectedChanged
        Try
            CBFuncion.DataSource = LlenarComboFuncion(DSet.Tables("DTFuncion"), CInt(CBEvento.SelectedValue)).DataSource
            CBFuncion.DisplayMember = "FuncionesTexto"
            CBFuncion.ValueMember = "FuncionesId"

            EliminarControles()
            TCSeleccion.SelectTab(TPExpress)

            ' In calendar mode the function list drives selection; otherwise, with exactly two
            ' entries, index 1 is chosen and committed as if the user had picked it.
            If verCalendario() Then
                If CBFuncion.Items.Count = 1 And Not ObjListFn Is Nothing Then
                    ObjListFn.Clear()
                End If
            Else
                If CBFuncion.Items.Count = 2 Then
                    CBFuncion.SelectedIndex = 1

                    Me.CBFuncion_SelectionChangeCommitted(0, e)
                End If
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub CBEvento_ListboxKeyup(sender As Object, e As KeyEventArgs) Handles CBEvento.ListboxKeyup
        If e.KeyCode = Keys.Enter Then
            ' The handler only re-runs when an event is actually selected.
            If Not CBEvento.SelectedValue = Nothing Then
                CBEvento_ListBoxSelectedChanged(sender, e)
            End If
        End If
    End Sub

    Private Sub IMPBOLDUROSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IMPBOLDUROSToolStripMenuItem.Click
        Try
            Dim BDuros As New FPuntoVenta_CantBoletosDuros(ApiKey, DSet)
            BDuros.ShowDialog()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a calendar list exists and holds entries after being filled; with two
    ''' entries, index 1 is chosen in both the list and the combo.
    ''' </summary>
    Public Function llenarComboFuncionesCalendario(funciones As DataView) As Boolean
        If funciones Is Nothing Then
            cleanFunctions()
        Else
            CBFuncion.DataSource = funciones
            CBFuncion.DisplayMember = "FuncionesTexto"
            CBFuncion.ValueMember = "FuncionesId"
            If Not ObjListFn Is Nothing Then
                ObjListFn.setFunciones(funciones)
                EliminarControles()
                TCSeleccion.SelectTab(TPExpress)
                If ObjListFn.getCount() = 2 Then
                    ObjListFn.defaultPosition(1)
                    CBFuncion.SelectedIndex = 1
                    CBFuncion_SelectionChangeCommitted(0, New EventArgs())
                End If
                Return ObjListFn.getCount() > 0
            End If
        End If
        ' Either no functions were given or there is no calendar list to fill.
        Return False
    End Function

    Public Sub seleccionarFuncion(id As Object)
        CBFuncion.SelectedValue = id
        ' Setting SelectedValue in code does not raise SelectionChangeCommitted, so the handler is
        ' called directly.
        CBFuncion_SelectionChangeCommitted(0, New EventArgs())
    End Sub

    ''' <summary>
    ''' The number is validated locally before any server call. The loading indicator covers only
    ''' the access request, and Finally closes it on both success and failure. On failure, the
    ''' request and serialized response are sent to the error report before the message is shown.
    ''' </summary>
    Private Sub escanearBoleto(ByRef numeroBoleto As String)
        Dim ticket As New ActionEscanear(numeroBoleto.Trim(), ApiKey)
        If ticket.validarBoleto() Then
            Try
                IniciarCargando("Válidando boleto")
                MessageBox.Show(ticket.accesarAEvento(), "Acceso", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Catch ex As Exception
                Dim errores As New EnvioErrores()
                With errores
                    .clase = "FPuntoVenta"
                    .codigoError = ticket.codigo
                    .descripcion = ex.Message
                    .key = ApiKey
                    .metodo = "escanearBoleto()"
                    .tipoExcepcion = TipoErrorEnvio.SP
                    .request = ticket.objectToString()
                    .response = ParseResponse.serializedObject(ticket.response)
                End With
                envioError(errores)
                MessageBox.Show(ex.Message, "Acceso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Finally
                DetenerCargando()
            End Try
        Else
            MessageBox.Show(String.Format("Número de boleto {0} no es válido", ticket.getNumeroBoleto()), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Private Sub cantidad_boletos_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TPExpress_Click(sender As Object, e As EventArgs) Handles TPExpress.Click

    End Sub
End Class
End Namespace
