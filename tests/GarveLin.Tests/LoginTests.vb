Imports Config
Imports CoreDB
Imports CoreBase
Imports Debug

''' <summary>
''' La ventana de acceso: empresas, servidor, usuarios, credenciales por correo, ayuda, licencia y
''' compras, botones y temporizadores, cada uno por su control como el programa lo une.
''' </summary>
Public Class LoginTests

    ''' <summary>
    ''' Binding flags that reach protected instance methods, so the helpers below can raise a
    ''' control's events directly as if a user had acted.
    ''' </summary>
    Private Const privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>
    ''' Calls the protected Control.OnKeyDown on the login form, so its key handlers run with the
    ''' given key even though the form has no focus and no keyboard input is sent.
    ''' </summary>
    Private Shared Sub tecla(oLogin As GarveLin.frmLogin, oTecla As Keys)
        GetType(Control).GetMethod("OnKeyDown", privado).Invoke(oLogin, {New KeyEventArgs(oTecla)})
    End Sub

    ''' <summary>
    ''' Calls the protected OnLinkClicked with no Link in the event arguments, so link handlers run
    ''' here only if they do not read e.Link.
    ''' </summary>
    Private Shared Sub enlace(oLink As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", privado).Invoke(oLink, {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    ''' <summary>Un servidor SMTP de prueba que acepta un mensaje y guarda lo que recibió.</summary>
    Private Class ServidorSmtp
        ''' <summary>
        ''' Binds to loopback on port 0 so the system picks a free port; the constructor reads the
        ''' real port back from LocalEndpoint after Start.
        ''' </summary>
        Private oListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Private oHilo As Threading.Thread
        ''' <summary>
        ''' Holds the message body lines. The session thread writes them, and recibido reads them
        ''' only after joining that thread.
        ''' </summary>
        Private datos As New Text.StringBuilder

        ''' <summary>
        ''' Starts listening and points curConf's SMTP server and port at this listener. It must
        ''' therefore be created before the click that sends mail. The thread is a background
        ''' thread, so a session that never finishes does not keep the test process alive.
        ''' </summary>
        Public Sub New()
            oListener.Start()
            curConf.servidorSMTP = "127.0.0.1"
            curConf.puertoSMTP = CType(oListener.LocalEndpoint, Net.IPEndPoint).Port
            oHilo = New Threading.Thread(AddressOf atender) With {.IsBackground = True}
            oHilo.Start()
        End Sub

        ''' <summary>
        ''' Serves exactly one client. It sends a 220 greeting and answers 250 to each command. On
        ''' DATA it replies 354 and copies lines until the lone ".". When the session ends, the
        ''' listener is stopped, so a second mail needs a new instance.
        ''' </summary>
        Private Sub atender()
            Using oCliente = oListener.AcceptTcpClient(), oLector As New IO.StreamReader(oCliente.GetStream()), oEscritor As New IO.StreamWriter(oCliente.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                oEscritor.WriteLine("220 prueba")
                Dim linea As String = oLector.ReadLine()
                ' The session ends on QUIT or when the client closes the stream; QUIT gets no
                ' reply.
                Do Until linea Is Nothing OrElse linea.StartsWith("QUIT")
                    If linea.StartsWith("DATA") Then
                        oEscritor.WriteLine("354 Fin con .")
                        linea = oLector.ReadLine()
                        ' Lines are stored exactly as received until the terminating "." line.
                        Do Until linea = "." Or linea Is Nothing
                            datos.AppendLine(linea)
                            linea = oLector.ReadLine()
                        Loop
                    End If
                    ' Answers both each plain command and the end of the message body.
                    oEscritor.WriteLine("250 OK")
                    linea = oLector.ReadLine()
                Loop
            End Using
            oListener.Stop()
        End Sub

        Public Function recibido() As String
            ' Waits at most 5 seconds for the session to finish and then returns whatever was
            ' collected. If the mail never arrived, the text is empty and the caller's assertions
            ' fail.
            oHilo.Join(5000)
            Return datos.ToString()
        End Function
    End Class

    <Fact>
    Public Sub EmpresasSeCreanEligenGuardanYCargan()
        ' Each test starts from primerInicio, which returns a login form for user ana with the
        ' given password.
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        ' A random six-character hex suffix gives each run a company name that is not yet in the
        ' registry or the database server.
        Dim nombre As String = "Norte" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim carpeta As String = curConf.dataDir
        ' The save and load dialogs below are pointed at dataDir, so the folder must exist first.
        IO.Directory.CreateDirectory(carpeta)
        Try
            ' Answers each modal form in turn: the manager creates and picks the new company,
            ' frmEmpresa fills in its company name and first user, and any other dialog is
            ' accepted through its AcceptButton.
            Using Prueba.contestar(Function(oForm)
                   If TypeOf oForm Is frmEmpresasManager Then
                       Dim oManager As frmEmpresasManager = CType(oForm, frmEmpresasManager)
                       oManager.txtNueva.Text = nombre
                       oManager.cmdNueva.PerformClick()
                       oManager.cmdElegir.PerformClick()
                   ElseIf TypeOf oForm Is frmEmpresa Then
                       Dim oEmpresa As frmEmpresa = CType(oForm, frmEmpresa)
                       oEmpresa.txtEmpresa.Text = "Financiera Norte"
                       oEmpresa.txtUsuario.Text = "luis"
                       oEmpresa.txtClave.Text = "norte"
                       oEmpresa.cmdGuardar.PerformClick()
                   Else
                       CType(oForm.AcceptButton, Button).PerformClick()
                   End If
                   Return True
               End Function)
                ' One click runs the whole chain. Afterwards both names derive from the company
                ' name: for "Norte1a2b3c" the registry root ends in "\Norte1a2b3c" and the
                ' database is "garvelin_norte1a2b3c", lower-cased.
                enlace(oLogin.lnkMultiEmpresas)
                Assert.Equal("Software\GarveLin\" & nombre, curConf.softwareRegRoot)
                Assert.Equal("garvelin_" & nombre.ToLower, curConf.baseDeDatos)
                Assert.NotNull(oLogin.oDataBase.oConfig.InstalacionID)
                ' The user name field is preloaded with the first user entered in frmEmpresa.
                Assert.Equal("luis", oLogin.txtUserName.Text)

                ' The save dialog starts in carpeta, so the file lands at carpeta\<name>.empresa
                ' with key=value lines.
                oLogin.dlgGuardarEmpresa.InitialDirectory = carpeta
                enlace(oLogin.lnkGuardarEmpresa)
                Dim archivo As String = IO.Path.Combine(carpeta, nombre & ".empresa")
                Assert.Contains("baseDeDatos=garvelin_" & nombre.ToLower, IO.File.ReadAllLines(archivo))

                ' En la empresa principal, y de vuelta a la guardada desde el archivo.
                curConf.softwareRegRoot = Nothing
                ' Clearing softwareRegRoot returns to the main company; presetting the load
                ' dialog's folder and file makes the link load the file saved above.
                oLogin.dlgCargarEmpresa.InitialDirectory = carpeta
                oLogin.dlgCargarEmpresa.FileName = nombre & ".empresa"
                enlace(oLogin.lnkCargarEmpresa)
                Assert.Equal("Software\GarveLin\" & nombre, curConf.softwareRegRoot)
                ' Checks the database the live connection object reports, not only the
                ' configuration value.
                Assert.Equal("garvelin_" & nombre.ToLower, oLogin.oDataBase.retrieveDataBase)
            End Using
        Finally
            ' Disposes the login form even when an assertion above fails.
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CredencialesDeLaBaseDeDatosYServidor()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        ' Kept so the second F10 round can switch back to the working database.
        Dim baseDeDatos As String = curConf.baseDeDatos
        Try
            ' Cleared so the message assertions see only what this test produced.
            Prueba.mensajes.Clear()
            ' The lambda captures this variable itself, not its value, so reassigning it before
            ' the second F10 changes what the dialog is given.
            Dim otraBase As String = "otra"
            ' frmCompDBCred receives the database name and frmInput the server address; any other
            ' dialog is left unanswered by returning False.
            Using Prueba.contestar(Function(oForm)
                   If TypeOf oForm Is frmCompDBCred Then
                       CType(oForm, frmCompDBCred).txtBaseDeDatos.Text = otraBase
                       CType(oForm, frmCompDBCred).cmdGuardar.PerformClick()
                   ElseIf TypeOf oForm Is frmInput Then
                       CType(oForm, frmInput).txtMonto.Text = "127.0.0.2"
                       CType(oForm, frmInput).btnAceptar.PerformClick()
                   Else
                       Return False
                   End If
                   Return True
               End Function)
                ' F10 opens the database credentials dialog; the new name is in curConf as soon as
                ' it is saved.
                tecla(oLogin, Keys.F10)
                Assert.Equal("otra", curConf.baseDeDatos)
                oLogin.txtPassWord.Text = "secreta"
                ' Logging in against a database that does not exist creates no main window and
                ' reports the missing company by name.
                oLogin.cmdEntrar.PerformClick()
                Assert.Null(oLogin.PTent)
                Assert.Contains(Prueba.mensajes, Function(m) m.Contains("No se encontró la empresa otra"))

                ' Setting a non-loopback server address through frmInput makes picRemoteServer
                ' visible.
                oLogin.ServidorIPToolStripMenuItem.PerformClick()
                Assert.Equal("127.0.0.2", curConf.servidorDB)
                Assert.True(oLogin.picRemoteServer.Visible)
                curConf.servidorDB = "127.0.0.1"

                otraBase = baseDeDatos
                ' The second F10 round gives back the original database, so this login succeeds
                ' and PTent is created.
                tecla(oLogin, Keys.F10)
                oLogin.txtPassWord.Text = "secreta"
                oLogin.cmdEntrar.PerformClick()
            End Using
            Assert.NotNull(oLogin.PTent)
            ' The main window is disposed rather than closed, because closing it ends the program.
            oLogin.PTent.Dispose()
        Finally
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PrepararRehaceLaBaseDeDatos()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        Try
            ' Opens its own connection with the application's connection string, to change and
            ' inspect the schema directly.
            Using oConexion As New Npgsql.NpgsqlConnection(DataBase.cadenaDeConexion())
                oConexion.Open()
                ' Dropping spDebug checks that cmdPreparar recreates a missing table.
                Call New Npgsql.NpgsqlCommand("DROP TABLE spDebug", oConexion).ExecuteNonQuery()
                ' Every dialog shown during preparation is left unanswered by returning False.
                Using Prueba.contestar(Function(oForm) False)
                    oLogin.cmdPreparar.PerformClick()
                End Using
                ' PostgreSQL stores unquoted names in lower case, so the table is looked up as
                ' 'spdebug'; a count of 1 means it was created again.
                Assert.Equal(1L, CLng(New Npgsql.NpgsqlCommand("SELECT count(*) FROM information_schema.tables WHERE table_name = 'spdebug'", oConexion).ExecuteScalar()))
            End Using
        Finally
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EncapsularTamañoYActualizaciones()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        Try
            ' Tamaño: frmSize cambia la letra de la ventana y se guarda.
            Using Prueba.contestar(Function(oForm)
                   ' Casts without checking the type, so this relies on frmSize being the only
                   ' dialog the menu item opens.
                   CType(oForm, frmSize).nudTamano.Value = 12
                   CType(oForm, frmSize).btnAplicar.PerformClick()
                   Return False
               End Function)
                oLogin.TamañoToolStripMenuItem.PerformClick()
            End Using
            ' Both the form's font and the saved presTentWindowsSize take the chosen 12 points.
            Assert.Equal(12.0F, oLogin.Font.Size)
            Assert.Equal(12.0F, curConf.presTentWindowsSize)

            ' chkAutoUpdate: se guarda; desactivarlo pide confirmación y sin ella queda activo.
            Assert.True(oLogin.chkAutoUpdate.Checked)
            ' Answering False declines the confirmation, so unchecking is undone and
            ' checkNewVersion stays True.
            Using Prueba.contestar(Function(oForm) False)
                oLogin.chkAutoUpdate.Checked = False
            End Using
            Assert.True(oLogin.chkAutoUpdate.Checked)
            Assert.True(curConf.checkNewVersion)

            ' Encapsular: la ventana principal entra en el marco MDI; sin ella, la entrada se cierra
            ' (se desechan sin cerrarlas: cerrar la ventana principal termina el programa).
            oLogin.EncapsularToolStripMenuItem.PerformClick()
            ' The menu item only turns encapsular on here; the MDI frame is built at the next
            ' login.
            Assert.True(curConf.encapsular)
            oLogin.txtPassWord.Text = "secreta"
            Using Prueba.contestar(Function(oForm) False)
                oLogin.cmdEntrar.PerformClick()
            End Using
            ' The main window comes up as an MDI child of PTentEncap.
            Assert.Same(oLogin.PTentEncap, oLogin.PTent.MdiParent)
            Assert.True(curConf.estaEncapsulado)
            ' Both windows are disposed without calling Close, because closing the main window
            ' ends the program.
            oLogin.PTent.Dispose()
            oLogin.PTentEncap.Dispose()
            ' The login form disposes itself only after these windows go away, so messages are
            ' pumped for up to 10 seconds.
            Dim limite As Date = Now.AddSeconds(10)
            Do Until oLogin.IsDisposed Or Now > limite
                Application.DoEvents()
            Loop
            Assert.True(oLogin.IsDisposed)
        Finally
            ' Calling Dispose again on an already disposed form has no effect.
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AgregarUsuarioLoAutorizaUnAdministradorYLeEnviaSusCredenciales()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        Try
            Prueba.mensajes.Clear()
            Using Prueba.contestar(Function(oForm) False)
                ' Access level index 3 shows up on the new employee as Cargo 4 (checked at the
                ' end).
                oLogin.cbxAcceso.SelectedIndex = 3
                oLogin.txtTarget.Text = "caja@example.com"
                ' The checks run in order: the new user's name, then the mail address, then an
                ' administrator's password. Each failed try leaves its own message.
                oLogin.cmdAddUser.PerformClick()
                Assert.Contains(Prueba.mensajes, Function(m) m.Contains("nombre del usuario nuevo"))
                oLogin.txtNombre.Text = "pedro"
                oLogin.txtTarget.Text = ""
                oLogin.cmdAddUser.PerformClick()
                Assert.Contains(Prueba.mensajes, Function(m) m.Contains("correo al que se enviarán las credenciales"))
                oLogin.txtTarget.Text = "caja@example.com"
                oLogin.txtPassWord.Text = "mala"
                oLogin.cmdAddUser.PerformClick()
                Assert.Contains(Prueba.mensajes, Function(m) m.Contains("clave de un administrador"))
                ' None of the rejected attempts created the user.
                Assert.Equal(0, oLogin.oDataBase.spUsuariosTA.spUsuario("pedro").Count)

                ' Started only now because the server accepts a single connection and this is the
                ' click that sends mail.
                Dim oSmtp As New ServidorSmtp
                oLogin.txtPassWord.Text = "secreta"
                oLogin.cmdAddUser.PerformClick()
                Dim correo As String = oSmtp.recibido()
                Dim oUsuario = oLogin.oDataBase.spUsuariosTA.spUsuario("pedro")(0)
                ' The mail carries the password the program stored for the new user, read back
                ' from the database.
                Assert.Contains("Clave: " & oUsuario.Clave, correo)
                Assert.Contains("caja@example.com", correo)
                ' The employee created with the user holds Cargo 4, from access level index 3.
                Assert.Equal(4, oLogin.oDataBase.spEmpleadosTA.spEmpleadoID(oUsuario.EmpleadoID)(0).Cargo)
            End Using
        Finally
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RecuperarCredencialesPorCorreo()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        Try
            Prueba.mensajes.Clear()
            ' Created before the click so curConf already points at it when the mail is sent.
            Dim oSmtp As New ServidorSmtp
            Using Prueba.contestar(Function(oForm) False)
                ' Recovers by the typed user name and sends the mail to that user's stored
                ' address.
                oLogin.ClaveUsandoUsuarioToolStripMenuItem.PerformClick()
            End Using
            Dim correo As String = oSmtp.recibido()
            Assert.Contains("ana@example.com", correo)
            Assert.Contains("Clave: secreta", correo)

            ' Upper case in part, to show the lookup by mail address ignores case.
            Dim buscado As String = "ANA@example.com"
            ' A new server is needed because the previous one stopped after its single session.
            oSmtp = New ServidorSmtp
            Using Prueba.contestar(Function(oForm)
                   ' The lambda reads buscado when the dialog appears, so changing it before the
                   ' second click changes the address searched.
                   CType(oForm, frmInput).txtMonto.Text = buscado
                   CType(oForm, frmInput).btnAceptar.PerformClick()
                   Return True
               End Function)
                oLogin.CredencialesUsandoEmailToolStripMenuItem.PerformClick()
                Assert.Contains("Usuario: ana", oSmtp.recibido())
                buscado = "nadie@example.com"
                ' No user has this address, so no mail is sent and only the message below is left.
                oLogin.CredencialesUsandoEmailToolStripMenuItem.PerformClick()
            End Using
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains("ningún usuario con el correo nadie@example.com"))
        Finally
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AyudaLicenciaYCompras()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        Try
            Prueba.mensajes.Clear()
            ' Records every modal form shown, so the assertions after the Using block can inspect
            ' them.
            Dim abiertas As New List(Of Form)
            Using Prueba.contestar(Function(oForm)
                   abiertas.Add(oForm)
                   ' Turns debugging on, and tries a license code that the assertion below shows
                   ' is rejected. Every dialog is then left by returning False.
                   If TypeOf oForm Is frmEnableDebug Then
                       CType(oForm, frmEnableDebug).chkActivar.Checked = True
                       CType(oForm, frmEnableDebug).cmdAceptar.PerformClick()
                   ElseIf TypeOf oForm Is frmLincense Then
                       CType(oForm, frmLincense).txtCodigo.Text = "ABC-123"
                       CType(oForm, frmLincense).cmdActivar.PerformClick()
                   End If
                   Return False
               End Function)
                oLogin.ParticiparEnMejorarToolStripMenuItem.PerformClick()
                Assert.True(debugg.depuracionActiva)
                oLogin.ACercaDeToolStripMenuItem.PerformClick()
                oLogin.AsistenciaRemotaToolStripMenuItem.PerformClick()
                enlace(oLogin.lnkAsistencia)
                ' F9 is one more path to a help window among those counted by the assertions
                ' below.
                tecla(oLogin, Keys.F9)
                oLogin.ComprarConTarjetaToolStripMenuItem.PerformClick()
                oLogin.AdquirirLicenciaGratisToolStripMenuItem.PerformClick()
            End Using
            ' Exactly one About window was shown, and it names the session's database.
            Assert.Equal(curConf.baseDeDatos, abiertas.OfType(Of frmACerca).Single().lblDBName.Text)
            ' Exactly one frmAcRemoto appeared across the remote-assistance paths; another one
            ' reports via a message that remote assistance is unavailable.
            Assert.Single(abiertas.OfType(Of frmAcRemoto))
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains("asistencia remota no está disponible"))
            Assert.Contains("rechazó la activación del código ABC-123", abiertas.OfType(Of frmLincense).Single().lblEstado.Text)
            Assert.Contains(Prueba.mensajes, Function(m) m.Contains("no fue pagada con tarjeta"))
            ' Sin licencia no hay actualizaciones ni licencia gratis.
            Assert.False(oLogin.AdquirirLicenciaGratisToolStripMenuItem.Enabled)
            Assert.DoesNotContain(Prueba.mensajes, Function(m) m.Contains("licencia gratis"))
            ' Debugging turned on above sends the same message to the debug log file.
            Assert.Contains("no fue pagada con tarjeta", IO.File.ReadAllText(debugg.logFile))
        Finally
            oLogin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BotonesYTemporizadores()
        Dim oLogin As GarveLin.frmLogin = Prueba.primerInicio("ana", "secreta")
        Try
            ' tmrRestore devuelve la ventana minimizada.
            oLogin.WindowState = FormWindowState.Minimized
            ' tmrRestore runs only while messages are pumped, so the loop waits up to 5 seconds
            ' for it to restore the window.
            Dim limite As Date = Now.AddSeconds(5)
            Do Until oLogin.WindowState = FormWindowState.Normal Or Now > limite
                Application.DoEvents()
            Loop
            Assert.Equal(FormWindowState.Normal, oLogin.WindowState)

            ' cmdFix (visible sólo con fixCmd, como lo deja frm_Shown) cierra sólo los procesos del
            ' mismo programa que quedaron anotados.
            Assert.False(oLogin.cmdFix.Visible)
            ' Forced visible and enabled so it can be clicked without fixCmd.
            oLogin.cmdFix.Visible = True
            oLogin.cmdFix.Enabled = True
            ' A process outside the program, listed with an id that no process is expected to
            ' have. After the click the list is empty and the outside process is still alive.
            Dim oOtro As Process = Process.Start("sleep", "30")
            curConf.closableProcessIDs = oOtro.Id & "|999999"
            oLogin.cmdFix.PerformClick()
            Assert.Equal("", curConf.closableProcessIDs)
            Assert.False(oOtro.HasExited)
            ' Ends the helper process the test started.
            oOtro.Kill()

            Assert.Equal("Salir", oLogin.Button3.Text)
            ' Button2 clears the user name field, and Button3, labeled Salir, disposes the login
            ' form.
            oLogin.Button2.PerformClick()
            Assert.Equal("", oLogin.txtUserName.Text)
            oLogin.Button3.PerformClick()
            Assert.True(oLogin.IsDisposed)
        Finally
            oLogin.Dispose()
        End Try
    End Sub

End Class
