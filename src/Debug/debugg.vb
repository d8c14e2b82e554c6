Imports System.IO

Namespace Global.Debug

    ''' <summary>Registro de errores y mensajes al usuario.</summary>
    Public Module debugg

        Public codigoDeAfiliado As Integer = 0
        Public repName As String = ""
        Public repWhatsApp As String = ""

        ''' <summary>El archivo donde se registran los errores, en la carpeta de datos.</summary>
        Public ReadOnly Property logFile As String
            Get
                Return Path.Combine(Config.curConf.dataDir, "debugLog.txt")
            End Get
        End Property

        ''' <summary>
        ''' Registro de depuración (frmEnableDebug, "Participar en mejorar"): con él activo, los mensajes
        ''' que se le muestran al usuario también quedan en el registro. Se guarda en la llave de la empresa.
        ''' </summary>
        Public Property depuracionActiva As Boolean
            Get
                Return CBool(Config.curConf.leerValor("depuracionActiva", False))
            End Get
            Set(value As Boolean)
                Config.curConf.guardarValor("depuracionActiva", value)
            End Set
        End Property

        Private Sub escribir(texto As String)
            Try
                Directory.CreateDirectory(Config.curConf.dataDir)
                File.AppendAllText(logFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & texto & Environment.NewLine)
            Catch
            End Try
        End Sub

        ''' <summary>Registra el error y, si se pide, se lo muestra al usuario.</summary>
        Public Sub debugLog(ex As Exception, Optional displayUserMessages As Boolean = False, Optional origen As Object = Nothing)
            escribir(If(origen Is Nothing, "", CStr(origen) & " ") & ex.ToString)
            If displayUserMessages Then MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub handleMessage(ex As Exception, mostrar As Boolean, registrar As Boolean)
            If registrar Then escribir(ex.ToString)
            If mostrar Then MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub handleMessage(mensaje As String)
            If depuracionActiva Then escribir(mensaje)
            MessageBox.Show(mensaje, Application.ProductName)
        End Sub

        Public Sub handleMessage(mensaje As String, mostrar As Boolean, registrar As Boolean)
            handleMessage(mensaje, Application.ProductName, mostrar, registrar)
        End Sub

        Public Sub handleMessage(mensaje As String, titulo As String, Optional mostrar As Boolean = True, Optional registrar As Boolean = False)
            If registrar Or depuracionActiva Then escribir(titulo & ": " & mensaje)
            If mostrar Then MessageBox.Show(mensaje, titulo)
        End Sub

    End Module

End Namespace
