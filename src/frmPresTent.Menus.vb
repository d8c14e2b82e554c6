Imports System.IO
Imports coreTypes
Imports Config
Imports Debug
Imports CoreBase

''' <summary>
''' Varios menús de la ventana principal, los botones
''' de la pestaña Inicio y los relojes de la ventana.
''' </summary>
Partial Public Class frmPresTent

    ''' <summary>
    ''' Ticks every 60,000 ms, which is once a minute. Being WithEvents lets a Handles clause in the
    ''' class attach to its Tick event.
    ''' </summary>
    Friend WithEvents tmrFileManager As New System.Windows.Forms.Timer With {.Interval = 60000}

    ''' <summary>La hora del último respaldo automático (tmrBackup).</summary>
    Private ultimoRespaldo As Date = Now

#Region "Relojes"

    ''' <summary>Cada dos minutos recarga los préstamos de la lista, si el usuario está en ella.</summary>
    Private Sub ldrTimer_Tick(sender As Object, e As EventArgs) Handles ldrTimer.Tick
        ' Each tick is wrapped on its own, so a failure in one reload is logged and the next tick
        ' still runs.
        Try
            ' The AndAlso chain reloads only when the program has finished loading, the main tab
            ' is the loans tab and the inner tab is the loan list. If the user is on any other
            ' tab, the tick does no database work.
            If progLoaded AndAlso tabFrame.SelectedTab Is TabPrestamos AndAlso ManageLoan.TabLoanTech.SelectedTab Is ManageLoan.TabPrestamos Then ManageLoan.recargarListado()
        Catch ex As Exception
            debugg.debugLog(ex, False)
        End Try
    End Sub

    ''' <summary>Muestra la etiqueta del historial de alertas mientras la pestaña Inicio no tiene el foco.</summary>
    Private Sub tmrMessages_Tick(sender As Object, e As EventArgs) Handles tmrMessages.Tick
        Try
            ' Recomputed on every tick, so the label can lag a focus change by up to one timer
            ' interval.
            lblHistorialAlertasInformativas.Visible = Not oInicioControl.ContainsFocus
        Catch ex As Exception
            debugg.debugLog(ex, False)
        End Try
    End Sub

    ''' <summary>Respaldo automático cada backupMinutes minutos en folderForLocalBackup (o la carpeta de respaldos).</summary>
    Private Sub tmrBackup_Tick(sender As Object, e As EventArgs) Handles tmrBackup.Tick
        Try
            ' A value of zero or less turns automatic backups off. Otherwise the tick only acts
            ' once enough minutes have passed. With backupMinutes = 30 and the last backup at
            ' 10:00, a tick at 10:29:59 gives 29.98 < 30 and exits, and the first tick at or after
            ' 10:30 proceeds. The timer's own interval only sets how finely this is checked.
            If backupMinutes <= 0 OrElse Now.Subtract(ultimoRespaldo).TotalMinutes < backupMinutes Then Exit Sub
            ' The time is stamped before the backup runs, so a backup that throws is not retried
            ' on every tick. The next attempt waits another full period.
            ultimoRespaldo = Now
            ' Creates the backup object on first use. The same instance is shared with the menu
            ' commands through empezarRespaldo, and because the Handles clause below needs
            ' oRespaldo to be WithEvents, assigning it here also attaches
            ' oRespaldo_respaldoTerminado.
            If oRespaldo Is Nothing Then oRespaldo = New Respaldos.backuPTent
            ' The automatic backup passes folderForLocalBackup, while the menu command calls
            ' respaldar with no argument.
            oRespaldo.respaldar(folderForLocalBackup)
        Catch ex As Exception
            debugg.debugLog(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the shared oRespaldo raises respaldoTerminado. That covers the automatic
    ''' backup and the menu backups alike, since both use the same instance.
    ''' </summary>
    Private Sub oRespaldo_respaldoTerminado(archivo As String) Handles oRespaldo.respaldoTerminado
        statusText.Text = "Respaldo creado: " & archivo
    End Sub

#End Region

#Region "Inicio"

    Private Sub InicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InicioToolStripMenuItem.Click
        Try
            ' Same navigation as the Inicio tab's own entry point. Errors go to the log instead of
            ' reaching the menu.
            SwithToInicio()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Los botones (y sus títulos) de la pestaña Inicio llevan a la pestaña o al menú de su tarea.</summary>
    ''' <summary>Une los botones de la pestaña Inicio a oInicioControl_Click (los botones son campos del control, no de la ventana).</summary>
    Private Sub unirInicio()
        ' The buttons are fields of oInicioControl, so Handles clauses on this form cannot reach
        ' them. Each call adds one more handler to every button in the array, so the method must
        ' run only once, or each click would be dispatched several times.
        For Each oBoton As Control In New Control() {oInicioControl.bntGestionarPrestamo, oInicioControl.lnkGestionarPrestamo, oInicioControl.btnRecursosHumanos,
                oInicioControl.btnRefinanciarPrestamo, oInicioControl.btnSeguros, oInicioControl.btnGestionarCobro, oInicioControl.btnTiposDeCobros, oInicioControl.btnAdministrarMoras,
                oInicioControl.btnNuevoCliente, oInicioControl.btnModelosdeContratos, oInicioControl.btnModelosdeRecibos, oInicioControl.btnTipoDeCargos, oInicioControl.btnModosdeGestión,
                oInicioControl.btnDesgloseDeCobros, oInicioControl.btnSeguimientosPorWhatsApp, oInicioControl.btnInventario, oInicioControl.btnOpciones, oInicioControl.btnRegistrarIngresos,
                oInicioControl.btnCompraMonedas, oInicioControl.btnCuentasAportes, oInicioControl.btnContabilidad}
            ' All buttons share one dispatcher, which tells them apart by object identity.
            AddHandler oBoton.Click, AddressOf oInicioControl_Click
        Next
    End Sub

    ''' <summary>
    ''' Dispatches on which control raised Click, compared by reference with Is. Several buttons
    ''' share one destination: refinance, collections, late fees and follow-ups all open the loan
    ''' list for the current employee's office. A sender matching no branch does nothing.
    ''' </summary>
    Private Sub oInicioControl_Click(sender As Object, e As EventArgs)
        Try
            If sender Is oInicioControl.bntGestionarPrestamo Or sender Is oInicioControl.lnkGestionarPrestamo Then
                ' Reuses the menu item's own Click handler, so the Inicio button and the menu stay
                ' identical.
                AgregarPréstamoToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnRecursosHumanos Then
                tabFrame.SelectedTab = TabReHumanos
            ElseIf sender Is oInicioControl.btnRefinanciarPrestamo Or sender Is oInicioControl.btnGestionarCobro Or sender Is oInicioControl.btnAdministrarMoras Then
                ' The loan list opens filtered to the office of the employee who is logged in.
                switchToManejarPrestamos(oConfig.curEmpleadoOficinaID)
            ElseIf sender Is oInicioControl.btnSeguros Then
                SwithToSeguros()
            ElseIf sender Is oInicioControl.btnTiposDeCobros Then
                TiposDeCobrosToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnNuevoCliente Then
                switchToNuevoCliente(False)
            ElseIf sender Is oInicioControl.btnModelosdeContratos Then
                DocumentosToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnModelosdeRecibos Then
                RecibosToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnTipoDeCargos Then
                TipoDeCostosToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnModosdeGestión Then
                ModoDeGestionToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnDesgloseDeCobros Then
                GeneralToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnSeguimientosPorWhatsApp Then
                switchToManejarPrestamos(oConfig.curEmpleadoOficinaID)
            ElseIf sender Is oInicioControl.btnInventario Then
                SwithToInventario()
            ElseIf sender Is oInicioControl.btnOpciones Then
                OpcionesToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnRegistrarIngresos Then
                ' The accounting tab is shown first, so its control is on screen before its
                ' other-income button is clicked.
                SwithToContabilidad()
                oContabilidadControl.cmdOtrosIngresos.PerformClick()
            ElseIf sender Is oInicioControl.btnCompraMonedas Then
                CambioDeMonedaToolStripMenuItem.PerformClick()
            ElseIf sender Is oInicioControl.btnCuentasAportes Then
                SwithToCuentasAportes()
            ElseIf sender Is oInicioControl.btnContabilidad Then
                SwithToContabilidad()
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

#End Region

#Region "Empresa"

    Private Sub EmpresaDatosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpresaDatosToolStripMenuItem.Click
        Try
            ' The company form gets the database object and the country from the configuration.
            Dim oFrmEmpresa As New CoreDB.frmEmpresa(oDataBase, oDataBase.oConfig.curPais)
            oFrmEmpresa.Owner = Me
            ' Only an OK result refreshes the title. The company name is read back from its system
            ' parameter so the window shows whatever the form saved.
            If oFrmEmpresa.ShowDialog() = DialogResult.OK Then
                nombreEmpresa = oLoans.spParametrosTA.spParametroID(MdlEnumerations.ParametrosSistemaEnum.spPresTentEmpresaRes)
                topTitle()
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub MonedasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonedasToolStripMenuItem.Click
        ' The currencies item has no logic of its own and reuses the currency exchange item's
        ' handler.
        CambioDeMonedaToolStripMenuItem.PerformClick()
    End Sub

    Private Sub TiposDeCobrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TiposDeCobrosToolStripMenuItem.Click
        Try
            ' The form gets this window and oLoans, with False as its third argument. It is modal,
            ' so the menu waits until it closes.
            Dim oFrmTipos As New frmTipoDeCobros(Me, oLoans, False)
            oFrmTipos.Owner = Me
            oFrmTipos.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both menu items land on the human resources tab.
    ''' </summary>
    Private Sub OficinasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OficinasToolStripMenuItem.Click, AutorizacionesToolStripMenuItem.Click
        Try
            ' Las oficinas y las autorizaciones de cada empleado se manejan en la pestaña de recursos humanos.
            tabFrame.SelectedTab = TabReHumanos
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub OtrosIngresosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OtrosIngresosToolStripMenuItem.Click
        Try
            ' Same sequence as the Inicio "register income" button: show the accounting tab, then
            ' trigger its other-income command.
            SwithToContabilidad()
            oContabilidadControl.cmdOtrosIngresos.PerformClick()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

#End Region

#Region "Préstamos"

    Private Sub TipoDePréstamosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDePréstamosToolStripMenuItem.Click
        Try
            ' The loan types form gets the inner oLoans.oLoans object, not the outer oLoans that
            ' other forms receive.
            Dim oFrmTipos As New frmTipoDePrestamos(Me, oLoans.oLoans)
            oFrmTipos.Owner = Me
            oFrmTipos.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub IngresarPagoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IngresarPagoToolStripMenuItem.Click
        Try
            ' Shares its logic with the "Cobrar Cuotas" item through cobrarElegidoOListar.
            cobrarElegidoOListar()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Se cobra el préstamo elegido en la lista; sin préstamo elegido, se muestra la lista.</summary>
    Private Sub cobrarElegidoOListar()
        ' There are three outcomes. With nothing selected, the loan list is shown. With a
        ' selection and the collect button enabled, the payment starts. With a selection but the
        ' button disabled, nothing happens. Reading cmdCobros.Enabled makes the menu obey the same
        ' conditions that enable the button.
        If ManageLoan.ListPrestamos.SelectedItems.Count = 0 Then
            switchToManejarPrestamos(oConfig.curEmpleadoOficinaID)
        ElseIf ManageLoan.cmdCobros.Enabled Then
            ManageLoan.cobrar()
        End If
    End Sub

    Private Sub RecalcularMorasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalcularMorasToolStripMenuItem.Click
        ' Delegates to the loan control's own menu item, so the recalculation lives in one place.
        ManageLoan.RecalcularMorasToolStripMenuItem.PerformClick()
    End Sub

#End Region

#Region "Datos"

    ''' <summary>
    ''' Hace una tarea de los menús de respaldos: un error se avisa y la barra de estado deja siempre de
    ''' estar ocupada, aunque la tarea termine antes de empezar el respaldo (empezarRespaldo).
    ''' </summary>
    Private Sub tareaDeRespaldo(tarea As Action)
        ' Runs the task given by a menu command. Any exception is logged with True, unlike the
        ' timers, which pass False.
        Try
            tarea()
        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            ' The Finally clears the busy status on every path: success, a cancel that exits the
            ' lambda early, or an exception. The status may have been set busy by empezarRespaldo
            ' partway through the task.
            switchStatus(False)
        End Try
    End Sub

    ''' <summary>Pone la barra de estado ocupada y devuelve el respaldador de la ventana (oRespaldo), que se crea la primera vez.</summary>
    Private Function empezarRespaldo() As Respaldos.backuPTent
        ' The status is set busy before the backup object exists. This is why tareaDeRespaldo must
        ' always reset it.
        switchStatus(True)
        ' This is the same lazy creation as in tmrBackup_Tick, so menus and the timer share one
        ' instance and its respaldoTerminado handler.
        If oRespaldo Is Nothing Then oRespaldo = New Respaldos.backuPTent
        Return oRespaldo
    End Function

    ''' <summary>Respalda la base de datos de la empresa en la carpeta de respaldos.</summary>
    Private Sub RespaldarDatosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RespaldarDatosToolStripMenuItem.Click
        ' The message is built from the string respaldar returns. If respaldar throws, no message
        ' is shown and tareaDeRespaldo logs the error and clears the status.
        tareaDeRespaldo(Sub() debugg.handleMessage("Los datos han sido respaldados en " & empezarRespaldo().respaldar() & "."))
    End Sub

    ''' <summary>Restaura un respaldo (el más reciente, o el archivo que el usuario escriba) sobre los datos de la empresa.</summary>
    Private Sub RestaurarDatosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestaurarDatosToolStripMenuItem.Click
        tareaDeRespaldo(Sub()
                            Dim oFrmInput As New frmInput
                            oFrmInput.Text = "Restaurar Datos"
                            oFrmInput.lblMonto.Text = "Respaldo"
                            ' Pre-fills the box with the first entry respaldosCreados returns.
                            ' When there are no backups, FirstOrDefault gives Nothing and the box
                            ' starts empty.
                            oFrmInput.txtMonto.Text = Respaldos.backuPTent.respaldosCreados().FirstOrDefault()
                            oFrmInput.Owner = Me
                            oFrmInput.ShowDialog()
                            ' A cancel or a blank path stops the restore. Exit Sub here leaves
                            ' only the lambda, and tareaDeRespaldo's Finally still runs.
                            If oFrmInput.operacioCancelada OrElse oFrmInput.txtMonto.Text.Trim = "" Then
                                debugg.handleMessage("La operación ha sido cancelada")
                                Exit Sub
                            End If
                            ' The prompt shows only the file name of the chosen path. Any answer
                            ' other than Yes leaves silently, with nothing restored.
                            If MsgBox("Los datos corrientes serán reemplazados por los del respaldo " & Path.GetFileName(oFrmInput.txtMonto.Text.Trim) & ".  ¿Desea proseguir?", MsgBoxStyle.YesNo, "Restaurar Datos") <> MsgBoxResult.Yes Then Exit Sub
                            ' The restore must finish before readPrestamos, so the loan list is
                            ' reloaded from the restored data and not the old data.
                            empezarRespaldo().restaurar(oFrmInput.txtMonto.Text.Trim)
                            ManageLoan.readPrestamos()
                            debugg.handleMessage("Los datos han sido restaurados.")
                        End Sub)
    End Sub

    Private Sub RespaldosCreadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RespaldosCreadosToolStripMenuItem.Click
        Try
            ' Listing the backups does not create the backup object. It only uses the shared
            ' members of backuPTent.
            Dim creados() As String = Respaldos.backuPTent.respaldosCreados()
            If creados.Length = 0 Then
                debugg.handleMessage("Todavía no se ha creado ningún respaldo.")
            Else
                ' Each line gives the name, the last-write time in the general short "g" format
                ' and the size rounded up to whole KB. A 1,500-byte file gives 1500 / 1024 = 1.46,
                ' which rounds up to 2 KB. An empty file shows 0 KB.
                debugg.handleMessage("Respaldos en " & Respaldos.backuPTent.carpetaDeRespaldos & ":" & vbCrLf &
                                     String.Join(vbCrLf, creados.Select(Function(r) Path.GetFileName(r) & "  (" & File.GetLastWriteTime(r).ToString("g") & ", " & Math.Ceiling(New FileInfo(r).Length / 1024) & " KB)")), "Respaldos Creados")
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Los documentos que el programa ha guardado en la carpeta de datos.</summary>
    Private Sub ArchivosGuardadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivosGuardadosToolStripMenuItem.Click
        Try
            ' A missing data folder gives an empty list instead of an exception. The search goes
            ' through subfolders too.
            Dim archivos() As String = If(Directory.Exists(curConf.dataDir), Directory.GetFiles(curConf.dataDir, "*", SearchOption.AllDirectories), New String() {})
            ' Drops everything under the backup folder and every file named debugLog.txt, then
            ' sorts newest first by last-write time.
            archivos = archivos.Where(Function(a) Not a.StartsWith(Respaldos.backuPTent.carpetaDeRespaldos) And Path.GetFileName(a) <> "debugLog.txt").OrderByDescending(Function(a) File.GetLastWriteTime(a)).ToArray
            If archivos.Length = 0 Then
                debugg.handleMessage("No hay archivos guardados en " & curConf.dataDir & ".")
            Else
                ' Only the 40 newest files are listed, with the data folder prefix and the leading
                ' separator cut off. With dataDir "D" and a file "D\Solicitudes\x.txt", the line
                ' reads "Solicitudes\x.txt".
                debugg.handleMessage("Archivos en " & curConf.dataDir & ":" & vbCrLf & String.Join(vbCrLf, archivos.Take(40).Select(Function(a) a.Substring(curConf.dataDir.Length).TrimStart(Path.DirectorySeparatorChar))), "Archivos Guardados")
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Respalda los datos y sube el respaldo al servidor FTP de la configuración.</summary>
    Private Sub RespaldosFTPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RespaldosFTPToolStripMenuItem.Click
        tareaDeRespaldo(Sub()
                            ' The backup is made first, and its returned path is the file that
                            ' gets uploaded.
                            Dim archivo As String = empezarRespaldo().respaldar()
                            ' oRespaldo can be used directly here because empezarRespaldo has just
                            ' ensured it exists. subirPorFTP's return value is shown as the
                            ' destination.
                            debugg.handleMessage("El respaldo " & Path.GetFileName(archivo) & " ha sido enviado a " & oRespaldo.subirPorFTP(archivo) & ".")
                        End Sub)
    End Sub

    Private Sub ClientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientesToolStripMenuItem.Click
        Try
            ' The clients tab is selected before its search button is clicked, so the search runs
            ' on the visible control.
            tabFrame.SelectedTab = TabClientes
            oClientes.BuscarToolStripButton.PerformClick()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub PrestamosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PrestamosToolStripMenuItem1.Click, CobrarCuotasToolStripMenuItem.Click
        Try
            ' One handler serves two items. "Cobrar Cuotas" collects the selected loan or falls
            ' back to the list, and the other item always opens the list for the current office.
            If sender Is CobrarCuotasToolStripMenuItem Then cobrarElegidoOListar() Else switchToManejarPrestamos(oConfig.curEmpleadoOficinaID)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub VendedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VendedoresToolStripMenuItem.Click
        ' Sales staff are managed on the human resources tab.
        tabFrame.SelectedTab = TabReHumanos
    End Sub

#End Region

#Region "Usuario"

    Private Sub CambiarUsuarioToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CambiarUsuarioToolStripMenuItem1.Click
        ' This duplicate "change user" item defers to the main one.
        CambiarUsuarioToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>Crea el usuario y la clave de un empleado activo.</summary>
    Private Sub AgregarUsuarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarUsuarioToolStripMenuItem.Click
        Try
            ' Only active employees are offered, so a user can be created only for one of them.
            Dim oLista As New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.EmpleadosActivos)
            oLista.Owner = Me
            oLista.ShowDialog()
            ' Either a cancel or closing without picking an employee stops the process before
            ' anything is asked.
            If oLista.operacionCancelada OrElse oLista.individualID Is Nothing Then Exit Sub
            Dim oUsuario As New frmInput With {.Text = "Agregar Usuario"}
            oUsuario.lblMonto.Text = "Usuario de " & oLista.individualName
            oUsuario.ShowDialog()
            If oUsuario.operacioCancelada OrElse oUsuario.txtMonto.Text.Trim = "" Then Exit Sub
            ' The user name is checked by querying for rows with that name. Any existing row stops
            ' creation, so names cannot be duplicated through this menu.
            If oDataBase.spUsuariosTA.spUsuario(oUsuario.txtMonto.Text.Trim).Count > 0 Then
                debugg.handleMessage("El usuario " & oUsuario.txtMonto.Text.Trim & " ya existe.")
                Exit Sub
            End If
            Dim oClave As New frmInput With {.Text = "Agregar Usuario"}
            oClave.lblMonto.Text = "Clave"
            ' The password is masked while typed.
            oClave.txtMonto.UseSystemPasswordChar = True
            oClave.ShowDialog()
            ' Unlike the user name, the password is not trimmed: only a completely empty password
            ' is rejected, and leading or trailing spaces are kept as part of it.
            If oClave.operacioCancelada OrElse oClave.txtMonto.Text = "" Then Exit Sub
            ' The employee ID comes from the list. The e-mail comes from the selected employee
            ' row's "Correo" column, or is empty when the list has no row.
            oDataBase.spUsuariosTA.Insert(oUsuario.txtMonto.Text.Trim, oClave.txtMonto.Text, CInt(oLista.individualID), If(oLista.curEmpleadoRow Is Nothing, "", CStr(oLista.curEmpleadoRow("Correo"))))
            statusText.Text = "El usuario " & oUsuario.txtMonto.Text.Trim & " de " & oLista.individualName & " ha sido creado."
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Sistema"

    Private Sub ActivarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivarToolStripMenuItem.Click, RegistrarPresTentToolStripMenuItem.Click
        Try
            ' One handler serves both the activate and register items.
            Dim oCodigo As New frmInput With {.Text = "Activar Licencia"}
            oCodigo.lblMonto.Text = "Código de licencia"
            oCodigo.ShowDialog()
            ' Only an explicit cancel stops here. An empty code is still sent to the license
            ' service.
            If oCodigo.operacioCancelada Then Exit Sub
            Dim oLicencias As New Servicios.ServidorDeLicencias
            ' The service's last message is shown only when activation fails.
            If Not oLicencias.activarLicencia(oCodigo.txtMonto.Text.Trim) Then debugg.handleMessage(oLicencias.ultimoMensaje)
            ' The status bar is refreshed with the current license description after every
            ' attempt, whether it succeeded or not.
            statusText.Text = oPlanControl.licenciaCorriente
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub AdquirirLicenciaGratisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdquirirLicenciaGratisToolStripMenuItem.Click
        Try
            Dim oLicencias As New Servicios.ServidorDeLicencias
            ' The free license is requested for the company e-mail stored in the system
            ' parameters.
            If Not oLicencias.licenciaGratis(oLoans.spParametrosTA.spParametroID(MdlEnumerations.ParametrosSistemaEnum.spPresTentEmpresaCorreo)) Then debugg.handleMessage(oLicencias.ultimoMensaje)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Los servicios se compran por la facturación del fabricante; el servicio queda activo sólo si queda pagado.</summary>
    Private Sub ServicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtenderCapacidadToolStripMenuItem.Click, ExtenderSoporteToolStripMenuItem.Click,
            ActivarHospedajeDeDatosToolStripMenuItem.Click, ActivarSoporteEquiposToolStripMenuItem.Click, ActivarSoporteAPIToolStripMenuItem.Click, ActivarEquipoMóvilToolStripMenuItem.Click,
            RetirarEquiposMóvilToolStripMenuItem.Click, ActivarWebAPIToolStripMenuItem.Click, RetiarWebAPIsToolStripMenuItem.Click, ActivarRespaldoRemotoToolStripMenuItem.Click,
            SoporteTécnicoToolStripMenuItem.Click, HospedajeDeDatosToolStripMenuItem.Click, SerDistribuidorToolStripMenuItem.Click, CrearWebToolStripMenuItem.Click,
            BorrarWebToolStripMenuItem.Click, CargarSolicitudesToolStripMenuItem.Click, CambiarWebToolStripMenuItem.Click, SolicitudesWebToolStripMenuItem.Click, ServiciosWebToolStripMenuItem.Click
        Try
            ' The service is identified by the clicked item's caption, so renaming a menu item
            ' changes the name sent to billing.
            Dim servicio As String = CType(sender, ToolStripItem).Text
            Dim oFacturacion As New Servicios.Facturacion
            ' OrElse means a service already paid for is never bought again. comprar is only
            ' called when estaPagado returns False.
            If oFacturacion.estaPagado(servicio) OrElse oFacturacion.comprar(servicio, False) Then
                statusText.Text = "El servicio " & servicio & " está activo."
            Else
                debugg.handleMessage(oFacturacion.ultimoMensaje & "  El servicio " & servicio & " no ha sido activado.")
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub CambiarTamañoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarTamañoToolStripMenuItem.Click
        Try
            ' A new size form is created on each click. Because oFrmSize is WithEvents, assigning
            ' it moves the cambiarFont handler to the new instance.
            oFrmSize = New frmSize
            oFrmSize.Owner = Me
            oFrmSize.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub oFrmSize_cambiarFont(fontSize As Integer) Handles oFrmSize.cambiarFont
        Try
            ' Keeps the font family and changes only the size.
            Me.Font = New Font(Me.Font.FontFamily, fontSize)
            ' Saved as "width|fontSize". A 1024-pixel-wide window with size 10 stores "1024|10".
            curConf.formSize = CStr(Me.Width) & "|" & CStr(fontSize)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub AutomatizaciónDeOfficeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutomatizaciónDeOfficeToolStripMenuItem.Click
        Try
            Dim oAutoOffice As New frmAutoOffice
            oAutoOffice.Owner = Me
            oAutoOffice.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Actualización manual: sólo donde la instalación recibe actualizaciones (doUPdates).</summary>
    Private Sub ActualizarConParcheToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActualizarConParcheToolStripMenuItem.Click
        Try
            ' Manual updates are refused unless doUPdates allows them, and the message includes
            ' the current license text.
            If Not curConf.doUPdates() Then
                debugg.handleMessage("Las actualizaciones necesitan una licencia corriente.  " & oPlanControl.licenciaCorriente)
                Exit Sub
            End If
            ' This is the only place in this file that sets the flag, and it is set before
            ' checkActualizaciones runs.
            actualizacionManual = True
            checkActualizaciones()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

