' Collects a customer's name and email for the sale reference set by the caller, sends them
' encrypted to a web service, and closes the form when the decrypted reply reports code 0.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports CLJSon
Namespace Punto_Venta
Public Class FRegistroCliente
    ''' <summary>
    ''' Set before showing the form; it is copied into the request as is, even while still Nothing.
    ''' </summary>
    Public Property ReferenciaVenta As String = Nothing

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Try
            Me.Close()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim Datos As New RegistroCliente
        Dim DatosEncriptados As String = String.Empty

        Dim respuestaEncriptada As String = String.Empty
        Dim Resp As JObject = Nothing
        Try
            ' Whitespace-only text passes this check.
            If (TBNombre.Text <> "" And TBCorreo.Text <> "") Then
                With Datos
                    .Referencia = Me.ReferenciaVenta
                    .Nombre = TBNombre.Text
                    .Correo = TBCorreo.Text
                End With
                ' Request JSON is encrypted with the shared Key, and the reply is decrypted with
                ' the same Key before parsing.
                DatosEncriptados = Cifrar.Encriptar_AES(JsonConvert.SerializeObject(Datos), Key)
                respuestaEncriptada = WSAutenticacion.WebService.registrarCliente(DatosEncriptados)
                Resp = JsonConvert.DeserializeObject(Cifrar.Desencriptar_AES(respuestaEncriptada, Key))
                ' Any code other than 0 throws the server's mensaje, which the Catch reports
                ' through ProcesoError while the form stays open.
                If (CInt(Resp("codigo").ToString()) = 0) Then
                    MsgBox("Registro Exitoso")
                    Me.Close()
                Else
                    Throw New Exception(Resp("mensaje").ToString)
                End If
            Else
                CLGeneral.MensajeCritico("El nombre y el correo son obligatorios", Me.Text)
                Exit Sub
            End If
        Catch ex As Exception
            ProcesoError(Me, ex.Message)
        End Try
    End Sub

    Private Sub FRegistroCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
