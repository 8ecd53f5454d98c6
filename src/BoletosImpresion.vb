Imports CLJSon
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Punto_Venta
    ''' <summary>
    ''' Tipo de error que se envía con enviarErrores: SP cuando el web service rechazó la petición,
    ''' Controlado para cualquier otra falla.
    ''' </summary>
    Public Enum TipoErrorEnvio
        SP = 1
        Controlado = 2
    End Enum

    ''' <summary>
    ''' Boletos por imprimir de una venta: los de la respuesta de la venta, o los que se vuelven a
    ''' pedir al web service por la referencia.
    ''' </summary>
    Public Class BoletosImpresion
        Public Property Boletos As JArray

        Public Sub New(respuesta As JObject)
            If respuesta IsNot Nothing Then Boletos = TryCast(respuesta("venta"), JArray)
        End Sub

        Public Function validarBoletos() As Boolean
            Return Boletos IsNot Nothing AndAlso Boletos.Count > 0
        End Function

        Public Function obtenerBoletos(referencia As String, exclusivo As Integer) As Boolean
            Dim objImp As New ImpresionWeb With {.referencia = referencia, .correo = "", .key = ApiKey}
            Dim resultado As String = WSAutenticacion.WebService.impresionWeb(Cifrar.Encriptar_AES(JsonConvert.SerializeObject(objImp), Key))
            Dim objResultado As JObject = strRespuestatoJson(resultado)
            If objResultado IsNot Nothing AndAlso objResultado("codigo").ToString = "0" Then
                Boletos = TryCast(objResultado("respuesta")("venta"), JArray)
            End If
            Return validarBoletos()
        End Function
    End Class
End Namespace
