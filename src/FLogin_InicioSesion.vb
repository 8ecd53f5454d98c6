Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Punto_Venta
Public Class FLogin_InicioSesion

    ''' <summary>
    ''' Solo se vuelve True con un inicio de sesión aceptado por el web service.
    ''' </summary>
    Private SesionIniciada As Boolean = False

    Private Sub FLogin_InicioSesion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CargarKey()
            CargarUrlWebService()
            CargarDSet()
            Text = TituloForma(Name)
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Envía usuario y contraseña cifrados con Key. Si el web service los acepta se guardan la
    ''' llave, el usuario, su nombre y sus permisos, y empieza la sesión de 40 minutos.
    ''' </summary>
    Private Sub BAceptar_Click(sender As Object, e As EventArgs) Handles BAceptar.Click
        Try
            Dim Peticion As String = JsonConvert.SerializeObject(New With {.usuario = TBUsuario.Text, .password = TBPassword.Text})
            Dim Resultado As JObject = strRespuestatoJson(WSAutenticacion.WebService.iniciarSesion(Cifrar.Encriptar_AES(Peticion, Key)))
            If Resultado Is Nothing Then
                Throw New Exception("No se pudo conectar con el servidor, intente de nuevo.")
            End If
            If CInt(Resultado("codigo").ToString) = 0 Then
                ApiKey = Resultado("respuesta")("key").ToString
                Usuario = Resultado("respuesta")("Usuario").ToString
                NombreUsuario = Resultado("respuesta")("NombreUsuario").ToString
                Permisos = Resultado("respuesta")("Permisos").ToString
                Tiempo()
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", Name, "INICIO", "INICIO DE SESION")
                SesionIniciada = True
                Close()
            Else
                CLGeneral.MensajeCritico(Resultado("mensaje").ToString, Text)
                TBPassword.Text = ""
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cambiar la URL del web service pide antes la contraseña de administrador (PasswordWs).
    ''' </summary>
    Private Sub BConfigurarWS_Click(sender As Object, e As EventArgs) Handles BConfigurarWS.Click
        If InputBox("Contraseña de administrador:", TituloForma("FLogin_PasswordWs")) = PasswordWS Then
            FOpcionesAvanzadas_ConfigurarWS.ShowDialog()
        Else
            CLGeneral.MensajeCritico("CONTRASEÑA INCORRECTA", Text)
        End If
    End Sub

    ''' <summary>
    ''' Cerrar sin iniciar sesión termina el programa.
    ''' </summary>
    Private Sub FLogin_InicioSesion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not SesionIniciada Then
            End
        End If
    End Sub
End Class
End Namespace