#End Region

#Region "Web y Ayuda"

    Private Sub WebToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisitarWebToolStripMenuItem.Click, WebDemoToolStripMenuItem.Click,
            VideosDeEntrenamientosToolStripMenuItem.Click, ManualDeUsoToolStripMenuItem.Click, ParticiparEnMejorarToolStripMenuItem.Click
        Try
            ' The site comes from the company's web-site parameter. When that is empty, a fixed
            ' default address is opened instead. Every branch launches the address through
            ' Explorer.
            If sender Is VisitarWebToolStripMenuItem Then
                Dim sitio As String = oLoans.spParametrosTA.spParametroID(MdlEnumerations.ParametrosSistemaEnum.spPresTentEmpresaWebSite)
                Shell("Explorer.exe " & If(String.IsNullOrEmpty(sitio), "https://lending-software.example/", sitio), AppWinStyle.NormalFocus)
            ElseIf sender Is WebDemoToolStripMenuItem Then
                Shell("Explorer.exe https://lending-software.example/DemoVirtual.aspx", AppWinStyle.NormalFocus)
            ElseIf sender Is VideosDeEntrenamientosToolStripMenuItem Then
                Shell("Explorer.exe https://lending-software.example/VideosDemos/", AppWinStyle.NormalFocus)
            ElseIf sender Is ManualDeUsoToolStripMenuItem Then
                Shell("explorer.exe https://lending-software.example/SoftwarePrestamoManual/", AppWinStyle.NormalFocus)
            Else
                Shell("explorer.exe https://lending-software.example/contactForm.aspx", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub AsistenciaRemotaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AsistenciaRemotaToolStripMenuItem.Click, IniciarSesiónDeAsistenciaToolStripMenuItem.Click
        Try
            ' Any failure to start the session is reported with the service's last message.
            ' Exceptions are logged.
            Dim oAsistencia As New Servicios.AsistenciaRemota
            If Not oAsistencia.iniciarSesion() Then debugg.handleMessage(oAsistencia.ultimoMensaje)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

#End Region

#Region "Inventario"

    ''' <summary>La pestaña de inventario sólo muestra sus secciones: el programa no tiene inventario.</summary>
    Private Sub cmdInventario_Click(sender As Object, e As EventArgs) Handles cmdSuplidores.Click, cmdAgregarProductos.Click, cmdProductos.Click, cmdCotizaciones.Click,
            cmdVentas.Click, cmdDesgloseFacturas.Click, cmdUnidades.Click, cmdClaseProductos.Click
        ' Substring(3) drops the "cmd" prefix of the button's name, so cmdVentas is reported as
        ' "Ventas". Every inventario button only writes this status text.
        statusText.Text = "El inventario (" & CType(sender, Control).Name.Substring(3) & ") no está disponible en esta instalación."
    End Sub

#End Region

#Region "Empresa: configuraciones"

    ''' <summary>Pide un valor con frmInput, con el valor corriente escrito; Nothing si se cancela.</summary>
    Private Function pedirValor(titulo As String, etiqueta As String, Optional valor As String = "") As String
        ' This is the shared prompt for most configuration menus. The current value is pre-filled
        ' so the user edits it instead of retyping it.
        Dim oFrmInput As New frmInput With {.Text = titulo}
        oFrmInput.lblMonto.Text = etiqueta
        oFrmInput.txtMonto.Text = valor
        oFrmInput.Owner = Me
        oFrmInput.ShowDialog()
        ' Returns Nothing on cancel but a trimmed, possibly empty string on OK. Callers that test
        ' Is Nothing accept an empty value, and those that use IsNullOrEmpty treat it as a cancel.
        If oFrmInput.operacioCancelada Then Return Nothing
        Return oFrmInput.txtMonto.Text.Trim
    End Function

    ''' <summary>Guarda en un parámetro el valor que el usuario escriba.</summary>
    Private Sub cambiarParametro(parametro As Integer, titulo As String, etiqueta As String, Optional validar As Func(Of String, Boolean) = Nothing)
        ' The current parameter value, with "" as the default, is shown in the prompt. The outer
        ' If also turns a Nothing result into "".
        Dim valor As String = pedirValor(titulo, etiqueta, CStr(If(oLoans.downloadParametro(parametro, ""), "")))
        ' Only a cancel stops here. An empty value is saved unless validar rejects it.
        If valor Is Nothing Then Exit Sub
        ' Without a validator, any text is stored as the parameter value.
        If validar IsNot Nothing AndAlso Not validar(valor) Then
            debugg.handleMessage("El valor " & valor & " no es válido para " & etiqueta & ".")
            Exit Sub
        End If
        ' The value is saved only after validation, and the status bar then echoes the title and
        ' the saved value.
        oLoans.changeParametro(parametro, valor)
        statusText.Text = titulo & ": " & valor
    End Sub

    Private Function esNumero(valor As String) As Boolean
        ' AndAlso keeps CDec from running on text that is not numeric. "12.5" passes, "-3" fails
        ' and "abc" fails without a conversion. Both checks use the current culture.
        Return IsNumeric(valor) AndAlso CDec(valor) >= 0
    End Function

    ''' <summary>El por ciento de los excedentes del año que se distribuye entre los socios.</summary>
    Private Sub DistribucionDeExcedentesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DistribucionDeExcedentesToolStripMenuItem.Click
        Try
            ' The validator limits the value to 0 through 100, so "150" or "-1" is refused with a
            ' message and nothing is saved.
            cambiarParametro(Parametros.distribucionDeExcedentes, "Distribución de Excedentes", "Por ciento a distribuir entre los socios",
                             Function(v) esNumero(v) AndAlso CDec(v) <= 100)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>El próximo número de comprobante fiscal (NCF) de las facturas.</summary>
    Private Sub ComprobantesFiscalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprobantesFiscalesToolStripMenuItem.Click
        Try
            ' There is no validator, so any text, including an empty one, becomes the next NCF.
            cambiarParametro(Parametros.comprobantesFiscales, "Comprobantes Fiscales", "Próximo comprobante fiscal (NCF)")
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>El límite de préstamos por cliente (elegirCliente y elegirGarante lo leen).</summary>
    Private Sub ManejarCréditosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManejarCréditosToolStripMenuItem.Click
        Try
            ' Integer.TryParse rejects decimals like "2.5" and text. The second test then refuses
            ' negatives, so only whole numbers from 0 up are saved.
            cambiarParametro(Parametros.cantidadPrestamosMaximos, "Límite de Créditos", "Préstamos activos por cliente (0 = sin límite)",
                             Function(v) Integer.TryParse(v, Nothing) AndAlso CInt(v) >= 0)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub OpcionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpcionesToolStripMenuItem.Click
        Try
            ' optionBox is WithEvents, so creating it here attaches optionBox_opcionesGuardadas
            ' for as long as the dialog lives.
            optionBox = New PresTion.frmPresTion(oLoans)
            optionBox.Owner = Me
            optionBox.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        Finally
            ' The dialog is disposed and the field cleared even after an exception. This detaches
            ' the opcionesGuardadas handler until the next time options are opened.
            If optionBox IsNot Nothing Then optionBox.Dispose()
            optionBox = Nothing
        End Try
    End Sub

    ''' <summary>Vuelve a leer las opciones que la ventana guarda en la configuración (como Load).</summary>
    Private Sub optionBox_opcionesGuardadas() Handles optionBox.opcionesGuardadas
        Try
            ' Each parameter is read with the value already in curConf as its default, so a
            ' missing parameter leaves the setting unchanged.
            curConf.costoEmbargo = oConfig.toDecimal(CStr(oLoans.downloadParametro(Parametros.costoEmbargo, curConf.costoEmbargo)), False, False)
            ' Turns a stored date format written with "a" for the year into a .NET pattern with
            ' "y". For example, "dd/MM/aaaa" becomes "dd/MM/yyyy".
            curConf.dateFormat = oLoans.downloadParametro(Parametros.FormatoFecha, curConf.dateFormat).ToString().Replace("a", "y")
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Los días feriados (parámetro diasFestivos, fechas yyyy-MM-dd separadas por comas) en loanManager.diasFestivos.</summary>
    Friend Sub cargarDiasFestivos()
        Try
            ' The list is cleared first, so it always mirrors the parameter and never keeps old
            ' entries.
            oLoans.oLoans.diasFestivos.Clear()
            ' An empty or missing parameter splits into one empty piece. That piece fails to
            ' parse, so the holiday list ends up empty.
            For Each texto As String In CStr(If(oLoans.downloadParametro(Parametros.diasFestivos, ""), "")).Split(","c)
                Dim fecha As Date
                ' Only the exact invariant "yyyy-MM-dd" form is accepted. Malformed entries are
                ' skipped silently, and the valid ones are still loaded.
                If Date.TryParseExact(texto.Trim, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fecha) Then oLoans.oLoans.diasFestivos.Add(fecha)
            Next
        Catch ex As Exception
            debugg.debugLog(ex, False)
        End Try
    End Sub

    Private Sub DiasFeriadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiasFeriadosToolStripMenuItem.Click
        Try
            ' The current holidays are shown in the user's configured date format, separated by
            ' comma and space.
            Dim corrientes As String = String.Join(", ", oLoans.oLoans.diasFestivos.Select(Function(d) d.ToString(curConf.dateFormat)))
            Dim valor As String = pedirValor("Días Feriados", "Fechas separadas por comas", corrientes)
            If valor Is Nothing Then Exit Sub
            Dim fechas As New List(Of Date)
            ' Pieces are trimmed and blank ones dropped, so "a, ,b," yields two candidates.
            For Each texto As String In valor.Split(","c).Select(Function(t) t.Trim).Where(Function(t) t <> "")
                Dim fecha As Date
                ' A single unparsable piece cancels the whole edit, and the stored parameter stays
                ' as it was.
                If Not Date.TryParse(texto, fecha) Then
                    debugg.handleMessage(texto & " no es una fecha.  Los días feriados no han cambiado.")
                    Exit Sub
                End If
                ' Duplicates are removed by calendar day, ignoring any time of day typed.
                If Not fechas.Contains(fecha.Date) Then fechas.Add(fecha.Date)
            Next
            ' The list is sorted and saved in the invariant yyyy-MM-dd form, joined by bare
            ' commas, which is the form cargarDiasFestivos parses. An empty input saves an empty
            ' parameter and clears all holidays.
            fechas.Sort()
            oLoans.changeParametro(Parametros.diasFestivos, String.Join(",", fechas.Select(Function(d) d.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))))
            ' The in-memory list is reloaded from the parameter just written, so the list and the
            ' stored value stay the same.
            cargarDiasFestivos()
            statusText.Text = fechas.Count & " días feriados guardados."
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Los formatos de los números de oficina y de préstamo (extractID).</summary>
    Private Sub FormatosDeIDsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormatosDeIDsToolStripMenuItem.Click
        Try
            ' Cancelling either prompt leaves both formats unchanged, because nothing is assigned
            ' until both are read.
            Dim oficina As String = pedirValor("Formatos de IDs", "Formato del número de oficina", curConf.ofinaIDFormat)
            If oficina Is Nothing Then Exit Sub
            Dim prestamo As String = pedirValor("Formatos de IDs", "Formato del número de préstamo", curConf.prestamoIDFormat)
            If prestamo Is Nothing Then Exit Sub
            ' Trimming every '0' from both ends must leave nothing, so "000" passes and "00#0"
            ' fails. An empty format also passes this test.
            If oficina.Trim("0"c) <> "" Or prestamo.Trim("0"c) <> "" Then
                debugg.handleMessage("Los formatos se escriben con ceros (""000"", ""000000"").")
                Exit Sub
            End If
            curConf.ofinaIDFormat = oficina
            curConf.prestamoIDFormat = prestamo
            ' The status previews the next number from the new formats. With office 7, format
            ' "000" and a current index of 41, the preview is "007-000042", because the index is
            ' incremented by one only for the preview.
            statusText.Text = "El próximo préstamo será " & Format(oConfig.curEmpleadoOficinaID, oficina) & "-" & Format(oLoans.spIndicesTA.spIndiceActual(oConfig.curEmpleadoOficinaID) + 1, prestamo) & "."
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Agrega un tipo de costo (gasto legal) a los que frmCostosLegales ofrece.</summary>
    Private Sub TipoDeCostosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeCostosToolStripMenuItem.Click
        Try
            ' The existing cost types are listed in the prompt title so the user can see what
            ' already exists.
            Dim tipos As String = String.Join(", ", oLoans.spTipoDeCostosTA.spTipoDeCostos().Select(Function(t) t.TipoDeCosto))
            Dim nombre As String = pedirValor("Tipo De Cargos" & If(tipos = "", "", " (" & tipos & ")"), "Tipo de costo nuevo")
            ' A cancel or an empty name adds nothing.
            If String.IsNullOrEmpty(nombre) Then Exit Sub
            ' The duplicate check ignores case using the current culture, so "Notaría" and
            ' "NOTARÍA" count as the same type.
            If oLoans.spTipoDeCostosTA.spTipoDeCostos().Any(Function(t) String.Equals(t.TipoDeCosto, nombre, StringComparison.CurrentCultureIgnoreCase)) Then
                debugg.handleMessage("El tipo de costo " & nombre & " ya existe.")
                Exit Sub
            End If
            oLoans.spTipoDeCostosTA.Insert(nombre)
            statusText.Text = "El tipo de costo " & nombre & " ha sido agregado."
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>El modelo de un documento (contrato, pagaré, ...) en el editor de modelos.</summary>
    Private Sub DocumentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocumentosToolStripMenuItem.Click
        Try
            ' The act type is free text, with the loan contract offered as the default.
            Dim acto As String = pedirValor("Documentos", "Tipo de acto", "Contrato De Préstamo")
            If String.IsNullOrEmpty(acto) Then Exit Sub
            Dim oFrmDocuments As New Documentos.frmDocuments(oLoans.coreDataCopy, Me, DocumentMode.Aprobacion, acto)
            oFrmDocuments.Owner = Me
            oFrmDocuments.ShowDialog()
            ' destroy is called after the modal editor closes, once the user is done with it.
            oFrmDocuments.destroy()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>Vuelve a imprimir un recibo de cobro por su número.</summary>
    Private Sub RecibosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecibosToolStripMenuItem.Click
        Try
            Dim recibo As String = pedirValor("Recibos", "Número de recibo")
            If String.IsNullOrEmpty(recibo) Then Exit Sub
            ' The status shows whatever imprimirRecibo returns for the number entered. A failure
            ' is logged and reported through debugLog with True.
            statusText.Text = "Recibo impreso: " & oLoans.imprimirRecibo(recibo)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>Vuelve a imprimir el comprobante de una transacción de la cuenta elegida en Cuentas.</summary>
    Private Sub ComprobantesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprobantesToolStripMenuItem.Click
        Try
            ' A transaction number only makes sense within an account, so with no account selected
            ' the user is sent to the accounts tab.
            If oCuentasControl.curCuentaRow Is Nothing Then
                debugg.handleMessage("Elija primero la cuenta en la pestaña de cuentas.")
                tabFrame.SelectedTab = TabCuentas
                Exit Sub
            End If
            Dim transaccion As String = pedirValor("Comprobantes", "Número de transacción de la cuenta " & oCuentasControl.curCuentaRow.CuentaID)
            If String.IsNullOrEmpty(transaccion) Then Exit Sub
            ' Call is required in VB to invoke a method on a New expression used as a statement.
            Call New DocPortes.Trans(Me).printRecibo(transaccion)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>Escribe el formulario de solicitud de crédito en blanco, con los datos de la empresa, en la carpeta de solicitudes.</summary>
    Private Sub FormularioDeSolicitudToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormularioDeSolicitudToolStripMenuItem.Click
        Try
            Dim carpeta As String = Path.Combine(curConf.dataDir, "Solicitudes")
            ' CreateDirectory does nothing if the folder already exists, so this is safe to run on
            ' every click.
            Directory.CreateDirectory(carpeta)
            ' The file name is fixed, and each click rewrites the same file.
            Dim archivo As String = Path.Combine(carpeta, "Formulario de Solicitud.txt")
            Dim texto As New Text.StringBuilder
            texto.AppendLine(nombreEmpresa)
            texto.AppendLine("SOLICITUD DE CRÉDITO")
            texto.AppendLine()
            For Each campo As String In {"Fecha", "Nombres", "Apellidos", "Cédula", "Dirección", "Teléfono", "Correo", "Empresa donde trabaja", "Ingresos mensuales",
                                          "Monto solicitado", "Plazo (cuotas)", "Frecuencia de pagos", "Garantía ofrecida", "Garante", "Referencias", "Firma del solicitante"}
                ' Each field gets its label followed by a blank line to fill in by hand.
                texto.AppendLine(campo & ": ________________________________________")
            Next
            ' Written as UTF-8 so accented labels and company names survive.
            File.WriteAllText(archivo, texto.ToString, System.Text.Encoding.UTF8)
            statusText.Text = "Formulario de solicitud escrito en " & archivo
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Préstamos: solicitudes y reasignaciones"

    ''' <summary>Somete una solicitud de crédito de un cliente (estatus 0); Manejar Solicitudes la aprueba.</summary>
    Private Sub PréstamoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PréstamoToolStripMenuItem.Click
        Try
            ' regularLoad lists the clients who can submit a request.
            Dim oLista As New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.regularLoad)
            oLista.Owner = Me
            oLista.ShowDialog()
            If oLista.operacionCancelada OrElse oLista.individualID Is Nothing Then Exit Sub
            Dim monto As String = pedirValor("Someter Solicitud", "Monto solicitado por " & oLista.individualName)
            If monto Is Nothing Then Exit Sub
            ' esNumero rejects text and negatives, and the second test rejects zero. OrElse keeps
            ' CDec from running on text that is not numeric.
            If Not esNumero(monto) OrElse CDec(monto) = 0 Then
                debugg.handleMessage("El monto solicitado debe ser mayor que cero.")
                Exit Sub
            End If
            ' The row is built in a new, empty table, so it is in the Added state and the table
            ' adapter's Update inserts it.
            Dim oSolicitudes As New CoreDB.prestamosDS.spSolicitudesDataTable
            Dim oSolicitud As CoreDB.prestamosDS.spSolicitudesRow = oSolicitudes.NewspSolicitudesRow
            ' The request number is taken from the SolicitudID index for the current employee with
            ' an increment of 1.
            oSolicitud.SolicitudID = CInt(oLoans.processIndex(IndexesID.SolicitudID, oConfig.curEmpleadoID, 1, IDtype.operativeID))
            oSolicitud.clienteID = CInt(oLista.individualID)
            oSolicitud.Monto = CDec(monto)
            oSolicitud.SolicitudCliente = oLista.individualName
            oSolicitud.SometidoPorEmpleadoID = oConfig.curEmpleadoID
            oSolicitud.Fecha = oLoans.currentDate
            ' New requests always start as submitted, which is the state Manejar Solicitudes
            ' lists.
            oSolicitud.Estatus = estadoDeSolicitud.Sometidas
            oSolicitudes.Rows.Add(oSolicitud)
            aContract.oCoreData.spSolicitudesTA.Update(oSolicitud)
            statusText.Text = "La solicitud " & oSolicitud.SolicitudID & " de " & oLista.individualName & " ha sido sometida."
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>Las solicitudes sometidas: la elegida se aprueba (pasa a la lista de Agregar Préstamo) o se suspende.</summary>
    Private Sub ManejarSolicitudesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManejarSolicitudesToolStripMenuItem.Click
        ' frmSolicitudes deja la elegida en el contrato en curso: se devuelve lo que tenía.
        Dim solicitudAnterior As CoreDB.prestamosDS.spSolicitudesRow = aContract.SolicitudRow
        ' Both the request row and the loan's request ID are saved before the form can replace
        ' them, and restored in the Finally.
        Dim solicitudIDAnterior As Integer = aContract.PrestamoRow.SolicitudID
        Try
            Dim oFrmSolicitudes As New frmSolicitudes(Me, estadoDeSolicitud.Sometidas, startSolicitudMode.ElegirCliente)
            oFrmSolicitudes.Owner = Me
            oFrmSolicitudes.ShowDialog()
            ' If no request is chosen, the method leaves at once, and the Finally still restores
            ' the contract.
            If Not oFrmSolicitudes.succesfulSelection Then Exit Sub
            Dim oSolicitud As CoreDB.prestamosDS.spSolicitudesRow = aContract.SolicitudRow
            ' Yes approves and No suspends, using Credstatus.Suspendido converted to Short. Cancel
            ' changes nothing.
            Select Case MsgBox("¿Aprobar la solicitud " & oSolicitud.SolicitudID & " por " & FormatCurrency(oSolicitud.Monto) & "?  (No la suspende)", MsgBoxStyle.YesNoCancel, "Manejar Solicitudes")
                Case MsgBoxResult.Yes
                    aContract.oCoreData.spSolicitudesTA.spSolicitudUpdateStatus(CShort(estadoDeSolicitud.Aprovadas), oLoans.currentDate, oSolicitud.SolicitudID)
                    statusText.Text = "La solicitud " & oSolicitud.SolicitudID & " ha sido aprobada."
                Case MsgBoxResult.No
                    aContract.oCoreData.spSolicitudesTA.spSolicitudUpdateStatus(CShort(Credstatus.Suspendido), oLoans.currentDate, oSolicitud.SolicitudID)
                    statusText.Text = "La solicitud " & oSolicitud.SolicitudID & " ha sido suspendida."
            End Select
        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            ' Restoring on every path keeps a loan being edited from being linked to the request
            ' just handled.
            aContract.SolicitudRow = solicitudAnterior
            aContract.PrestamoRow.SolicitudID = solicitudIDAnterior
        End Try
    End Sub

    ''' <summary>Los préstamos elegidos en la lista de préstamos, leídos de la base de datos.</summary>
    Private Function prestamosElegidos() As CoreDB.prestamosDS.spPrestamosDataTable
        Dim oTabla As New CoreDB.prestamosDS.spPrestamosDataTable
        ' Each selected item's text is used as a loan ID, and that loan's row is merged into one
        ' table.
        For Each oItem As ListViewItem In ManageLoan.ListPrestamos.SelectedItems
            oTabla.Merge(oLoans.spPrestamosTA.spPrestamoID(oItem.Text))
        Next
        ' With nothing selected or found, the user gets a message and the loan list. Callers test
        ' Count and stop.
        If oTabla.Count = 0 Then
            debugg.handleMessage("Elija los préstamos en la lista de préstamos.")
            switchToManejarPrestamos(oConfig.curEmpleadoOficinaID)
        End If
        Return oTabla
    End Function

    Private Sub ReasignarRepToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReasignarRepToolStripMenuItem.Click
        Try
            ' An empty table here means prestamosElegidos has already told the user what to do.
            Dim oTabla As CoreDB.prestamosDS.spPrestamosDataTable = prestamosElegidos()
            If oTabla.Count = 0 Then Exit Sub
            Dim oFrmAssign As New ProBase.frmAssign(Me, oTabla)
            oFrmAssign.Owner = Me
            oFrmAssign.ShowDialog()
            ' The list is reloaded and the status set only when the assign form reports a change.
            If oFrmAssign.reasignado Then
                ManageLoan.readPrestamos()
                statusText.Text = oTabla.Count & " préstamo(s) reasignado(s)."
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>El encargado (DirectorID) de los préstamos elegidos pasa al empleado elegido.</summary>
    Private Sub ReasignarSuperiorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReasignarSuperiorToolStripMenuItem.Click
        Try
            Dim oTabla As CoreDB.prestamosDS.spPrestamosDataTable = prestamosElegidos()
            If oTabla.Count = 0 Then Exit Sub
            Dim oLista As New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.EmpleadosActivos)
            oLista.Owner = Me
            oLista.ShowDialog()
            If oLista.operacionCancelada OrElse oLista.individualID Is Nothing Then Exit Sub
            ' Each loan is saved with its own Update call, so an exception partway leaves the
            ' earlier loans already reassigned.
            For Each oPrestamo As CoreDB.prestamosDS.spPrestamosRow In oTabla
                oPrestamo.DirectorID = CInt(oLista.individualID)
                oLoans.spPrestamosTA.Update(oPrestamo)
            Next
            ' The list is reloaded so the new DirectorID shows at once.
            ManageLoan.readPrestamos()
            statusText.Text = oTabla.Count & " préstamo(s) reasignado(s) a " & oLista.individualName & "."
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Correo"

    ''' <summary>Envía un correo por el servidor SMTP de la configuración.</summary>
    Friend Sub enviarCorreo(para As String, asunto As String, texto As String)
        ' Server and port come from the configuration, and Using disposes the client once the send
        ' returns.
        Using oCliente As New Net.Mail.SmtpClient(curConf.servidorSMTP, curConf.puertoSMTP)
            ' Send is synchronous, so the interface waits while the message is sent. The sender
            ' address also comes from the configuration.
            oCliente.Send(New Net.Mail.MailMessage(curConf.remitenteSMTP, para, asunto, texto))
        End Using
    End Sub

    ''' <summary>Envía el enlace de la página de internet de la empresa a un correo.</summary>
    Private Sub EnviarPorEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviarPorEmailToolStripMenuItem.Click
        Try
            Dim para As String = pedirValor("Enviar Enlace por Email", "Correo")
            ' A cancel or an empty address sends nothing.
            If String.IsNullOrEmpty(para) Then Exit Sub
            Dim sitio As String = oLoans.spParametrosTA.spParametroID(MdlEnumerations.ParametrosSistemaEnum.spPresTentEmpresaWebSite)
            ' Without a web-site parameter there is nothing to send, so the method stops before
            ' contacting the mail server.
            If String.IsNullOrEmpty(sitio) Then
                debugg.handleMessage("La empresa no tiene página de internet en sus datos.")
                Exit Sub
            End If
            enviarCorreo(para, nombreEmpresa, "Visite nuestra página de internet: " & sitio)
            statusText.Text = "El enlace ha sido enviado a " & para & "."
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>Envía al correo de un usuario su clave.</summary>
    Private Sub EmailParaClaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailParaClaveToolStripMenuItem.Click
        Try
            ' The user of the current session is pre-filled.
            Dim usuario As String = pedirValor("Email para Clave", "Usuario", oConfig.curUsuario)
            If String.IsNullOrEmpty(usuario) Then Exit Sub
            Dim oUsuario As CoreDB.PresTentDS.spUsuariosRow = oDataBase.spUsuariosTA.spUsuario(usuario).FirstOrDefault()
            ' Both a missing user and a user without an e-mail stop here with the same message.
            If oUsuario Is Nothing OrElse String.IsNullOrEmpty(oUsuario.Correo) Then
                debugg.handleMessage("El usuario " & usuario & " no existe o no tiene correo.")
                Exit Sub
            End If
            ' The message goes to the e-mail stored on the user row.
            enviarCorreo(oUsuario.Correo, "Clave de " & nombreEmpresa, "Usuario: " & oUsuario.Usuario & vbCrLf & "Clave: " & oUsuario.Clave)
            statusText.Text = "La clave de " & usuario & " ha sido enviada a su correo."
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>Borra un usuario (no el que tiene la sesión).</summary>
    Private Sub BorrarUsuarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BorrarUsuarioToolStripMenuItem.Click
        Try
            Dim usuario As String = pedirValor("Borrar Usuario", "Usuario")
            If String.IsNullOrEmpty(usuario) Then Exit Sub
            ' The session's own user cannot be deleted. The comparison ignores case, so "Admin"
            ' and "admin" both match.
            If String.Equals(usuario, oConfig.curUsuario, StringComparison.CurrentCultureIgnoreCase) Then
                debugg.handleMessage("No se puede borrar el usuario de la sesión.")
                Exit Sub
            End If
            ' A name with no rows is reported instead of being passed to Delete.
            If oDataBase.spUsuariosTA.spUsuario(usuario).Count = 0 Then
                debugg.handleMessage("El usuario " & usuario & " no existe.")
                Exit Sub
            End If
            ' Nothing is deleted unless the user confirms with Yes.
            If MsgBox("¿Borrar el usuario " & usuario & "?", MsgBoxStyle.YesNo, "Borrar Usuario") <> MsgBoxResult.Yes Then Exit Sub
            oDataBase.spUsuariosTA.Delete(usuario)
            statusText.Text = "El usuario " & usuario & " ha sido borrado."
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Datos: nóminas e importaciones"

    ''' <summary>Las filas de un archivo CSV (separado por ; o por ,), sin la fila de títulos.</summary>
    Private Function leerCSV(archivo As String) As List(Of String())
        Dim filas As New List(Of String())
        ' Blank lines are skipped, so trailing empty lines do not count as rows.
        For Each linea As String In File.ReadAllLines(archivo, System.Text.Encoding.UTF8)
            If linea.Trim = "" Then Continue For
            ' The separator is chosen line by line: ';' when the line contains one, ',' otherwise.
            ' Each cell is trimmed and loses surrounding double quotes, so "12";"500.00" becomes
            ' {"12", "500.00"}.
            filas.Add(linea.Split(If(linea.Contains(";"), ";"c, ","c)).Select(Function(c) c.Trim.Trim(""""c)).ToArray)
        Next
        ' The first row is treated as a header and dropped when none of its cells is numeric. A
        ' data file without a header whose first row has no number loses that row too.
        If filas.Count > 0 AndAlso Not filas(0).Any(Function(c) IsNumeric(c)) Then filas.RemoveAt(0)
        Return filas
    End Function

    Private Function pedirArchivo(titulo As String, columnas As String) As String
        ' The path is typed into the shared prompt, and the label shows the expected columns.
        Dim archivo As String = pedirValor(titulo, "Archivo CSV (" & columnas & ")")
        If String.IsNullOrEmpty(archivo) Then Return Nothing
        ' Returns Nothing on cancel, on a blank path or on a path that does not exist, so callers
        ' test one value only.
        If Not File.Exists(archivo) Then
            debugg.handleMessage("No existe el archivo " & archivo & ".")
            Return Nothing
        End If
        Return archivo
    End Function

    Private Function leerMonto(texto As String) As Decimal
        Dim monto As Decimal
        ' The invariant culture is tried first, so "1234.50" and "1,234.50" both give 1234.5.
        If Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, monto) Then Return monto
        ' Text the invariant parse rejects is converted with the current culture by CDec, which
        ' throws if it also fails. The callers catch that per row.
        Return CDec(texto)
    End Function

    ''' <summary>
    ''' Registra un cobro por cada fila (PrestamoID; Monto; Fecha opcional). Las filas que no se
    ''' pueden cobrar se cuentan y se anotan en el registro. Devuelve cuántas se cobraron.
    ''' </summary>
    Friend Function importarPagos(archivo As String, ByRef errores As Integer) As Integer
        Dim cobrados As Integer = 0
        ' Each row gets its own Try, so one bad row is counted and logged while the rest are still
        ' collected.
        For Each fila As String() In leerCSV(archivo)
            Try
                Dim oPrestamo As CoreDB.prestamosDS.spPrestamosRow = oLoans.retrievePrestamoRow(fila(0))
                If oPrestamo Is Nothing Then Throw New ArgumentException("No existe el préstamo " & fila(0) & ".")
                ' The third column is optional. When it is missing or empty, the payment is dated
                ' with oLoans.currentDate.
                Dim fecha As Date = If(fila.Length > 2 AndAlso fila(2) <> "", CDate(fila(2)), oLoans.currentDate)
                ' The amount is passed with 0 as the next argument and the current employee as the
                ' collector.
                oLoans.registrarCobro(oPrestamo, leerMonto(fila(1)), 0, oConfig.curEmpleadoID, fecha)
                cobrados += 1
            Catch ex As Exception
                ' errores is ByRef and only ever incremented here, so the caller must start it at
                ' zero. A row with fewer than two cells fails on fila(1) and is counted here.
                errores += 1
                debugg.debugLog(ex, False, "importarPagos " & String.Join(";", fila))
            End Try
        Next
        Return cobrados
    End Function

    ''' <summary>Los cobros del archivo que el usuario elija (importarPagos), con el resumen bajo el título del menú.</summary>
    Private Sub pagosDesdeArchivo(titulo As String)
        Try
            Dim archivo As String = pedirArchivo(titulo, "Préstamo; Monto; Fecha")
            If archivo Is Nothing Then Exit Sub
            ' The status is set busy for the import and cleared on both the normal path and the
            ' error path.
            switchStatus(True)
            Dim errores As Integer = 0
            Dim cobrados As Integer = importarPagos(archivo, errores)
            switchStatus(False)
            debugg.handleMessage(cobrados & " pago(s) registrado(s)." & If(errores > 0, "  " & errores & " fila(s) no se pudieron cobrar (ver el registro).", ""), titulo)
            ' The loan list is reloaded only once the program has finished loading.
            If progLoaded Then ManageLoan.readPrestamos()
        Catch ex As Exception
            switchStatus(False)
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>Importar Pagos Por Desglose: un cobro por fila del archivo.</summary>
    Private Sub ToolStripMenuItem47_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem47.Click
        ' The breakdown import and the payroll confirmation share the same import code and differ
        ' only in their title.
        pagosDesdeArchivo("Importar Pagos Por Desglose")
    End Sub

    ''' <summary>Confirmar Nómina: el archivo de los descuentos que la nómina hizo se registra como cobros.</summary>
    Private Sub ConfirmarNóminaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfirmarNóminaToolStripMenuItem.Click
        pagosDesdeArchivo("Confirmar Nómina")
    End Sub

    ''' <summary>Nómina Gobierno: lo que vence hasta fin de mes, por nómina, para descontarlo.</summary>
    Private Sub NóminaGobiernoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NóminaGobiernoToolStripMenuItem.Click
        Try
            Dim hoy As Date = oLoans.currentDate
            ' Taking the first of this month, adding one month and subtracting a day gives the
            ' last day. Any day of a 30-day month gives day 30, and February gives 28 or 29 on its
            ' own.
            Dim finDeMes As Date = New Date(hoy.Year, hoy.Month, 1).AddMonths(1).AddDays(-1)
            ' The payroll report covers everything due up to the end of the month, and is run
            ' under the current employee's role and ID.
            oLoans.InformeDeNominasHasta(finDeMes, Nothing, "Nómina Gobierno", oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Descuento por Claves: con el usuario y la clave de un administrador, descuenta moras del
    ''' préstamo elegido más allá del máximo del cargo del usuario (descuento excesivo).
    ''' </summary>
    Private Sub DescuentoPorClavesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescuentoPorClavesToolStripMenuItem.Click
        Try
            ' Only the first selected loan, oTabla(0), gets the discount, even when several are
            ' selected.
            Dim oTabla As CoreDB.prestamosDS.spPrestamosDataTable = prestamosElegidos()
            If oTabla.Count = 0 Then Exit Sub
            Dim usuario As String = pedirValor("Descuento por Claves", "Usuario del administrador")
            If String.IsNullOrEmpty(usuario) Then Exit Sub
            Dim oClave As New frmInput With {.Text = "Descuento por Claves"}
            oClave.lblMonto.Text = "Clave de " & usuario
            oClave.txtMonto.UseSystemPasswordChar = True
            oClave.Owner = Me
            oClave.ShowDialog()
            If oClave.operacioCancelada Then Exit Sub
            Dim oUsuario As CoreDB.PresTentDS.spUsuariosRow = oDataBase.spUsuariosTA.spUsuario(usuario).FirstOrDefault()
            ' The employee is looked up only when the user exists, so a user name that is not
            ' found leaves it Nothing.
            Dim oEmpleado = If(oUsuario Is Nothing, Nothing, oLoans.retrieveEmpleadoRow(oUsuario.EmpleadoID))
            ' OrElse checks, in order, that the user exists, that the password matches, that the
            ' employee exists and that the role is Gerente, so no member is read from a Nothing
            ' row. Any failure gives the same message.
            If oUsuario Is Nothing OrElse oUsuario.Clave <> oClave.txtMonto.Text OrElse oEmpleado Is Nothing OrElse oEmpleado.Cargo <> RecursoRol.Gerente Then
                debugg.handleMessage("El usuario y la clave no son de un administrador.")
                Exit Sub
            End If
            ' Called with False for the loan, after the manager's credentials have been accepted.
            descontarMoras(oTabla(0), False)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>Agrega las garantías del archivo (Cliente; Artículo; Cantidad; Valor; Marca; Modelo; Serie; Descripción).</summary>
    Private Sub ImportarGarantíasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarGarantíasToolStripMenuItem.Click, GarantíasExcelToolStripMenuItem.Click
        Try
            Dim archivo As String = pedirArchivo("Importar Garantías", "Cliente; Artículo; Cantidad; Valor; Marca; Modelo; Serie; Descripción")
            If archivo Is Nothing Then Exit Sub
            Dim oTabla As New CoreDB.prestamosDS.spGarantiasDataTable
            Dim errores As Integer = 0
            ' Maps CSV columns by position. Column 0 is the client and column 3, ValorUnidad, is
            ' the only one parsed as an amount.
            Dim columnas() As String = {"ClienteID", "Articulo", "Cantidad", "ValorUnidad", "Marca", "Modelo", "Serie", "Descripcion"}
            For Each fila As String() In leerCSV(archivo)
                Try
                    ' A row needs at least two cells and an existing client. A client cell that is
                    ' not numeric throws in CInt, and that row is caught and counted the same way.
                    If fila.Length < 2 OrElse oLoans.spClientesTA.spClienteID(CInt(fila(0))).Count = 0 Then Throw New ArgumentException("No existe el cliente de la fila " & String.Join(";", fila) & ".")
                    Dim oGarantia As DataRow = oTabla.NewRow()
                    ' Cells beyond the eighth are ignored, and a short row fills only the columns
                    ' it has.
                    For i As Integer = 0 To Math.Min(fila.Length, columnas.Length) - 1
                        ' Empty cells are skipped, leaving that column at the table's default.
                        If fila(i) = "" Then Continue For
                        ' CObj gives both branches of If the type Object, so the decimal amount
                        ' and the text cells can share one assignment.
                        oGarantia(columnas(i)) = If(i = 3, CObj(leerMonto(fila(i))), fila(i))
                    Next
                    oGarantia("Fecha") = oLoans.currentDate
                    oTabla.Rows.Add(oGarantia)
                Catch ex As Exception
                    errores += 1
                    debugg.debugLog(ex, False, "Importar Garantías")
                End Try
            Next
            ' The valid rows are kept in memory and saved in one Update after the loop, and only
            ' if there is at least one.
            If oTabla.Count > 0 Then oLoans.spGarantiasTA.Update(oTabla)
            debugg.handleMessage(oTabla.Count & " garantía(s) importada(s)." & If(errores > 0, "  " & errores & " fila(s) con errores (ver el registro).", ""), "Importar Garantías")
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Encapsular"

    ''' <summary>
    ''' La ventana principal dentro del marco MDI (frmPrestentMDI) o fuera de él: frmLogin la pone
    ''' en el marco al entrar según curConf.encapsular. El cambio se aplica en el próximo inicio
    ''' (Mono no mueve bien una ventana abierta a un marco MDI).
    ''' </summary>
    Private Sub EncapsularToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncapsularToolStripMenuItem.Click, DesEncapsularToolStripMenuItem.Click
        Try
            ' One handler serves both items. The clicked item decides the new setting, and the two
            ' check marks are kept opposite.
            Dim encapsular As Boolean = sender Is EncapsularToolStripMenuItem
            curConf.encapsular = encapsular
            EncapsularToolStripMenuItem.Checked = encapsular
            DesEncapsularToolStripMenuItem.Checked = Not encapsular
            ' Only the configuration changes here. The window stays where it is until the next
            ' login applies the setting.
            statusText.Text = "La ventana " & If(encapsular, "estará dentro del marco", "estará fuera del marco") & " desde el próximo inicio de sesión."
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

#End Region

End Class
