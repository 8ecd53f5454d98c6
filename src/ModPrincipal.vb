' Shared state and helpers for the point-of-sale program, held in module-level fields that every
' method here reads or writes. Settings come from the executable's applicationSettings section
' (title, encryption key, web service password), while the web service URL and three on/off
' options live under HKEY_CURRENT_USER in the registry. A sale is built as JSON, logged, stripped
' of nulls, AES-encrypted with Key and sent through WSAutenticacion, and replies are decrypted
' with the same Key. CargarKey must therefore run before getVenta, strRespuestatoJson or
' envioError. The rest rearranges FPuntoVenta controls to switch between the function combo box
' and a calendar view, fills its combo boxes and loads the DataSet schema.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports CLJSon
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Scripting


Namespace Punto_Venta
Module ModPrincipal
    '########################################################################
    '                  VARIABLES GLOBALES 
    '########################################################################

#Region "OBJETOS UTIL BOLETO"

    Friend Key As String
    Friend WSAutenticacion As New CLWebService.CLWebService
    Friend Cifrar As New CLCifrado.CLCifrado
    Friend CLGeneral As New CLGeneral.CLGeneral
    ''' <summary>
    ''' Opened once when the module is first used; Seccion reads from this object, and
    ''' EncriptarAppConfig saves changes back through it.
    ''' </summary>
    Friend AppConfig As Configuration = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
    ''' <summary>
    ''' Shared by TituloForma, CargarKey and EncriptarAppConfig; each walks its Settings collection
    ''' by name.
    ''' </summary>
    Friend Seccion As ClientSettingsSection = AppConfig.GetSection("applicationSettings/Punto_Venta.My.MySettings")
    ''' <summary>
    ''' Sent as the key member of every Venta built by getVentaJson.
    ''' </summary>
    Friend ApiKey As String = ""
    Friend JsonArray As Newtonsoft.Json.Linq.JObject
    Friend JsonArrayTemp As JObject
    Friend Info As Newtonsoft.Json.Linq.JArray
    Friend CLImprimir As New CLImprimir.CLImprimir
    Friend FPuntoVenta_ImprimirMSG As New CLPuntoVenta.FPuntoVenta_ImprimirMSG
    Friend FPuntoVenta_TipoBoleto As New CLPuntoVenta.FPuntoVenta_TipoBoleto
    Friend Log As New CLLog.CLLog
    Friend WithEvents Boton As Button
    Friend Refencia As String
    ''' <summary>
    ''' Expiry stamp set by Tiempo to forty minutes after the moment of the call.
    ''' </summary>
    Friend Sesion As Date
    ''' <summary>
    ''' Set from the registry by CargarUrlWebService.
    ''' </summary>
    Friend Url As String
    Friend PasswordWS As String
    'Objeto DataSet global 
    Friend DSet As DataSet

    Friend Usuario As String = ""
    Friend NombreUsuario As String = ""
    Friend Permisos As String
    Friend TextoCargando As String = ""
    Friend VisualizaRegistro As Boolean
    Friend MonthCalendarFn As System.Windows.Forms.MonthCalendar = Nothing
    Friend ObjCalendar As ControlCalendario = Nothing
    ''' <summary>
    ''' Functions table handed to the calendar when crearCalendario builds it; while it is Nothing
    ''' the calendar is created without data.
    ''' </summary>
    Friend DTVFuncionesTable As DataTable = Nothing
    Friend ObjListFn As ControlListaFn = Nothing

    ''' <summary>
    ''' Columnas y filas del tamaño que requiera la terminal a 203 dpi ( 203 puntos por pulgada - 8 puntos por milímetro)
    ''' </summary>
    ''' <remarks></remarks>
    Friend Filas As Integer = 0
    Friend Columnas As Integer = 0

    Friend TamTot As Integer = 25
    Friend TamTotFuente As Integer = 7

    ''' <summary>
    ''' Tamaño de diez celdas
    ''' </summary>
    ''' <remarks></remarks>
    Friend Const TamCelda As Integer = 10

    Friend Const TamFuenteCelda As Integer = 2

    ''' <summary>
    ''' Carga una forma
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FormAbierto(Formulario As String, ByVal Forma As Form) As Form

        ' Returns the first MDI child whose Name equals Formulario, or Nothing when none matches;
        ' a form that is not an MDI container has no children, so it also yields Nothing.
        Dim ObjForm As Form

        For Each ObjForm In Forma.MdiChildren

            If ObjForm.Name = Formulario Then
                Return ObjForm
            End If

        Next

        Return Nothing

    End Function
    ''' <summary>
    ''' Obtiene el título de la forma
    ''' </summary>
    ''' <param name="NombreForma"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TituloForma(NombreForma As String) As String

        ' The title starts as the "Titulo" setting; if the setting appears more than once the last
        ' one wins, and if it is absent the suffixes below stand alone.
        Dim Titulo As String = ""

        'App.config

        For Each ConfigSeting As SettingElement In Seccion.Settings

            If ConfigSeting.Name = "Titulo" Then
                Titulo = ConfigSeting.Value.ValueXml.InnerText
            End If

        Next

        ' Suffixes are appended with no separator, so a title "Caja" and form
        ' "FOpcionesAvanzadas_Opciones" give "CajaCONFIGURACIONES"; only the two login and sale
        ' forms add " Ver: " and the version.
        Select Case NombreForma

            Case "FLogin_InicioSesion"

                Titulo = Titulo & " Ver: " & ObtenerVersion()

            Case "FPuntoVenta"

                ' If ObtenerVersion throws, the fallback joins user name and title directly, for
                ' example "anaCaja", with no dash and no version.
                Try
                    Titulo = NombreUsuario & " - " & Titulo & " Ver: " & ObtenerVersion()
                Catch ex As Exception
                    Titulo = NombreUsuario & Titulo
                End Try

            Case "FLogin_ActualizarDatos"

                Titulo = Titulo & "ACTUALIZACION DE INFORMACION"

            Case "FOpcionesAvanzadas_Opciones"

                Titulo = Titulo & "CONFIGURACIONES"

            Case "FPuntoVenta_Voucher"

                Titulo = Titulo & "CAPTURA DE VOUCHER"
            Case "FOpcionesAvanzadas_ConfigurarWS"

                Titulo = Titulo & "CAMBIAR URL WEBSERVICE"

            Case "FLogin_PasswordWs"

                Titulo = Titulo & "PASSWORD DE ADMINISTRADOR"
            Case "FPuntoVenta_OpcionesPago"
                Titulo = Titulo & "Opciones de pago"
            Case Else

                Titulo = Titulo & "PENDIENTE DE TITULO"

        End Select

        Return Titulo

    End Function
    ''' <summary>
    ''' Muestra un mensaje y Guarda los datos a Log 
    ''' </summary>
    ''' <param name="Forma"></param>
    ''' <param name="Mensaje"></param>
    ''' <remarks></remarks>
    Friend Sub ProcesoError(ByVal Forma As Form, ByVal Mensaje As String)
        Try

            ' Only the sale form is cleared before the message; its default instance is used, so
            ' Limpiar acts on that form whichever instance of it raised the error.
            Select Case Forma.Name

                Case "FPuntoVenta"

                    FPuntoVenta.Limpiar()
                    CLGeneral.MensajeCritico(Mensaje, Forma.Text)

                Case Else

                    CLGeneral.MensajeCritico(Mensaje, Forma.Text)

            End Select

            ' Logging runs after the message is shown; any failure in either step is swallowed, so
            ' a failing log write does not reach the caller.
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Forma.Name, "ERROR SISTEMA", Mensaje)

        Catch ex As Exception

        End Try
    End Sub

    Friend Sub Tiempo()
        Try

            'Tiempo de espera de 40 minutos
            Sesion = Date.Now.AddMinutes(40)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Verifica si un email es válido
    ''' </summary>
    ''' <param name="Email"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Validar_Email(Email As String) As Boolean
        '^$' ' insertado para hacer que el patrón se aplique a toda la cadena.
        '(...)*? ' para que el grupo 1 (grupos formado por los paréntesis de apertura y cierre) pueda repetirse de cero a
        'varias veces, lo que significa que aceptaría formatos tipo:
        '- abc.def
        '- abc.def.ghi
        'y no aceptaría formatos del tipo:
        '- @ghi.com
        Return Regex.IsMatch(Email, ("^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$"))
    End Function
    ''' <summary>
    ''' Carga el key del app config para encriptar
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub CargarKey()
        ' Key feeds every Encriptar_AES and Desencriptar_AES call here; if a setting is absent its
        ' field keeps its previous value, Nothing at first.
        Try
            For Each ConfigSeting As SettingElement In Seccion.Settings
                If ConfigSeting.Name = "Key" Then
                    Key = ConfigSeting.Value.ValueXml.InnerText
                End If
                If ConfigSeting.Name = "PasswordWs" Then
                    PasswordWS = ConfigSeting.Value.ValueXml.InnerText
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub ObtenerDirectorios()

        Try

            ' The ListBox is never shown; it only collects folder paths in order.
            Dim LBDirectorios As New ListBox
            'Creando las instancias 
            Dim fso As FileSystemObject = CType(Activator.CreateInstance(Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("0D43FE01-F093-11CF-8940-00A0C9054228"))), FileSystemObject)

            Dim carpetaActual As Folder
            ' The search starts one level above the startup folder: the grandparent path is listed
            ' first, then every folder below the parent.
            carpetaActual = fso.GetFolder(Application.StartupPath).ParentFolder
            LBDirectorios.Items.Add(carpetaActual.ParentFolder.Path)
            Listar_Directorios(carpetaActual, LBDirectorios)

            For i = 0 To LBDirectorios.Items.Count - 1
                ' Each listed folder is searched recursively, so a config file deep in the tree
                ' also matches from every ancestor in the list.
                For Each Archivo As String In My.Computer.FileSystem.GetFiles(LBDirectorios.Items(i).ToString + "\", _
                                                               Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, _
                                                               "Punto_Venta.exe.config")
                    ' The startup folder is skipped so its own file is not copied onto itself; the
                    ' copy goes to the listed folder, not to the folder where the match was found,
                    ' and it overwrites, once per match.
                    If Application.StartupPath.ToString <> LBDirectorios.Items(i).ToString Then
                        File.Copy(Application.StartupPath.ToString + "\Punto_Venta.exe.config", LBDirectorios.Items(i).ToString + "\Punto_Venta.exe.config", True)
                    End If
                Next
            Next


        Catch ex As Exception

        End Try

    End Sub

    Friend Sub Listar_Directorios(ByVal El_Directorio As Folder, ByRef LBDirectorios As ListBox)

        Try

            ' Depth-first, with each folder added before its own subfolders; the catch wraps the
            ' whole loop, so an error in one folder stops its remaining siblings at that level,
            ' while the callers' levels carry on.
            For Each d As Folder In El_Directorio.SubFolders
                LBDirectorios.Items.Add(El_Directorio.Path + "\" + d.Name)
                Listar_Directorios(d, LBDirectorios)
            Next

        Catch ex As Exception

        End Try
    End Sub

    Friend Sub EncriptarAppConfig()
        Try
            ' An already protected section is left as is, so the save and the copying happen only
            ' the first time.
            If Seccion.SectionInformation.IsProtected = True Then

            Else
                ' This provider uses the Windows data protection API; after saving,
                ' ObtenerDirectorios spreads the newly protected file to the other config copies.
                Seccion.SectionInformation.ProtectSection("DataProtectionConfigurationProvider")
                AppConfig.Save()
                ObtenerDirectorios()
            End If

        Catch ex As Exception

        End Try
    End Sub

    Friend Sub CambiarUrlWs(Url As String)
        Try
            ' CargarUrlWebService reads this same key and value name.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\UrlTaquilla", "UrlWs", Url)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Verifica si una Url es válida
    ''' </summary>
    ''' <param name="Url"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Url_Existe(ByVal Url As String) As Boolean

        Try

            ' A malformed URL raises an exception that is not a WebException, so it is not caught
            ' here and reaches the caller; any response that opens without error counts as
            ' existing.
            Dim Web As WebRequest = WebRequest.Create(Url)
            Dim WebR As WebResponse = Web.GetResponse
            WebR.Close()
            Return True

        Catch webEx As WebException
            Return False
        End Try

    End Function


    Friend Sub CargarUrlWebService()
        Try
            ' Registry.GetValue gives Nothing when the key or value is missing.
            Url = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\UrlTaquilla", "UrlWs", Nothing)
            ' In Visual Basic an empty string compares equal to Nothing, so an empty stored value
            ' also keeps the web service's built-in URL.
            If Url <> Nothing Then
                WSAutenticacion.WebService.Url = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\UrlTaquilla", "UrlWs", Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Esta función valida si estas haciendo Debug sobre el proyecto
    ''' </summary>
    ''' <returns>1 - Para Producción 0 - Desarrollo</returns>
    ''' <remarks></remarks>
    Public Function ValidarPublicado(RutaApp As String) As Integer

        ' InStr returns the 1-based position of "\bin", compared without case, so
        ' "C:\App\bin\Debug" gives 7, not 1; only a missing "\bin" gives 0.
        Return InStr(RutaApp, "\bin", CompareMethod.Text)

    End Function

    ''' <summary>
    ''' Esta función carga correctamente el DataSet desde ruta de desarrollo o producción
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub CargarDSet()

        'Instanciando DataSet
        DSet = New DataSet

        ' A result of 0 means the path has no "\bin", and the schema is then read from the
        ' program's own folder, whatever the working directory.
        If ValidarPublicado(Application.StartupPath) = 0 Then

            DSet.ReadXmlSchema(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DSetPv.xsd"))

        Else

            ' Under a bin folder the schema beside the program is used when present; otherwise the
            ' fixed path below is read.
            If File.Exists(Application.StartupPath & "\DSetPv.xsd") Then

                DSet.ReadXmlSchema(Application.StartupPath & "\DSetPv.xsd")

            Else

                'Toma datos de Desarrollo
                DSet.ReadXmlSchema("D:\NET\Punto de Venta\Punto de Venta NET\Punto_Venta Bifurcacion\Punto_Venta\DSetPv.xsd")

            End If

        End If

    End Sub
    ''' <summary>
    ''' Devuelve un combobox cargado con eventos
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function LlenarComboEvento(ByVal DTabla As DataTable) As ComboBox

        Dim CBEventos As New ComboBox

        ' With sorting off the list keeps table order, so the placeholder appended below shows
        ' after the existing events.
        CBEventos.Sorted = False

        Dim Vista As DataView

        ' The placeholder is added to the caller's table itself, which is then also stored on the
        ' sale form.
        DTabla.Rows.Add("0", "SELECCIONAR EVENTO")

        FPuntoVenta.DataSourceEventos = DTabla

        Vista = New DataView(DTabla, "", "", DataViewRowState.CurrentRows)
        ' ToTable copies the current rows into a new table named DTEvento, so the combo box is
        ' bound to that copy, not to DTabla.
        CBEventos.DataSource = Vista.ToTable("DTEvento", False)

        Return CBEventos

    End Function
    ''' <summary>
    ''' Devuelve un combobox cargado con funciones por evento seleccionado
    ''' </summary>
    ''' <param name="DTabla"></param>
    ''' <param name="EventoId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function LlenarComboFuncion(ByVal DTabla As DataTable, ByVal EventoId As Integer) As ComboBox

        Dim CBFunciones As New ComboBox

        Dim ComboRows As DataRow()
        ' Removes the placeholder left by an earlier call so only one remains; rows added since
        ' the last AcceptChanges vanish at once, and others are only marked deleted, which the
        ' CurrentRows view below leaves out.
        ComboRows = DTabla.Select("EventoId='0'")
        For Each nodeRowCima As DataRow In ComboRows
            nodeRowCima.Delete()
        Next

        ' The placeholder fills seven columns, so DTabla must have seven columns in this order
        ' with EventoId second.
        DTabla.Rows.Add("0", "0", "SELECCIONAR FUNCION", "", "", "", "")

        Dim Vista As DataView

        ' Sorting by EventoId puts the placeholder, whose id is 0, ahead of the chosen event's
        ' functions whenever those ids are positive.
        Vista = New DataView(DTabla, "EventoId=" + EventoId.ToString + " OR EventoId=0", "EventoId", DataViewRowState.CurrentRows)

        CBFunciones.DataSource = Vista

        Return CBFunciones

    End Function
    ''' <summary>
    ''' Concatena el valor de una calculadora virtual
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Calculadora(ValorActual As String, ValorNuevo As String) As String

        Dim ValorFinal As String = ""

        ' A current value of zero is dropped so the first key replaces it: "0" and "5" give "5";
        ' CDbl throws on text that is not a number, an empty string included.
        If CDbl(ValorActual) = 0 Then
            ValorActual = ""
        End If

        ValorFinal = ValorActual & ValorNuevo

        ' The entry is capped at three characters: "123" and "4" give "123", and the new digit is
        ' discarded.
        If ValorFinal.Length > 3 Then
            ValorFinal = ValorActual
        End If

        Return ValorFinal

    End Function
    ''' <summary>
    ''' Obtiene la versión del sistema
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ObtenerVersion() As String
        ' A ClickOnce install reports its deployment version with three trailing spaces; otherwise
        ' the assembly version is used.
        If My.Application.IsNetworkDeployed Then
            With System.Deployment.Application.ApplicationDeployment.CurrentDeployment
                Return .CurrentVersion.ToString & "   "
            End With
        Else
            Return My.Application.Info.Version.ToString
        End If
    End Function

    ''' <summary>
    ''' Retorna una petición lista para enviar al web service. Recibe como parametros el id de la Referencia y el  web service
    ''' </summary>
    ''' <param name="ref">id de la referencia</param>
    ''' <returns>string Venta</returns>
    ''' <remarks></remarks>
    Friend Function getVenta(ByVal ref As String, ByVal voucher As String, ByVal formaPago As String, ByVal TipoExclusivo As Integer) As String
        ' Requires CargarKey to have run, since Key is the AES key for the result.
        Dim strJSON As String = getVentaJson(ref, voucher, formaPago, TipoExclusivo)

        Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", "ModPrincipal", "INICIO", _
                                "Class: getVenta, Solicitud Venta: " & strJSON)

        ' This runs after logging, so the log shows the JSON before its null values are removed.
        strJSON = QuitarNulos(strJSON)

        Return Cifrar.Encriptar_AES(strJSON, Key)
    End Function

    ''' <summary>
    ''' Quita los valores null de una petición JSON: la propiedad con null se omite y el null de una
    ''' lista se elimina. Los textos quedan como están.
    ''' </summary>
    Friend Function QuitarNulos(ByVal strJSON As String) As String
        Dim Peticion As JObject = JObject.Parse(strJSON)
        ' ToList takes a snapshot before any removal, because removing tokens while Descendants is
        ' still being enumerated would fail; for example {"a":null,"b":[1,null]} becomes
        ' {"b":[1]}.
        For Each Nulo As JToken In Peticion.Descendants().Where(Function(t) t.Type = JTokenType.Null).ToList()
            If TypeOf Nulo.Parent Is JProperty Then Nulo.Parent.Remove() Else Nulo.Remove()
        Next
        ' Formatting.None writes the JSON with no indentation or line breaks.
        Return Peticion.ToString(Formatting.None)
    End Function

    ''' <summary>
    ''' Clase JSon que genera en string un query
    ''' </summary>
    ''' <returns>venta de tipo Venta</returns>
    ''' <remarks></remarks>
    Friend Function getVentaJson(ByVal ref As String, ByVal voucher As String, ByVal formPago As String, ByVal TipoExclusivo As Integer) As String
        Dim venta As New Venta

        venta.referencia = ref
        venta.key = ApiKey
        venta.voucher = voucher
        venta.FormaPago = formPago
        venta.TipoExclusivo = TipoExclusivo

        Return JsonConvert.SerializeObject(venta)
    End Function

    Friend Function strRespuestatoJson(ByVal res As String) As JObject
        ' The reply is decrypted with the same Key used for requests; the deserialized value is
        ' returned as a JObject, so the decrypted text must be a JSON object.
        Return JsonConvert.DeserializeObject(Cifrar.Desencriptar_AES(res, Key))
    End Function

    Friend Function InsertarVenta(ByVal venta As String) As String
        ' Expects the already encrypted request from getVenta and returns the service's encrypted
        ' reply, which strRespuestatoJson can decode.
        Return WSAutenticacion.WebService.insertarVenta(venta)
    End Function

    Public Function ExisteExclusivo(Pedido As DataGridView) As Integer
        Dim LimiteExclusivo = 0

        ' Returns 1 as soon as any row's ticket type is "EXCLUSIVO", otherwise 0; an empty cell
        ' compares as an empty string and does not match.
        For i = 0 To Pedido.Rows.Count - 1
            If Pedido.Rows(i).Cells("Pedido_VentasBolTip").Value = "EXCLUSIVO" Then
                LimiteExclusivo = 1
                Exit For
            End If
        Next

        Return LimiteExclusivo
    End Function

    Public Function PeticionWS(Forma As Form) As Boolean
        Dim url As String = WSAutenticacion.WebService.Url
        ' Stays False unless the service answers with status OK, so any other status reports
        ' failure without a log entry.
        Dim Resultado As Boolean

        Console.WriteLine(url)

        Try
            Dim req As HttpWebRequest = HttpWebRequest.Create(url)
            Dim res As HttpWebResponse = req.GetResponse

            If res.StatusCode = HttpStatusCode.OK Then
                Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "INFO", "ModPrincipal", "INICIO", _
                                                                "CONEXION EXITOSA AL WEB SERVICE: " & res.StatusDescription)
                Resultado = True
            End If

            res.Close()
        Catch ex As WebException
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Forma.Name, "ERROR SISTEMA", _
                                                                        "ERROR DE PETICION AL WEB SERVICE: " & ex.Status)
            Resultado = False
        Catch ex As Exception
            Log.GuardarLog(Application.StartupPath, Date.Now, Usuario, "ERROR", Forma.Name, "ERROR SISTEMA", _
                                                                        ex.Message)
            Resultado = False
        End Try

        Return Resultado
    End Function

    ''' <summary>
    ''' Envia datos de posibles errores al web service
    ''' </summary>
    ''' <param name="data">Objeto enviado para enviar datos al webservice</param>
    ''' <remarks></remarks>
    Public Sub envioError(ByVal data As EnvioErrores)
        Dim dataJson As String = JsonConvert.SerializeObject(data)
        ' The error report goes out encrypted and the reply is decrypted with the same Key, then
        ' written to the console only.
        Dim dataRes As String = WSAutenticacion.WebService.enviarErrores(Cifrar.Encriptar_AES(dataJson, Key))

        Console.WriteLine(JsonConvert.DeserializeObject(Cifrar.Desencriptar_AES(dataRes, Key)))
    End Sub

#End Region

#Region "Activar o desactivar visualizar Calendario"

    Friend Function verCalendario() As Boolean

        Dim calendar As Boolean = False

        Try
            ' The stored value is converted to Boolean by late binding; a missing key or value
            ' gives the default False, and a value that cannot convert lands in the catch, which
            ' also returns False.
            calendar = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalendarioTaquilla", "calendario", calendar)
        Catch ex As Exception
            Return False
        End Try
        Return calendar
    End Function

    Friend Sub cambiarOpcionVerCalendario(checked As Boolean)
        Try
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalendarioTaquilla", "calendario", checked)
        Catch ex As Exception
        End Try
    End Sub

    Friend Function registroClientes() As Boolean
        Dim res As Boolean

        Try
            ' Besides returning the option, this keeps the module-wide VisualizaRegistro in step
            ' with the registry.
            VisualizaRegistro = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\RegistroClientes", "registroCliente", False)
            res = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\RegistroClientes", "registroCliente", False)
        Catch ex As Exception
            Return False
        End Try
        Return res
    End Function

    Friend Sub cambiarRegistroClientes(checked As Boolean)
        Try
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\RegistroClientes", "registroCliente", checked)
        Catch ex As Exception
        End Try
    End Sub

    Friend Function escanearBoletos() As Boolean

        Dim escaneartaquilla As Boolean = False

        Try
            ' Same reading rule as verCalendario: missing or unreadable values give False.
            escaneartaquilla = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\EscanearEnTaquilla", "escaneartaquilla", escaneartaquilla)
        Catch ex As Exception
            Return False
        End Try
        Return escaneartaquilla
    End Function

    Friend Sub cambiarOpcionEscanearEnTaquilla(checked As Boolean)
        Try
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\EscanearEnTaquilla", "escaneartaquilla", checked)
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub visualizarCalendario(visualizar As Boolean)
        ' Showing the calendar first shrinks and moves the selection tab and hides the calculator,
        ' then adds the calendar controls.
        If visualizar Then
            customControlsPV()
            crearCalendario()
        Else
            FPuntoVenta.CBFuncion.Visible = True
            FPuntoVenta.Controls.Remove(MonthCalendarFn)
            ' Hiding needs a calendar built earlier by crearCalendario, because ObjListFn is
            ' dereferenced here.
            FPuntoVenta.Controls.Remove(ObjListFn.listFunciones)
            ObjCalendar = Nothing
            MonthCalendarFn = Nothing
            ObjListFn = Nothing
            rollBackControls()
        End If
    End Sub

    Friend Sub crearCalendario()
        ' The combo box and the calendar are alternatives; visualizarCalendario(False) makes the
        ' combo box visible again.
        FPuntoVenta.CBFuncion.Visible = False

        ObjCalendar = New ControlCalendario("MCFunciones")
        ObjListFn = New ControlListaFn("MCListaFN")

        If DTVFuncionesTable IsNot Nothing Then
            ObjCalendar.setDataTable(DTVFuncionesTable)
        End If

        ' The control is taken after the table is set, so it is added to the form already holding
        ' the functions when they are loaded.
        MonthCalendarFn = ObjCalendar.calendarioControl

        FPuntoVenta.Controls.Add(MonthCalendarFn)
        FPuntoVenta.Controls.Add(ObjListFn.listFunciones)
    End Sub

    Friend Sub customControlsPV()
        FPuntoVenta.PCalculadora.Visible = False

        ' These values are undone by rollBackControls, which restores the position and width set
        ' there.
        FPuntoVenta.TCSeleccion.Location = New Point(255, 109)
        FPuntoVenta.TCSeleccion.Size = New Size(495, 581)
    End Sub

    Friend Sub rollBackControls()
        FPuntoVenta.TCSeleccion.Location = New Point(188, 109)
        FPuntoVenta.TCSeleccion.Size = New Size(555, 581)

        FPuntoVenta.PCalculadora.Visible = True
    End Sub

    Friend Sub initEscanear(puedeEscanearBoletos As Boolean)
        If Not puedeEscanearBoletos Then
            If Not puedeEscanearBoletos And FPuntoVenta.BImprimirWeb.Visible = False Then
            End If
        End If
    End Sub

    Friend Sub cleanFunctions()
        ' The binding is removed first because a bound combo box does not allow its Items to be
        ' cleared.
        FPuntoVenta.CBFuncion.DataSource = Nothing
        FPuntoVenta.CBFuncion.Items.Clear()
        If ObjListFn IsNot Nothing Then
            ObjListFn.Clear()
        End If
    End Sub

#End Region

End Module
End Namespace
