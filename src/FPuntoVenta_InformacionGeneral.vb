' Empty information form whose load handler does nothing.
Namespace Punto_Venta
Public Class FPuntoVenta_InformacionGeneral

    Private Sub FPuntoVenta_InformacionGeneral_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
