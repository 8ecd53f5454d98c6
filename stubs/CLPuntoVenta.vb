' Stand-in for the CLPuntoVenta library. FPuntoVenta_TipoBoleto lets the cashier choose the
' ticket type that the Permisos allow and a discount of DTDesc; the other windows are plain
' windows that show what the caller hands them.
Namespace CLPuntoVenta

    ''' <summary>Ventana sencilla: muestra en una lista el texto de cada etiqueta.</summary>
    Public Class VentanaSimple
        Inherits Form

        Protected ReadOnly Panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown}

        Public Sub New()
            Text = [GetType]().Name
            Size = New Size(420, 260)
            StartPosition = FormStartPosition.CenterParent
            Controls.Add(Panel)
            Dim cerrar As New Button With {.Text = "Cerrar", .DialogResult = DialogResult.Cancel}
            CancelButton = cerrar
            Panel.Controls.Add(cerrar)
        End Sub

        Protected Function Etiqueta(nombre As String) As Label
            Dim l As New Label With {.Name = nombre, .AutoSize = True}
            Panel.Controls.Add(l)
            Return l
        End Function
    End Class

    Public Class FPuntoVenta_ImprimirMSG
        Inherits VentanaSimple
        Public Sub New()
            Etiqueta("LMensaje").Text = "BOLETOS ENVIADOS A IMPRESIÓN"
        End Sub
    End Class

    Public Class FCancelaciones_PasswordAdmin
        Inherits VentanaSimple
        Public Property ApiKey As String
        Private Sub Mostrar(sender As Object, e As EventArgs) Handles Me.Load
            Etiqueta("LApiKey").Text = "ApiKey: " & ApiKey
        End Sub
    End Class

    Public Class FPuntoVenta_CorteCaja
        Inherits VentanaSimple
        Public LBApiKey As Label = Etiqueta("LBApiKey")
    End Class

    Public Class FPuntoVenta_Reimpresion
        Inherits VentanaSimple
        Public LApiKey As Label = Etiqueta("LApiKey")
        Public LUsuario As Label = Etiqueta("LUsuario")
        Public LBRutaApp As Label = Etiqueta("LBRutaApp")
    End Class

    Public Class FPuntoVenta_Impresion
        Inherits VentanaSimple
        Public LReferencia As Label = Etiqueta("LReferencia")
        Public LApiKey As Label = Etiqueta("LApiKey")
        Public LBRutaApp As Label = Etiqueta("LBRutaApp")
        Public LUsuario As Label = Etiqueta("LUsuario")
    End Class

    Public Class FPuntoVenta_CantBoletosDuros
        Inherits VentanaSimple
        Public Sub New(apiKey As String, datos As DataSet)
            Etiqueta("LApiKey").Text = apiKey
            Etiqueta("LEventos").Text = "Eventos: " & datos.Tables("DTEvento").Rows.Count
        End Sub
    End Class

    ''' <summary>
    ''' Tipo de boleto y descuento. Tag responde el tipo elegido (el de setTipoBoleto si no se
    ''' elige otro); BAplicarDescuento.Tag = 1 y TDescUsar cuando se aplica un descuento.
    ''' </summary>
    Public Class FPuntoVenta_TipoBoleto
        Inherits VentanaSimple

        Public Property DTDesc As DataTable
        Public Property DTEvento As DataTable
        Public Property DTFuncion As DataTable
        Public Property Permisos As String = ""
        Public Property DGVPedido As DataGridView
        Public Property Indice As Integer = -1
        Public Property TDescUsar As DataTable
        Public BAplicarDescuento As New Button With {.Text = "APLICAR DESCUENTO", .AutoSize = True, .Tag = 0}
        Public LBDescuentos As New ListBox With {.Width = 380, .Height = 90}

        Public Sub setTipoBoleto(tipo As String)
            Tag = tipo
        End Sub

        Private Sub Cargar(sender As Object, e As EventArgs) Handles Me.Load
            Size = New Size(420, 420)
            For Each tipo In {"NORMAL", "RESERVADO", "CORTESIA", "EXCLUSIVO", "BOLETO DURO"}
                If tipo = "NORMAL" OrElse Permisos.Split(","c).Contains(tipo) Then
                    Dim b As New Button With {.Text = tipo, .Name = "B" & tipo.Replace(" ", ""), .Width = 200}
                    AddHandler b.Click, Sub() Elegir(b.Text)
                    Panel.Controls.Add(b)
                End If
            Next
            Dim filas = If(Indice >= 0, {DGVPedido.Rows(Indice)}, DGVPedido.Rows.Cast(Of DataGridViewRow)())
            If DTDesc IsNot Nothing Then
                TDescUsar = DTDesc.Clone()
                For Each d As DataRow In DTDesc.Rows
                    If filas.Any(Function(r) CStr(r.Cells("Pedido_EventoId").Value) = CStr(d("EventoId")) AndAlso
                                     (CStr(d("FuncionesId")) = "0" OrElse CStr(r.Cells("Pedido_FuncionesId").Value) = CStr(d("FuncionesId")))) Then
                        LBDescuentos.Items.Add(New DescuentoItem(d))
                    End If
                Next
            End If
            Panel.Controls.Add(LBDescuentos)
            AddHandler BAplicarDescuento.Click, AddressOf Aplicar
            Panel.Controls.Add(BAplicarDescuento)
        End Sub

        Private Sub Elegir(tipo As String)
            Tag = tipo
            Close()
        End Sub

        Private Sub Aplicar(sender As Object, e As EventArgs)
            If LBDescuentos.SelectedItem Is Nothing Then Return
            TDescUsar.ImportRow(CType(LBDescuentos.SelectedItem, DescuentoItem).Fila)
            BAplicarDescuento.Tag = 1
            Close()
        End Sub

        Private Class DescuentoItem
            Public ReadOnly Fila As DataRow
            Public Sub New(fila As DataRow)
                Me.Fila = fila
            End Sub
            Public Overrides Function ToString() As String
                Return Fila("DescuentosDes").ToString() & " (" & Fila("DescuentosCan").ToString() & " " & Fila("DescuentosPat").ToString() & ")"
            End Function
        End Class
    End Class

End Namespace

Namespace CLReporte

    Public Class FReporteCarrera
        Inherits CLPuntoVenta.VentanaSimple
        Public LApiKey As Label = Etiqueta("LApiKey")
    End Class

End Namespace
