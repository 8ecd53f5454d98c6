Imports System.Runtime.InteropServices

''' <summary>
''' El programa completo, abierto desde otra carpeta como lo hace un acceso directo: cerrar el
''' inicio de sesión sin entrar lo termina.
''' </summary>
Public Class PruebasInicio

    ''' <summary>
    ''' Field order and types follow Xlib's XClientMessageEvent, so XSendEvent reads each member at
    ''' its native offset. IntPtr stands for the C long and pointer fields, which keeps the layout
    ''' correct on 64-bit Linux.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure XClientMessageEvent
        Public type As Integer
        Public serial As IntPtr
        Public send_event As Integer
        Public display As IntPtr
        Public window As IntPtr
        Public message_type As IntPtr
        Public format As Integer
        ''' <summary>
        ''' The five data slots are fixed with ByValArray because the native event holds them
        ''' inline. With format 32 they are read as longs, so the first slot carries the
        ''' WM_DELETE_WINDOW atom and the rest stay zero.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> Public l As IntPtr()
    End Structure

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (nombre As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (d As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef raiz As IntPtr, ByRef padre As IntPtr, ByRef hijos As IntPtr, ByRef n As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef nombre As IntPtr) As Integer
    Private Declare Ansi Function XInternAtom Lib "libX11.so.6" (d As IntPtr, nombre As String, soloSiExiste As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (d As IntPtr, w As IntPtr, propagar As Boolean, mascara As IntPtr, ByRef e As XClientMessageEvent) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (d As IntPtr) As Integer
    Private Declare Function XGetWindowAttributes Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef atributos As XWindowAttributes) As Integer

    ''' <summary>
    ''' As with the event struct, the members mirror Xlib's XWindowAttributes in order. A shifted or
    ''' missing field would make map_state read the wrong bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure XWindowAttributes
        Public x, y, width, height, border_width, depth As Integer
        Public visual, root As IntPtr
        Public clase, bit_gravity, win_gravity, backing_store As Integer
        Public backing_planes, backing_pixel As IntPtr
        Public save_under As Integer
        Public colormap As IntPtr
        Public map_installed, map_state As Integer
        Public all_event_masks, your_event_mask, do_not_propagate_mask As IntPtr
        Public override_redirect As Integer
        Public screen As IntPtr
    End Structure

    ''' <summary>
    ''' La ventana ya se ve en pantalla (IsViewable), como la espera quien la cierra. Las ventanas
    ''' de inicio de sesión que otras pruebas cerraron en este proceso llevan el mismo título.
    ''' </summary>
    Private Function Visible(d As IntPtr, w As IntPtr) As Boolean
        Dim atributos As New XWindowAttributes
        Return XGetWindowAttributes(d, w, atributos) <> 0 AndAlso atributos.map_state = 2
    End Function

    ''' <summary>
    ''' Walks only the direct children of the root window and returns the first one whose name
    ''' contains the text and that is viewable. IntPtr.Zero means there is no match yet, which the
    ''' caller treats as a reason to keep polling.
    ''' </summary>
    Private Function Ventana(d As IntPtr, titulo As String) As IntPtr
        Dim raiz, padre, hijos As IntPtr, n As Integer
        XQueryTree(d, XDefaultRootWindow(d), raiz, padre, hijos, n)
        For i = 0 To n - 1
            ' hijos points to an array of window ids, each IntPtr.Size bytes wide, so child i
            ' starts at byte i * IntPtr.Size. For example, the fourth child on 64-bit starts at
            ' byte 24.
            Dim w As IntPtr = Marshal.ReadIntPtr(hijos, i * IntPtr.Size), nombre As IntPtr
            ' XFetchName returns zero for a window without a name. AndAlso stops there, before
            ' PtrToStringAnsi would read a pointer that was never set.
            If XFetchName(d, w, nombre) <> 0 AndAlso Marshal.PtrToStringAnsi(nombre).Contains(titulo) AndAlso Visible(d, w) Then Return w
        Next
        Return IntPtr.Zero
    End Function

    <Fact>
    Public Sub CerrarInicioDeSesion_TerminaElPrograma()
        Preparar()
        Dim programaExe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Punto_Venta.exe")
        ' The path is quoted so that a build folder with spaces stays a single argument to mono.
        Dim inicio As New ProcessStartInfo("mono", """" & programaExe & """") With {.WorkingDirectory = IO.Path.GetTempPath(), .UseShellExecute = False}
        Using programa = Process.Start(inicio)
          Try
            Dim d = XOpenDisplay(IntPtr.Zero)
            Dim w = IntPtr.Zero
            ' Polls every 500 ms for up to 60 tries, about 30 seconds, for the login window. Its
            ' title starts with the text TituloForma gives FLogin_InicioSesion.
            For intento = 1 To 60
                Threading.Thread.Sleep(500)
                w = Ventana(d, "PUNTO DE VENTA -  Ver: ")
                If w <> IntPtr.Zero Then Exit For
            Next
            Assert.NotEqual(IntPtr.Zero, w)
            ' The program must still be running once its login window appears, so the exit checked
            ' below comes from closing that window.
            Assert.False(programa.HasExited)
            ' Builds the close request a window manager sends when the user clicks the close
            ' button: a WM_PROTOCOLS client message whose first long is WM_DELETE_WINDOW.
            Dim cerrar As New XClientMessageEvent With {.type = 33, .display = d, .window = w, .format = 32,
                                                        .message_type = XInternAtom(d, "WM_PROTOCOLS", False), .l = {XInternAtom(d, "WM_DELETE_WINDOW", False), IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero}}
            ' With an empty event mask, Xlib delivers the event to the client that created the
            ' window, here the program under test. XFlush then pushes it out of the buffered
            ' connection at once.
            XSendEvent(d, w, False, IntPtr.Zero, cerrar)
            XFlush(d)
            ' Waits up to 20 seconds for the process to end on its own.
            Assert.True(programa.WaitForExit(20000))
          Finally
            ' Runs even when an assertion fails, so a program left waiting at the login does not
            ' outlive the test.
            If Not programa.HasExited Then programa.Kill()
          End Try
        End Using
    End Sub
End Class
