' Handles ticket-type choice for the order grid DGVPedido, plus tab switching, collecting reserved
' seats and the background loading dialog. A click on the "Tipo" column opens the
' FPuntoVenta_TipoBoleto dialog, which is loaded with the discount, event and function tables from
' DSet. The dialog returns the chosen type in its Tag, which is applied to one row (cell click) or
' to every row through setAllBoletos (header click). Each change writes Pedido_VentasBolTip,
' zeroes or restores the subtotal through CalcularPrecioCortesia or CalcularPrecio, refreshes
' totals with ObtenerTotal and sets the icon with setImagenBoleto. When the dialog's discount
' button Tag is 1, the discounts in TDescUsar are applied to matching rows and TotalDesc is
' adjusted.
Imports System.ComponentModel
Imports CLCargando
Imports CLJSon
Imports CLPuntoVenta

Namespace Punto_Venta
    Partial Public Class FPuntoVenta
        Inherits System.Windows.Forms.Form

#Region "Eventos"

#Region "Click"

#Region "DGV Pedido"
        ' Under Mono a click on a column header raises ColumnHeaderMouseClick but no CellClick.
        Private Sub DGVPedido_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGVPedido.ColumnHeaderMouseClick
            ' A header click carries RowIndex -1, so the forwarded call takes the all-rows branch
            ' of DGVPedido_CellClick.
            DGVPedido_CellClick(sender, New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
        End Sub

        'Evento para mostrar la pastilla de tipo de Boletos'
        Private Sub DGVPedido_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVPedido.CellClick
            Try
                Dim TipoBoleto As New FPuntoVenta_TipoBoleto
                ' Only the column whose header reads "Tipo" opens the dialog, and only while the
                ' grid has rows; clicks on other columns just create and dispose the dialog.
                If DGVPedido.Columns(e.ColumnIndex).HeaderText = "Tipo" And DGVPedido.RowCount > 0 Then
                    TipoBoleto.DTDesc = DSet.Tables("DTDescuentos")
                    TipoBoleto.DTEvento = DSet.Tables("DTEvento")
                    TipoBoleto.DTFuncion = DSet.Tables("DTFuncion")
                    If e.RowIndex >= 0 Then
                        ' Cell references are taken once, so later writes through them land on the
                        ' clicked row.
                        Dim TipoBoletoCell = DGVPedido.Rows(e.RowIndex).Cells(DGVPedido.Columns("Pedido_VentasBolTip").Index)
                        Dim PrecioCortesia = DGVPedido.Rows(e.RowIndex).Cells(DGVPedido.Columns("Pedido_SubTotal").Index)
                        Dim TipoBoletoIcon = DGVPedido.Rows(e.RowIndex).Cells(DGVPedido.Columns("Pedido_TipoBoleto").Index)
                        Dim FilaBoleto = DGVPedido.Rows(e.RowIndex).Cells(DGVPedido.Columns("Pedido_FilasId").Index)

                        'Establecemos el tipo de boleto por defecto'
                        TipoBoleto.setTipoBoleto(TipoBoletoCell.Value.ToString())

                        'Establecemos los permisos'
                        TipoBoleto.Permisos = Permisos

                        'Establecemos el datagridview donde se aplicara el cambio'
                        TipoBoleto.DGVPedido = DGVPedido

                        'Establedemos el indice del row'
                        TipoBoleto.Indice = e.RowIndex

                        ' The dialog is modal: its Tag, BAplicarDescuento.Tag and TDescUsar are
                        ' read only after the user closes it.
                        TipoBoleto.ShowDialog()

                        ' The dialog's Tag carries the chosen type as text and decides how the
                        ' row's price is changed.
                        Select Case TipoBoleto.Tag
#Region "Cortesia o Exclusivo"
                            Case "CORTESIA", "EXCLUSIVO"
                                ' Cortesía and exclusive types apply only to rows whose
                                ' Pedido_Descuento is "0". A row that already has a discount keeps
                                ' its type, price and icon, and the choice is ignored.
                                If DGVPedido.Rows(e.RowIndex).Cells("Pedido_Descuento").Value.ToString() = "0" Then
                                    TipoBoletoCell.Value = TipoBoleto.Tag
                                    ' The subtotal is zeroed, and totals recomputed, only when it
                                    ' is not already "0", so repeating the same choice does no
                                    ' extra recalculation.
                                    If PrecioCortesia.Value <> "0" Then
                                        PrecioCortesia.Value = "0"
                                        CalcularPrecioCortesia()
                                        ObtenerTotal()
                                    End If

                                    setImagenBoleto(TipoBoletoCell.Value, TipoBoletoIcon)
                                End If
#End Region

#Region "Reservado"
                            ' Reserved needs the same zero-discount condition as cortesía, and
                            ' also a Pedido_FilasId other than "0"; rows with FilasId "0" are left
                            ' unchanged.
                            Case "RESERVADO"
                                If DGVPedido.Rows(e.RowIndex).Cells("Pedido_Descuento").Value.ToString() = "0" Then
                                    If FilaBoleto.Value <> "0" Then
                                        TipoBoletoCell.Value = TipoBoleto.Tag
                                        If PrecioCortesia.Value <> "0" Then
                                            PrecioCortesia.Value = "0"
                                            CalcularPrecioCortesia()
                                            ObtenerTotal()
                                        End If
                                        setImagenBoleto(TipoBoletoCell.Value, TipoBoletoIcon)
                                    End If
                                End If
#End Region
                            ' Covers NORMAL and every other tag, such as BOLETO DURO.
                            Case Else
#Region "Normal"
                                ' For a type other than NORMAL, the type is written even when the
                                ' row has a discount. The price is restored only when there is no
                                ' discount.
                                If TipoBoleto.Tag <> "NORMAL" Then
                                    TipoBoletoCell.Value = TipoBoleto.Tag
                                    If DGVPedido.Rows(e.RowIndex).Cells("Pedido_Descuento").Value.ToString() = "0" Then
                                        ' A subtotal of "0" means an earlier cortesía, exclusive
                                        ' or reserved choice zeroed the price, so
                                        ' CalcularPrecio("Agregar") puts a price back. A non-zero
                                        ' subtotal is kept as it is.
                                        If PrecioCortesia.Value = "0" Then
                                            CalcularPrecio("Agregar")
                                        End If

                                        ObtenerTotal()
                                    End If
                                    setImagenBoleto(TipoBoletoCell.Value, TipoBoletoIcon)
                                Else
                                    ' NORMAL is written and the price restored whatever the row's
                                    ' discount is; this differs from the branch above.
                                    TipoBoletoCell.Value = TipoBoleto.Tag
                                    If PrecioCortesia.Value = "0" Then
                                        CalcularPrecio("Agregar")
                                    End If
                                    ObtenerTotal()
                                    setImagenBoleto(TipoBoletoCell.Value, TipoBoletoIcon)
                                End If
#End Region
                        End Select

                        ' A Tag of 1 on BAplicarDescuento means discounts were applied in the
                        ' dialog; TDescUsar then holds one row per discount with EventoId,
                        ' FuncionesId and DescuentosId.
                        If TipoBoleto.BAplicarDescuento.Tag = 1 Then
                            ' When several discount rows match the same order row, each one
                            ' overwrites the previous, so the last matching discount wins.
                            For Each Fila As DataRow In TipoBoleto.TDescUsar.Rows
                                Dim differenceTotal As Double = 0

                                ' The test runs after the type change above, so a row just turned
                                ' into cortesía, exclusive or reserved no longer matches and gets
                                ' no discount. Only NORMAL and BOLETO DURO rows of the same event
                                ' and function qualify.
                                If (DGVPedido.Rows(e.RowIndex).Cells("Pedido_EventoId").Value = Fila.Item("EventoId") And DGVPedido.Rows(e.RowIndex).Cells("Pedido_FuncionesId").Value = Fila.Item("FuncionesId")) And (DGVPedido.Rows(e.RowIndex).Cells("Pedido_VentasBolTip").Value.ToString() = "NORMAL" Or DGVPedido.Rows(e.RowIndex).Cells("Pedido_VentasBolTip").Value.ToString() = "BOLETO DURO") Then
                                    ' The row's previous discount is taken out of the running
                                    ' TotalDesc before it is replaced, so the old amount does not
                                    ' stay in the total.
                                    TotalDesc -= DGVPedido.Rows(e.RowIndex).Cells("Pedido_Descuento").Value

                                    ' differenceTotal starts at 0 for each row and is passed to
                                    ' both discount calls. Its value afterwards becomes the row
                                    ' subtotal below. Both amounts are rounded to two decimals.
                                    DGVPedido.Rows(e.RowIndex).Cells("Pedido_Descuento").Value = RedondearDecimales(ObtenerDescuentoPrecio(Fila.Item("EventoId"), Fila.Item("FuncionesId"), Fila.Item("DescuentosId"), DGVPedido.Rows(e.RowIndex).Cells("Pedido_PrecioReal").Value, DGVPedido.Rows(e.RowIndex).Cells("Pedido_Cantidad").Value, differenceTotal), 2)
                                    DGVPedido.Rows(e.RowIndex).Cells("Pedido_DescuentoCargo").Value = RedondearDecimales(ObtenerDescuentoCargo(Fila.Item("EventoId"), Fila.Item("FuncionesId"), Fila.Item("DescuentosId"), DGVPedido.Rows(e.RowIndex).Cells("Pedido_CargoReal").Value, DGVPedido.Rows(e.RowIndex).Cells("Pedido_Cantidad").Value, differenceTotal), 2)
                                    ' The subtotal comes from differenceTotal as left by the two
                                    ' calls above, not from the rounded discount cells.
                                    DGVPedido.Rows(e.RowIndex).Cells("Pedido_SubTotal").Value = RedondearDecimales(differenceTotal, 2)
                                    DGVPedido.Rows(e.RowIndex).Cells("Pedido_DescuentosId").Value = Fila.Item("DescuentosId")
                                End If
                            Next

                            'Actualizamos el total'
                            ObtenerTotal()
                        End If
                    Else
                        ' From the header the dialog opens with no preset type and no row index,
                        ' because the choice is meant for the whole order.
                        TipoBoleto.setTipoBoleto("")
                        TipoBoleto.Permisos = Permisos
                        TipoBoleto.DGVPedido = DGVPedido
                        TipoBoleto.ShowDialog()

                        ' An empty Tag means no type was picked, so the bulk change is skipped;
                        ' discounts can still be applied below.
                        If Not TipoBoleto.Tag.Equals("") Then
                            setAllBoletos(TipoBoleto.Tag)
                        End If

                        If TipoBoleto.BAplicarDescuento.Tag = 1 Then
                            For Each Fila As DataRow In TipoBoleto.TDescUsar.Rows
                                ' Discounts form the outer loop and grid rows the inner one, so
                                ' each discount is tested against every row in the same way as the
                                ' single-row case.
                                For Indice As Integer = 0 To DGVPedido.RowCount - 1
                                    Dim differenceTotal As Double = 0

                                    If (DGVPedido.Rows(Indice).Cells("Pedido_EventoId").Value = Fila.Item("EventoId") And DGVPedido.Rows(Indice).Cells("Pedido_FuncionesId").Value = Fila.Item("FuncionesId")) And (DGVPedido.Rows(Indice).Cells("Pedido_VentasBolTip").Value.ToString() = "NORMAL" Or DGVPedido.Rows(Indice).Cells("Pedido_VentasBolTip").Value.ToString() = "BOLETO DURO") Then
                                        TotalDesc -= DGVPedido.Rows(Indice).Cells("Pedido_Descuento").Value

                                        DGVPedido.Rows(Indice).Cells("Pedido_Descuento").Value = RedondearDecimales(ObtenerDescuentoPrecio(Fila.Item("EventoId"), Fila.Item("FuncionesId"), Fila.Item("DescuentosId"), DGVPedido.Rows(Indice).Cells("Pedido_PrecioReal").Value, DGVPedido.Rows(Indice).Cells("Pedido_Cantidad").Value, differenceTotal), 2)
                                        DGVPedido.Rows(Indice).Cells("Pedido_DescuentoCargo").Value = RedondearDecimales(ObtenerDescuentoCargo(Fila.Item("EventoId"), Fila.Item("FuncionesId"), Fila.Item("DescuentosId"), DGVPedido.Rows(Indice).Cells("Pedido_CargoReal").Value, DGVPedido.Rows(Indice).Cells("Pedido_Cantidad").Value, differenceTotal), 2)
                                        DGVPedido.Rows(Indice).Cells("Pedido_SubTotal").Value = RedondearDecimales(differenceTotal, 2)
                                        DGVPedido.Rows(Indice).Cells("Pedido_DescuentosId").Value = Fila.Item("DescuentosId")
                                    End If
                                Next
                            Next

                            'Actualizamos el total'
                            ObtenerTotal()
                        End If
                    End If
                End If
                ' The dialog is released only after its Tag and discount table have been read.
                TipoBoleto.Dispose()
            Catch ex As Exception
                ' Any failure while handling the click is reported through ProcesoError with the
                ' exception message, and the grid keeps whatever changes were made before it.
                ProcesoError(Me, "Error: " + ex.Message)
            End Try
        End Sub

        'Funcion para establecer icono de boleto'
        Private Sub setImagenBoleto(tipo As String, icon As DataGridViewCell)
            Try
                ' EXCLUSIVO reuses the cortesía image and differs only by its tooltip. An unknown
                ' type leaves the icon and tooltip unchanged.
                Select Case tipo
                    Case "NORMAL"
                        icon.Value = My.Resources.boleto_normal
                        icon.ToolTipText = "Boleto Normal"
                    Case "RESERVADO"
                        icon.Value = My.Resources.boleto_reservado
                        icon.ToolTipText = "Boleto Reservado"
                    Case "CORTESIA"
                        icon.Value = My.Resources.boleto_cortesia
                        icon.ToolTipText = "Boleto Cortesía"
                    Case "EXCLUSIVO"
                        icon.Value = My.Resources.boleto_cortesia
                        icon.ToolTipText = "Boleto Exclusivo"
                    Case "BOLETO DURO"
                        icon.Value = My.Resources.boleto_duro
                        icon.ToolTipText = "Boleto Duro"
                    Case Else
                End Select
            Catch ex As Exception
                ProcesoError(Me, "Error: " + ex.Message)
            End Try
        End Sub

        'Funcion para cambiar todos los tipos de boletos'
        Private Sub setAllBoletos(tipo As String)
            Try

                ' Column indices are looked up once before the loop rather than once per row.
                Dim index_ventas_bol_tip As Integer = DGVPedido.Columns("Pedido_VentasBolTip").Index
                Dim index_tipo_boleto As Integer = DGVPedido.Columns("Pedido_TipoBoleto").Index
                Dim index_subtotal As Integer = DGVPedido.Columns("Pedido_SubTotal").Index
                Dim index_filaId As Integer = DGVPedido.Columns("Pedido_FilasId").Index

                'Verificamos el tipo de boleto que va elegir'
                For Each row As DataGridViewRow In DGVPedido.Rows
                    ' Skips the grid's placeholder row for new entries, which has no order data.
                    If Not row.IsNewRow Then
                        Select Case tipo
                            Case "CORTESIA", "EXCLUSIVO"
                                ' Follows the single-row rules, except that CalcularPrecioCortesia
                                ' and ObtenerTotal run once for every row whose subtotal changes,
                                ' not once per batch.
                                If DGVPedido.Rows(row.Index).Cells("Pedido_Descuento").Value = "0" Then
                                    row.Cells(index_ventas_bol_tip).Value = tipo

                                    'Validamos si tiene un SubTotal, este cambiara a cero'
                                    If row.Cells(index_subtotal).Value <> "0" Then
                                        row.Cells(index_subtotal).Value = "0"
                                        CalcularPrecioCortesia()
                                        ObtenerTotal()
                                    End If

                                    setImagenBoleto(tipo, DGVPedido.Rows(row.Index).Cells(index_tipo_boleto))
                                End If
                            Case "RESERVADO"
                                If DGVPedido.Rows(row.Index).Cells("Pedido_Descuento").Value = "0" Then
                                    ' Rows whose Pedido_FilasId is "0" keep their current type, as
                                    ' in the single-row case.
                                    If DGVPedido.Rows(row.Index).Cells(index_filaId).Value <> "0" Then
                                        row.Cells(index_ventas_bol_tip).Value = tipo

                                        'Validamos si tiene un SubTotal, este cambiara a cero'
                                        If row.Cells(index_subtotal).Value <> "0" Then
                                            row.Cells(index_subtotal).Value = "0"
                                            CalcularPrecioCortesia()
                                            ObtenerTotal()
                                        End If

                                        setImagenBoleto(tipo, DGVPedido.Rows(row.Index).Cells(index_tipo_boleto))
                                    End If
                                End If
                            Case Else
                                If tipo <> "NORMAL" Then
                                    row.Cells(index_ventas_bol_tip).Value = tipo

                                    If DGVPedido.Rows(row.Index).Cells("Pedido_Descuento").Value = "0" Then
                                        If row.Cells(index_subtotal).Value = "0" Then
                                            ' The row is selected before the price is restored.
                                            ' Nothing here clears selection, so earlier rows stay
                                            ' selected as the loop moves on.
                                            row.Selected = True
                                            CalcularPrecio("Agregar")
                                            ObtenerTotal()
                                        End If
                                    End If

                                    setImagenBoleto(tipo, DGVPedido.Rows(row.Index).Cells(index_tipo_boleto))
                                Else
                                    row.Cells(index_ventas_bol_tip).Value = tipo

                                    ' NORMAL ignores the discount cell and restores the price of
                                    ' any row whose subtotal is "0".
                                    If row.Cells(index_subtotal).Value = "0" Then
                                        row.Selected = True
                                        CalcularPrecio("Agregar")
                                        ObtenerTotal()
                                    End If

                                    setImagenBoleto(tipo, DGVPedido.Rows(row.Index).Cells(index_tipo_boleto))
                                End If
                        End Select
                    End If
                Next
            Catch ex As Exception
                ProcesoError(Me, "Error: " + ex.Message)
            End Try
        End Sub

        'Evento para visualizar la calculadora cuando estamos sobre el tab del mapa'
        Private Sub TCSeleccion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TCSeleccion.SelectedIndexChanged
            Try
                ' The map tab hides the calculator and shows FLPContenedor, the description tab
                ' hides both, and every other tab shows the calculator. Errors are swallowed so
                ' tab changes never raise.
                If TCSeleccion.SelectedTab.Name.ToString() = "TPMapa" Then
                    VisualizarCalculadora("Ocultar")
                    FLPContenedor.Visible = True
                ElseIf TCSeleccion.SelectedTab.Name.ToString() = "TPDescripcion" Then
                    VisualizarCalculadora("Ocultar")
                    FLPContenedor.Visible = False
                Else
                    VisualizarCalculadora("Mostrar")
                    FLPContenedor.Visible = False
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Counts rows typed RESERVADO and compares the count with the row count. For example, 3 of
        ''' 3 gives True and 2 of 3 gives False. An empty grid gives 0 = 0, which is True.
        ''' </summary>
        Public Function PedidoSoloReservado() As Boolean
            Dim cont As Integer = 0
            For i As Integer = 0 To DGVPedido.Rows.Count - 1
                If DGVPedido.Rows(i).Cells("Pedido_VentasBolTip").Value.ToString() = "RESERVADO" Then
                    cont += 1
                End If
            Next

            Return cont = DGVPedido.Rows.Count
        End Function
#End Region


        ''' <summary>
        ''' Collects the event, function, zone, subzone, row and seat ids of reserved seats.
        ''' ExisteReservado is only ever set to True, so the caller must start it as False.
        ''' </summary>
        Private Function ObtenerReservados(ByRef ExisteReservado As Boolean) As BoletoReservado()
            ' The array starts with one empty slot. If no row qualifies, the result still has one
            ' element that is Nothing, so callers should go by ExisteReservado rather than the
            ' array length.
            Dim Reservados(0) As BoletoReservado
            Dim i As Integer = 0
            For Each row In DGVPedido.Rows
                ' Only rows with a seat id above 0 are considered. Reserved status is read from
                ' Pedido_BanderaBoleto here, not from Pedido_VentasBolTip.
                If row.Cells("Pedido_LugaresId").Value > 0 Then
                    If row.Cells("Pedido_BanderaBoleto").Value = "RESERVADO" Then
                        ExisteReservado = True
                        Dim n As New BoletoReservado
                        n.EventoId = row.Cells("Pedido_EventoId").Value
                        n.FuncionesId = row.Cells("Pedido_FuncionesId").Value
                        n.ZonasId = row.Cells("Pedido_ZonasId").Value
                        n.SubzonaId = row.Cells("Pedido_SubzonaId").Value
                        n.FilasId = row.Cells("Pedido_FilasId").Value
                        n.LugaresId = row.Cells("Pedido_LugaresId").Value

                        ' ReDim Preserve grows the array to i+1 elements for each match. For
                        ' example, two reserved seats give Reservados(0) and Reservados(1).
                        ReDim Preserve Reservados(i)
                        Reservados(i) = n

                        i += 1
                    End If
                End If
            Next
            Return Reservados
        End Function

#End Region

        Private Sub TCSeleccion_Selected(sender As Object, e As TabControlEventArgs) Handles TCSeleccion.Selected
            Try
                ' When the function status is "CON CARGO" and the calendar option is off,
                ' selecting any tab requests the map. With the calendar on, picking the map tab
                ' warns the user and sends them back to the first tab.
                If EstatusFuncion = "CON CARGO" And verCalendario() = False Then
                    PedirMapa()
                ElseIf verCalendario() And TCSeleccion.SelectedTab.Name = "TPMapa" Then
                    MessageBox.Show("Tiene habilitada la opción ver calendario", "Mapa", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    TCSeleccion.SelectedIndex = 0

                End If
            Catch ex As Exception

            End Try
        End Sub

#Region "BackGround"
        ''' <summary>
        ''' Runs on the BackgroundWorker's thread, so ShowDialog blocks that thread and not the
        ''' form's, until the dialog is closed.
        ''' </summary>
        Private Sub BWCargando_DoWork(sender As Object, e As DoWorkEventArgs) Handles BWCargando.DoWork
            Try
                ' The loading dialog is kept in Cargando so the form holds a reference to it while
                ' it is open. It runs on this thread; DetenerCargando closes it through Invoke, or,
                ' when it comes before the dialog is shown, through this Shown handler.
                Cargando = New FCargando
                Cargando.Texto = TextoCargando
                AddHandler Cargando.Shown, Sub() If BWCargando.CancellationPending Then Cargando.Close()
                Cargando.ShowDialog()
            Catch ex As Exception

            End Try
        End Sub

#End Region

#End Region

    End Class
End Namespace
