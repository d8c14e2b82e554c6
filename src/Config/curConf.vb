Imports Microsoft.Win32

Namespace Global.Config

    Public Module Config

    
    ''' <summary>
    ''' Configuración del programa. Las preferencias se guardan en el registro, bajo la llave que
    ''' softwareRegRoot indica (una por empresa); los datos de la sesión viven en memoria.
    ''' </summary>
    Public Class curConf

        Public Const raizPredeterminada As String = "Software\GarveLin"

#Region "Registro"
        Private Shared Function llave() As RegistryKey
            Return Registry.CurrentUser.CreateSubKey(softwareRegRoot)
        End Function

        Public Shared Function leerValor(nombre As String, predeterminado As Object) As Object
            Using oLlave As RegistryKey = llave()
                Dim valor As Object = oLlave.GetValue(nombre)
                If valor Is Nothing Then Return predeterminado
                Return valor
            End Using
        End Function

        Public Shared Sub guardarValor(nombre As String, valor As Object)
            Using oLlave As RegistryKey = llave()
                oLlave.SetValue(nombre, CStr(valor))
            End Using
        End Sub

        ''' <summary>La llave de la empresa corriente. Se guarda en la raíz del programa.</summary>
        Public Shared Property softwareRegRoot As String
            Get
                Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(raizPredeterminada)
                    Return CStr(oLlave.GetValue("softwareRegRoot", raizPredeterminada))
                End Using
            End Get
            Set(value As String)
                If value = Nothing Then value = raizPredeterminada
                Using oLlave As RegistryKey = Registry.CurrentUser.CreateSubKey(raizPredeterminada)
                    oLlave.SetValue("softwareRegRoot", value)
                End Using
            End Set
        End Property
#End Region

#Region "Preferencias"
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
                Return CBool(leerValor("transReg", True))
            End Get
            Set(value As Boolean)
                guardarValor("transReg", value)
            End Set
        End Property

        ''' <summary>Las configuraciones ya se pasaron a la llave del usuario.</summary>
        Public Shared Property transRegToUser As Boolean
            Get
                Return CBool(leerValor("transRegToUser", True))
            End Get
            Set(value As Boolean)
                guardarValor("transRegToUser", value)
            End Set
        End Property

        Public Shared Property presTentWindowsSize As Single
            Get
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

        ''' <summary>La carpeta de datos: documentos, registros y copias.</summary>
        Public Shared Property dataDir As String
            Get
                Return CStr(leerValor("dataDir", IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "GarveLin")))
            End Get
            Set(value As String)
                guardarValor("dataDir", value)
            End Set
        End Property
#End Region

#Region "Servidor de datos"
        Public Shared Property servidorDB As String
            Get
                Return CStr(leerValor("servidorDB", "127.0.0.1"))
            End Get
            Set(value As String)
                guardarValor("servidorDB", value)
            End Set
        End Property

        Public Shared Property puertoDB As Integer
            Get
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
        Public Shared Property curUsuario As String = ""
        Public Shared Property curEmpleadoID As Integer = 0
        Public Shared Property curEmpleadoCargo As Integer = 0
        Public Shared Property curEmpleadoOficinaID As Integer = 0
#End Region

#Region "Instalación (la fila de la base de datos de la empresa)"
        Public InstalacionID As String = Nothing
        Public curPais As String = "DO"
        Public ReadOnly Property isCurDataBaseLocal As Boolean
            Get
                Return servidorDB = "127.0.0.1" Or servidorDB.ToLower = "localhost"
            End Get
        End Property
#End Region

        Public Shared ReadOnly Property curPresTentType As presTentType
            Get
                Return presTentType.PresTenta
            End Get
        End Property

        ''' <summary>Sin licencia no hay actualizaciones: esta instalación no tiene licencia.</summary>
        Public Shared Function doUPdates() As Boolean
            Return False
        End Function

        Public Shared ReadOnly Property InstallationSystem As Boolean
            Get
                Return Not demoSystem
            End Get
        End Property

        ''' <summary>True cuando la memoria libre no alcanza para trabajar.</summary>
        Public Shared Function memoryWarning() As Boolean
            Return New Microsoft.VisualBasic.Devices.ComputerInfo().AvailablePhysicalMemory < 64UL * 1024UL * 1024UL
        End Function

        Public Shared Sub processTransReg()
            transReg = True
        End Sub

        Public Shared Sub processRegTransToUser()
            transRegToUser = True
        End Sub

    End Class

    ''' <summary>Los almacenes de configuraciones.</summary>
    Public Enum stores
        Registro = 0
    End Enum

    Public Enum presTentType
        PresTenta = 1
        GarvelinWeb = 2
        PresTentOffline = 3
    End Enum

    End Module

End Namespace
