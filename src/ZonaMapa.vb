Namespace Punto_Venta
    ''' <summary>
    ''' Contorno de una subzona en el mapa: su zona, su subzona y los puntos del polígono.
    ''' </summary>
    Public Class ZonaMapa
        Public zona As Integer
        Public subzona As Integer
        Public p As Point()
    End Class
End Namespace
