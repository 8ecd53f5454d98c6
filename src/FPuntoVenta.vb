' Runs the point-of-sale form's startup and several of its input handlers. Loading signs the user
' in, reapplies saved options, loads the first event and clears the order. Package clicks and the
' reference and scan boxes feed the order grid and the print and scan routines. Each handler
' catches its own exceptions, shows the message through ProcesoError, and sends an EnvioErrores
' report carrying the class and method name, code 0 and empty request and response.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports CLJSon
Namespace Punto_Venta
Partial Public Class FPuntoVenta
    Inherits System.Windows.Forms.Form

    Friend WithEvents B2 As Button
    Friend WithEvents B0 As Button
    Friend WithEvents B1 As Button
    Friend WithEvents B9 As Button
    Friend WithEvents B3 As Button
    Friend WithEvents B8 As Button
    Friend WithEvents B4 As Button
    Friend WithEvents B7 As Button
    Friend WithEvents B5 As Button
    Friend WithEvents B6 As Button
    Friend WithEvents BCancelarPedido As Button
    Friend WithEvents BWCargando As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As Label
    Friend WithEvents TBDescuento As TextBox
    Friend WithEvents Pedido_EventoId As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_FuncionesId As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_ZonasId As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_SubzonaId As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_FilasId As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_LugaresId As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_Lugar As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_Cantidad As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_Descripcion As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_Descuento As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_SubTotal As DataGridViewTextBoxColumn
    Friend WithEvents Fila As DataGridViewTextBoxColumn
    Friend WithEvents Columna As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_VentasBolTip As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_TipoBoleto As DataGridViewImageColumn
    Friend WithEvents Pedido_BanderaBoleto As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_DescuentosId As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_DescuentoCargo As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_PrecioReal As DataGridViewTextBoxColumn
    Friend WithEvents Pedido_CargoReal As DataGridViewTextBoxColumn
    Friend WithEvents Label8 As Label
    Friend WithEvents CBEvento As SearchCustomControl.SearchUserControl
    Friend WithEvents IMPBOLDUROSToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DGVDiseno As DataGridView
    Friend WithEvents cantidad_boletos As Label
    Friend WithEvents BImprimirWeb As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents TBScanear As TextBox
    ''' <summary>
    ''' Declared WithEvents, so any handler bound to this button runs from the moment the form is
    ''' constructed.
    ''' </summary>
    Private WithEvents Botones As New Button

    ''' <summary>
    ''' The steps must run in this order. The sign-in dialog is modal and finishes before anything
    ''' is loaded. The event selection handler is then called directly with 0 as its sender, so the
    ''' first event loads without user input, and only after that is the order cleared.
    ''' </summary>
    Private Sub FPuntoVenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim fl As New FLogin_InicioSesion()
            ' ShowDialog blocks until the login form closes. The form is disposed right after
            ' because a modal dialog is not disposed when it closes.
            fl.ShowDialog()
            fl.Dispose()
            Text = TituloForma(Name)
            registroClientes()
            ' Uses the form's default instance, so it is shown modally without being created or
            ' disposed here.
            FLogin_ActualizarDatos.ShowDialog()
            ' Las opciones guardadas se aplican al iniciar.
            If verCalendario() Then visualizarCalendario(True)
            CBEvento2_SelectionChangeCommitted(0, e)
            Limpiar()
            ' The session timer starts only after every load step has succeeded. An exception
            ' earlier in the sequence leaves it disabled.
            TSesion.Enabled = True
            ' Records the starting widths of the order panel and the calculator after the form has
            ' laid them out.
            GBPedidoWidth = GBPedido.Width
            PCalculadoraWidth = PCalculadora.Width
            cantidad_boletos.Text = "0"
        Catch ex As Exception
            ProcesoError(Me, ex.Message)
            Dim ee As New EnvioErrores
            ee.clase = "FPuntoVenta"
            ee.codigoError = 0
            ee.descripcion = ex.Message
            ee.key = ApiKey
            ee.metodo = "FPuntoVenta_Load"
            ee.tipoExcepcion = TipoErrorEnvio.Controlado
            ee.request = ""
            ee.response = ""
            envioError(ee)
        End Try
    End Sub

    Private Sub CBEvento2_DropDown(sender As Object, e As EventArgs) Handles CBEvento2.DropDown
        ' Reapplied on every open, so the list is always allowed to drop down up to 700 pixels.
        CBEvento2.DropDownHeight = 700
    End Sub

    Private Sub TBReferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TBReferencia.KeyPress
        Try
            ' Marking the key handled stops spaces from ever entering the reference text.
            If e.KeyChar = " " Then
                e.Handled = True
            ElseIf e.KeyChar = Chr(Keys.Enter) Then
                ImprimirWebReferencia(TBReferencia.Text)
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
            Dim ee As New EnvioErrores
            ee.clase = "FPuntoVenta"
            ee.codigoError = 0
            ee.descripcion = ex.Message
            ee.key = ApiKey
            ee.metodo = "TBReferencia_KeyPress"
            ee.tipoExcepcion = TipoErrorEnvio.Controlado
            ee.request = ""
            ee.response = ""
            envioError(ee)
        End Try
    End Sub

    Private Sub TBScanear_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TBScanear.KeyPress
        ' And evaluates both sides, so escanearBoletos is called on every keystroke, not only on
        ' Enter. The scan runs only when that call returns True and the key code is 13.
        If escanearBoletos() And Convert.ToInt32(e.KeyChar) = Convert.ToInt32(Keys.Enter) Then
            escanearBoleto(TBScanear.Text)
            ' Clears the box so the next scanned code starts from empty text.
            TBScanear.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Adds a package to the order grid or increases its quantity. Rows are matched on the
    ''' Pedido_EventoId cell. A null cell there makes ToString throw, and the catch below handles
    ''' it.
    ''' </summary>
    Private Sub AgregarPaquete(PaqueteId As Integer, Precio As Double, PaqueteNom As String, CargoPorServicio As Double)
        Try
            Dim ExistePaquete As Boolean = False
            For i As Integer = 0 To DGVPedido.Rows.Count - 1
                If (CInt(DGVPedido.Rows(i).Cells("Pedido_EventoId").Value.ToString) = PaqueteId) Then
                    ' For a repeat click, a quantity of 2 becomes 3. With Precio 150, the subtotal
                    ' becomes 3 × 150 = 450. The subtotal is always recomputed from the new
                    ' quantity rather than added to.
                    DGVPedido.Rows(i).Cells("Pedido_Cantidad").Value = CInt(DGVPedido.Rows(i).Cells("Pedido_Cantidad").Value.ToString) + 1
                    DGVPedido.Rows(i).Cells("Pedido_SubTotal").Value = CDbl(DGVPedido.Rows(i).Cells("Pedido_Cantidad").Value) * Precio
                    ExistePaquete = True
                    Exit For
                End If
            Next
            If Not (ExistePaquete) Then
                ' Rows.Add places these values by position, so their order must match the grid's
                ' column order.
                DGVPedido.Rows.Add(PaqueteId, "0", "0", 1, PaqueteNom, "0", Precio, "0", "0")
            End If
            ' The service charge is recomputed over the whole order after every add and shown in
            ' the current culture's currency format.
            TBCargoPorServicio.Text = CalcularCargo().ToString("C")
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
            Dim ee As New EnvioErrores
            ee.clase = "FPuntoVenta"
            ee.codigoError = 0
            ee.descripcion = ex.Message
            ee.key = ApiKey
            ee.metodo = "AgregarPaquete"
            ee.tipoExcepcion = TipoErrorEnvio.Controlado
            ee.request = ""
            ee.response = ""
            envioError(ee)
        End Try
    End Sub

    Private Sub DGVPaquete_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVPaquete.CellClick
        Try
            ' This uses the clicked cell's row; a header click adds nothing. The cell strings are
            ' converted to the parameter types using the current culture.
            Dim Indice As Integer = e.RowIndex
            If Indice < 0 Then Exit Sub
            AgregarPaquete(DGVPaquete.Rows(Indice).Cells("Paquete_PaqueteId").Value.ToString, DGVPaquete.Rows(Indice).Cells("Paquete_Precio").Value.ToString, DGVPaquete.Rows(Indice).Cells("Paquete_PaqueteNom").Value.ToString, DGVPaquete.Rows(Indice).Cells("Paquete_CarSer").Value.ToString)
            TBDescripcion.Text = DGVPaquete.Rows(Indice).Cells("Paquete_Descripcion").Value.ToString
            ' Recalculates the totals after the line and the service charge have changed.
            ObtenerTotal()
        Catch ex As Exception
            ProcesoError(Me, "Error: " + ex.Message)
            Dim ee As New EnvioErrores
            ee.clase = "FPuntoVenta"
            ee.codigoError = 0
            ee.descripcion = ex.Message
            ee.key = ApiKey
            ee.metodo = "DGVPaquete_CellClick"
            ee.tipoExcepcion = TipoErrorEnvio.Controlado
            ee.request = ""
            ee.response = ""
            envioError(ee)
        End Try
    End Sub
End Class
End Namespace
