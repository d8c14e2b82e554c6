Imports Microsoft.Win32

Namespace Global.Config

    ''' <summary>
    ''' Keeps the program's settings in one place: a nested class whose shared properties read and
    ''' write preferences as text values in the current user's registry, plus in-memory session
    ''' values, helpers that format numbers, dates, cultures and currencies, and two small enums.
    ''' Every persisted preference goes through leerValor and guardarValor, which open the key named
    ''' by softwareRegRoot. That pointer is itself kept in the fixed root key, so setting it moves
    ''' every later read and write to another key at once. Nothing is cached: each getter opens the
    ''' registry again, so a value written by a setter is seen by the next read. Session properties
    ''' and the instance fields live only in memory and reset whenever the process starts.
    ''' </summary>
    Public Module Config

    
    ''' <summary>
    ''' Configuración del programa. Las preferencias se guardan en el registro, bajo la llave que
    ''' softwareRegRoot indica (una por empresa); los datos de la sesión viven en memoria.
    ''' </summary>
    Public Class curConf

        ''' <summary>
        ''' Fixed path under HKEY_CURRENT_USER. It always holds the softwareRegRoot value, and it is
        ''' also the preference key whenever no other key has been chosen.
        ''' </summary>
        Public Const raizPredeterminada As String = "Software\GarveLin"

