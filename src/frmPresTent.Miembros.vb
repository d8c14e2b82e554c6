Imports System.IO
Imports coreTypes
Imports Debug

''' <summary>Miembros de la ventana principal que sus partes llaman.</summary>
Partial Public Class frmPresTent

    ''' <summary>
    ''' Descarga el parche de esa versión de la dirección que la configuración urlDeParches
    ''' indica y lo ejecuta; quien llama termina el programa después.
    ''' </summary>
    Private Sub actualizarConParche(version As Short)
        Dim archivo As String = Path.Combine(Config.curConf.dataDir, "Parches", "parche" & version & ".exe")
        Directory.CreateDirectory(Path.GetDirectoryName(archivo))
        My.Computer.Network.DownloadFile(Config.curConf.urlDeParches.TrimEnd("/"c) & "/parche" & version & ".exe", archivo, "", "", True, 60 * 1000, True)
        Process.Start(archivo)
    End Sub

    ''' <summary>Muestra o quita el aviso de trabajo en curso (cursor y barra de progreso).</summary>
    Public Sub switchStatus(ocupado As Boolean)
        Cursor = If(ocupado, Cursors.WaitCursor, Cursors.Default)
        statusProgressBar.Style = If(ocupado, ProgressBarStyle.Marquee, ProgressBarStyle.Blocks)
        statusProgressBar.Visible = ocupado
    End Sub

    ''' <summary>La pestaña Gestionar de préstamos, con un préstamo nuevo (del cliente dado, si lo hay).</summary>
    Public Sub switchToAgregarNuevoPrestamo(Optional oClienteRow As CoreDB.ClientesDS.spClientesRow = Nothing)
        tabFrame.SelectedTab = TabPrestamos
        ManageLoan.TabLoanTech.SelectedTab = ManageLoan.TabCrearPrestamo
        ManageLoan.nuevoPrestamo(oClienteRow)
    End Sub

    ''' <summary>Agregar Préstamo ▸ Sí: guardado el cliente nuevo, sigue con el préstamo de ese cliente.</summary>
    Private Sub oClientes_clienteAgregado(oClienteRow As CoreDB.ClientesDS.spClientesRow) Handles oClientes.clienteAgregado
        If Not ManageLoan.continuarPrestamo Then Exit Sub
        ManageLoan.continuarPrestamo = False
        switchToAgregarNuevoPrestamo(oClienteRow)
    End Sub

    ''' <summary>La lista de préstamos de esa oficina.</summary>
    Public Sub switchToManejarPrestamos(oficinaID As Integer)
        tabFrame.SelectedTab = TabPrestamos
        ManageLoan.TabLoanTech.SelectedTab = ManageLoan.TabPrestamos
        ManageLoan.downloadPrestamos(oficinaID, apartaciones.PrestamosSucursal, 0, True)
    End Sub

    ''' <summary>La pestaña Gestionar, con el préstamo que editarPrestamo acaba de cargar.</summary>
    Public Sub switchToEditarPrestamos()
        tabFrame.SelectedTab = TabPrestamos
        ManageLoan.TabLoanTech.SelectedTab = ManageLoan.TabCrearPrestamo
    End Sub

    ''' <summary>La descripción del préstamo en la etiqueta flotante.</summary>
    Public Sub retrievePrestamoDescription(prestamoID As String, oTabla As CoreDB.prestamosDS.spPrestamosDataTable)
        Dim oFila As CoreDB.prestamosDS.spPrestamosRow = oTabla.FindByPrestamoID(prestamoID)
        If oFila Is Nothing Then Exit Sub
        descriptionTip.Show(prestamoID & ": " & oLoans.spClientesTA.spClienteRetrieveNombre(oFila.ClienteID) & vbCrLf &
                            "Aprobado " & FormatCurrency(oFila.MontoAprobado) & ", " & oFila.CantidadDeCuotas & " cuotas de " & FormatCurrency(oFila.MontoPorPagos) & vbCrLf &
                            "Cobrado " & FormatCurrency(oFila.MontoCobrado) & vbCrLf &
                            "Estado: " & Config.curConf.toPhrase([Enum].GetName(GetType(estadoDePrestamo), CInt(oFila.Estado))), Me, getcurPoint(), 5000)
    End Sub

    ''' <summary>La descripción de la cuenta en la etiqueta flotante.</summary>
    Public Sub retrieveCuentaDescription(cuentaID As String, oTabla As CoreDB.CuentasDS.spCuentasDataTable)
        Dim oFila As CoreDB.CuentasDS.spCuentasRow = oTabla.FindByCuentaID(cuentaID)
        If oFila Is Nothing Then Exit Sub
        descriptionTip.Show(cuentaID & ": " & oLoans.spClientesTA.spClienteRetrieveNombre(oFila.TituladoID) & vbCrLf &
                            "Balance " & FormatCurrency(oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaID, CShort(TransaccionesEstado.Vigente))) & vbCrLf &
                            "Estado: " & Config.curConf.toPhrase([Enum].GetName(GetType(estadoDeCuenta), CInt(oFila.Estado))), Me, getcurPoint(), 5000)
    End Sub

    ''' <summary>Confirma la notificación o el acto legal en curso del préstamo: pasa al estado cumplido.</summary>
    Public Sub updateStatus(prestamoID As String)
        cambiarEstadoLegal(prestamoID, New Dictionary(Of estadoDePrestamo, estadoDePrestamo) From {
            {estadoDePrestamo.enNotificacion, estadoDePrestamo.notificado}, {estadoDePrestamo.enIntimacion, estadoDePrestamo.Intimado},
            {estadoDePrestamo.enDemanda, estadoDePrestamo.demandado}, {estadoDePrestamo.embargando, estadoDePrestamo.embargado},
            {estadoDePrestamo.enAdvertencia, estadoDePrestamo.advertido}}, "confirmada")
    End Sub

    ''' <summary>Anula la notificación o el acto legal en curso del préstamo.</summary>
    Public Sub anularNotificacion(prestamoID As String)
        cambiarEstadoLegal(prestamoID, New Dictionary(Of estadoDePrestamo, estadoDePrestamo) From {
            {estadoDePrestamo.enNotificacion, estadoDePrestamo.notificacionAnulada}, {estadoDePrestamo.enIntimacion, estadoDePrestamo.intimacionAnulada},
            {estadoDePrestamo.enDemanda, estadoDePrestamo.demandaAnulada}, {estadoDePrestamo.enAdvertencia, estadoDePrestamo.advertenciaAnulada}}, "anulada")
    End Sub

    Private Sub cambiarEstadoLegal(prestamoID As String, cambios As Dictionary(Of estadoDePrestamo, estadoDePrestamo), accion As String)
        Dim oFila As CoreDB.prestamosDS.spPrestamosRow = oLoans.retrievePrestamoRow(prestamoID)
        Dim nuevo As estadoDePrestamo
        If oFila Is Nothing OrElse Not cambios.TryGetValue(CType(oFila.Estado, estadoDePrestamo), nuevo) Then
            statusText.Text = "El préstamo " & prestamoID & " no tiene una notificación pendiente."
            Exit Sub
        End If
        oLoans.modificarEstado(oFila, nuevo, oFila.Etapa)
        ManageLoan.updatePrestamoList(prestamoID)
        statusText.Text = "La notificación del préstamo " & prestamoID & " ha sido " & accion & "."
    End Sub


    ''' <summary>La pestaña de clientes con ese cliente.</summary>
    Public Sub switchToManejarCliente(clienteID As Integer)
        tabFrame.SelectedTab = TabClientes
        oClientes.manejarCliente(clienteID)
    End Sub

    ''' <summary>Las anotaciones (seguimientos) del préstamo: abre la forma para escribir una.</summary>
    Public Sub anotaciones(prestamoRow As CoreDB.prestamosDS.spPrestamosRow, tipo As tipoDeSeguimientos, mostrar As Boolean)
        Dim oFrmAnotaciones As New CoreBase.frmAnotaciones
        oFrmAnotaciones.notasMode(prestamoRow.PrestamoID, CStr(prestamoRow.ClienteID), oConfig.curEmpleadoID, tipo, Me)
        If mostrar Then oFrmAnotaciones.loadNotes()
        oFrmAnotaciones.ShowDialog()
    End Sub

    ''' <summary>Calcula el saldo del préstamo a hoy y lo muestra.</summary>
    Public Sub calcularSaldo(prestamoID As String)
        Dim oFila As CoreDB.prestamosDS.spPrestamosRow = oLoans.retrievePrestamoRow(prestamoID)
        oSaldos = New loanBase.Saldos
        oLoans.oLoans.calcularSaldo(oFila, oLoans.currentDate, False, True, oSaldos, True)
        debugg.handleMessage("Préstamo " & prestamoID & vbCrLf &
                             "Capital pendiente: " & FormatCurrency(oSaldos.rCapitalPendiente) & vbCrLf &
                             "Vencido (" & oSaldos.cuotasAtrasadas & " cuotas): " & FormatCurrency(oSaldos.rTotalVencido) & vbCrLf &
                             "Cobrado: " & FormatCurrency(oSaldos.rTotalCobrado) & vbCrLf &
                             "Balance: " & FormatCurrency(oSaldos.curBalance), "Saldo del préstamo")
    End Sub

    ''' <summary>
    ''' Descuenta moras del préstamo: con autorizado, hasta el descuento máximo que el cargo del
    ''' usuario permite; sin él (descuento excesivo), hasta todas las moras pendientes.
    ''' </summary>
    Public Sub descontarMoras(prestamoRow As CoreDB.prestamosDS.spPrestamosRow, autorizado As Boolean)
        Dim oDescuento As loanBase.loanManager.DescuentosMoratorios = oLoans.descuentosEnMoras(prestamoRow, oConfig.curEmpleadoCargo)
        Dim maximo As Decimal = If(autorizado, oDescuento.descuentoMoratorioMaximo, oDescuento.morasPendientes)
        If maximo <= 0 Then
            debugg.handleMessage("El préstamo " & prestamoRow.PrestamoID & " no tiene moras que se puedan descontar.")
            Exit Sub
        End If
        Dim oFrmInput As New CoreBase.frmInput
        oFrmInput.lblMonto.Text = "Descuento (hasta " & FormatCurrency(maximo) & ")"
        oFrmInput.ShowDialog()
        If oFrmInput.operacioCancelada Then Exit Sub
        Dim descuento As Decimal = Config.curConf.toDecimal(oFrmInput.txtMonto.Text)
        If descuento <= 0 Or descuento > maximo Then
            debugg.handleMessage("El descuento debe ser mayor que cero y no pasar de " & FormatCurrency(maximo) & ".")
            Exit Sub
        End If
        oLoans.aplicarDescuentoEnMoras(prestamoRow, descuento)
        ManageLoan.refrescarCuotas(prestamoRow.PrestamoID)
        statusText.Text = "Se descontaron " & FormatCurrency(descuento) & " de las moras del préstamo " & prestamoRow.PrestamoID & "."
    End Sub

    ''' <summary>
    ''' Lo que falta por cobrar de los préstamos vigentes (moratorio: sólo lo vencido), de todas
    ''' las oficinas o de la sucursal dada.
    ''' </summary>
    Public Sub balanceCorriente(moratorio As Boolean, sucursal As String)
        Dim etapas() As Short = {etapaDePrestamo.Activo, etapaDePrestamo.Legal, etapaDePrestamo.ventanillaDeCobranza, etapaDePrestamo.Por_Legalizar, etapaDePrestamo.DemandaPorlegalizar}
        Dim oficinaID As Integer = If(sucursal = Nothing, 0, CInt(sucursal))
        Dim oBalance As DataRow = oLoans.spPrestamosTA.spBalancePendiente(etapas, ManageLoan.Procesado, moratorio, oficinaID).Rows(0)
        debugg.handleMessage(If(moratorio, "Balance moratorio", "Balance corriente") & If(oficinaID = 0, "", " de la sucursal " & sucursal) & ": " &
                             FormatCurrency(oBalance("Balance")) & " en " & CStr(oBalance("Prestamos")) & " préstamos.", If(moratorio, "Balance Moratorio", "Balance Corriente"))
    End Sub


    ''' <summary>
    ''' Entrega a las partes de la ventana lo que necesitan antes de cargarse (los datos, la
    ''' configuración, el plan) y aplica las autorizaciones del usuario.
    ''' </summary>
    Friend Sub prepararPartes()
        oDataBase = oLogin.oDataBase
        CoreBase.prepararCasillasDeBarra(ToolStripCrearGrupoTxt, ToolStripRenombrarTxt)
        ' En el primer inicio la ventana de acceso no mostró la pantalla de bienvenida; Info de Sistema toma su logo.
        If nextSplash Is Nothing Then nextSplash = New SplashScreen
        If oLoans Is Nothing Then oLoans = New ProBase.loanDocuments
        oPlanControl = New PlanControl(oLoans)
        aContract = New loanBase.unContrato(oLoans.coreDataCopy())
        curEmpleadoRow = oLoans.retrieveEmpleado(oConfig.curEmpleadoID)
        nombreEmpresa = oLoans.spParametrosTA.spParametroID(MdlEnumerations.ParametrosSistemaEnum.spPresTentEmpresaRes)
        ManageLoan.setReferences(Me, oConfig)
        oCuentasControl.PTent = Me
        oCuentasControl.oLoans = oLoans
        oClientes.oLoans = oLoans
        oSeguros.oLoansSeguros = oLoans
        oContabilidadControl.oLoans = oLoans
        oInicioControl.oLoans = oLoans
        oInicioControl.oConfig = oConfig
        unirInicio()
        cargarDiasFestivos()
        backupMinutes = Config.curConf.minutosDeRespaldo
        folderForLocalBackup = Config.curConf.carpetaDeRespaldoLocal
        oLoans.empleadoAutorizaciones = oConfig.curEmpleadoID
        ImplementarAutorizaciones()
        displayToolBars()
        progLoaded = True
        topTitle()
        ' Los relojes de la ventana: el arreglo de recibos, la lista de préstamos, las alertas y los respaldos.
        components.Add(tmrFileManager)
        tmrFileManager.Enabled = True
        ldrTimer.Enabled = True
        tmrMessages.Enabled = True
        tmrBackup.Enabled = True
    End Sub


    ''' <summary>Cierra la pantalla de bienvenida un rato después de cargar la ventana.</summary>
    Private Sub tmrCloseSplash_Tick(sender As Object, e As EventArgs) Handles tmrCloseSplash.Tick
        tmrCloseSplash.Enabled = False
        If nextSplash IsNot Nothing Then nextSplash.Hide()
    End Sub

    ''' <summary>Al cerrar la ventana (FormClosing lo activa), termina el programa.</summary>
    Private Sub tmrAutoClose_Tick(sender As Object, e As EventArgs) Handles tmrAutoClose.Tick
        tmrAutoClose.Enabled = False
        terminarPresTent()
    End Sub

End Class
