Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Punto_Venta
    ''' <summary>
    ''' Acceso al evento con un boleto escaneado en taquilla. El número de boleto son 12 dígitos.
    ''' </summary>
    Public Class ActionEscanear
        Private ReadOnly numeroBoleto As String
        Private ReadOnly apiKey As String
        Public Property codigo As Integer = 0
        Public Property response As JObject = Nothing

        Public Sub New(numeroBoleto As String, apiKey As String)
            Me.numeroBoleto = numeroBoleto
            Me.apiKey = apiKey
        End Sub

        Public Function getNumeroBoleto() As String
            Return numeroBoleto
        End Function

        Public Function validarBoleto() As Boolean
            Return Text.RegularExpressions.Regex.IsMatch(numeroBoleto, "^\d{12}$")
        End Function

        Public Function objectToString() As String
            Return JsonConvert.SerializeObject(New With {.key = apiKey, .boleto = numeroBoleto})
        End Function

        ''' <summary>
        ''' Pide el acceso al web service y devuelve su mensaje; un rechazo se lanza como excepción.
        ''' </summary>
        Public Function accesarAEvento() As String
            Dim resultado As String = WSAutenticacion.WebService.accesoEvento(Cifrar.Encriptar_AES(objectToString(), Key))
            response = strRespuestatoJson(resultado)
            If response Is Nothing Then Throw New Exception("Sin respuesta del servidor")
            codigo = CInt(response("codigo").ToString)
            If codigo <> 0 Then Throw New Exception(response("mensaje").ToString)
            Return response("mensaje").ToString
        End Function
    End Class

    Public Class ParseResponse
        Public Shared Function serializedObject(obj As Object) As String
            Return If(obj Is Nothing, "", JsonConvert.SerializeObject(obj))
        End Function
    End Class
End Namespace
