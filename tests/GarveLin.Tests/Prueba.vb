Imports Config

''' <summary>
''' Ayuda de las pruebas: una empresa de prueba con su propia llave de configuraciones y su propia
''' base de datos, y un contestador que atiende las ventanas modales que el programa abre.
''' </summary>
Public Module Prueba

    ''' <summary>Cierra, en el hilo de las pruebas, los mensajes que ninguna prueba atiende.</summary>
    <ThreadStatic> Private guardia As IDisposable

    ''' <summary>Pone la configuración en una empresa nueva, en el servidor de las pruebas.</summary>
    Public Sub nuevaEmpresa()
        If guardia Is Nothing Then guardia = New Contestador(Function(oForm) True, 5000)
        Dim nombre As String = "prueba" & Guid.NewGuid().ToString("N").Substring(0, 12)
        curConf.softwareRegRoot = "Software\GarveLinPruebas\" & nombre
        curConf.puertoDB = CInt(If(Environment.GetEnvironmentVariable("GARVELIN_PGPORT"), "5432"))
        curConf.baseDeDatos = nombre
        curConf.dataDir = IO.Path.Combine(IO.Path.GetTempPath(), nombre)
    End Sub

    ''' <summary>Primer inicio desde la ventana de acceso: modo servidor y datos de la empresa.</summary>
    Public Function primerInicio(usuario As String, clave As String) As GarveLin.frmLogin
        nuevaEmpresa()
        Dim oLogin As New GarveLin.frmLogin
        Using contestar(Function(oForm)
                                   If TypeOf oForm Is GarveLin.frmModoInicial Then
                                       CType(oForm, GarveLin.frmModoInicial).cmdAceptar.PerformClick()
                                   ElseIf TypeOf oForm Is CoreDB.frmEmpresa Then
                                       Dim oEmpresa As CoreDB.frmEmpresa = CType(oForm, CoreDB.frmEmpresa)
                                       oEmpresa.txtEmpresa.Text = "Financiera Prueba"
                                       oEmpresa.txtNombre.Text = "Ana"
                                       oEmpresa.txtApellido.Text = "Pérez"
                                       oEmpresa.txtCorreo.Text = "ana@example.com"
                                       oEmpresa.txtUsuario.Text = usuario
                                       oEmpresa.txtClave.Text = clave
                                       oEmpresa.cmdGuardar.PerformClick()
                                   Else
                                       Return False
                                   End If
                                   Return True
                               End Function)
            oLogin.Show()
        End Using
        Return oLogin
    End Function

    ''' <summary>
    ''' Primer inicio de una empresa nueva y entrada de su usuario, como lo hace el programa:
    ''' devuelve la ventana principal abierta.
    ''' </summary>
    ''' <summary>Guarda un cliente con sus nombres y apellidos; devuelve su ClienteID.</summary>
    Public Function nuevoCliente(oLoans As ProBase.loanDocuments, nombres As String, apellidos As String) As Integer
        Dim oClientes As New CoreDB.ClientesDS.spClientesDataTable
        Dim oCliente As CoreDB.ClientesDS.spClientesRow = oClientes.NewspClientesRow()
        oCliente.Nombres = nombres : oCliente.Apellidos = apellidos
        oClientes.AddspClientesRow(oCliente)
        oLoans.spClientesTA.Update(oCliente)
        Return oLoans.spClientesTA.spClientesBuscarNombres(nombres)(0).ClienteID
    End Function

    ''' <summary>Lista los préstamos del cliente en la pestaña de préstamos y enfoca el primero, como lo deja un clic.</summary>
    Public Sub mostrarPrestamos(lc As GarveLin.LoanControl, clienteID As Integer)
        lc.downloadPrestamos(clienteID, coreTypes.apartaciones.Cliente, 0, True)
        For i As Integer = 1 To 100
            Application.DoEvents()
            If lc.ListPrestamos.Items.Count > 0 Then Exit For
            Threading.Thread.Sleep(50)
        Next
        lc.ListPrestamos.Items(0).Focused = True
        lc.ListPrestamos.Items(0).Selected = True
    End Sub

    ''' <summary>Un servidor SMTP de prueba en el puerto de la configuración: acepta un correo y devuelve lo que recibió.</summary>
    Public Function servidorSmtp() As Threading.Tasks.Task(Of String)
        Dim oListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oListener.Start()
        Config.curConf.servidorSMTP = "127.0.0.1"
        Config.curConf.puertoSMTP = CType(oListener.LocalEndpoint, Net.IPEndPoint).Port
        Return Threading.Tasks.Task.Run(
            Function()
                Dim datos As New Text.StringBuilder
                Dim enDatos As Boolean = False
                Using oCliente = oListener.AcceptTcpClient(), oLector As New IO.StreamReader(oCliente.GetStream()), oEscritor As New IO.StreamWriter(oCliente.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                    oEscritor.WriteLine("220 prueba")
                    Do
                        Dim linea As String = oLector.ReadLine()
                        If linea Is Nothing OrElse (Not enDatos AndAlso linea.StartsWith("QUIT")) Then Exit Do
                        datos.Append(linea)
                        If enDatos Then
                            If linea = "." Then enDatos = False : oEscritor.WriteLine("250 OK")
                        Else
                            enDatos = linea.StartsWith("DATA")
                            oEscritor.WriteLine(If(enDatos, "354 Fin con .", "250 OK"))
                        End If
                    Loop
                End Using
                oListener.Stop()
                Return datos.ToString()
            End Function)
    End Function

    Public Function iniciarSesion() As GarveLin.frmPresTent
        Dim oLogin As GarveLin.frmLogin = primerInicio("ana", "secreta")
        oLogin.txtPassWord.Text = "secreta"
        oLogin.cmdEntrar.PerformClick()
        Application.DoEvents()
        Return oLogin.PTent
    End Function

    ''' <summary>Los mensajes que el programa mostró y el contestador cerró.</summary>
    Public mensajes As New List(Of String)

    ''' <summary>
    ''' Mientras dure, cada ventana modal nueva se pasa a responder (o se cierra si responder
    ''' devuelve False); los MessageBox se cierran (con si, se contestan Sí) y su texto queda en mensajes.
    ''' </summary>
    Public Function contestar(responder As Func(Of Form, Boolean), Optional si As Boolean = False) As IDisposable
        Return New Contestador(responder, si:=si)
    End Function

    Private Class Contestador
        Implements IDisposable

        Private WithEvents oTimer As New Timer With {.Interval = 100}
        Private responder As Func(Of Form, Boolean)
        Private atendidas As New HashSet(Of Form)
        ''' <summary>Cuánto espera un mensaje antes de cerrarlo (la guardia deja que la prueba conteste antes).</summary>
        Private espera As Integer
        Private vistas As New Dictionary(Of Form, Date)
        Private si As Boolean

        Public Sub New(responder As Func(Of Form, Boolean), Optional espera As Integer = 0, Optional si As Boolean = False)
            Me.responder = responder
            Me.espera = espera
            Me.si = si
            oTimer.Start()
        End Sub

        Private Sub oTimer_Tick(sender As Object, e As EventArgs) Handles oTimer.Tick
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not oForm.Modal OrElse Not oForm.Visible OrElse atendidas.Contains(oForm) Then Continue For
                If Not vistas.ContainsKey(oForm) Then vistas(oForm) = Now
                If (Now - vistas(oForm)).TotalMilliseconds < espera Then Continue For
                atendidas.Add(oForm)
                ' Una forma que se vuelve a mostrar (el mismo calendario para Desde y Hasta) se contesta otra vez.
                Dim oVista As Form = oForm
                AddHandler oForm.VisibleChanged, Sub() If Not oVista.Visible Then atendidas.Remove(oVista) : vistas.Remove(oVista)
                If oForm.GetType().Name.Contains("MessageBox") Then
                    ' El MessageBox de Mono dibuja su texto, guardado en el campo msgbox_text.
                    Dim oCampo = oForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    mensajes.Add(If(oCampo Is Nothing, oForm.Text, CStr(oCampo.GetValue(oForm))))
                    If si Then oForm.DialogResult = DialogResult.Yes Else oForm.Close()
                ElseIf Not responder(oForm) Then
                    oForm.Close()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            oTimer.Stop()
            oTimer.Dispose()
        End Sub

    End Class

End Module
