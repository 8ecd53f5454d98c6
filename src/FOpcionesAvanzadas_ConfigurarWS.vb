Namespace Punto_Venta
Public Class FOpcionesAvanzadas_ConfigurarWS

    Private Sub FOpcionesAvanzadas_ConfigurarWS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = TituloForma(Name)
        TBUrl.Text = WSAutenticacion.WebService.Url
    End Sub

    ''' <summary>
    ''' Una URL que responde se guarda en el registro y se usa desde ese momento. BAceptar.Tag = 1
    ''' avisa a las opciones que hay que volver a iniciar sesión y actualizar la información.
    ''' </summary>
    Private Sub BAceptar_Click(sender As Object, e As EventArgs) Handles BAceptar.Click
        Try
            If Url_Existe(TBUrl.Text) Then
                CambiarUrlWs(TBUrl.Text)
                CargarUrlWebService()
                BAceptar.Tag = 1
                Close()
            Else
                CLGeneral.MensajeCritico("LA URL NO RESPONDE", Text)
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub
End Class
End Namespace
