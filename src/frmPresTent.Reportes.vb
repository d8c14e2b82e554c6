Imports Config
Imports CoreBase
Imports CoreDB
Imports coreTypes
Imports Debug

''' <summary>
''' Los manejadores de los menús Informes y Reportes que ningún archivo de la ventana principal
''' une: cada uno pide las fechas, la sucursal, el empleado o el cliente que su informe necesita
''' (cancelar cualquiera de esas ventanas deja el informe sin hacer) y llama al informe de
''' oLoans (ProBase.loanDocuments), que lo calcula de la base de datos y lo guarda en la
''' carpeta Informes de los datos.
''' </summary>
Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

#Region "Ventanas que piden los datos de un informe"

    ''' <summary>Pide una fecha en el calendario; False si se canceló.</summary>
    Private Function pedirFecha(texto As String, ByRef fecha As Date) As Boolean
        fecha = oLoans.currentDate.Date
        Using frmCalend As New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = texto
            frmCalend.ShowDialog()
            oConfig.calendarTopText = ""
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Return False
            End If
            If oConfig.selectedaDate Then fecha = oConfig.selectedDate
            Return True
        End Using
    End Function

    ''' <summary>Pide el período (Desde y Hasta en el mismo calendario), como los informes de la ventana; False si se canceló.</summary>
    Private Function pedirFechas(ByRef desde As Date, ByRef hasta As Date) As Boolean
        Dim frmCalend As New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
        desde = oLoans.currentDate.Date
        hasta = oLoans.currentDate.Date
        frmCalend.Top = getcurPoint.Y
        frmCalend.Left = getcurPoint.X
        Try
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Return False
            End If
            If oConfig.selectedaDate Then desde = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Return False
            End If
            If oConfig.selectedaDate Then hasta = oConfig.selectedDate
            Return True
        Finally
            oConfig.calendarTopText = ""
            frmCalend.Dispose()
            Me.Refresh()
        End Try
    End Function

    ''' <summary>Pide un empleado de la lista; False si se canceló o no se eligió ninguno.</summary>
    Private Function pedirEmpleado(opcion As loadingOption, ByRef empleadoID As Integer, ByRef nombre As String, ByRef cargo As Integer) As Boolean
        Using frmLista As New CoreBase.frmItemList(oLoans.coreDataCopy, oConfig, opcion)
            frmLista.Owner = Me
            frmLista.ShowDialog()
            If frmLista.operacionCancelada OrElse frmLista.individualID = Nothing Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Return False
            End If
            empleadoID = CInt(frmLista.individualID)
            nombre = frmLista.individualName
            cargo = frmLista.curEmpleadoRow.Cargo
            Return True
        End Using
    End Function

    ''' <summary>Pide un cliente de la lista; False si se canceló o no se eligió ninguno.</summary>
    Private Function pedirCliente(ByRef clienteID As Integer) As Boolean
        Using frmLista As New CoreBase.frmItemList(oLoans.coreDataCopy, oConfig)
            frmLista.Owner = Me
            frmLista.ShowDialog()
            If frmLista.operacionCancelada OrElse frmLista.individualID = Nothing Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Return False
            End If
            clienteID = CInt(frmLista.individualID)
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Pide el código de la sucursal, que como en los demás informes por sucursal son tres cifras
    ''' ("007"); con todas, "000" quiere decir todas las sucursales. False si se canceló; un código
    ''' errado lanza el aviso.
    ''' </summary>
    Private Function pedirSucursal(ByRef codigo As String, Optional todas As Boolean = False) As Boolean
        Dim sucID As Integer = 0
        Using frmInpt As New CoreBase.frmInput
            frmInpt.lblMonto.Text = If(todas, "SucursalID (000 = todas)", "SucursalID")
            frmInpt.Owner = Me
            frmInpt.ShowDialog()
            If frmInpt.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Return False
            End If
            codigo = frmInpt.txtMonto.Text.Trim
        End Using
        If codigo.Length <> 3 OrElse Not Integer.TryParse(codigo, sucID) OrElse sucID < 0 OrElse (sucID = 0 And Not todas) Then
            Throw New Exception("Favor de revisar el código de la Sucursal.")
        End If
        Return True
    End Function

    ''' <summary>Un no gerente ve sólo lo suyo (0 = todos los empleados).</summary>
    Private Function empleadoDelAlcance() As Integer
        If oConfig.curEmpleadoCargo = RecursoRol.Gerente Then Return 0
        Return oConfig.curEmpleadoID
    End Function

    ''' <summary>La cartera elegida en el cuadro, cuando la ventana y los cuadros están cargados; Nothing si no.</summary>
    Private Function carteraElegida(oBox As ToolStripComboBox, ByRef prestamosTable As prestamosDS.spPrestamosDataTable) As String
        If Not (progLoaded = True And ManageLoan.updatingBoxes = False And ManageLoan.progLoaded = True) Then Return Nothing
        If oBox.ComboBox.SelectedItem Is Nothing Then
            debugg.handleMessage("Debe elegir un grupo. Si todavía no ha creado uno, valla al menú grupos y luego a Crear Gurpo para crear un grupo o ruta")
            Return Nothing
        End If
        prestamosTable = oLoans.spPrestamosTA.spPrestamosAgrupados(oBox.ComboBox.SelectedItem.carteraIndex, oConfig.curMoneda)
        Return oBox.ComboBox.SelectedItem.ToString
    End Function

    ''' <summary>La hoja de seguimientos (o los avisos por WhatsApp) de los préstamos dados, con el avance en la barra de estado.</summary>
    Private Sub procesarSeguimientos(prestamosTable As prestamosDS.spPrestamosDataTable, porWhatsApp As Boolean)
        Try
            InformesToolStripMenuItem.HideDropDown()
            oSeguimientos = New DocPortes.Seguimientos(Me, nombreEmpresa)
            statusProgressBar.Value = 0
            statusProgressBar.Maximum = Math.Max(1, prestamosTable.Count)
            statusProgressBar.Visible = True
            oSeguimientos.curPrestamoTable = prestamosTable
            If porWhatsApp Then
                oSeguimientos.procesarSeguimientosWhatsApp()
            Else
                oSeguimientos.procesarSeguimientosSeleccion()
            End If
        Finally
            statusProgressBar.Visible = False
            oSeguimientos = Nothing
        End Try
    End Sub

#End Region

#Region "Informes"

    Private Sub InformeParaCobrosHastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeParaCobrosHastaToolStripMenuItem.Click
        Try
            ' informeDeCobrosHasta pide la fecha y el empleado; como Informe para Cobros, su error se
            ' recoge aquí.
            informeDeCobrosHasta()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub infoCobrosHastaComboBox_Click(sender As Object, e As EventArgs) Handles infoCobrosHastaComboBox.Click
        Try
            ManageLoan.updatingBoxes = False
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub infoCobrosHastaComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles infoCobrosHastaComboBox.DropDownClosed
        Try
            Dim prestamosTable As prestamosDS.spPrestamosDataTable = Nothing
            Dim cartera As String = carteraElegida(infoCobrosHastaComboBox, prestamosTable)
            If cartera Is Nothing Then Exit Sub
            Dim fecha As Date
            If Not pedirFecha("Hasta ", fecha) Then Exit Sub
            oLoans.InformeDeCobrosHasta(prestamosTable, tipoDeInformes.porGrupo, cartera, fecha)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub InformeDeCobroHastaPorSucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCobroHastaPorSucursalToolStripMenuItem.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Hasta ", fecha) Then Exit Sub
            Dim codigo As String = Nothing
            If Not pedirSucursal(codigo) Then Exit Sub
            oLoans.InformeDeCobrosHastaSucursal(codigo, fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub InformesNominasHastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformesNóminasHastaToolStripMenuItem.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Hasta ", fecha) Then Exit Sub
            oLoans.InformeDeNominasHasta(fecha, Nothing, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub NominasPorCarterasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NóminasPorCarterasToolStripMenuItem.Click
        Try
            ' Sin una cartera elegida en el cuadro: las nóminas de los préstamos de todas las carteras del
            ' empleado.
            Dim fecha As Date
            If Not pedirFecha("Hasta ", fecha) Then Exit Sub
            oLoans.InformeDeNominasHasta(fecha, oLoans.spPrestamosInformesTA.spPrestamosEnCarteras(oConfig.curEmpleadoID), "todas las carteras", oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub nominasCarterasComboBox_Click(sender As Object, e As EventArgs) Handles nominasCarterasComboBox.Click
        Try
            ManageLoan.updatingBoxes = False
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub nominasCarterasComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles nominasCarterasComboBox.DropDownClosed
        Try
            Dim prestamosTable As prestamosDS.spPrestamosDataTable = Nothing
            Dim cartera As String = carteraElegida(nominasCarterasComboBox, prestamosTable)
            If cartera Is Nothing Then Exit Sub
            Dim fecha As Date
            If Not pedirFecha("Hasta ", fecha) Then Exit Sub
            oLoans.InformeDeNominasHasta(fecha, prestamosTable, cartera, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SegumientosPendientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SegumientosPendientesToolStripMenuItem.Click
        Try
            procesarSeguimientos(oLoans.spPrestamosInformesTA.spPrestamosConAtrasos(oLoans.currentDate, empleadoDelAlcance()), False)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SegDeCarterasComboBox_Click(sender As Object, e As EventArgs) Handles SegDeCarterasComboBox.Click
        Try
            ManageLoan.updatingBoxes = False
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SegDeCarterasComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles SegDeCarterasComboBox.DropDownClosed
        Try
            Dim prestamosTable As prestamosDS.spPrestamosDataTable = Nothing
            If carteraElegida(SegDeCarterasComboBox, prestamosTable) Is Nothing Then Exit Sub
            procesarSeguimientos(prestamosTable, False)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SeguimientosPorWhatsAppToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeguimientosPorWhatsAppToolStripMenuItem.Click
        Try
            procesarSeguimientos(oLoans.spPrestamosInformesTA.spPrestamosConAtrasos(oLoans.currentDate, empleadoDelAlcance()), True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SegWhatsAppToolStripComboBox_Click(sender As Object, e As EventArgs) Handles SegWhatsAppToolStripComboBox.Click
        Try
            ' Sólo Click llega de este cuadro: manda los avisos de la cartera que está elegida en él.
            Dim prestamosTable As prestamosDS.spPrestamosDataTable = Nothing
            ManageLoan.updatingBoxes = False
            If carteraElegida(SegWhatsAppToolStripComboBox, prestamosTable) Is Nothing Then Exit Sub
            procesarSeguimientos(prestamosTable, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub InformeDeCuotasVencidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCuotasVencidasToolStripMenuItem.Click
        Try
            oLoans.InformeDeCuotasVencidas(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ListaDeClientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListaDeClientesToolStripMenuItem.Click
        Try
            oLoans.ListaDeClientes(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub TotalAtrasadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TotalAtrasadosToolStripMenuItem.Click, MontoPorCobrarToolStripMenuItem.Click, SaldosCorrientesToolStripMenuItem.Click
        Try
            ' Los préstamos vivos a hoy: lo atrasado (vencido al corte) y lo que queda por cobrar (saldo al corte).
            oLoans.reporteDesglosePrestamosAlCorte(oLoans.currentDate.Date, oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub InformeDeCobrosPotencialesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCobrosPotencialesToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.InformeDeCobrosPotenciales(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub InformeDeCobrosOpcionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCobrosOpcionesToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            Dim empleadoID, cargo As Integer, nombre As String = Nothing, codigo As String = Nothing
            If Not pedirEmpleado(loadingOption.cargarEmpleados, empleadoID, nombre, cargo) Then Exit Sub
            If Not pedirSucursal(codigo, True) Then Exit Sub
            paraGerente = True
            oLoans.InformeDeCobrosPorOpciones(desde, hasta, codigo, nombre, cargo, empleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

#Region "Reportes: cobros e ingresos"

    Private Sub IngresosCobradosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IngresosCobradosToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.reporteDesgloseIngresosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub IngresosCobrablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IngresosCobrablesToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.reporteIngresosCobrables(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CobrosDeOficinaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CobrosDeOficinaToolStripMenuItem.Click
        Try
            ' La sucursal del empleado de la sesión.
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDeCobros(desde, hasta, CStr(oConfig.curEmpleadoOficinaID), oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CobradosPorEmpleadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CobradosPorEmpleadoToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDeCobrosPorEmpleados(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub AnuladosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnuladosToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDeCobrosAnulados(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ActivosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ActivosToolStripMenuItem1.Click
        Try
            Dim clienteID As Integer
            If Not pedirCliente(clienteID) Then Exit Sub
            oLoans.DesgloseDeCobrosPorCliente(clienteID, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub TotalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TotalToolStripMenuItem.Click
        Try
            Dim clienteID As Integer
            If Not pedirCliente(clienteID) Then Exit Sub
            oLoans.DesgloseDeCobrosPorCliente(clienteID, False)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EnExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnExcelToolStripMenuItem.Click
        Try
            Dim clienteID As Integer
            If Not pedirCliente(clienteID) Then Exit Sub
            oLoans.DesgloseDeCobrosPorCliente(clienteID, False, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub GeneralToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles GeneralToolStripMenuItem3.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDeCobrosPorMoneda(desde, hasta, reportesDeCobros.cobrables, Nothing, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PorSucursalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PorSucursalToolStripMenuItem1.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            Dim codigo As String = Nothing
            If Not pedirSucursal(codigo) Then Exit Sub
            oLoans.DesgloseDeCobrosPorMoneda(desde, hasta, reportesDeCobros.sucursal, codigo, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PorEmpleadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorEmpleadoToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            Dim empleadoID, cargo As Integer, nombre As String = Nothing
            If Not pedirEmpleado(loadingOption.EmpleadosActivos, empleadoID, nombre, cargo) Then Exit Sub
            paraGerente = True
            oLoans.DesgloseDeCobrosPorMoneda(desde, hasta, reportesDeCobros.individual, Nothing, nombre, oConfig.curEmpleadoCargo, empleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub DesgloseDeCostosYGastosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesgloseDeCostosYGastosToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDeCostosYGastos(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ReporteSARToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteSARToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.ReporteSAR(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ReporteTrimestralSARToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteTrimestralSARToolStripMenuItem.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Trimestre de ", fecha) Then Exit Sub
            oLoans.ReporteTrimestralSAR(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

#Region "Reportes: préstamos"

    Private Sub PrestamosPorMesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestamosPorMesToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.reportePrestamosPorMes(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PrestamosSaldadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestamosSaldadosToolStripMenuItem.Click
        Try
            ' Todas las sucursales (0); Saldados > Generales da sólo la del empleado.
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDePrestamosSaldados(desde, hasta, 0, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ActivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivosToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDePrestamosActivos(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PorSucursalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorSucursalesToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDePrestamosPorSucursales(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PorEncargadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorEncargadoToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            Dim empleadoID, cargo As Integer, nombre As String = Nothing
            If Not pedirEmpleado(loadingOption.EmpleadosActivos, empleadoID, nombre, cargo) Then Exit Sub
            paraGerente = True
            oLoans.DesgloseDePrestamosPorEncargado(desde, hasta, nombre, oConfig.curEmpleadoCargo, empleadoID, False)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EncargadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncargadoToolStripMenuItem.Click
        Try
            ' Los préstamos que gestiona el empleado de la sesión.
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.DesgloseDePrestamosPorEncargado(desde, hasta, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, False)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EncargadoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EncargadoToolStripMenuItem1.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            Dim empleadoID, cargo As Integer, nombre As String = Nothing
            If Not pedirEmpleado(loadingOption.EmpleadosActivos, empleadoID, nombre, cargo) Then Exit Sub
            paraGerente = True
            oLoans.DesgloseDePrestamosPorEncargado(desde, hasta, nombre, oConfig.curEmpleadoCargo, empleadoID, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub GeneralesToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles GeneralesToolStripMenuItem2.Click
        Try
            ' Todos los préstamos vivos en el período, de la sucursal del empleado.
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.reporteDesglosePrestamosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SucursalesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SucursalesToolStripMenuItem1.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            Dim codigo As String = Nothing
            If Not pedirSucursal(codigo) Then Exit Sub
            oLoans.reporteDesglosePrestamosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General, codigo)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EncargadoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles EncargadoToolStripMenuItem2.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            Dim empleadoID, cargo As Integer, nombre As String = Nothing
            If Not pedirEmpleado(loadingOption.EmpleadosActivos, empleadoID, nombre, cargo) Then Exit Sub
            paraGerente = True
            oLoans.reporteDesglosePrestamosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, empleadoID, reportesDeCobros.individual, TipoDeCuenta.General, Nothing, nombre)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub HistorialDeCreditoCortoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HistorialDeCréditoCortoToolStripMenuItem.Click
        Try
            Dim clienteID As Integer
            If Not pedirCliente(clienteID) Then Exit Sub
            oLoans.HistorialDeCreditoCorto(clienteID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub reportarDataCredito_Click(sender As Object, e As EventArgs) Handles reportarDataCredito.Click
        Try
            oLoans.reporteDataCredito(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Try
            oLoans.ReporteDeGarantias(Nothing, False)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PorSucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorSucursalToolStripMenuItem.Click
        Try
            Dim codigo As String = Nothing
            If Not pedirSucursal(codigo) Then Exit Sub
            oLoans.ReporteDeGarantias(codigo, False)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PerfilesYGarantiasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PerfilesYGarantíasToolStripMenuItem.Click
        Try
            oLoans.ReporteDeGarantias(Nothing, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

#Region "Reportes: desgloses en Excel (CSV)"

    Private Sub SaldosCorrientesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SaldosCorrientesToolStripMenuItem1.Click
        Try
            oLoans.SaldosCorrientesExcel(oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldosCorrientesHastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldosCorrientesHastaToolStripMenuItem.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Hasta ", fecha) Then Exit Sub
            oLoans.SaldosCorrientesExcel(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EstadosAlCorteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadosAlCorteToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.EstadosAlCorteExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub MontosAlCorteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MontosAlCorteToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.MontosAlCorteExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldosAcumuladosAlCorteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldosAcumuladosAlCorteToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.SaldosAcumuladosAlCorteExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RelacionDePerfilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaciónDePerfilesToolStripMenuItem.Click
        Try
            oLoans.RelacionDePerfilesExcel(False, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RelacionDePerfilesYCapitalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaciónDePerfilesYCapitalToolStripMenuItem.Click
        Try
            oLoans.RelacionDePerfilesExcel(True, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RelacionDeValoresDeCuotasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaciónDeValoresDeCuotasToolStripMenuItem.Click
        Try
            oLoans.RelacionDeValoresDeCuotasExcel(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldosProyectadosPorPagosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldosProyectadosPorPagosToolStripMenuItem.Click
        Try
            oLoans.SaldosProyectadosPorPagosExcel(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub InformeTrimestralPRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeTrimestralPRToolStripMenuItem.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Trimestre de ", fecha) Then Exit Sub
            oLoans.InformeTrimestralPR(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RecapitulationOfContractsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecapitulationOfContractsToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.RecapitulacionDeContratosExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

#Region "Reportes: cuentas y contabilidad"

    Private Sub BalancesCorrietnesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalancesCorrietnesToolStripMenuItem.Click
        Try
            oLoans.reporteBalancesDeCuentas(oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub BalancesEnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalancesEnToolStripMenuItem.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Balances en ", fecha) Then Exit Sub
            oLoans.reporteBalancesDeCuentas(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub BalancesCorrientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalancesCorrientesToolStripMenuItem.Click
        Try
            Dim codigo As String = Nothing
            If Not pedirSucursal(codigo) Then Exit Sub
            oLoans.reporteBalancesDeCuentas(oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General, codigo)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub BalancesEnToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BalancesEnToolStripMenuItem1.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Balances en ", fecha) Then Exit Sub
            Dim codigo As String = Nothing
            If Not pedirSucursal(codigo) Then Exit Sub
            oLoans.reporteBalancesDeCuentas(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General, codigo)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub TransaccionesDesglosadasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransaccionesDesglosadasToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.reporteTransacciones(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub TransaccionesResumidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransaccionesResumidasToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.reporteDesglosadoDeTransacciones(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EntradasDesglosadasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EntradasDesglosadasToolStripMenuItem.Click
        Try
            Dim desde, hasta As Date
            If Not pedirFechas(desde, hasta) Then Exit Sub
            oLoans.reporteEntradasDeDiario(desde, hasta)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CatalogoDeCuentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CatálogoDeCuentasToolStripMenuItem.Click
        Try
            Dim fecha As Date
            If Not pedirFecha("Hasta ", fecha) Then Exit Sub
            oLoans.reporteCatalogoDeCuentas(fecha)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

End Class
