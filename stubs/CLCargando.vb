' Stand-in for the CLCargando library: the "loading" window that shows Texto.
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

    End Class

End Namespace
