' Stand-in for the box-office web service (a server that can't be had here). It listens on
' localhost, answers GET with 200 and each POSTed method with {codigo, mensaje, respuesta}
' encrypted with the same AES Key as the point of sale. Users, events, showings, zones, seats and
' discounts come from datos.json; sessions, reservations, sales, scans, errors and customers are
' kept in memory.
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Servidor

    Public Module Programa
        Sub Main(args As String())
            Dim puerto As Integer = If(args.Length > 0, CInt(args(0)), 5080)
            Dim servicio As New ServicioTaquilla(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datos.json"))
            servicio.Iniciar("http://localhost:" & puerto & "/")
            Console.WriteLine("Servidor de taquilla en http://localhost:" & puerto & "/")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub
    End Module

    Public Class ServicioTaquilla

        Private ReadOnly Datos As JObject
        Private ReadOnly Llave As String
        Private ReadOnly Cifrado As New CLCifrado.CLCifrado
        Private ReadOnly Oyente As New HttpListener
        Private ReadOnly Candado As New Object
        Private ReadOnly Azar As New Random
        Private Consecutivo As Long = 100000000000
        Public ReadOnly Sesiones As New Dictionary(Of String, JObject)
        ''' <summary>Reservaciones: referencia, key, Items (un boleto cada uno, con su Estado) y Venta.</summary>
        Public ReadOnly Reservaciones As New List(Of JObject)
        Public ReadOnly Errores As New List(Of JObject)
        Public ReadOnly Clientes As New List(Of JObject)

        Public Sub New(archivoDatos As String)
            Datos = JObject.Parse(File.ReadAllText(archivoDatos))
            Llave = Datos("Key").ToString()
        End Sub

        Public Sub Iniciar(prefijo As String)
            Oyente.Prefixes.Add(prefijo)
            Oyente.Start()
            Dim hilo As New Threading.Thread(AddressOf Escuchar) With {.IsBackground = True}
            hilo.Start()
        End Sub

        Public Sub Detener()
            Oyente.Stop()
        End Sub

        Private Sub Escuchar()
            While Oyente.IsListening
                Try
                    Dim contexto As HttpListenerContext = Oyente.GetContext()
                    Threading.ThreadPool.QueueUserWorkItem(Sub() Atender(contexto))
                Catch ex As Exception
                    Return
                End Try
            End While
        End Sub

        Private Sub Atender(contexto As HttpListenerContext)
            Dim texto As String = "OK"
            If contexto.Request.HttpMethod = "POST" Then
                Dim cuerpo As String = New StreamReader(contexto.Request.InputStream, Encoding.UTF8).ReadToEnd()
                texto = Cifrado.Encriptar_AES(Responder(contexto.Request.Url.AbsolutePath.Trim("/"c), cuerpo).ToString(Formatting.None), Llave)
            End If
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(texto)
            contexto.Response.StatusCode = 200
            contexto.Response.ContentType = "text/plain; charset=utf-8"
            contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
            contexto.Response.Close()
        End Sub

        Private Shared Function Respuesta(codigo As Integer, mensaje As String, Optional contenido As JToken = Nothing) As JObject
            Return New JObject From {{"codigo", codigo}, {"mensaje", mensaje}, {"respuesta", If(contenido, New JObject)}}
        End Function

        ''' <summary>Atiende un método con su petición cifrada y devuelve la respuesta sin cifrar.</summary>
        Public Function Responder(metodo As String, cuerpo As String) As JObject
            Dim peticion As JObject
            Try
                peticion = JObject.Parse(Cifrado.Desencriptar_AES(cuerpo, Llave))
            Catch ex As Exception
                Return Respuesta(9, "PETICION NO VALIDA")
            End Try
            SyncLock Candado
                If metodo = "iniciarSesion" Then Return IniciarSesion(peticion)
                If metodo = "enviarErrores" Then
                    Errores.Add(peticion)
                    Return Respuesta(0, "ERROR REGISTRADO")
                End If
                ' El registro de clientes no lleva llave: el punto de venta no la envía.
                If metodo = "registrarCliente" Then Return RegistrarCliente(peticion)
                If peticion("key") Is Nothing OrElse Not Sesiones.ContainsKey(peticion("key").ToString()) Then Return Respuesta(8, "LLAVE NO VALIDA, INICIE SESION DE NUEVO")
                Select Case metodo
                    Case "getInformacionVenta" : Return InformacionVenta()
                    Case "reservarBoletos" : Return ReservarBoletos(peticion)
                    Case "insertarVenta" : Return InsertarVenta(peticion)
                    Case "liberaLugaresPV" : Return LiberarLugares(peticion)
                    Case "impresionWeb" : Return ImpresionWeb(peticion)
                    Case "accesoEvento" : Return AccesoEvento(peticion)
                    Case "getMapaCoordenadas" : Return MapaCoordenadas(peticion)
                    Case "getLugares" : Return Lugares(peticion)
                    Case Else : Return Respuesta(10, "METODO NO EXISTE: " & metodo)
                End Select
            End SyncLock
        End Function

        Private Function IniciarSesion(peticion As JObject) As JObject
            Dim usuario = Datos("Usuarios").FirstOrDefault(Function(u) u("usuario").ToString() = CStr(peticion("usuario")) AndAlso u("password").ToString() = CStr(peticion("password")))
            If usuario Is Nothing Then Return Respuesta(1, "USUARIO O CONTRASEÑA INCORRECTOS")
            Dim llaveSesion As String = Guid.NewGuid().ToString("N")
            Sesiones(llaveSesion) = CType(usuario, JObject)
            Return Respuesta(0, "", New JObject From {{"key", llaveSesion}, {"Usuario", usuario("usuario")}, {"NombreUsuario", usuario("NombreUsuario")}, {"Permisos", usuario("Permisos")}})
        End Function

#Region "Datos"

        Private Function Funcion(eventoId As Integer, funcionesId As Integer) As JObject
            Dim evento = Datos("Eventos").FirstOrDefault(Function(ev) CInt(ev("EventoId")) = eventoId)
            If evento Is Nothing Then Return Nothing
            Return CType(evento("Funciones").FirstOrDefault(Function(f) CInt(f("FuncionesId")) = funcionesId), JObject)
        End Function

        Private Shared Function Zona(fn As JObject, zonasId As Integer) As JObject
            Return CType(fn("Zonas").FirstOrDefault(Function(z) CInt(z("ZonasId")) = zonasId), JObject)
        End Function

        Private Function ItemsActivos() As IEnumerable(Of JObject)
            Return Reservaciones.SelectMany(Function(r) r("Items").Cast(Of JObject)()).Where(Function(i) i("Estado").ToString() <> "LIBERADO")
        End Function

        Private Function Disponibles(funcionesId As Integer, zn As JObject) As Integer
            Return CInt(zn("Capacidad")) - ItemsActivos().Count(Function(i) CInt(i("FuncionesId")) = funcionesId AndAlso CInt(i("ZonasId")) = CInt(zn("ZonasId")))
        End Function

        ''' <summary>VENDIDO si está vendido o apartado para pago, RESERVADO si está reservado, si no DISPONIBLE.</summary>
        Private Function EstadoLugar(funcionesId As Integer, lugaresId As Integer) As String
            Dim item = ItemsActivos().FirstOrDefault(Function(i) CInt(i("FuncionesId")) = funcionesId AndAlso CInt(i("LugaresId")) = lugaresId)
            If item Is Nothing Then Return "DISPONIBLE"
            Return If(item("Estado").ToString() = "RESERVADO", "RESERVADO", "VENDIDO")
        End Function

        Private Shared Function FechaFuncion(fn As JObject) As String
            Return Date.Today.AddDays(CInt(fn("DiasAdelante"))).ToString("yyyy-MM-dd") & " " & fn("Hora").ToString()
        End Function

        Private Function InformacionVenta() As JObject
            Dim eventos As New JArray
            For Each evento In Datos("Eventos")
                Dim funciones As New JArray
                For Each fn As JObject In evento("Funciones")
                    Dim zonas As New JArray
                    For Each zn As JObject In fn("Zonas")
                        zonas.Add(New JObject From {{"ZonasId", zn("ZonasId")}, {"ZonasAli", zn("ZonasAli")}, {"ZonasCosBol", zn("ZonasCosBol")},
                                                    {"ZonasCarSer", zn("ZonasCarSer")}, {"disponibles", Disponibles(CInt(fn("FuncionesId")), zn)}})
                    Next
                    funciones.Add(New JObject From {{"FuncionesId", fn("FuncionesId")}, {"FuncionesTexto", fn("FuncionesTexto").ToString() & " " & FechaFuncion(fn)},
                                                    {"FuncionesFecHor", FechaFuncion(fn)}, {"FuncionesSta", fn("FuncionesSta")}, {"FuncionesTip", fn("FuncionesTip")},
                                                    {"FuncionesInfo", fn("FuncionesInfo")}, {"Zonas", zonas}})
                Next
                eventos.Add(New JObject From {{"EventoId", evento("EventoId")}, {"EventoTitulo", evento("EventoTitulo")}, {"Funciones", funciones}})
            Next
            Return Respuesta(0, "", New JObject From {{"Paquetes", Datos("Paquetes")}, {"Eventos", eventos}, {"Descuentos", Datos("Descuentos")}})
        End Function

#End Region

#Region "Venta"

        Private Function NuevaReferencia() As String
            Const letras As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"
            Dim referencia As String
            Do
                referencia = New String(Enumerable.Range(0, 10).Select(Function(i) letras(Azar.Next(letras.Length))).ToArray())
            Loop While Reservaciones.Any(Function(r) r("referencia").ToString() = referencia)
            Return referencia
        End Function

        Private Function Reservacion(peticion As JObject, referenciaCampo As String) As JObject
            Return Reservaciones.FirstOrDefault(Function(r) r("referencia").ToString() = CStr(peticion(referenciaCampo)))
        End Function

        Private Function ReservarBoletos(peticion As JObject) As JObject
            Dim items As New JArray
            For Each grupo In If(peticion("Boletos"), New JArray)
                Dim fn As JObject = Funcion(CInt(grupo("EventoId")), CInt(grupo("FuncionesId")))
                Dim zn As JObject = If(fn Is Nothing, Nothing, Zona(fn, CInt(grupo("ZonasId"))))
                If zn Is Nothing Then Return Respuesta(2, "LA ZONA " & grupo("ZonasId").ToString() & " NO EXISTE EN LA FUNCION")
                For Each boleto In If(grupo("TipoBoleto"), New JArray)
                    Dim lugaresId As Integer = CInt(If(boleto("LugaresId"), 0))
                    If lugaresId > 0 AndAlso EstadoLugar(CInt(grupo("FuncionesId")), lugaresId) = "VENDIDO" Then
                        Return Respuesta(2, "EL LUGAR " & CStr(boleto("Lugar")) & " YA NO ESTA DISPONIBLE")
                    End If
                    items.Add(New JObject From {{"EventoId", grupo("EventoId")}, {"FuncionesId", grupo("FuncionesId")}, {"ZonasId", grupo("ZonasId")},
                                                {"Titulo", grupo("Titulo")}, {"Zona", zn("ZonasAli")}, {"Funcion", fn("FuncionesTexto").ToString() & " " & FechaFuncion(fn)},
                                                {"PrecioBol", grupo("PrecioBol")}, {"CargoSer", grupo("CargoSer")}, {"VentasBolTip", boleto("VentasBolTip")},
                                                {"LugaresId", lugaresId}, {"Lugar", If(lugaresId > 0, CStr(boleto("Lugar")), "GENERAL")},
                                                {"Estado", If(CStr(boleto("VentasBolTip")) = "RESERVADO", "RESERVADO", "PENDIENTE")}})
                Next
                If items.Where(Function(i) CInt(i("FuncionesId")) = CInt(grupo("FuncionesId")) AndAlso CInt(i("ZonasId")) = CInt(zn("ZonasId"))).Count() > Disponibles(CInt(grupo("FuncionesId")), zn) Then
                    Return Respuesta(2, "NO HAY SUFICIENTES LUGARES DISPONIBLES EN " & zn("ZonasAli").ToString())
                End If
            Next
            If items.Count = 0 Then Return Respuesta(2, "EL PEDIDO NO TIENE BOLETOS")
            ' Un lugar reservado que entra a un pedido nuevo deja su reservación anterior.
            For Each anterior In ItemsActivos().Where(Function(i) i("Estado").ToString() = "RESERVADO" AndAlso CInt(i("LugaresId")) > 0 AndAlso
                                                          items.Any(Function(n) CInt(n("LugaresId")) = CInt(i("LugaresId")) AndAlso CInt(n("FuncionesId")) = CInt(i("FuncionesId")))).ToList()
                anterior("Estado") = "LIBERADO"
            Next
            Dim referencia As String = NuevaReferencia()
            Reservaciones.Add(New JObject From {{"referencia", referencia}, {"key", peticion("key")}, {"Total", peticion("Total")}, {"Items", items}, {"Venta", New JArray}})
            Dim mixto As Boolean = items.Any(Function(i) i("Estado").ToString() = "RESERVADO") AndAlso items.Any(Function(i) i("Estado").ToString() = "PENDIENTE")
            Return Respuesta(0, "", New JObject From {{"referencia", referencia}, {"mensaje", If(mixto, "EL PEDIDO INCLUYE BOLETOS RESERVADOS QUE QUEDARAN APARTADOS SIN COBRO", "")}})
        End Function

        ''' <summary>Los boletos de una reservación que esperan su pago.</summary>
        Private Shared Function ItemsPendientes(reserva As JObject) As List(Of JObject)
            If reserva Is Nothing Then Return New List(Of JObject)
            Return reserva("Items").Cast(Of JObject)().Where(Function(i) i("Estado").ToString() = "PENDIENTE").ToList()
        End Function

        Private Function InsertarVenta(peticion As JObject) As JObject
            Dim reserva As JObject = Reservacion(peticion, "referencia")
            Dim pendientes = ItemsPendientes(reserva)
            If pendientes.Count = 0 Then Return Respuesta(3, "LA REFERENCIA " & CStr(peticion("referencia")) & " NO TIENE LUGARES POR VENDER")
            Dim usuario As String = Sesiones(peticion("key").ToString())("usuario").ToString()
            For Each item In pendientes
                item("Estado") = "VENDIDO"
                Consecutivo += 1
                CType(reserva("Venta"), JArray).Add(New JObject From {
                    {"BoletoNumero", Consecutivo.ToString()}, {"Evento", item("Titulo")}, {"Funcion", item("Funcion")}, {"Zona", item("Zona")},
                    {"Lugar", item("Lugar")}, {"Tipo", item("VentasBolTip")}, {"Precio", item("PrecioBol")}, {"Cargo", item("CargoSer")},
                    {"Referencia", reserva("referencia")}, {"FormaPago", peticion("FormaPago")}, {"Voucher", If(peticion("voucher"), "")},
                    {"Usuario", usuario}, {"Escaneado", False}})
            Next
            Return Respuesta(0, "", New JObject From {{"referencia", reserva("referencia")}, {"venta", reserva("Venta")}})
        End Function

        Private Function LiberarLugares(peticion As JObject) As JObject
            Dim reserva As JObject = Reservacion(peticion, "referencia")
            Dim pendientes = ItemsPendientes(reserva)
            If pendientes.Count = 0 Then Return Respuesta(3, "LA REFERENCIA " & CStr(peticion("referencia")) & " NO TIENE LUGARES POR LIBERAR")
            pendientes.ForEach(Sub(i) i("Estado") = "LIBERADO")
            Return Respuesta(0, "LUGARES LIBERADOS", New JObject From {{"referencia", reserva("referencia")}})
        End Function

        Private Function ImpresionWeb(peticion As JObject) As JObject
            Dim reserva As JObject = Reservacion(peticion, "referencia")
            If reserva Is Nothing OrElse Not reserva("Venta").Any() Then Return Respuesta(3, "NO EXISTE UNA VENTA CON LA REFERENCIA " & CStr(peticion("referencia")))
            Return Respuesta(0, "", New JObject From {{"referencia", reserva("referencia")}, {"venta", reserva("Venta")}})
        End Function

        Private Function RegistrarCliente(peticion As JObject) As JObject
            If String.IsNullOrWhiteSpace(CStr(peticion("Nombre"))) OrElse String.IsNullOrWhiteSpace(CStr(peticion("Correo"))) Then
                Return Respuesta(4, "EL NOMBRE Y EL CORREO SON OBLIGATORIOS")
            End If
            If Reservacion(peticion, "Referencia") Is Nothing Then Return Respuesta(3, "NO EXISTE UNA VENTA CON LA REFERENCIA " & CStr(peticion("Referencia")))
            Clientes.Add(peticion)
            Return Respuesta(0, "CLIENTE REGISTRADO")
        End Function

        Private Function AccesoEvento(peticion As JObject) As JObject
            Dim boleto As JObject = Reservaciones.SelectMany(Function(r) r("Venta").Cast(Of JObject)()).FirstOrDefault(Function(b) b("BoletoNumero").ToString() = CStr(peticion("boleto")))
            If boleto Is Nothing Then Return Respuesta(7, "EL BOLETO " & CStr(peticion("boleto")) & " NO EXISTE")
            If CBool(boleto("Escaneado")) Then Return Respuesta(6, "EL BOLETO " & CStr(peticion("boleto")) & " YA FUE UTILIZADO")
            boleto("Escaneado") = True
            Return Respuesta(0, "ACCESO PERMITIDO: " & boleto("Evento").ToString() & " - " & boleto("Zona").ToString() & " " & boleto("Lugar").ToString())
        End Function

#End Region

#Region "Mapa"

        Private Function MapaCoordenadas(peticion As JObject) As JObject
            Dim fn As JObject = Funcion(CInt(If(peticion("EventoId"), 0)), CInt(If(peticion("FuncionesId"), 0)))
            Dim subzonas = If(fn Is Nothing, New List(Of Tuple(Of JToken, JToken)),
                              fn("Zonas").SelectMany(Function(z) z("Subzonas").Select(Function(s) Tuple.Create(z, s))).ToList())
            If subzonas.Count = 0 Then Return Respuesta(5, "LA FUNCION NO TIENE MAPA")
            Dim coordenadas As New JArray
            Using imagen As New Bitmap(510, 460), g As Graphics = Graphics.FromImage(imagen), flujo As New MemoryStream
                g.Clear(Color.White)
                g.FillRectangle(Brushes.DimGray, 140, 20, 230, 60)
                g.DrawString("ESCENARIO", New Font(FontFamily.GenericSansSerif, 14), Brushes.White, 195, 38)
                For Each par In subzonas
                    Dim v As Integer() = par.Item2("Coordenadas").ToString().Split(","c).Select(Function(n) CInt(n)).ToArray()
                    Dim puntos As Point() = Enumerable.Range(0, v.Length \ 2).Select(Function(i) New Point(v(2 * i), v(2 * i + 1))).ToArray()
                    g.FillPolygon(Brushes.LightSteelBlue, puntos)
                    g.DrawString(par.Item1("ZonasAli").ToString() & " " & par.Item2("SubzonaId").ToString(), New Font(FontFamily.GenericSansSerif, 11), Brushes.Black, puntos(0).X + 8, puntos(0).Y + 8)
                    coordenadas.Add(New JObject From {{"ZonasId", par.Item1("ZonasId")}, {"Subzonas", New JObject From {{"SubzonaId", par.Item2("SubzonaId")}, {"Coordenadas", par.Item2("Coordenadas")}}}})
                Next
                imagen.Save(flujo, Imaging.ImageFormat.Png)
                Return Respuesta(0, "", New JObject From {{"ImagenMapa", Convert.ToBase64String(flujo.ToArray())}, {"Coordenadas", coordenadas}})
            End Using
        End Function

        ''' <summary>Los lugares de una subzona; "-" en el patrón de la fila es un hueco (OFF).</summary>
        Private Function Lugares(peticion As JObject) As JObject
            Dim fn As JObject = Funcion(CInt(If(peticion("EventoId"), 0)), CInt(If(peticion("FuncionesId"), 0)))
            Dim zn As JObject = If(fn Is Nothing, Nothing, Zona(fn, CInt(If(peticion("ZonasId"), 0))))
            Dim subzona = If(zn Is Nothing, Nothing, zn("Subzonas").FirstOrDefault(Function(s) CInt(s("SubzonaId")) = CInt(If(peticion("SubzonaId"), 0))))
            If subzona Is Nothing Then Return Respuesta(5, "LA SUBZONA NO EXISTE")
            Dim lista As New JArray
            For Each fila In subzona("Filas")
                Dim patron As String() = fila("Lugares").ToString().Split(","c)
                For p = 0 To patron.Length - 1
                    Dim lugaresId As Integer = If(patron(p) = "-", 0, CInt(fila("FilasId")) * 100 + p + 1)
                    lista.Add(New JObject From {{"Fila", fila("Fila")}, {"LugaresLug", If(patron(p) = "-", "", patron(p))}, {"FilasId", fila("FilasId")}, {"LugaresId", lugaresId},
                                                {"LugaresStatus", If(lugaresId = 0, "OFF", EstadoLugar(CInt(fn("FuncionesId")), lugaresId))}})
                Next
            Next
            Return Respuesta(0, "", New JObject From {{"Lugares", lista}})
        End Function

#End Region

    End Class

End Namespace
