Imports System.Net.Mail
Imports Config
Imports Debug
Imports CoreDB
Imports CoreBase
Imports coreTypes.MdlEnumerations

''' <summary>
''' Los eventos de la ventana de acceso: empresas, servidor,
''' usuarios, recuperación de credenciales por correo, ayuda, licencia y compras, botones y
''' temporizadores.
''' </summary>
Partial Public Class frmLogin

    ''' <summary>
    ''' The save dialog's FileName is set from the current company before each use. Both dialogs
    ''' filter on the .empresa extension, and DefaultExt adds it when the user types a name without
    ''' one.
    ''' </summary>
    Friend dlgGuardarEmpresa As New SaveFileDialog With {.Filter = "Empresa de GarveLin (*.empresa)|*.empresa", .DefaultExt = "empresa"}
    Friend dlgCargarEmpresa As New OpenFileDialog With {.Filter = "Empresa de GarveLin (*.empresa)|*.empresa"}

#Region "Carga"
    ''' <summary>Al desechar la ventana se desechan sus componentes: los temporizadores se detienen.</summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            ' components is disposed only on an explicit Dispose (disposing True). The Finally
            ' makes the base Form's Dispose run even if a component throws.
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub frmLogin_Preparar(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' El menú de la ventana (Adquirir, Sistema, Recuperar credenciales, Entrenamiento,
            ' Ayuda) sale con el botón derecho y con Button1; el del servidor, con picRemoteServer.
            Me.ContextMenuStrip = ContextMenuAyuda
            picRemoteServer.ContextMenuStrip = ServerContextMenu
            ' These texts are assigned at load, so they replace whatever captions the designer
            ' gave the three buttons.
            Button1.Text = "Opciones"
            Button2.Text = "Limpiar"
            Button3.Text = "Salir"
            ToolTip1.SetToolTip(cmdPreparar, "Preparar la base de datos de la empresa")
            ToolTip1.SetToolTip(cmdFix, "Cerrar los procesos del programa que quedaron abiertos")
            ToolTip1.SetToolTip(cmdFix2, "Volver a conectar con la base de datos")
            ToolTip1.SetToolTip(cmdFix3, "Revisar los datos de la empresa")
            ToolTip1.SetToolTip(cmdFix4, "Repetir el primer inicio al volver a abrir el programa")
            ' The check mark copies the stored setting, so the first click of
            ' EncapsularToolStripMenuItem_Click toggles from the right state.
            EncapsularToolStripMenuItem.Checked = curConf.encapsular
            ' A splash set up earlier is reused; a new one is made only when nextSplash is
            ' Nothing.
            If nextSplash Is Nothing Then nextSplash = New SplashScreen
            ' Only these three timers start here; tmrAutoClose is not started by this handler.
            tmrSplash.Start()
            tmrShow.Start()
            tmrRestore.Start()
        Catch ex As Exception
            debugg.debugLog(ex, False, Me.Name)
        End Try
    End Sub
#End Region

#Region "Empresas"
    Private Sub lnkMultiEmpresas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkMultiEmpresas.LinkClicked
        Try
            ' El mismo camino que F5; una empresa sin base de datos se crea enseguida.
            frmLogin_KeyDown(Me, New KeyEventArgs(Keys.F5))
            empresaCargada()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub lnkGuardarEmpresa_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGuardarEmpresa.LinkClicked
        Try
            ' TopMost is turned off before every dialog or message in these handlers, and nothing
            ' in this file turns it back on.
            Me.TopMost = False
            ' Trim removes parentheses only at the ends of the name. For example, "(Norte)"
            ' becomes "Norte.empresa", but "A (B)" becomes "A (B.empresa".
            dlgGuardarEmpresa.FileName = frmEmpresasManager.nombreDeEmpresa(curConf.softwareRegRoot).Trim("("c, ")"c) & ".empresa"
            ' If the user cancels, nothing is written and no message is shown.
            If dlgGuardarEmpresa.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            frmEmpresasManager.guardarEmpresa(curConf.softwareRegRoot, dlgGuardarEmpresa.FileName)
            debugg.handleMessage("Las configuraciones de la empresa se guardaron en " & dlgGuardarEmpresa.FileName & ".")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub lnkCargarEmpresa_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCargarEmpresa.LinkClicked
        Try
            Me.TopMost = False
            If dlgCargarEmpresa.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The registry root is switched to the loaded company before loadConnections runs.
            ' empresaCargada then checks the oDataBase that results.
            curSelectedCorp = frmEmpresasManager.cargarEmpresa(dlgCargarEmpresa.FileName)
            curConf.softwareRegRoot = curSelectedCorp
            loadConnections()
            empresaCargada()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Tras cambiar de empresa: el indicador del servidor y, sin base de datos, la empresa nueva.</summary>
    Private Sub empresaCargada()
        ' The remote-server icon is visible only when the current database is not local.
        picRemoteServer.Visible = Not oDataBase.oConfig.isCurDataBaseLocal
        ' A missing InstalacionID is treated as a company without a database, and crearEmpresa
        ' starts for it immediately.
        If IsNothing(oDataBase.oConfig.InstalacionID) Then
            Me.TopMost = False
            crearEmpresa()
        End If
    End Sub
#End Region

#Region "Sistema"
    Private Sub ServidorIPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServidorIPToolStripMenuItem.Click
        ' oInput is created outside the Try, so the Finally disposes it on every path, including
        ' Cancel and errors.
        Dim oInput As New frmInput
        Try
            Me.TopMost = False
            oInput.Text = "Servidor IP"
            oInput.lblMonto.Text = "la dirección del servidor de la base de datos"
            oInput.txtMonto.Text = curConf.servidorDB
            oInput.StartPosition = FormStartPosition.CenterParent
            If oInput.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The trimmed address is stored before reconnecting. Cancelling leaves servidorDB
            ' unchanged.
            curConf.servidorDB = oInput.txtMonto.Text.Trim
            loadConnections()
            picRemoteServer.Visible = Not oDataBase.oConfig.isCurDataBaseLocal
            ' Unlike empresaCargada, a missing installation here only produces a message; no
            ' company is created.
            If IsNothing(oDataBase.oConfig.InstalacionID) Then debugg.handleMessage("No se encontró la empresa en el servidor " & curConf.servidorDB & ".")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            oInput.Dispose()
        End Try
    End Sub

    ''' <summary>Crea o pone al día la base de datos de la empresa con schema.sql; sin instalación, crea la empresa.</summary>
    Private Sub PrepararToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrepararToolStripMenuItem.Click, cmdPreparar.Click
        Try
            Me.TopMost = False
            ' A connection is loaded only when oDataBase is Nothing; an existing one is reused as
            ' it is.
            If IsNothing(oDataBase) Then loadConnections()
            If IsNothing(oDataBase.oConfig.InstalacionID) Then
                crearEmpresa()
            Else
                ' The database is prepared for the country configured for the current
                ' installation.
                oDataBase.crearBaseDeDatos(oDataBase.oConfig.curPais)
                debugg.handleMessage("La base de datos " & oDataBase.retrieveDataBase & " está preparada.")
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EncapsularToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncapsularToolStripMenuItem.Click
        Try
            ' The setting flips and the check follows it, so repeated clicks alternate between on
            ' and off.
            curConf.encapsular = Not curConf.encapsular
            EncapsularToolStripMenuItem.Checked = curConf.encapsular
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub TamañoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TamañoToolStripMenuItem.Click
        Try
            Me.TopMost = False
            ' oFrmSize is the WithEvents field behind guardarTamaño, so cambiarFont reaches this
            ' form only while the dialog exists. The Finally disposes it and clears the field.
            oFrmSize = New frmSize
            oFrmSize.ShowDialog(Me)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            If oFrmSize IsNot Nothing Then oFrmSize.Dispose()
            oFrmSize = Nothing
        End Try
    End Sub

    Private Sub guardarTamaño(fontSize As Integer) Handles oFrmSize.cambiarFont
        ' The value from the dialog is stored as given; no range is checked here.
        curConf.presTentWindowsSize = fontSize
    End Sub
