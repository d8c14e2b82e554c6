Imports Config.Config
Imports System.Threading
Imports System.IO
Imports storeName = Config.Config.stores
Imports CoreTypes.MdlEnumerations
Imports CoreBase
Imports CoreDB
Imports CoreTypes
Imports PresTion
Imports ProBase
Imports Debug
Partial Public Class frmLogin
    Inherits Form

    ''' <summary>
    ''' Field for the form shown modally by frm_Shown when curConf.prepareOffice is True; during
    ''' that step, TopMost is taken from the login form and given to this form so the dialog stays
    ''' in front.
    ''' </summary>
    Private WithEvents autoOffice As CoreBase.frmAutoOffice

    ''' <summary>
    ''' Handles PrepareConnections, which frm_Shown raises. It runs loadConnections on a new thread
    ''' so that Shown can go on to the splash screen while connections load. The Try only covers
    ''' creating and starting the thread. Exceptions thrown inside loadConnections happen on that
    ''' other thread and are not caught here.
    ''' </summary>
    Private Sub OnPrepareConnections() Handles Me.PrepareConnections
        Try
            ' The thread is not joined, so frm_Shown carries on before loading ends. The F9 and
            ' F10 handlers do not wait for it either: when oDataBase is still Nothing, they call
            ' loadConnections again on the UI thread.
            threadLoadConnections = New Thread(AddressOf loadConnections)
            threadLoadConnections.Start()
        Catch ex As Exception
            ' Errors are routed the same way throughout: on a development machine
            ' debugg.handleMessage shows the exception, and anywhere else handleException receives
            ' its full text.
            If curConf.developingMachine Then
                debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
            Else
                handleException(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Startup routing has three paths. On a first load with no installation ID, the machine is
    ''' marked as server and modoDeInicio runs. On a later load with no installation ID,
    ''' crearEmpresa runs. When the ID exists, connections load in the background, the splash and
    ''' tray process start. All paths then set the font, fill demo credentials, set menu items and
    ''' fix buttons, and raise doUpdateRegs.
    ''' </summary>
    Private Sub frm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The remote-server icon is shown only when the current database is not local.
            picRemoteServer.Visible = Not oDataBase.oConfig.isCurDataBaseLocal
            ' When memoryWarning returns True, End stops the process at once and every step below
            ' is skipped, including the registry updates.
            If curConf.memoryWarning() Then
                End
            End If

            picRemoteServer.Visible = Not oDataBase.oConfig.isCurDataBaseLocal

            ' firstLoad is cleared at the end of this branch, so every later Shown takes the Else
            ' branch. On a first load that already has an installation ID, this branch prepares no
            ' connections and shows no splash.
            If curConf.firstLoad Then
                Me.TopMost = False
                ' Comparing with Nothing tests for the default value of the field's type, so an
                ' unset installation ID matches.
                If oDataBase.oConfig.InstalacionID = Nothing Then
                    Me.TopMost = False
                    curConf.isServer = True

                    modoDeInicio()

                End If
                curConf.firstLoad = False

            Else

                ' No installation yet: this machine becomes the server. Both demo flags are
                ' cleared so that the demo login below is not filled in, and then crearEmpresa
                ' runs.
                If oDataBase.oConfig.InstalacionID = Nothing Then
                    Me.TopMost = False
                    If oDataBase.oConfig.InstalacionID = Nothing Then
                        Me.TopMost = False
                        curConf.isServer = True
                        curConf.demoSystem = False
                        curConf.demoInstalado = False
                        crearEmpresa()
                    End If
                Else


                    ' OnPrepareConnections handles this synchronously but only starts the loading
                    ' thread, so control comes back at once.
                    RaiseEvent PrepareConnections()
                    curConf.prepareOffice = False

                    curConf.assembliesOnInstallation = True
                    If curConf.prepareOffice = True Then
                        autoOffice.TopMost = True
                        Me.TopMost = False
                        autoOffice.ShowDialog()
                    End If

                    ' The splash is kept in nextSplash. The about box in ACercaDe reuses its logo,
                    ' so it depends on this path having run; otherwise its error is sent to
                    ' debugg.debugLog.
                    nextSplash = New SplashScreen
                    nextSplash.Show()

                    ' On a development machine the user and password boxes are filled in ahead of
                    ' time, so login needs no typing.
                    If curConf.developingMachine Then
                        txtUserName.Text = "prestent"
                        txtPassWord.Text = "prestent"
                    End If

                    Try
                        ' The tray helper is started from a subfolder of the startup folder
                        ' without focus, and Shell does not wait for it. If it fails, for example
                        ' because the file is missing, the local Catch keeps startup going.
                        If Not curConf.developingMachine Then Call Shell(Application.StartupPath & "\ficonTray\ficonTray.exe", AppWinStyle.NormalNoFocus)
                    Catch ex As Exception
                        If curConf.developingMachine Then
                            debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
                        Else
                            handleException(ex.ToString)
                        End If
                    End Try
                End If

            End If
            ' Runs on every path: the form's font is rebuilt at the configured window size. Child
            ' controls that inherit the form font resize with it.
            Me.Font = New Font(Me.Font.FontFamily, curConf.presTentWindowsSize)

            ' This runs after the development prefill, so on a demo install or demo system the
            ' demo login takes its place.
            If curConf.demoInstalado = True Or curConf.demoSystem = True Then
                txtUserName.Text = "undemo"
                txtPassWord.Text = "undemo"
            End If

            ' The three licence and purchase items follow InstallationSystem; the free-licence
            ' item is also disabled whenever doUPdates is False.
            AdquirirLicenciaGratisToolStripMenuItem.Enabled = curConf.InstallationSystem
            ComprarSinPagarToolStripMenuItem.Enabled = curConf.InstallationSystem
            ComprarConTarjetaToolStripMenuItem.Enabled = curConf.InstallationSystem
            If curConf.doUPdates = False Then
                AdquirirLicenciaGratisToolStripMenuItem.Enabled = False
            End If
            ' All four fix buttons follow one rule: they are visible and enabled only when fixCmd
            ' or developingMachine is True.
            cmdFix.Visible = curConf.fixCmd Or curConf.developingMachine
            cmdFix.Enabled = curConf.fixCmd Or curConf.developingMachine
            cmdFix2.Visible = curConf.fixCmd Or curConf.developingMachine
            cmdFix2.Enabled = curConf.fixCmd Or curConf.developingMachine

            cmdFix3.Visible = curConf.fixCmd Or curConf.developingMachine
            cmdFix3.Enabled = curConf.fixCmd Or curConf.developingMachine
            cmdFix4.Visible = curConf.fixCmd Or curConf.developingMachine
            cmdFix4.Enabled = curConf.fixCmd Or curConf.developingMachine

            ' Raised last, so the registry prompts in updateRegs come after the form is fully set
            ' up. That handler may end the process.
            RaiseEvent doUpdateRegs()
        Catch ex As Exception
            If curConf.developingMachine Then
                debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
            Else
                handleException(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks two one-time registry migrations in order. For each whose flag is False, it tells the
    ''' user, runs the migration, announces a restart and stops the process with End. So at most one
    ''' migration runs per launch, and the second one waits for the next start if its flag is still
    ''' False.
    ''' </summary>
    Private Sub updateRegs() Handles Me.doUpdateRegs
        Try

            If curConf.transReg = False Then
                Me.TopMost = False
                ' TopMost is cleared before the message so that this box, and any Windows prompt
                ' raised during the migration, is not hidden behind the login form.
                MsgBox(curConf.curPresTentType.ToString & " va a hacer una actualización en sus configuraciones guardadas en el registro de Windows.  Favor a darle que Sí o Aceptar según Windows le pregunte para mantener el mejor desempeño de " & curConf.curPresTentType.ToString, MsgBoxStyle.OkOnly, curConf.curPresTentType.ToString)
                Me.TopMost = False
                curConf.processTransReg()
                MsgBox(curConf.curPresTentType.ToString & " va a ser reiniciado para que los cambios surtan efecto.")
                End
            End If

            If curConf.transRegToUser = False Then
                Me.TopMost = False
                MsgBox(curConf.curPresTentType.ToString & " va a hacer una actualización en sus configuraciones guardadas en el registro de Windows.  Favor a darle que Sí o Aceptar según Windows le pregunte para mantener el mejor desempeño de " & curConf.curPresTentType.ToString, MsgBoxStyle.OkOnly, curConf.curPresTentType.ToString)
                Me.TopMost = False

                curConf.processRegTransToUser()
                MsgBox(curConf.curPresTentType.ToString & " va a ser reiniciado para que los cambios surtan efecto.")
                End
            End If

        Catch ex As Exception
            If curConf.developingMachine Then
                debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
            Else
                handleException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles updateInfo. It acts only when updatedInfo and doUPdates are both False. It reads
    ''' eight company parameters and looks for leftover placeholder text. If any is found,
    ''' frmEmpresa opens so the existing company can be edited. Every exception is swallowed, so a
    ''' parameter read that returns Nothing makes ToLower throw and the method ends without a
    ''' message.
    ''' </summary>
    Private Sub infoUpdate() Handles Me.updateInfo
        Dim frmEmpresa As frmEmpresa = Nothing

        Try

            If curConf.updatedInfo = False And curConf.doUPdates() = False Then
                MessageBox.Show("Favor ingresar los datos de su organización o empresa.", "Ingresar Datos")
                Dim spPresTentEmpresaResStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaRes)
                Dim spPresTentEmpresaNombreStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaNombre)
                Dim spPresTentEmpresaApellidoStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaApellido)
                Dim spPresTentEmpresaDirStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaDireccion)
                Dim spPresTentEmpresaTelefonoStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaTelefono)
                Dim spPresTentEmpresaCelularStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaCelular)
                Dim spPresTentEmpresaCorreoStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaCorreo)
                Dim spPresTentEmpresaWebSiteStr As String = oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaWebSite)

                ' Lowercasing makes the Contains tests case-insensitive; for example, a name
                ' stored as "Nombre Encargado" matches both "nombre" and "encargado".
                spPresTentEmpresaResStr = spPresTentEmpresaResStr.ToLower
                spPresTentEmpresaNombreStr = spPresTentEmpresaNombreStr.ToLower
                spPresTentEmpresaApellidoStr = spPresTentEmpresaApellidoStr.ToLower
                spPresTentEmpresaDirStr = spPresTentEmpresaDirStr.ToLower
                spPresTentEmpresaTelefonoStr = spPresTentEmpresaTelefonoStr.ToLower
                spPresTentEmpresaCelularStr = spPresTentEmpresaCelularStr.ToLower
                spPresTentEmpresaCorreoStr = spPresTentEmpresaCorreoStr.ToLower
                spPresTentEmpresaWebSiteStr = spPresTentEmpresaWebSiteStr.ToLower

                ' And binds tighter than Or in Visual Basic. So the Not curConf.developingMachine
                ' exemption applies only to the address test; every other placeholder test
                ' triggers the form on a development machine too.
                If spPresTentEmpresaResStr.Contains("demo") Or spPresTentEmpresaDirStr.Contains("evrifen") And Not curConf.developingMachine Or
                    spPresTentEmpresaNombreStr.Contains("encargado") Or spPresTentEmpresaNombreStr.Contains("nombre") Or spPresTentEmpresaApellidoStr.Contains("encargado") Or spPresTentEmpresaApellidoStr.Contains("apellido") Or spPresTentEmpresaTelefonoStr.Contains("demo") Or spPresTentEmpresaCelularStr.Contains("demo") Or spPresTentEmpresaCorreoStr.Contains("demo") Or spPresTentEmpresaWebSiteStr.Contains("demo") Then
                    ' nuevaEmpresa = False opens the form to edit the existing company rather than
                    ' create one. The form is modal, owned by the login form and centred on it.
                    frmEmpresa = New frmEmpresa(oDataBase, oDataBase.oConfig.curPais)
                    frmEmpresa.nuevaEmpresa = False
                    frmEmpresa.StartPosition = FormStartPosition.CenterParent
                    frmEmpresa.Owner = Me
                    frmEmpresa.ShowDialog()
                    ' The values are read again from the database rather than from the form, so
                    ' only what the form actually saved counts.
                    spPresTentEmpresaResStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaRes)
                    spPresTentEmpresaNombreStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaNombre)
                    spPresTentEmpresaApellidoStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaApellido)
                    spPresTentEmpresaDirStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaDireccion)
                    spPresTentEmpresaTelefonoStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaTelefono)
                    spPresTentEmpresaCelularStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaCelular)
                    spPresTentEmpresaCorreoStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaCorreo)
                    spPresTentEmpresaWebSiteStr = Me.oDataBase.spParametrosTA.spParametroID(ParametrosSistemaEnum.spPresTentEmpresaWebSite)

                    spPresTentEmpresaResStr = spPresTentEmpresaResStr.ToLower
                    spPresTentEmpresaNombreStr = spPresTentEmpresaNombreStr.ToLower
                    spPresTentEmpresaApellidoStr = spPresTentEmpresaApellidoStr.ToLower
                    spPresTentEmpresaDirStr = spPresTentEmpresaDirStr.ToLower
                    spPresTentEmpresaTelefonoStr = spPresTentEmpresaTelefonoStr.ToLower
                    spPresTentEmpresaCelularStr = spPresTentEmpresaCelularStr.ToLower
                    spPresTentEmpresaCorreoStr = spPresTentEmpresaCorreoStr.ToLower
                    spPresTentEmpresaWebSiteStr = spPresTentEmpresaWebSiteStr.ToLower

                    ' The same test, negated. If the dialog is cancelled or any placeholder
                    ' remains, updatedInfo stays False and the prompt comes back the next time
                    ' updateInfo is raised.
                    If Not (spPresTentEmpresaResStr.Contains("demo") Or spPresTentEmpresaDirStr.Contains("evrifen") And Not curConf.developingMachine Or
                spPresTentEmpresaNombreStr.Contains("encargado") Or spPresTentEmpresaNombreStr.Contains("nombre") Or spPresTentEmpresaApellidoStr.Contains("encargado") Or spPresTentEmpresaApellidoStr.Contains("apellido") Or spPresTentEmpresaTelefonoStr.Contains("demo") Or spPresTentEmpresaCelularStr.Contains("demo") Or spPresTentEmpresaCorreoStr.Contains("demo") Or spPresTentEmpresaWebSiteStr.Contains("demo")) Then
                        curConf.updatedInfo = True
                    End If
                End If


            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' While PresTentUpdateLoaded is True the timer keeps ticking and does nothing. The first tick
    ''' that sees it False stops the timer, restores the window, brings it to the front and raises
    ''' doRefresh with the form title.
    ''' </summary>
    Private Sub tmrShow_Tick(sender As Object, e As EventArgs) Handles tmrShow.Tick
        Try
            If curConf.PresTentUpdateLoaded = False Then
                tmrShow.Enabled = False
                Me.WindowState = FormWindowState.Normal
                Me.TopMost = True
                RaiseEvent doRefresh(Me.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Function-key shortcuts. F9 opens the licence form and F10 the database-credentials form;
    ''' both first load connections synchronously if oDataBase is Nothing. F5 opens the company
    ''' manager using oDataBase as it is, with no such check. Every error is swallowed.
    ''' </summary>
    Private Sub frmLogin_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Me.TopMost = False
            If e.KeyCode = Keys.F9 Then
                If IsNothing(oDataBase) Then loadConnections()

                Dim frmLincense As Debug.frmLincense = Nothing
                Dim CredencialesLoader As New CoreTypes.credentias
                Dim credenciales As coreTypes.credentias = Nothing

                frmLincense = New Debug.frmLincense(oDataBase, CredencialesLoader, credenciales)

                frmLincense.ShowDialog()

            ElseIf e.KeyCode = Keys.F10 Then
                If IsNothing(oDataBase) Then loadConnections()

                Dim frmCompDBCred As frmCompDBCred = Nothing
                frmCompDBCred = New frmCompDBCred(oDataBase)
                frmCompDBCred.ShowDialog()
            ElseIf e.KeyCode = Keys.F5 Then
                Dim frmEmpresasManager As New frmEmpresasManager(oDataBase, oDataBase.oConfig)
                frmEmpresasManager.ShowDialog()

                ' The chosen company becomes both the current company and the registry root before
                ' connections are reloaded synchronously, so the reload runs after the root has
                ' changed.
                curSelectedCorp = frmEmpresasManager.lastCorpSelected
                curConf.softwareRegRoot = curSelectedCorp
                loadConnections()
            ElseIf e.KeyCode = Keys.F6 Then
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' loginLoaded keeps changes made while the form is still loading from being treated as user
    ''' choices. Unchecking asks for confirmation. On Yes the value is stored, with a warning if the
    ''' on-exit check is also off. On No the box is checked again, which raises this handler again;
    ''' that call takes the Else branch and stores True.
    ''' </summary>
    Private Sub chkAutoUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoUpdate.CheckedChanged
        Try
            If loginLoaded Then
                If chkAutoUpdate.Checked = False Then

                    Dim reply As Integer = MsgBox("Le recomendamos que mantenga por lo menos una de las opciones para revisar actualizaciones activadas para revisar las actualizaciones automáticamente al comenzar o al finalizar " & curConf.curPresTentType.ToString & ".  ¿Desea continuar con la desactivación?", MsgBoxStyle.YesNo, "Actualizaciones")
                    If reply = vbYes Then
                        curConf.checkNewVersion = chkAutoUpdate.Checked
                        If curConf.checkNewVersion = False And curConf.checkNewVersionOnExit = False Then
                            debugg.handleMessage("Ambas opciones para la revisión de neuvas actualizaciones han sido desactivadas.  Recuerde revisar las actualizaciones manualmente mediante el menú activo o reactivar una de estas opciones.")
                        End If
                    Else
                        chkAutoUpdate.Checked = True
                        curConf.checkNewVersion = True
                    End If
                Else
                    curConf.checkNewVersion = chkAutoUpdate.Checked
                End If


            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmLogin_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' frmSize raises cambiarFont; the handler below replaces the form's Font with a new one of the
    ''' same family at the requested size.
    ''' </summary>
    WithEvents oFrmSize As frmSize
    Private Sub cambiarFont(fontSize As Integer) Handles oFrmSize.cambiarFont
        Try

            Me.Font = New Font(Me.Font.FontFamily, fontSize)
        Catch ex As Exception
            If curConf.developingMachine Then
                debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
            Else
                handleException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, it runs the SQL Server installer from the startup folder if the file is
    ''' there. Otherwise it downloads the installer first and runs it only if the file now exists.
    ''' Shell is called with Wait = True, so the login form is blocked until the installer exits.
    ''' </summary>
    Private Sub SQLServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SQLServerToolStripMenuItem.Click
        Try
            If MsgBox("Con esta opción puede instalar el Servidor SQL en su sistema.  Esto es sólo necesario si va a actualizar desde el servidor que trae el demo o si ha hablado con nosotros y se lo hemos recomendado.  De lo contrario, le advertimos no proceder.", MsgBoxStyle.YesNo) = vbYes Then
                If File.Exists(Application.StartupPath & "\mssql2k12.exe") Then
                    Call Shell(Application.StartupPath & "\mssql2k12.exe", AppWinStyle.NormalFocus, True)
                Else
                    MsgBox(curConf.curPresTentType.ToString & " va a descargar el archivo de instalación para el Servidor SQL.")
                    ' The download shows progress UI, so the user can cancel it; that throws and
                    ' is caught below. The connection timeout argument is 60 * 6 = 360, in
                    ' milliseconds. Overwrite is False, which cannot clash here because this
                    ' branch runs only when the file is absent.
                    My.Computer.Network.DownloadFile(curConf.SQLServerRemoteLocation, Application.StartupPath & "\mssql2k12.exe", "<INSTALL_USER>", "<INSTALL_PASSWORD>", True, 60 * 6, False)
                    ' A 1.5-second pause before checking that the downloaded file exists.
                    Thread.Sleep(1500)
                    If File.Exists(Application.StartupPath & "\mssql2k12.exe") Then Call Shell(Application.StartupPath & "\mssql2k12.exe", AppWinStyle.NormalFocus, True)
                End If

            End If
        Catch ex As Exception
            If curConf.developingMachine Then
                debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
            Else
                handleException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handles lnkUpdate; it only shows the application's startup folder in
    ''' a message box.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUpdate.LinkClicked
        Try
            MsgBox(Application.StartupPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Raises doRefresh with the form title on every tick; errors are ignored.
    ''' </summary>
    Private Sub tmrLoading_Tick(sender As Object, e As EventArgs) Handles tmrLoading.Tick
        Try

            RaiseEvent doRefresh(Me.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub credencialBox_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles credencialBox.MouseDoubleClick
        Try

        Catch ex As Exception
            If curConf.developingMachine Then
                debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
            Else
                handleException(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The help and contact items open their web pages by passing the address to explorer.exe.
    ''' Errors go to debugg.debugLog instead of being shown.
    ''' </summary>
    Private Sub VideosDeEntrenamientosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VideosDeEntrenamientosToolStripMenuItem.Click
        Try
            Shell("Explorer.exe https://lending-software.example/VideosDemos/", vbNormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ManualDeUsoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualDeUsoToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://lending-software.example/SoftwarePrestamoManual/", vbNormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub AsistenciaRemotaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AsistenciaRemotaToolStripMenuItem.Click
        Try
            Dim frmAcRemoto As New Debug.frmAcRemoto

            frmAcRemoto.Owner = Me

            frmAcRemoto.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    Private Sub ContactarnosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContactarnosToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://lending-software.example/contactForm.aspx", vbNormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the debug-participation form modally; errors are ignored.
    ''' </summary>
    Private Sub ParticiparEnMejorarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParticiparEnMejorarToolStripMenuItem.Click
        Try


            Dim frmEnableDebug As New Debug.frmEnableDebug

            frmEnableDebug.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The about box shows the database name from retrieveDataBase and the logo of the splash
    ''' created in frm_Shown.
    ''' </summary>
    Private Sub ACercaDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ACercaDeToolStripMenuItem.Click
        Try
            Dim frmACerca As New Debug.frmACerca

            frmACerca.lblDBName.Text = oDataBase.retrieveDataBase
            frmACerca.logoPictureBox.Image = Me.nextSplash.logoPictureBox.Image
            frmACerca.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the other web-page items, but errors here are ignored rather than logged.
    ''' </summary>
    Private Sub EntrenamientoGratisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EntrenamientoGratisToolStripMenuItem.Click
        Try
            Shell("Explorer.exe https://lending-software.example/DemoVirtual.aspx", vbNormalFocus)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Login itself happens in authenticate; any exception it throws goes through the usual
    ''' development or handleException routing.
    ''' </summary>
    Private Sub cmdEntrar_Click(sender As Object, e As EventArgs) Handles cmdEntrar.Click
        Try
            authenticate()
        Catch ex As Exception
            If curConf.developingMachine Then
                debugg.handleMessage(ex, curConf.developingMachine, curConf.developingMachine)
            Else
                handleException(ex.ToString)
            End If
        End Try
    End Sub

End Class
