' Stand-in for the CLJSon library: the request classes that the point of sale serializes and
' sends to the web service. Fields are the ones the program sets; empty ones are left out of
' the JSON text.
Imports Newtonsoft.Json

Namespace CLJSon

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class EnvioErrores
        Public clase As String
        Public codigoError As Integer
        Public descripcion As String
        Public key As String
        Public metodo As String
        Public tipoExcepcion As Integer
        Public request As String
        Public response As String
    End Class

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class Venta
        Public referencia As String
        Public key As String
        Public voucher As String
        Public FormaPago As String
        Public TipoExclusivo As Integer
    End Class

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class Pedido
        Public key As String
        Public Grupo As Integer
        Public Boletos As PedidoItem()
        Public Total As Single
        Public Paquetes As PaqueteItem()
    End Class

    ''' <summary>Un grupo de boletos iguales del pedido.</summary>
    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class PedidoItem
        Public EventoId As Integer
        Public FuncionesId As Integer
        Public ZonasId As Integer
        Public ZPreciosId As Integer
        Public BoleteriasId As Integer
        Public CajerosId As Integer
        Public PrecioBol As Double
        Public CargoSer As Double
        Public Titulo As String
        Public BoletosNumero As String
        Public NumeroPase As String
        Public CID As String
        Public VentasBolTip As String
        Public TipoBoleto As Boleto()
        Public VentasBolTipTitulo As String
        Public Concesiones As Concesion()
        Public ReservacionId As Integer
        Public Total As Double
        Public Cantidad As Integer
    End Class

    ''' <summary>Un boleto de un grupo: su tipo, su lugar y su descuento.</summary>
    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class Boleto
        Public VentasBolTip As String
        Public SubzonaId As Integer
        Public FilasId As Integer
        Public LugaresId As Integer
        Public Lugar As String
        Public DescuentosId As Integer
    End Class

    ''' <summary>Un descuento aplicado a boletos de un grupo.</summary>
    Public Class Concesion
        Public DescuentosId As Integer
        Public Cantidad As Integer
        Public Descuento As Double
    End Class

    Public Class PaqueteItem
        Public PaqueteId As Integer
        Public Cantidad As Integer
    End Class

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class Mapa
        Public key As String
        Public EventoId As Integer
        Public FuncionesId As Integer
    End Class

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class ImpresionWeb
        Public referencia As String
        Public correo As String
        Public key As String
    End Class

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class Peticion
        Public key As String
    End Class

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class LiberarBoletos
        Public key As String
        Public referencia As String
    End Class

    <JsonObject(ItemNullValueHandling:=NullValueHandling.Ignore)>
    Public Class RegistroCliente
        Public Referencia As String
        Public Nombre As String
        Public Correo As String
    End Class

    Public Class BoletoReservado
        Public EventoId As Integer
        Public FuncionesId As Integer
        Public ZonasId As Integer
        Public SubzonaId As Integer
        Public FilasId As Integer
        Public LugaresId As Integer
    End Class

End Namespace
