Imports System.Configuration
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Une las pruebas al programa como él mismo se une: el servidor de taquilla en este equipo, la
''' configuración que se entrega, las formas por su instancia predeterminada y las ventanas
''' modales contestadas desde un temporizador.
''' </summary>
Public Module Ayuda

    ''' <summary>
    ''' Created by the first Preparar and kept for the whole run, so sessions, reservations and
    ''' sales from one test stay in the server during later tests.
    ''' </summary>
    Public Taquilla As Global.Servidor.ServicioTaquilla
    Public Const Puerto As Integer = 5391

    ''' <summary>
    ''' Holds every watcher timer that AlAbrir starts, so Preparar can stop them and a watcher left
    ''' by one test cannot act on a window opened by the next.
    ''' </summary>
    Private ReadOnly Relojes As New List(Of Timer)

    Public Sub Preparar()
        Relojes.ForEach(Sub(r) r.Stop())
        Relojes.Clear()
        ' ToList copies the forms first, because closing a form removes it from OpenForms while
        ' the loop is still walking it.
        For Each abierta In Application.OpenForms.Cast(Of Form)().ToList()
            abierta.Close()
            abierta.Dispose()
        Next
        If Taquilla Is Nothing Then
            Taquilla = New Global.Servidor.ServicioTaquilla(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datos.json"))
            Taquilla.Iniciar("http://localhost:" & Puerto & "/")
        End If
        ' Reads the program's own config file from the output folder rather than the test host's
        ' configuration.
        Dim mapa As New ExeConfigurationFileMap With {.ExeConfigFilename = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Punto_Venta.exe.config")}
        AppConfig = ConfigurationManager.OpenMappedExeConfiguration(mapa, ConfigurationUserLevel.None)
        Seccion = AppConfig.GetSection("applicationSettings/Punto_Venta.My.MySettings")
        ' With False, a missing key is not an error, so this works where the key was never
        ' written.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\UrlTaquilla", False)
        cambiarOpcionVerCalendario(False)
        cambiarRegistroClientes(False)
        cambiarOpcionEscanearEnTaquilla(True)
        WSAutenticacion.WebService.Url = "http://localhost:" & Puerto & "/"
        CLGeneral.CLGeneral.RespuestaAutomatica = True
        CLGeneral.CLGeneral.Mensajes.Clear()
        CargarKey()
        CargarDSet()
    End Sub

    ''' <summary>La instancia predeterminada de una forma del programa (My.Forms).</summary>
    Public Function Forma(Of T As Form)() As T
        ' Finds My.MyProject by name in the program's assembly, then reads its Forms property and
        ' the property named after T. Once Salir disposes that form, the next call gives a new
        ' instance.
        Dim proyecto = GetType(FPuntoVenta).Assembly.GetType("My.MyProject")
        Dim formas = proyecto.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Return CType(formas.GetType().GetProperty(GetType(T).Name).GetValue(formas), T)
    End Function

    ''' <summary>Llama a un método privado, como lo haría su evento.</summary>
    Public Function Llamar(objeto As Object, metodo As String, ParamArray argumentos As Object()) As Object
        ' GetMethod with a name alone fails on overloaded names, and an exception thrown inside
        ' the method comes back wrapped in TargetInvocationException.
        Return objeto.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(objeto, argumentos)
    End Function

    Public Function Campo(objeto As Object, nombre As String) As Object
        Return objeto.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(objeto)
    End Function

    ''' <summary>
    ''' Cuando se abra una ventana del tipo T, se le aplica la acción (una vez por ventana).
    ''' </summary>
    Public Sub AlAbrir(Of T As Form)(accion As Action(Of T), Optional veces As Integer = 1, Optional titulo As String = Nothing)
        Dim atendidas As New List(Of Form)
        ' A Windows Forms timer ticks on the UI thread whenever messages are pumped, including
        ' inside a modal window's loop, so a modal window can be answered this way.
        Dim reloj As New Timer With {.Interval = 150}
        AddHandler reloj.Tick, Sub()
                                   ' Skips hidden and already handled windows, and windows with
                                   ' another title when titulo is given. With T as Form, only the
                                   ' message-box window type matches, not every open form.
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso Not atendidas.Contains(x) AndAlso (titulo Is Nothing OrElse x.Text = titulo) AndAlso (GetType(T) IsNot GetType(Form) OrElse x.GetType().Name = "MessageBoxForm"))
                                   If f Is Nothing Then Return
                                   atendidas.Add(f)
                                   ' The timer stops before accion runs, so it cannot fire again
                                   ' inside a modal loop that accion opens. With veces 2, it stops
                                   ' after the second window.
                                   If atendidas.Count >= veces Then reloj.Stop()
                                   accion(f)
                               End Sub
        Relojes.Add(reloj)
        reloj.Start()
    End Sub

    Public Sub Cerrar(Of T As Form)(Optional veces As Integer = 1, Optional titulo As String = Nothing)
        AlAbrir(Of T)(Sub(f) f.Close(), veces, titulo)
    End Sub

    ''' <summary>Abre la forma principal: inicia sesión y actualiza la información.</summary>
    Public Function Entrar(Optional usuario As String = "cajero", Optional password As String = "cajero123") As FPuntoVenta
        Preparar()
        AlAbrir(Of FLogin_InicioSesion)(Sub(l)
                                              l.TBUsuario.Text = usuario
                                              l.TBPassword.Text = password
                                              l.BAceptar.PerformClick()
                                          End Sub)
        Dim f = Forma(Of FPuntoVenta)()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Elige evento y función como el cajero en el buscador y el combo.</summary>
    Public Sub Elegir(f As FPuntoVenta, eventoId As Integer, funcionesId As Integer)
        ' Setting SelectedValue raises no event here, so the handler a cashier's pick would run is
        ' called directly. A funcionesId of 0 or less chooses no function.
        f.CBEvento.SelectedValue = eventoId
        Llamar(f, "CBEvento_ListBoxSelectedChanged", f.CBEvento, EventArgs.Empty)
        If funcionesId > 0 Then
            f.CBFuncion.SelectedValue = funcionesId.ToString()
            Llamar(f, "CBFuncion_SelectionChangeCommitted", f.CBFuncion, EventArgs.Empty)
        End If
    End Sub

    Public Function BotonZona(f As FPuntoVenta, zonasId As Integer) As Button
        ' Tag is compared as text, so a Tag of 3 or "3" both match zonasId 3. First throws if no
        ' visible button carries it.
        Return f.TPExpress.Controls.OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Tag IsNot Nothing AndAlso b.Tag.ToString() = zonasId.ToString())
    End Function

    Public Function Impresos() As String()
        Dim archivo = CLImprimir.CLImprimir.Archivo
        ' Keeps the text after the 14-character prefix, so "BoletoNumero: 100000000001" gives
        ' "100000000001". With no print file, the result is an empty array.
        Return If(IO.File.Exists(archivo), IO.File.ReadAllLines(archivo).Where(Function(l) l.StartsWith("BoletoNumero: ")).Select(Function(l) l.Substring(14)).ToArray(), New String() {})
    End Function

    Public Sub Salir(f As Form)
        ' Disposing as well as closing makes the next Forma call build a new default instance, and
        ' DoEvents then runs the messages the close queued.
        f.Close()
        f.Dispose()
        Application.DoEvents()
    End Sub

End Module
