' Stand-in for the CLTerminal library (the card terminal, a device). A charge is always declined
' (processing code "D", with a declined voucher to print) unless a test's own call sets
' Venta.Aprobar. An approved charge is recorded with insertarVenta as a "TERMINAL" sale.
Imports System.Configuration
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace CLTerminal

    Public Class PinPadVenta
        Public BNRG_CODIGO_PROC As String
        Public BNRG_NUMERO_AUTORIZACION As String
    End Class

    Public Class Venta

        Public Shared Aprobar As Boolean = False

        Public User As String
        Public ApiKey As String
        Public OldRereference As String
        Public Response As JObject
        Public MessageError As String = ""
        Public Venta As PinPadVenta
        Public voucherDeclinado As JArray
        Private ReferenciaGenerada As String = ""

        Public Function crearVenta() As Boolean
            Venta = New PinPadVenta
            If Aprobar Then
                Venta.BNRG_CODIGO_PROC = "A"
                Venta.BNRG_NUMERO_AUTORIZACION = Date.Now.ToString("HHmmss")
                Return True
            End If
            Venta.BNRG_CODIGO_PROC = "D"
            MessageError = "TRANSACCION DECLINADA"
            voucherDeclinado = New JArray(New JObject From {{"Voucher", "DECLINADA"}, {"Referencia", OldRereference}, {"Usuario", User}, {"Fecha", Date.Now.ToString("yyyy-MM-dd HH:mm")}})
            Return False
        End Function

        Public Function insertarVentaWS(tipoExclusivo As Integer) As Boolean
            Try
                Dim llave As String = ""
                Dim seccion = CType(ConfigurationManager.GetSection("applicationSettings/Punto_Venta.My.MySettings"), ClientSettingsSection)
                For Each s As SettingElement In seccion.Settings
                    If s.Name = "Key" Then llave = s.Value.ValueXml.InnerText
                Next
                Dim cifrado As New CLCifrado.CLCifrado
                Dim peticion As New CLJSon.Venta With {.referencia = OldRereference, .key = ApiKey, .voucher = Venta.BNRG_NUMERO_AUTORIZACION, .FormaPago = "TERMINAL", .TipoExclusivo = tipoExclusivo}
                Dim texto = New CLWebService.CLWebService().WebService.insertarVenta(cifrado.Encriptar_AES(JsonConvert.SerializeObject(peticion), llave))
                Response = JsonConvert.DeserializeObject(Of JObject)(cifrado.Desencriptar_AES(texto, llave))
                If Response("codigo").ToString() <> "0" Then
                    MessageError = Response("mensaje").ToString()
                    Return False
                End If
                ReferenciaGenerada = Response("respuesta")("referencia").ToString()
                Return True
            Catch ex As Exception
                MessageError = ex.Message
                Return False
            End Try
        End Function

        Public Function getReferenciaGenerada() As String
            Return ReferenciaGenerada
        End Function

    End Class

    Public Class FCargarLlave
        Inherits CLPuntoVenta.VentanaSimple
        Public Sub New()
            Etiqueta("LLlave").Text = "TERMINAL: SIN LLAVE CARGADA"
        End Sub
    End Class

End Namespace