#End Region

#Region "Usuarios"
    ''' <summary>
    ''' Agrega un usuario: txtNombre es su usuario, txtTarget el correo al que se le envían sus
    ''' credenciales y cbxAcceso su nivel de acceso (el cargo, 1 = Administrador). Lo autoriza el
    ''' usuario y la clave de un administrador escritos en las credenciales.
    ''' </summary>
    Private Sub cmdAddUser_Click(sender As Object, e As EventArgs) Handles cmdAddUser.Click
        ' The checks run in this order: name, access level, e-mail, administrator, duplicate name.
        ' Each failure shows a message and exits before anything is written.
        Try
            Me.TopMost = False
            Dim nombre As String = txtNombre.Text.Trim
            Dim correo As String = txtTarget.Text.Trim
            If nombre = "" Then
                debugg.handleMessage("Favor ingresar el nombre del usuario nuevo.")
                Exit Sub
            End If
            If cbxAcceso.SelectedIndex < 0 Then
                debugg.handleMessage("Favor elegir el nivel de acceso del usuario nuevo.")
                Exit Sub
            End If
            Try
                ' The MailAddress constructor throws on an empty or malformed address, so it works
                ' only as a format check; oDireccion is never used.
                Dim oDireccion As New MailAddress(correo)
            Catch ex As Exception
                debugg.handleMessage("Favor ingresar el correo al que se enviarán las credenciales del usuario nuevo.")
                Exit Sub
            End Try
            If IsNothing(oDataBase) OrElse IsNothing(oDataBase.oConfig.InstalacionID) Then loadConnections()
            ' The authorizing user is the one typed in the login fields. Because of OrElse, the
            ' employee lookup runs only after a user was found and the password matched exactly.
            ' An empty employee result would fail at (0), and the outer Catch logs it.
            Dim oAdministradores As PresTentDS.spUsuariosDataTable = oDataBase.spUsuariosTA.spUsuario(txtUserName.Text.Trim)
            If oAdministradores.Count = 0 OrElse oAdministradores(0).Clave <> txtPassWord.Text OrElse
                oDataBase.spEmpleadosTA.spEmpleadoID(oAdministradores(0).EmpleadoID)(0).Cargo <> coreTypes.RecursoRol.Gerente Then
                debugg.handleMessage("Para agregar usuarios, ingrese arriba el usuario y la clave de un administrador.")
                Exit Sub
            End If
            ' Duplicate user names are rejected before any insert, so no orphan employee is
            ' created for them.
            If oDataBase.spUsuariosTA.spUsuario(nombre).Count > 0 Then
                debugg.handleMessage("Ya existe el usuario " & nombre & ".")
                Exit Sub
            End If
            ' The "N" format gives 32 hex digits without hyphens, and the key is the first 8 of
            ' them.
            Dim clave As String = Guid.NewGuid().ToString("N").Substring(0, 8)
            ' The employee is inserted first because the user row takes its returned ID. The
            ' access level is SelectedIndex + 1, so the first item in the list becomes 1.
            Dim empleadoID As Integer = oDataBase.spEmpleadosTA.InsertEmpleado(nombre, "", cbxAcceso.SelectedIndex + 1, 1, correo)
            oDataBase.spUsuariosTA.Insert(nombre, clave, empleadoID, correo)
            ' The new user is read back, so enviarCredenciales gets the stored name and key as a
            ' table.
            Dim oUsuario As PresTentDS.spUsuariosDataTable = oDataBase.spUsuariosTA.spUsuario(nombre)
            ' The fields are cleared before sending, because the user already exists even if the
            ' mail fails.
            txtNombre.Clear()
            txtTarget.Clear()
            Try
                enviarCredenciales(correo, oUsuario)
                debugg.handleMessage("El usuario " & nombre & " fue agregado; sus credenciales se enviaron a " & correo & ".")
            Catch ex As SmtpException
                debugg.debugLog(ex, False, Me.Name)
                debugg.handleMessage("El usuario " & nombre & " fue agregado, pero no se pudo enviar el correo a " & correo & ". Recupere su clave con Recuperar Credenciales.")
            End Try
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Recuperar credenciales"
    ''' <summary>Envía la clave del usuario escrito en txtUserName a su correo.</summary>
    Private Sub ClaveUsandoUsuarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClaveUsandoUsuarioToolStripMenuItem.Click
        Try
            Me.TopMost = False
            If txtUserName.Text.Trim = "" Then
                debugg.handleMessage("Favor ingresar su usuario.")
                Exit Sub
            End If
            If IsNothing(oDataBase) OrElse IsNothing(oDataBase.oConfig.InstalacionID) Then loadConnections()
            ' The first user returned decides whether a mail is sent. An empty Correo stops the
            ' process with the same message as an unknown user.
            Dim oUsuarios As PresTentDS.spUsuariosDataTable = oDataBase.spUsuariosTA.spUsuario(txtUserName.Text.Trim)
            If oUsuarios.Count = 0 OrElse oUsuarios(0).Correo = "" Then
                debugg.handleMessage("No se encontró el correo del usuario " & txtUserName.Text.Trim & ".")
                Exit Sub
            End If
            ' The whole table is passed, so every row spUsuario returns goes into the mail.
            enviarCredenciales(oUsuarios(0).Correo, oUsuarios)
            debugg.handleMessage("Su clave fue enviada a su correo.")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Pide un correo y envía a él los usuarios y las claves registrados con ese correo.</summary>
    Private Sub CredencialesUsandoEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CredencialesUsandoEmailToolStripMenuItem.Click
        Dim oInput As New frmInput
        Try
            Me.TopMost = False
            oInput.Text = "Recuperar Credenciales"
            oInput.lblMonto.Text = "su correo"
            oInput.StartPosition = FormStartPosition.CenterParent
            If oInput.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The address is not format-checked here. Any trimmed text is looked up, and an
            ' unknown one gets the not-found message.
            Dim correo As String = oInput.txtMonto.Text.Trim
            If IsNothing(oDataBase) OrElse IsNothing(oDataBase.oConfig.InstalacionID) Then loadConnections()
            Dim oUsuarios As PresTentDS.spUsuariosDataTable = oDataBase.spUsuariosTA.spUsuariosCorreo(correo)
            If oUsuarios.Count = 0 Then
                debugg.handleMessage("No se encontró ningún usuario con el correo " & correo & ".")
                Exit Sub
            End If
            enviarCredenciales(correo, oUsuarios)
            debugg.handleMessage("Sus credenciales fueron enviadas a " & correo & ".")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            oInput.Dispose()
        End Try
    End Sub

    ''' <summary>Envía por correo (servidor SMTP de la configuración) los usuarios y sus claves.</summary>
    Private Sub enviarCredenciales(correo As String, oUsuarios As PresTentDS.spUsuariosDataTable)
        ' The body has one Usuario/Clave pair per row in oUsuarios, under a heading naming the
        ' program type.
        Dim texto As New System.Text.StringBuilder
        texto.AppendLine("Estas son sus credenciales para entrar a " & curConf.curPresTentType.ToString & ":")
        For Each oUsuario As PresTentDS.spUsuariosRow In oUsuarios
            texto.AppendLine("Usuario: " & oUsuario.Usuario)
            texto.AppendLine("Clave: " & oUsuario.Clave)
        Next
        ' The sender, server and port come from curConf. Using disposes the message and the client
        ' even when Send throws, and the exception still goes to the caller.
        Using oCorreo As New MailMessage(curConf.remitenteSMTP, correo, "Sus credenciales de " & curConf.curPresTentType.ToString, texto.ToString)
            Using oSmtp As New SmtpClient(curConf.servidorSMTP, curConf.puertoSMTP)
                oSmtp.Send(oCorreo)
            End Using
        End Using
    End Sub
#End Region

#Region "Ayuda, licencia y compras"
    Private Sub IniciarSesiónDeAsistenciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IniciarSesiónDeAsistenciaToolStripMenuItem.Click
        Try
            Me.TopMost = False
            Dim oAsistencia As New Servicios.AsistenciaRemota
            ' Only a failure is reported, using the service's ultimoMensaje; success shows nothing
            ' here.
            If Not oAsistencia.iniciarSesion() Then debugg.handleMessage(oAsistencia.ultimoMensaje)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub lnkAsistencia_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAsistencia.LinkClicked
        IniciarSesiónDeAsistenciaToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>Licencia gratis: el servidor de licencias la pide con el correo de la empresa (y la rechaza).</summary>
    Private Sub AdquirirLicenciaGratisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdquirirLicenciaGratisToolStripMenuItem.Click
        Try
            Me.TopMost = False
            Dim oServidor As New Servicios.ServidorDeLicencias
            ' Unlike the credential handlers, this one does not call loadConnections first, so
            ' oDataBase must already be loaded.
            If Not oServidor.licenciaGratis(oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaCorreo)) Then debugg.handleMessage(oServidor.ultimoMensaje)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ComprarConTarjetaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprarConTarjetaToolStripMenuItem.Click, ComprarSinPagarToolStripMenuItem.Click
        Try
            Me.TopMost = False
            Dim oFacturacion As New Servicios.Facturacion
            ' Two menu items share this handler. The second argument is True only for
            ' ComprarConTarjeta and False for ComprarSinPagar.
            If Not oFacturacion.comprar(curConf.curPresTentType.ToString, sender Is ComprarConTarjetaToolStripMenuItem) Then debugg.handleMessage(oFacturacion.ultimoMensaje)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Botones"
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The menu opens just below the button's bottom-left corner.
        ContextMenuAyuda.Show(Button1, New Point(0, Button1.Height))
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        txtUserName.Clear()
        txtPassWord.Clear()
        txtNombre.Clear()
        txtTarget.Clear()
        ' Setting -1 clears the selection, so cmdAddUser asks for an access level again.
        cbxAcceso.SelectedIndex = -1
        txtUserName.Focus()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub picRemoteServer_Click(sender As Object, e As EventArgs) Handles picRemoteServer.Click
        ServerContextMenu.Show(picRemoteServer, New Point(0, picRemoteServer.Height))
    End Sub

    ''' <summary>Cierra los procesos del programa que quedaron en closableProcessIDs.</summary>
    Private Sub cmdFix_Click(sender As Object, e As EventArgs) Handles cmdFix.Click
        Try
            Dim oActual As Process = Process.GetCurrentProcess()
            ' closableProcessIDs is a "|"-separated list. Entries that are not integers, including
            ' the empty entry from an empty list, are skipped, and so is this process's own ID.
            ' For example, "120|abc|4410" tries only 120 and 4410.
            For Each id As String In curConf.closableProcessIDs.Split("|"c)
                Dim pid As Integer
                If Not Integer.TryParse(id, pid) OrElse pid = oActual.Id Then Continue For
                Try
                    ' GetProcessById throws ArgumentException when no process has that ID. It is
                    ' caught for each entry, so the remaining IDs are still tried.
                    Dim oProceso As Process = Process.GetProcessById(pid)
                    ' Un número de proceso se reutiliza: sólo se cierra si es el mismo programa.
                    If oProceso.ProcessName = oActual.ProcessName Then oProceso.Kill()
                Catch ex As ArgumentException
                    ' Ya terminó.
                End Try
            Next
            ' The list is cleared only after the loop finishes. Any exception other than
            ' ArgumentException leaves it as it was.
            curConf.closableProcessIDs = ""
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub cmdFix2_Click(sender As Object, e As EventArgs) Handles cmdFix2.Click
        Try
            ' This is the same reconnection as after changing the server IP, but with the current
            ' servidorDB.
            loadConnections()
            picRemoteServer.Visible = Not oDataBase.oConfig.isCurDataBaseLocal
            If IsNothing(oDataBase.oConfig.InstalacionID) Then debugg.handleMessage("No se encontró la empresa en el servidor " & curConf.servidorDB & ".")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub cmdFix3_Click(sender As Object, e As EventArgs) Handles cmdFix3.Click
        Try
            Me.TopMost = False
            ' updatedInfo is cleared before updateInfo is raised, so the handlers see the flag as
            ' false.
            curConf.updatedInfo = False
            RaiseEvent updateInfo()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub cmdFix4_Click(sender As Object, e As EventArgs) Handles cmdFix4.Click
        Try
            ' Only the flag is set here; nothing else changes until the program starts again.
            curConf.firstLoad = True
            debugg.handleMessage("Al volver a abrir " & curConf.curPresTentType.ToString & " se repetirá el primer inicio.")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Temporizadores"
    ''' <summary>Mientras se cargan las conexiones, tmrLoading refresca la barra de progreso.</summary>
    Private Sub conexionesEnCarga() Handles Me.PrepareConnections
        ' Each PrepareConnections resets the bar to its minimum and restarts tmrLoading.
        pgrProgreso.Value = pgrProgreso.Minimum
        lblStatus.Text = "Conectando con la empresa..."
        tmrLoading.Start()
    End Sub

    Private Sub refrescar(texto As String) Handles Me.doRefresh
        Try
            If threadLoadConnections IsNot Nothing AndAlso threadLoadConnections.IsAlive Then
                ' While the loading thread runs, the bar moves up by 10 and wraps. With Minimum 0
                ' and Maximum 100, a value of 90 goes to 100, and 95 goes back to 0 because 105 is
                ' over the maximum.
                pgrProgreso.Value = If(pgrProgreso.Value + 10 > pgrProgreso.Maximum, pgrProgreso.Minimum, pgrProgreso.Value + 10)
            Else
                ' Once the thread has ended, or was never started, the timer stops and the bar
                ' shows full.
                tmrLoading.Stop()
                pgrProgreso.Value = pgrProgreso.Maximum
                lblStatus.Text = "Ingrese su usuario y su clave."
            End If
            ' Refresh repaints the form at once rather than waiting for the next paint message.
            Me.Refresh()
        Catch ex As Exception
            debugg.debugLog(ex, False, texto)
        End Try
    End Sub

    ''' <summary>La bienvenida se oculta a los diez segundos aunque las conexiones no avisen.</summary>
    Private Sub tmrSplash_Tick(sender As Object, e As EventArgs) Handles tmrSplash.Tick
        ' The timer is stopped first, so this tick runs only once.
        tmrSplash.Stop()
        If nextSplash IsNot Nothing Then nextSplash.Hide()
    End Sub

    ''' <summary>La ventana de acceso no se queda minimizada mientras se ve: tmrRestore la devuelve.</summary>
    Private Sub tmrRestore_Tick(sender As Object, e As EventArgs) Handles tmrRestore.Tick
        ' Only a visible window is restored, so the state of a hidden login window is left alone.
        If Me.Visible And Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Cuando la ventana principal (o su marco MDI) se cerró sin cerrar esta, esta se cierra y
    ''' el programa termina.
    ''' </summary>
    Private Sub tmrAutoClose_Tick(sender As Object, e As EventArgs) Handles tmrAutoClose.Tick
        ' A main window that is Nothing has not been created yet and does not count; only a
        ' disposed one closes this form. The timer is stopped before Close so the check does not
        ' run again.
        If (PTent IsNot Nothing AndAlso PTent.IsDisposed) OrElse (PTentEncap IsNot Nothing AndAlso PTentEncap.IsDisposed) Then
            tmrAutoClose.Stop()
            Me.Close()
        End If
    End Sub
#End Region

End Class
