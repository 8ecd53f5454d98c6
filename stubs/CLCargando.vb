' Stand-in for the CLCargando library: the "loading" window that shows Texto. The program opens
' it with ShowDialog from a BackgroundWorker thread; under Mono a modal window on a second thread
' takes over the modal loop of the window that opened it, so this stand-in shows no modal window.
Namespace CLCargando

    Public Class FCargando
        Inherits Form

        Private ReadOnly LTexto As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            Text = "Cargando"
            Size = New Size(360, 110)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ControlBox = False
            Controls.Add(LTexto)
        End Sub

        Public Property Texto As String
            Get
                Return LTexto.Text
            End Get
            Set(value As String)
                LTexto.Text = value
            End Set
        End Property

        Public Shadows Function ShowDialog() As DialogResult
            Return DialogResult.None
        End Function

    End Class

End Namespace
