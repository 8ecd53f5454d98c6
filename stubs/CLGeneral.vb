' Stand-in for the CLGeneral library: the program's message boxes. A test may set
' RespuestaAutomatica; the messages are then recorded in Mensajes instead of shown, and every
' question gets that answer.
Namespace CLGeneral

    Public Class CLGeneral

        Public Shared RespuestaAutomatica As Boolean? = Nothing
        Public Shared ReadOnly Mensajes As New List(Of String)

        Private Function Mostrar(mensaje As String, titulo As String, botones As MessageBoxButtons, icono As MessageBoxIcon) As DialogResult
            If RespuestaAutomatica.HasValue Then
                Mensajes.Add(mensaje)
                Return If(RespuestaAutomatica.Value, DialogResult.Yes, DialogResult.No)
            End If
            Return MessageBox.Show(mensaje, titulo, botones, icono)
        End Function

        Public Sub MensajeCritico(mensaje As String, titulo As String)
            Mostrar(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub MensajeInformativo(mensaje As String, titulo As String)
            Mostrar(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Public Function MensajePregunta(mensaje As String, titulo As String) As Boolean
            Return Mostrar(mensaje, titulo, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
        End Function

    End Class

End Namespace
