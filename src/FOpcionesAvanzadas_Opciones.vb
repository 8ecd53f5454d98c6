' Holds advanced point-of-sale options. On load it fills three checkboxes from stored settings.
' Each checkbox click first stores its new state and then applies it: calendar visibility, ticket
' scanning, or customer registration. Buttons open other dialogs modally, passing ApiKey where the
' dialog takes one. On close, a Tag value of 1 on the web-service configuration form's accept
' button starts a new sign-in followed by the data-update dialog.
Imports System.Windows.Forms

Namespace Punto_Venta
Public Class FOpcionesAvanzadas_Opciones

    Private Sub FOpcionesAvanzadas_Opciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The title is looked up from the form's Name, and any error while loading is reported
            ' through ProcesoError so the form still opens.
            Text = TituloForma(Name)
            CkbVerCalendario.Checked = verCalendario()
            CkbEscanear.Checked = escanearBoletos()
            VisualizaRegistro = CBRegistarCliente.Checked
            CBRegistarCliente.Checked = registroClientes()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub BFormatoBoleto_Click(sender As Object, e As EventArgs) Handles BFormatoBoleto.Click
        Try
            CLGeneral.MensajeInformativo("SELECCION DE FORMATO DE BOLETO", Text)
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub BCancelarVenta_Click(sender As Object, e As EventArgs) Handles BCancelarVenta.Click
        Try
            Dim f As New CLPuntoVenta.FCancelaciones_PasswordAdmin
            ' The key is set before ShowDialog, which blocks until the admin-password dialog
            ' closes.
            f.ApiKey = ApiKey
            f.ShowDialog()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub BDescuento_Click(sender As Object, e As EventArgs) Handles BDescuento.Click
        Try
            CLGeneral.MensajeInformativo("APLICAR DESCUENTO", Text)
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub FOpcionesAvanzadas_Opciones_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The sign-in runs only when that button's Tag equals 1. The login form is disposed
            ' before the update dialog is shown through its default instance.
            If FOpcionesAvanzadas_ConfigurarWS.BAceptar.Tag = 1 Then
                Dim fi As New FLogin_InicioSesion
                fi.ShowDialog()
                fi.Dispose()
                FLogin_ActualizarDatos.ShowDialog()
            End If
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub BReporte_Click(sender As Object, e As EventArgs) Handles BReporte.Click
        Try
            Dim f As New CLReporte.FReporteCarrera
            ' The report form receives the key through its label's Text rather than through a
            ' property.
            f.LApiKey.Text = ApiKey
            f.ShowDialog()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub BCargarLlave_Click(sender As Object, e As EventArgs) Handles BCargarLlave.Click
        Try
            Dim f As New CLTerminal.FCargarLlave
            f.ShowDialog()
        Catch ex As Exception
            ProcesoError(Me, "Error: " & ex.Message)
        End Try
    End Sub

    Private Sub CkbVerCalendario_Click(sender As Object, e As EventArgs) Handles CkbVerCalendario.Click
        ' During Click, Checked already holds the new state, so the stored option and the calendar
        ' display both follow the value just chosen.
        cambiarOpcionVerCalendario(CkbVerCalendario.Checked)
        Dim d As New dlgVisualizarCalendario(AddressOf visualizarCalendario)
        d.Invoke(CkbVerCalendario.Checked)
    End Sub

    ''' <summary>
    ''' Takes one Boolean, and CkbEscanear_Click reuses it to call initEscanear as well as the
    ''' calendar routine.
    ''' </summary>
    Private Delegate Sub dlgVisualizarCalendario(visualizar As Boolean)

    Private Sub CkbEscanear_Click(sender As Object, e As EventArgs) Handles CkbEscanear.Click
        cambiarOpcionEscanearEnTaquilla(CkbEscanear.Checked)
        Dim d As New dlgVisualizarCalendario(AddressOf initEscanear)
        d.Invoke(CkbEscanear.Checked)
    End Sub

    Private Sub CBRegistarCliente_Click(sender As Object, e As EventArgs) Handles CBRegistarCliente.Click
        ' Saves the setting, then keeps VisualizaRegistro in step with the checkbox.
        cambiarRegistroClientes(CBRegistarCliente.Checked)
        VisualizaRegistro = CBRegistarCliente.Checked
    End Sub

    Private Sub CBRegistarCliente_CheckedChanged(sender As Object, e As EventArgs) Handles CBRegistarCliente.CheckedChanged

    End Sub
End Class
End Namespace
