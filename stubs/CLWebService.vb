' Stand-in for the CLWebService library: each call POSTs its (encrypted) text to Url + the
' method's name and returns the reply text. The address is shared by every instance.
Imports System.Net
Imports System.Text

Namespace CLWebService

    Public Class CLWebService
        Public ReadOnly Property WebService As New WebService
    End Class

    Public Class WebService

        Private Shared UrlServicio As String = "http://localhost:5080/"

        Public Property Url As String
            Get
                Return UrlServicio
            End Get
            Set(value As String)
                UrlServicio = value
            End Set
        End Property

        Private Function Enviar(metodo As String, texto As String) As String
            Using cliente As New WebClient()
                cliente.Encoding = Encoding.UTF8
                cliente.Headers(HttpRequestHeader.ContentType) = "text/plain; charset=utf-8"
                Return cliente.UploadString(Url.TrimEnd("/"c) & "/" & metodo, If(texto, ""))
            End Using
        End Function

        Public Function iniciarSesion(texto As String) As String
            Return Enviar("iniciarSesion", texto)
        End Function
        Public Function getInformacionVenta(texto As String) As String
            Return Enviar("getInformacionVenta", texto)
        End Function
        Public Function reservarBoletos(texto As String) As String
            Return Enviar("reservarBoletos", texto)
        End Function
        Public Function insertarVenta(texto As String) As String
            Return Enviar("insertarVenta", texto)
        End Function
        Public Function liberaLugaresPV(texto As String) As String
            Return Enviar("liberaLugaresPV", texto)
        End Function
        Public Function registrarCliente(texto As String) As String
            Return Enviar("registrarCliente", texto)
        End Function
        Public Function enviarErrores(texto As String) As String
            Return Enviar("enviarErrores", texto)
        End Function
        Public Function impresionWeb(texto As String) As String
            Return Enviar("impresionWeb", texto)
        End Function
        Public Function getMapaCoordenadas(texto As String) As String
            Return Enviar("getMapaCoordenadas", texto)
        End Function
        Public Function getLugares(texto As String) As String
            Return Enviar("getLugares", texto)
        End Function
        Public Function accesoEvento(texto As String) As String
            Return Enviar("accesoEvento", texto)
        End Function
    End Class

End Namespace
