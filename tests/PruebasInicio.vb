Imports System.Runtime.InteropServices

''' <summary>El programa completo: cerrar el inicio de sesión sin entrar lo termina.</summary>
Public Class PruebasInicio

    <StructLayout(LayoutKind.Sequential)>
    Private Structure XClientMessageEvent
        Public type As Integer
        Public serial As IntPtr
        Public send_event As Integer
        Public display As IntPtr
        Public window As IntPtr
        Public message_type As IntPtr
        Public format As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> Public l As IntPtr()
    End Structure

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (nombre As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (d As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef raiz As IntPtr, ByRef padre As IntPtr, ByRef hijos As IntPtr, ByRef n As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef nombre As IntPtr) As Integer
    Private Declare Ansi Function XInternAtom Lib "libX11.so.6" (d As IntPtr, nombre As String, soloSiExiste As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (d As IntPtr, w As IntPtr, propagar As Boolean, mascara As IntPtr, ByRef e As XClientMessageEvent) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (d As IntPtr) As Integer

    Private Function Ventana(d As IntPtr, titulo As String) As IntPtr
        Dim raiz, padre, hijos As IntPtr, n As Integer
        XQueryTree(d, XDefaultRootWindow(d), raiz, padre, hijos, n)
        For i = 0 To n - 1
            Dim w As IntPtr = Marshal.ReadIntPtr(hijos, i * IntPtr.Size), nombre As IntPtr
            If XFetchName(d, w, nombre) <> 0 AndAlso Marshal.PtrToStringAnsi(nombre).Contains(titulo) Then Return w
        Next
        Return IntPtr.Zero
    End Function

    <Fact>
    Public Sub CerrarInicioDeSesion_TerminaElPrograma()
        Preparar()
        Dim inicio As New ProcessStartInfo("mono", "Punto_Venta.exe") With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False}
        Using programa = Process.Start(inicio)
          Try
            Dim d = XOpenDisplay(IntPtr.Zero)
            Dim w = IntPtr.Zero
            For intento = 1 To 60
                Threading.Thread.Sleep(500)
                w = Ventana(d, "PUNTO DE VENTA -  Ver: ")
                If w <> IntPtr.Zero Then Exit For
            Next
            Assert.NotEqual(IntPtr.Zero, w)
            Assert.False(programa.HasExited)
            Dim cerrar As New XClientMessageEvent With {.type = 33, .display = d, .window = w, .format = 32,
                                                        .message_type = XInternAtom(d, "WM_PROTOCOLS", False), .l = {XInternAtom(d, "WM_DELETE_WINDOW", False), IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero}}
            XSendEvent(d, w, False, IntPtr.Zero, cerrar)
            XFlush(d)
            Assert.True(programa.WaitForExit(20000))
          Finally
            If Not programa.HasExited Then programa.Kill()
          End Try
        End Using
    End Sub
End Class