#Region "Registro"
        ''' <summary>
        ''' Opens, or creates if it is absent, the current preference key under HKEY_CURRENT_USER,
        ''' writable. Resolving softwareRegRoot opens a second key first, so each call touches the
        ''' registry twice. The caller owns the returned key and must dispose it, as both callers do
        ''' with Using.
        ''' </summary>
        Private Shared Function llave() As RegistryKey
            Return Registry.CurrentUser.CreateSubKey(softwareRegRoot)
        End Function

        ''' <summary>
        ''' Returns the stored value or, when the name has never been written, the caller's default
        ''' as given. Values written by guardarValor come back as strings, so each property getter
        ''' converts the result with CBool, CInt, CDec and the like. A stored empty string is not
        ''' Nothing, so it is returned as is rather than replaced by the default.
        ''' </summary>
        Public Shared Function leerValor(nombre As String, predeterminado As Object) As Object
            Using oLlave As RegistryKey = llave()
                ' RegistryKey.GetValue yields Nothing for a missing value name, which is the only
                ' case that selects the default.
                Dim valor As Object = oLlave.GetValue(nombre)
                If valor Is Nothing Then Return predeterminado
                Return valor
            End Using
        End Function

        ''' <summary>
        ''' Writes every value as text (REG_SZ) after CStr. Example: developingMachine = True stores
        ''' "True", which CBool turns back into True on the next read. CStr and the getters'
        ''' conversions both follow the current culture, so numbers round-trip while the culture
        ''' stays the same.
        ''' </summary>
        Public Shared Sub guardarValor(nombre As String, valor As Object)
            Using oLlave As RegistryKey = llave()
                oLlave.SetValue(nombre, CStr(valor))
            End Using
        End Sub

        ''' <summary>La llave de la empresa corriente. Se guarda en la raíz del programa.</summary>
        Public Shared Property softwareRegRoot As String
            Get
                ' Always reads the pointer from the fixed root key, never from the key it names,
                ' so the choice of key survives switching between keys. With no stored pointer it
                ' returns the root itself.
                Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(raizPredeterminada)
                    Return CStr(oLlave.GetValue("softwareRegRoot", raizPredeterminada))
                End Using
            End Get
            Set(value As String)
                ' In Visual Basic a string compared with Nothing is equal both when it is Nothing
                ' and when it is "", so either resets the pointer to the root.
                If value = Nothing Then value = raizPredeterminada
                ' Once this write is done, every preference property reads and writes under the
                ' new key. Session values are not touched.
                Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(raizPredeterminada)
                    oLlave.SetValue("softwareRegRoot", value)
                End Using
            End Set
        End Property
#End Region

#Region "Preferencias"
        ''' <summary>
        ''' Each preference below follows one pattern: the getter reads through leerValor with its
        ''' own default, and the setter writes text through guardarValor. The quoted name is the
        ''' registry value name, so changing that text leaves earlier stored values unread. A
        ''' default is only returned and never written back, so the key stays empty until a setter
        ''' runs.
        ''' </summary>
        Public Shared Property developingMachine As Boolean
            Get
                Return CBool(leerValor("developingMachine", False))
            End Get
            Set(value As Boolean)
                guardarValor("developingMachine", value)
            End Set
        End Property

        Public Shared Property displayMessages As Boolean
            Get
                Return CBool(leerValor("displayMessages", True))
            End Get
            Set(value As Boolean)
                guardarValor("displayMessages", value)
            End Set
        End Property

        Public Shared Property fixCmd As Boolean
            Get
                Return CBool(leerValor("fixCmd", False))
            End Get
            Set(value As Boolean)
                guardarValor("fixCmd", value)
            End Set
        End Property

        Public Shared Property firstLoad As Boolean
            Get
                Return CBool(leerValor("firstLoad", True))
            End Get
            Set(value As Boolean)
                guardarValor("firstLoad", value)
            End Set
        End Property

        Public Shared Property demoSystem As Boolean
            Get
                Return CBool(leerValor("demoSystem", False))
            End Get
            Set(value As Boolean)
                guardarValor("demoSystem", value)
            End Set
        End Property

        Public Shared Property demoInstalado As Boolean
            Get
                Return CBool(leerValor("demoInstalado", False))
            End Get
            Set(value As Boolean)
                guardarValor("demoInstalado", value)
            End Set
        End Property

        Public Shared Property isServer As Boolean
            Get
                Return CBool(leerValor("isServer", False))
            End Get
            Set(value As Boolean)
                guardarValor("isServer", value)
            End Set
        End Property

        Public Shared Property updatedInfo As Boolean
            Get
                Return CBool(leerValor("updatedInfo", False))
            End Get
            Set(value As Boolean)
                guardarValor("updatedInfo", value)
            End Set
        End Property

        Public Shared Property checkNewVersion As Boolean
            Get
                Return CBool(leerValor("checkNewVersion", True))
            End Get
            Set(value As Boolean)
                guardarValor("checkNewVersion", value)
            End Set
        End Property

        Public Shared Property checkNewVersionOnExit As Boolean
            Get
                Return CBool(leerValor("checkNewVersionOnExit", False))
            End Get
            Set(value As Boolean)
                guardarValor("checkNewVersionOnExit", value)
            End Set
        End Property

        Public Shared Property prepareOffice As Boolean
            Get
                Return CBool(leerValor("prepareOffice", False))
            End Get
            Set(value As Boolean)
                guardarValor("prepareOffice", value)
            End Set
        End Property

        Public Shared Property assembliesOnInstallation As Boolean
            Get
                Return CBool(leerValor("assembliesOnInstallation", False))
            End Get
            Set(value As Boolean)
                guardarValor("assembliesOnInstallation", value)
            End Set
        End Property

        ''' <summary>Las configuraciones ya se pasaron a la llave del programa.</summary>
        Public Shared Property transReg As Boolean
            Get
                ' Reads True when the value is missing, so the flag is already set before
                ' processTransReg ever writes it.
                Return CBool(leerValor("transReg", True))
            End Get
            Set(value As Boolean)
                guardarValor("transReg", value)
            End Set
        End Property

        ''' <summary>Las configuraciones ya se pasaron a la llave del usuario.</summary>
        Public Shared Property transRegToUser As Boolean
            Get
                ' Like transReg, this defaults to True when absent. processRegTransToUser writes
                ' it explicitly.
                Return CBool(leerValor("transRegToUser", True))
            End Get
            Set(value As Boolean)
                guardarValor("transRegToUser", value)
            End Set
        End Property

        Public Shared Property presTentWindowsSize As Single
            Get
                ' The default is a Single literal. A stored value goes back through CSng of its
                ' text, which follows the current culture's decimal separator.
                Return CSng(leerValor("presTentWindowsSize", 8.25F))
            End Get
            Set(value As Single)
                guardarValor("presTentWindowsSize", value)
            End Set
        End Property

        Public Shared Property SQLServerRemoteLocation As String
            Get
                Return CStr(leerValor("SQLServerRemoteLocation", "http://127.0.0.1/mssql2k12.exe"))
            End Get
            Set(value As String)
                guardarValor("SQLServerRemoteLocation", value)
            End Set
        End Property

        Public Shared Property closableProcessIDs As String
            Get
                ' Empty text when nothing has been saved. Stored as one string and returned
                ' unsplit.
                Return CStr(leerValor("closableProcessIDs", ""))
            End Get
            Set(value As String)
                guardarValor("closableProcessIDs", value)
            End Set
        End Property

        Public Shared Property ejecutarPresTent As Boolean
            Get
                Return CBool(leerValor("ejecutarPresTent", False))
            End Get
            Set(value As Boolean)
                guardarValor("ejecutarPresTent", value)
            End Set
        End Property

        Public Shared Property PresTentUpdateLoaded As Boolean
            Get
                Return CBool(leerValor("PresTentUpdateLoaded", False))
            End Get
            Set(value As Boolean)
                guardarValor("PresTentUpdateLoaded", value)
            End Set
        End Property

        Public Shared Property decimalPlaces As Integer
            Get
                ' Also decides the number of digits toDecimal keeps when it is asked to round, so
                ' changing it alters parsed amounts as well as display.
                Return CInt(leerValor("decimalPlaces", 2))
            End Get
            Set(value As Integer)
                guardarValor("decimalPlaces", value)
            End Set
        End Property

        Public Shared Property curConsumidor As String
            Get
                ' Defaults to the singular label "Cliente". The plural label that follows defaults
                ' to "Clientes", and each is stored on its own, so they can drift apart.
                Return CStr(leerValor("curConsumidor", "Cliente"))
            End Get
            Set(value As String)
                guardarValor("curConsumidor", value)
            End Set
        End Property

        Public Shared Property curConsumidores As String
            Get
                Return CStr(leerValor("curConsumidores", "Clientes"))
            End Get
            Set(value As String)
                guardarValor("curConsumidores", value)
            End Set
        End Property

        Public Shared Property presTentPos As String
            Get
                Return CStr(leerValor("presTentPos", ""))
            End Get
            Set(value As String)
                guardarValor("presTentPos", value)
            End Set
        End Property

        Public Shared Property formSize As String
            Get
                Return CStr(leerValor("formSize", ""))
            End Get
            Set(value As String)
                guardarValor("formSize", value)
            End Set
        End Property

        Public Shared Property dateFormat As String
            Get
                Return CStr(leerValor("dateFormat", "dd/MM/yyyy"))
            End Get
            Set(value As String)
                guardarValor("dateFormat", value)
            End Set
        End Property

        Public Shared Property ofinaIDFormat As String
            Get
                ' These ID settings are .NET custom numeric formats in which each 0 is a digit
                ' slot padded with zeros. For example, 7 formatted with "000" gives "007", and
                ' 1234 still gives "1234" because more digits are never cut.
                Return CStr(leerValor("ofinaIDFormat", "000"))
            End Get
            Set(value As String)
                guardarValor("ofinaIDFormat", value)
            End Set
        End Property

        Public Shared Property prestamoIDFormat As String
            Get
                Return CStr(leerValor("prestamoIDFormat", "000000"))
            End Get
            Set(value As String)
                guardarValor("prestamoIDFormat", value)
            End Set
        End Property

        Public Shared Property cuentaIDFormat As String
            Get
                Return CStr(leerValor("cuentaIDFormat", "000000"))
            End Get
            Set(value As String)
                guardarValor("cuentaIDFormat", value)
            End Set
        End Property

        Public Shared Property transaccionIDFormat As String
            Get
                Return CStr(leerValor("transaccionIDFormat", "0000000000"))
            End Get
            Set(value As String)
                guardarValor("transaccionIDFormat", value)
            End Set
        End Property

        Public Shared Property autoSolicitudFormat As String
            Get
                Return CStr(leerValor("autoSolicitudFormat", "000000"))
            End Get
            Set(value As String)
                guardarValor("autoSolicitudFormat", value)
            End Set
        End Property

        Public Shared Property PrestamoSerieNombre As String
            Get
                Return CStr(leerValor("PrestamoSerieNombre", "Serie"))
            End Get
            Set(value As String)
                guardarValor("PrestamoSerieNombre", value)
            End Set
        End Property

        Public Shared Property PrestamoPlacaNombre As String
            Get
                Return CStr(leerValor("PrestamoPlacaNombre", "Placa"))
            End Get
            Set(value As String)
                guardarValor("PrestamoPlacaNombre", value)
            End Set
        End Property

        Public Shared Property InteresPredeterminado As Decimal
            Get
                ' Reads 0 when nothing has been saved. Like other numbers it is stored as
                ' culture-formatted text and parsed back with CDec.
                Return CDec(leerValor("InteresPredeterminado", 0D))
            End Get
            Set(value As Decimal)
                guardarValor("InteresPredeterminado", value)
            End Set
        End Property

        Public Shared Property estaEncapsulado As Boolean
            Get
                Return CBool(leerValor("estaEncapsulado", False))
            End Get
            Set(value As Boolean)
                guardarValor("estaEncapsulado", value)
            End Set
        End Property

        Public Shared Property encapsular As Boolean
            Get
                Return CBool(leerValor("encapsular", False))
            End Get
            Set(value As Boolean)
                guardarValor("encapsular", value)
            End Set
        End Property

        Public Shared Property defaultSearchTermIndex As Integer
            Get
                Return CInt(leerValor("defaultSearchTermIndex", 0))
            End Get
            Set(value As Integer)
                guardarValor("defaultSearchTermIndex", value)
            End Set
        End Property

        Public Shared Property defaultCuentasSearchTermIndex As Integer
            Get
                Return CInt(leerValor("defaultCuentasSearchTermIndex", 0))
            End Get
            Set(value As Integer)
                guardarValor("defaultCuentasSearchTermIndex", value)
            End Set
        End Property

        Public Shared Property PresTentVersion As String
            Get
                ' The default is the running assembly's product version, so until a value is saved
                ' this always reports the current build's version.
                Return CStr(leerValor("PresTentVersion", Application.ProductVersion))
            End Get
            Set(value As String)
                guardarValor("PresTentVersion", value)
            End Set
        End Property

        Public Shared Property IncurrimientoIndex As Integer
            Get
                Return CInt(leerValor("IncurrimientoIndex", 0))
            End Get
            Set(value As Integer)
                guardarValor("IncurrimientoIndex", value)
            End Set
        End Property

        Public Shared Property FrecuenciaDePagoIndex As Integer
            Get
                Return CInt(leerValor("FrecuenciaDePagoIndex", 0))
            End Get
            Set(value As Integer)
                guardarValor("FrecuenciaDePagoIndex", value)
            End Set
        End Property

        Public Shared Property defaultTipoDeDesembolso As String
            Get
                ' The default is a single string with a pipe inside. It is stored and returned
                ' whole; nothing here splits it.
                Return CStr(leerValor("defaultTipoDeDesembolso", "1|Efectivo"))
            End Get
            Set(value As String)
                guardarValor("defaultTipoDeDesembolso", value)
            End Set
        End Property

        Public Shared Property deletrearCifrasEnContratos As Boolean
            Get
                Return CBool(leerValor("deletrearCifrasEnContratos", True))
            End Get
            Set(value As Boolean)
                guardarValor("deletrearCifrasEnContratos", value)
            End Set
        End Property

        Public Shared Property costoEmbargo As Decimal
            Get
                ' The default amount is 25000 as a Decimal literal. A saved value is parsed back
                ' with CDec in the current culture.
                Return CDec(leerValor("costoEmbargo", 25000D))
            End Get
            Set(value As Decimal)
                guardarValor("costoEmbargo", value)
            End Set
        End Property

        Public Shared Property autoCargarPrestamos As Boolean
            Get
                Return CBool(leerValor("autoCargarPrestamos", True))
            End Get
            Set(value As Boolean)
                guardarValor("autoCargarPrestamos", value)
            End Set
        End Property

        Public Shared Property ejecutarPresTentTray As Boolean
            Get
                Return CBool(leerValor("ejecutarPresTentTray", False))
            End Get
            Set(value As Boolean)
                guardarValor("ejecutarPresTentTray", value)
            End Set
        End Property

        Public Shared Property closePresTent As Boolean
            Get
                Return CBool(leerValor("closePresTent", False))
            End Get
            Set(value As Boolean)
                guardarValor("closePresTent", value)
            End Set
        End Property

        Public Shared Property closefinconTray As Boolean
            Get
                Return CBool(leerValor("closefinconTray", False))
            End Get
            Set(value As Boolean)
                guardarValor("closefinconTray", value)
            End Set
        End Property

        Public Shared Property closePreStatus As Boolean
            Get
                Return CBool(leerValor("closePreStatus", False))
            End Get
            Set(value As Boolean)
                guardarValor("closePreStatus", value)
            End Set
        End Property

        Public Shared Property curMoneda As String
            Get
                ' The default is the current culture's name from culturaPredeterminada, worked out
                ' again at each read, so it follows the system until a value is saved.
                Return CStr(leerValor("curMoneda", culturaPredeterminada))
            End Get
            Set(value As String)
                guardarValor("curMoneda", value)
            End Set
        End Property

        Public Shared Property listCuotaNumeroDisplayIndex As Integer
            Get
                ' Each column index below reads -1 when it has never been written. A saved value
                ' is returned unchecked.
                Return CInt(leerValor("listCuotaNumeroDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaNumeroDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaMontoDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaMontoDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaMontoDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaVenceDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaVenceDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaVenceDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaMorasDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaMorasDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaMorasDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaSaldadaDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaSaldadaDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaSaldadaDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listReciboDisplayIndex As Integer
            Get
                Return CInt(leerValor("listReciboDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listReciboDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaSeguroDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaSeguroDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaSeguroDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaTotalDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaTotalDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaTotalDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaDescuentoDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaDescuentoDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaDescuentoDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaPrincipalDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaPrincipalDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaPrincipalDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaInteresesDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaInteresesDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaInteresesDisplayIndex", value)
            End Set
        End Property

        Public Shared Property listCuotaCobradoDisplayIndex As Integer
            Get
                Return CInt(leerValor("listCuotaCobradoDisplayIndex", -1))
            End Get
            Set(value As Integer)
                guardarValor("listCuotaCobradoDisplayIndex", value)
            End Set
        End Property

        Public Shared Property urlDeParches As String
            Get
                Return CStr(leerValor("urlDeParches", "http://127.0.0.1/parches/"))
            End Get
            Set(value As String)
                guardarValor("urlDeParches", value)
            End Set
        End Property

        ''' <summary>La carpeta de datos: documentos, registros y copias.</summary>
        Public Shared Property dataDir As String
            Get
                ' The default is a folder inside the user's Personal (Documents) folder, computed
                ' at each read and never stored until the setter runs. For example, with Personal
                ' at D:\Docs it yields D:\Docs followed by the program's folder name.
                Return CStr(leerValor("dataDir", IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "GarveLin")))
            End Get
            Set(value As String)
                guardarValor("dataDir", value)
            End Set
        End Property
#End Region

#Region "Servidor de datos"
        Public Shared Property minutosDeRespaldo As Integer
            Get
                ' Reads 0 when nothing has been saved. The value is not range-checked here.
                Return CInt(leerValor("minutosDeRespaldo", 0))
            End Get
            Set(value As Integer)
                guardarValor("minutosDeRespaldo", value)
            End Set
        End Property

        Public Shared Property carpetaDeRespaldoLocal As String
            Get
                Return CStr(leerValor("carpetaDeRespaldoLocal", ""))
            End Get
            Set(value As String)
                guardarValor("carpetaDeRespaldoLocal", value)
            End Set
        End Property


        Public Shared Property servidorFTP As String
            Get
                Return CStr(leerValor("servidorFTP", "127.0.0.1"))
            End Get
            Set(value As String)
                guardarValor("servidorFTP", value)
            End Set
        End Property

        Public Shared Property puertoFTP As Integer
            Get
                ' The default is 21, the standard FTP control port. The SMTP port below defaults
                ' to 25, the standard SMTP port.
                Return CInt(leerValor("puertoFTP", 21))
            End Get
            Set(value As Integer)
                guardarValor("puertoFTP", value)
            End Set
        End Property

        Public Shared Property usuarioFTP As String
            Get
                Return CStr(leerValor("usuarioFTP", "anonymous"))
            End Get
            Set(value As String)
                guardarValor("usuarioFTP", value)
            End Set
        End Property

        Public Shared Property claveFTP As String
            Get
                Return CStr(leerValor("claveFTP", ""))
            End Get
            Set(value As String)
                guardarValor("claveFTP", value)
            End Set
        End Property

        Public Shared Property carpetaFTP As String
            Get
                Return CStr(leerValor("carpetaFTP", "/respaldos"))
            End Get
            Set(value As String)
                guardarValor("carpetaFTP", value)
            End Set
        End Property


        Public Shared Property outboxDir As String
            Get
                ' The default sits inside dataDir, so it follows a changed dataDir until outboxDir
                ' itself is saved. Example: dataDir D:\Data gives D:\Data\Salida.
                Return CStr(leerValor("outboxDir", IO.Path.Combine(dataDir, "Salida")))
            End Get
            Set(value As String)
                guardarValor("outboxDir", value)
            End Set
        End Property

        Public Shared Property assembliesInstalled As Boolean
            Get
                Return CBool(leerValor("assembliesInstalled", False))
            End Get
            Set(value As Boolean)
                guardarValor("assembliesInstalled", value)
            End Set
        End Property

        Public Shared Property servidorSMTP As String
            Get
                Return CStr(leerValor("servidorSMTP", "127.0.0.1"))
            End Get
            Set(value As String)
                guardarValor("servidorSMTP", value)
            End Set
        End Property

        Public Shared Property puertoSMTP As Integer
            Get
                Return CInt(leerValor("puertoSMTP", 25))
            End Get
            Set(value As Integer)
                guardarValor("puertoSMTP", value)
            End Set
        End Property

        Public Shared Property remitenteSMTP As String
            Get
                Return CStr(leerValor("remitenteSMTP", "garvelin@localhost"))
            End Get
            Set(value As String)
                guardarValor("remitenteSMTP", value)
            End Set
        End Property


        Public Shared Property servidorDB As String
            Get
                ' Read by isCurDataBaseLocal, so its exact text decides whether the database
                ' counts as local.
                Return CStr(leerValor("servidorDB", "127.0.0.1"))
            End Get
            Set(value As String)
                guardarValor("servidorDB", value)
            End Set
        End Property

        Public Shared Property puertoDB As Integer
            Get
                ' The default is 5432, which, together with the "postgres" user default, is
                ' PostgreSQL's standard setup.
                Return CInt(leerValor("puertoDB", 5432))
            End Get
            Set(value As Integer)
                guardarValor("puertoDB", value)
            End Set
        End Property

        Public Shared Property usuarioDB As String
            Get
                Return CStr(leerValor("usuarioDB", "postgres"))
            End Get
            Set(value As String)
                guardarValor("usuarioDB", value)
            End Set
        End Property

        Public Shared Property claveDB As String
            Get
                Return CStr(leerValor("claveDB", ""))
            End Get
            Set(value As String)
                guardarValor("claveDB", value)
            End Set
        End Property

        Public Shared Property baseDeDatos As String
            Get
                Return CStr(leerValor("baseDeDatos", "garvelin"))
            End Get
            Set(value As String)
                guardarValor("baseDeDatos", value)
            End Set
        End Property
#End Region

#Region "Sesión"
        ''' <summary>La fecha que eligió el calendario (frmCalendar) y el texto que muestra arriba.</summary>
        Public Shared Property selectedDate As Date = Today
        ''' <summary>
        ''' Session values are plain shared auto-properties with initializers. They live in memory,
        ''' are shared by the whole process, start from these values at each run and are never
        ''' written to the registry. selectedDate takes the date of the moment the class is first
        ''' initialized.
        ''' </summary>
        Public Shared Property selectedaDate As Boolean = False
        Public Shared Property calendarTopText As String = ""
        Public Shared Property curUsuario As String = ""
        Public Shared Property curEmpleadoID As Integer = 0
        Public Shared Property curEmpleadoCargo As Integer = 0
        Public Shared Property curEmpleadoOficinaID As Integer = 0
#End Region

#Region "Instalación (la fila de la base de datos de la empresa)"
        ''' <summary>
        ''' Unlike everything else in the class these are instance members, so each curConf instance
        ''' has its own InstalacionID and curPais. They can only be reached through an instance, not
        ''' through the class name.
        ''' </summary>
        Public InstalacionID As String = Nothing
        Public curPais As String = "DO"
        Public ReadOnly Property isCurDataBaseLocal As Boolean
            Get
                ' True only for the exact loopback IPv4 text or "localhost" in any letter case.
                ' Any other name or address for the same machine gives False. Because Or does not
                ' short-circuit, both comparisons always run.
                Return servidorDB = "127.0.0.1" Or servidorDB.ToLower = "localhost"
            End Get
        End Property
#End Region

        Public Shared ReadOnly Property curPresTentType As presTentType
            Get
                ' Always reports PresTenta, whatever is stored in the registry.
                Return presTentType.PresTenta
            End Get
        End Property

        ''' <summary>Sin licencia no hay actualizaciones: esta instalación no tiene licencia.</summary>
        Public Shared Function doUPdates() As Boolean
            ' Constant False, with no registry or network check.
            Return False
        End Function

        Public Shared ReadOnly Property InstallationSystem As Boolean
            Get
                ' Reads demoSystem from the registry at each access, so it flips as soon as
                ' demoSystem is saved.
                Return Not demoSystem
            End Get
        End Property

        ''' <summary>True cuando la memoria libre no alcanza para trabajar.</summary>
        Public Shared Function memoryWarning() As Boolean
            ' True when available physical memory is below 64 × 1024 × 1024 = 67,108,864 bytes (64
            ' MiB). The UL suffixes keep the product and the comparison in unsigned 64-bit
            ' arithmetic, matching AvailablePhysicalMemory.
            Return New Microsoft.VisualBasic.Devices.ComputerInfo().AvailablePhysicalMemory < 64UL * 1024UL * 1024UL
        End Function

#Region "Formatos"
        ''' <summary>Convierte un texto con moneda, separadores o por ciento en Decimal.</summary>
        Public Shared Function toDecimal(texto As String, Optional esPorcentaje As Boolean = False, Optional redondear As Boolean = False) As Decimal
            ' The currency symbol, group separator and decimal separator all come from the current
            ' culture, so the same text can parse differently on machines with other regional
            ' settings.
            Dim oFormato As Globalization.NumberFormatInfo = Globalization.CultureInfo.CurrentCulture.NumberFormat
            If texto Is Nothing Then Throw New ArgumentNullException(NameOf(texto), "No hay valor que convertir.")
            ' Strips the currency symbol, every "%" and the group separators before parsing.
            ' Example in a culture using "$", "," for groups and "." for decimals: "$1,234.567"
            ' becomes "1234.567".
            Dim limpio As String = texto.Replace(oFormato.CurrencySymbol, "").Replace("%", "").Replace(oFormato.NumberGroupSeparator, "").Trim
            Dim valor As Decimal = 0
            ' Blank or all-stripped text yields 0 instead of an error. Any other text must parse
            ' under NumberStyles.Any, or Decimal.Parse throws.
            If limpio <> "" Then valor = Decimal.Parse(limpio, Globalization.NumberStyles.Any, oFormato)
            ' Example: "12.5%" with esPorcentaje gives 12.5, then 0.125.
            If esPorcentaje Then valor /= 100
            ' Rounds to decimalPlaces, which is read from the registry and defaults to 2.
            ' Math.Round without a mode rounds midpoints to even, so 1234.567 becomes 1234.57 and
            ' 0.125 becomes 0.12.
            If redondear Then valor = Math.Round(valor, decimalPlaces)
            Return valor
        End Function

        ''' <summary>Sólo los dígitos del texto.</summary>
        Public Shared Function toDigits(texto As String) As String
            ' Keeps every character for which Char.IsDigit is true, in order, and drops the rest.
            ' Example: "(12) 34-5" gives "12345". Text without digits gives "".
            Return New String(texto.Where(Function(c) Char.IsDigit(c)).ToArray())
        End Function

        ''' <summary>Un nombre como "cuotaPagadaPorMora" en palabras: "Cuota pagada por mora".</summary>
        Public Shared Function toPhrase(nombre As String) As String
            ' Turns underscores into spaces, then puts a space between a lowercase letter
            ' (accented or ñ included) and the uppercase letter after it, lowercases everything
            ' and trims. Example: "fecha_deVencimiento" becomes "fecha deVencimiento", then "fecha
            ' de vencimiento". A run of capitals such as "IDCuota" gets no break, because the
            ' lookbehind needs a lowercase letter, so it ends up as "idcuota".
            Dim frase As String = Text.RegularExpressions.Regex.Replace(nombre.Replace("_", " "), "(?<=[a-záéíóúñ])(?=[A-ZÁÉÍÓÚÑ])", " ").ToLower.Trim
            ' Guards the Substring below when the name was empty or only underscores and spaces.
            If frase = "" Then Return frase
            Return Char.ToUpper(frase(0)) & frase.Substring(1)
        End Function

        ''' <summary>El número sin ceros sobrantes a la derecha.</summary>
        Public Shared Function smoothDecimals(valor As Decimal) As String
            ' Keeps up to ten decimals and drops trailing zeros; digits beyond ten are rounded.
            ' Examples: 2.5000 gives "2.5" and 3.00 gives "3". The decimal separator follows the
            ' current culture.
            Return valor.ToString("0.##########")
        End Function

        Public Shared Function shortFecha(fecha As Date) As String
            ' Uses the saved dateFormat, "dd/MM/yyyy" by default. In .NET custom formats "/"
            ' stands for the current culture's date separator, so the output can show another
            ' separator.
            Return fecha.ToString(dateFormat)
        End Function

        Public Shared Function readDate(fecha As Date) As String
            ' "D" is the current culture's long date pattern, so the output includes month and day
            ' names in the culture's language.
            Return fecha.ToString("D")
        End Function

        ''' <summary>La fecha de inicio de un préstamo: el día, sin la hora.</summary>
        Public Shared Function startDate(fecha As Date) As Date
            ' Drops the time of day and keeps the date part at midnight.
            Return fecha.Date
        End Function

        ''' <summary>La cultura de la moneda guardada; sin valor, la del sistema.</summary>
        Public Shared Function getCultureInfo(cultura As Object) As String
            ' Nothing or empty input falls back to the system culture, or es-DO under the
            ' invariant culture.
            If cultura Is Nothing OrElse CStr(cultura) = "" Then Return culturaPredeterminada
            ' Country names are matched after trimming and lowercasing, so "  España " maps to
            ' es-ES. Only these spellings are recognized.
            Select Case CStr(cultura).Trim.ToLower
                Case "usa", "estados unidos" : Return "es-US"
                Case "españa" : Return "es-ES"
                Case "república dominicana", "republica dominicana" : Return "es-DO"
            End Select
            ' Any other text is passed as given to GetCultureInfo, which returns the canonical
            ' name (for example "es-do" gives "es-DO") and throws CultureNotFoundException for
            ' names it does not know.
            Return Globalization.CultureInfo.GetCultureInfo(CStr(cultura)).Name
        End Function

        ''' <summary>La cultura del sistema; sin una (la invariante), la dominicana.</summary>
        Public Shared ReadOnly Property culturaPredeterminada As String
            Get
                ' The invariant culture is the one whose Name is "". In that case es-DO is used,
                ' so callers always get a non-empty culture name.
                Return If(Globalization.CultureInfo.CurrentCulture.Name = "", "es-DO", Globalization.CultureInfo.CurrentCulture.Name)
            End Get
        End Property

        ''' <summary>La moneda de una cultura: 0 el código ISO, 1 el nombre en inglés, 2 el nombre local.</summary>
        Public Shared Function getMonedaFromCultureInfo(cultura As String, formato As Integer) As String
            ' RegionInfo needs a specific culture with a region, such as "es-DO". A neutral name
            ' such as "es" makes the constructor throw ArgumentException.
            Dim oRegion As New Globalization.RegionInfo(Globalization.CultureInfo.GetCultureInfo(cultura).Name)
            Select Case formato
                Case 0
                    Return oRegion.ISOCurrencySymbol
                Case 1
                    Return oRegion.CurrencyEnglishName
                ' Any formato other than 0 or 1, including negative values, returns the native
                ' currency name.
                Case Else
                    Return oRegion.CurrencyNativeName
            End Select
        End Function

        ''' <summary>Los decimales con que se redondea en un país.</summary>
        Public Shared Function initialDecimalPlaces(pais As String) As Integer
            ' Returns 2 whatever country is passed; pais is not read.
            Return 2
        End Function
        ''' <summary>El vencimiento de la cuota número cuotas a partir de fecha, según la frecuencia.</summary>
        Public Shared Function proximaFechaDePago(frecuencia As Integer, fecha As Date, excluirDiasFestivos As Boolean, cuotas As Integer) As Date
            ' Creates a new loanManager for each call and forwards the arguments in a different
            ' order: cuotas goes third and excluirDiasFestivos fourth, the reverse of this
            ' method's own parameter list.
            Return New loanBase.loanManager().fechaDeCuota(frecuencia, fecha, cuotas, excluirDiasFestivos)
        End Function

        ''' <summary>El nombre de la moneda del país (su cultura guardada) y el monto en ella.</summary>
        Public Shared Function getMonedaDePais(pais As Object, monto As Decimal) As String
            ' The country text goes through getCultureInfo, so Nothing or "" uses the system
            ' culture and unknown names throw.
            Dim cultura As String = getCultureInfo(pais)
            ' Joins the region's native currency name and the amount formatted with "C" in that
            ' same culture. Example: "España" resolves to es-ES, so the amount uses Spain's
            ' currency format.
            Return getMonedaFromCultureInfo(cultura, 2) & " " & monto.ToString("C", Globalization.CultureInfo.GetCultureInfo(cultura))
        End Function

        ''' <summary>Quita los espacios sobrantes del texto; con enMayusculas lo pone en mayúsculas.</summary>
        Public Shared Sub smoothString(ByRef texto As String, enMayusculas As Boolean)
            ' Trims the ends and collapses every run of whitespace, tabs and line breaks included,
            ' to one space. Example: "  a \t b  " becomes "a b". The result replaces the caller's
            ' variable because texto is ByRef. A Nothing string makes Trim throw.
            texto = Text.RegularExpressions.Regex.Replace(texto.Trim, "\s+", " ")
            ' ToUpper uses the current culture's casing rules.
            If enMayusculas Then texto = texto.ToUpper
        End Sub

#End Region

        Public Shared Sub processTransReg()
            ' Only writes True under the current preference key. The getter would already read
            ' True when the value is missing.
            transReg = True
        End Sub

        Public Shared Sub processRegTransToUser()
            ' Same as processTransReg, for the transRegToUser flag.
            transRegToUser = True
        End Sub

    End Class

    ''' <summary>Los almacenes de configuraciones.</summary>
    Public Enum stores
        ''' <summary>
        ''' The only member, with value 0.
        ''' </summary>
        Registro = 0
    End Enum

    ''' <summary>
    ''' curPresTentType always returns PresTenta. No member has the value 0.
    ''' </summary>
    Public Enum presTentType
        PresTenta = 1
        GarvelinWeb = 2
        PresTentOffline = 3
    End Enum

    End Module

End Namespace
