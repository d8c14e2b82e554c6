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
        ' Today's date, with the time cut off, is written before the calendar opens. The caller's
        ' variable therefore has a value even on cancel, and it stays the date when the calendar
        ' closes without a pick.
        fecha = oLoans.currentDate.Date
        ' Using disposes the calendar on every way out, including the cancel return.
        Using frmCalend As New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            ' The calendar gets oConfig in its constructor, so the heading is passed through this
            ' shared field. It is set just before ShowDialog and cleared right after, so no later
            ' calendar shows this heading.
            oConfig.calendarTopText = texto
            frmCalend.ShowDialog()
            oConfig.calendarTopText = ""
            ' The heading is already cleared here, so the cancel return leaves nothing behind in
            ' oConfig.
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Return False
            End If
            ' selectedaDate tells whether the user picked a day. Without a pick the default stays:
            ' a calendar closed untouched on a day whose currentDate is 14:30 yields that day at
            ' 00:00.
            If oConfig.selectedaDate Then fecha = oConfig.selectedDate
            Return True
        End Using
    End Function

    ''' <summary>Pide el período (Desde y Hasta en el mismo calendario), como los informes de la ventana; False si se canceló.</summary>
    Private Function pedirFechas(ByRef desde As Date, ByRef hasta As Date) As Boolean
        ' A single calendar instance is shown twice, once for Desde and once for Hasta. So it is
        ' not in a Using block; the Finally below disposes it.
        Dim frmCalend As New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
        ' Both ends start at today. Any end the user does not pick falls back to today, so a
        ' period with no picks at all covers just the current day.
        desde = oLoans.currentDate.Date
        hasta = oLoans.currentDate.Date
        frmCalend.Top = getcurPoint.Y
        frmCalend.Left = getcurPoint.X
        ' The Finally runs on both cancel returns, on success and on an exception. In each case it
        ' clears the heading, disposes the calendar and repaints the main form.
        Try
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            ' Cancelling the first showing ends the whole request before the Hasta showing, and
            ' the caller gets False with nothing to run.
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Return False
            End If
            If oConfig.selectedaDate Then desde = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            ' setHasta is switched on only for the second showing of the same instance, after the
            ' Desde date has been read from oConfig.
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            ' Cancelling at Hasta also returns False, so the Desde already picked is dropped
            ' together with the report.
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Return False
            End If
            If oConfig.selectedaDate Then hasta = oConfig.selectedDate
            Return True
        Finally
            oConfig.calendarTopText = ""
            frmCalend.Dispose()
            ' Repaints the main form once the dialog windows are gone.
            Me.Refresh()
        End Try
    End Function

    ''' <summary>Pide un empleado de la lista; False si se canceló o no se eligió ninguno.</summary>
    Private Function pedirEmpleado(opcion As loadingOption, ByRef empleadoID As Integer, ByRef nombre As String, ByRef cargo As Integer) As Boolean
        ' The loading option picks which list the window fills. The callers here pass
        ' EmpleadosActivos or cargarEmpleados.
        Using frmLista As New CoreBase.frmItemList(oLoans.coreDataCopy, oConfig, opcion)
            frmLista.Owner = Me
            frmLista.ShowDialog()
            ' A list closed without a selection counts as a cancel, just like the cancel button.
            ' OrElse skips the ID test when the window was already cancelled.
            If frmLista.operacionCancelada OrElse frmLista.individualID = Nothing Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Return False
            End If
            empleadoID = CInt(frmLista.individualID)
            nombre = frmLista.individualName
            ' The role of the chosen employee, not of the session user. InformeDeCobrosOpciones
            ' passes it on to its report; informeDelPeriodoPorEmpleado reads it and discards it.
            cargo = frmLista.curEmpleadoRow.Cargo
            Return True
        End Using
    End Function

    ''' <summary>Pide un cliente de la lista; False si se canceló o no se eligió ninguno.</summary>
    Private Function pedirCliente(ByRef clienteID As Integer) As Boolean
        ' Built without a loading option, unlike pedirEmpleado. The cancel and empty-selection
        ' rules are the same as there.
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
        ' sucID is used only to check the text. The caller gets the code as the typed string, such
        ' as "007", never the number.
        Dim sucID As Integer = 0
        Using frmInpt As New CoreBase.frmInput
            frmInpt.lblMonto.Text = If(todas, "SucursalID (000 = todas)", "SucursalID")
            frmInpt.Owner = Me
            frmInpt.ShowDialog()
            If frmInpt.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Return False
            End If
            ' Trim runs before the length check, so " 007 " becomes "007" and passes.
            codigo = frmInpt.txtMonto.Text.Trim
        End Using
        ' Worked cases: "007" passes; "7" fails the length; "abc" fails the parse; "-01" parses to
        ' -1 and fails. "000" passes only when todas is True. The check runs after the input
        ' window is disposed, and the exception reaches the caller's conAviso, which logs it and
        ' reports it.
        If codigo.Length <> 3 OrElse Not Integer.TryParse(codigo, sucID) OrElse sucID < 0 OrElse (sucID = 0 And Not todas) Then
            Throw New Exception("Favor de revisar el código de la Sucursal.")
        End If
        Return True
    End Function

    ''' <summary>Un no gerente ve sólo lo suyo (0 = todos los empleados).</summary>
    Private Function empleadoDelAlcance() As Integer
        ' 0 stands for every employee in the overdue-loan queries that take this value. A Gerente
        ' gets 0; anyone else gets their own ID.
        If oConfig.curEmpleadoCargo = RecursoRol.Gerente Then Return 0
        Return oConfig.curEmpleadoID
    End Function

    ''' <summary>La cartera elegida en el cuadro, cuando la ventana y los cuadros están cargados; Nothing si no.</summary>
    Private Function carteraElegida(oBox As ToolStripComboBox, ByRef prestamosTable As prestamosDS.spPrestamosDataTable) As String
        ' Returns Nothing without a message while the window, the boxes or ManageLoan are still
        ' loading, or while the boxes are being updated. For this reason the portfolio boxes'
        ' Click handlers clear updatingBoxes first.
        If Not (progLoaded = True And ManageLoan.updatingBoxes = False And ManageLoan.progLoaded = True) Then Return Nothing
        ' Nothing selected yet: the user is told to pick or create a group, and the caller treats
        ' the Nothing as "do nothing".
        If oBox.ComboBox.SelectedItem Is Nothing Then
            debugg.handleMessage("Debe elegir un grupo. Si todavía no ha creado uno, valla al menú grupos y luego a Crear Gurpo para crear un grupo o ruta")
            Return Nothing
        End If
        ' SelectedItem is an Object, so carteraIndex is looked up at run time. The loans are read
        ' for that portfolio in the session's current currency.
        prestamosTable = oLoans.spPrestamosTA.spPrestamosAgrupados(oBox.ComboBox.SelectedItem.carteraIndex, oConfig.curMoneda)
        ' The portfolio's display text is the return value. Callers use any non-Nothing result as
        ' the sign that prestamosTable was filled.
        Return oBox.ComboBox.SelectedItem.ToString
    End Function

    ''' <summary>La hoja de seguimientos (o los avisos por WhatsApp) de los préstamos dados, con el avance en la barra de estado.</summary>
    Private Sub procesarSeguimientos(prestamosTable As prestamosDS.spPrestamosDataTable, porWhatsApp As Boolean)
        ' The Finally hides the progress bar and drops oSeguimientos even when processing throws.
        ' The exception still rises to the caller's conAviso.
        Try
            ' Closes the Informes menu so it does not stay open over the form while the follow-ups
            ' run.
            InformesToolStripMenuItem.HideDropDown()
            oSeguimientos = New DocPortes.Seguimientos(Me, nombreEmpresa)
            statusProgressBar.Value = 0
            ' The maximum is at least 1. An empty table gives Maximum 1 with Value 0, and 25 loans
            ' give Maximum 25.
            statusProgressBar.Maximum = Math.Max(1, prestamosTable.Count)
            statusProgressBar.Visible = True
            ' The table has to be assigned before either processing call, which works on
            ' curPrestamoTable. The Seguimientos object was built with this form.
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

    ''' <summary>Los seguimientos (o los avisos por WhatsApp) de la cartera elegida en el cuadro, si hay una.</summary>
    Private Sub seguimientosDeCartera(oBox As ToolStripComboBox, porWhatsApp As Boolean)
        Dim prestamosTable As prestamosDS.spPrestamosDataTable = Nothing
        ' The sheet runs only when carteraElegida returns a name. Otherwise prestamosTable stays
        ' Nothing and nothing is processed.
        If carteraElegida(oBox, prestamosTable) IsNot Nothing Then procesarSeguimientos(prestamosTable, porWhatsApp)
    End Sub

#End Region

#Region "Cómo corre cada manejador"

    ''' <summary>
    ''' Hace lo que un manejador de este archivo pide; un error se anota y se avisa con
    ''' debugg.debugLog, como en todos ellos.
    ''' </summary>
    Private Sub conAviso(accion As Action)
        ' Every exception is caught here, so no handler in this file lets a report failure escape
        ' the click event. debugLog receives the exception with True and Nothing.
        Try
            accion()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Pide una fecha (con el texto del calendario) y hace el informe con ella; cancelar lo deja sin hacer.</summary>
    Private Sub informeDeLaFecha(texto As String, informe As Action(Of Date))
        ' A cancelled calendar is not an error: pedirFecha returns False, the report is skipped,
        ' and debugLog is not called.
        conAviso(Sub()
                     Dim fecha As Date
                     If pedirFecha(texto, fecha) Then informe(fecha)
                 End Sub)
    End Sub

    ''' <summary>Pide el período (Desde y Hasta) y hace el informe con él; cancelar lo deja sin hacer.</summary>
    Private Sub informeDelPeriodo(informe As Action(Of Date, Date))
        conAviso(Sub()
                     Dim desde, hasta As Date
                     If pedirFechas(desde, hasta) Then informe(desde, hasta)
                 End Sub)
    End Sub

    ''' <summary>
    ''' Pide el período y luego un empleado activo, y hace el informe de ese empleado (con su ID y su
    ''' nombre) para el gerente; cancelar cualquiera de las dos ventanas lo deja sin hacer.
    ''' </summary>
    Private Sub informeDelPeriodoPorEmpleado(informe As Action(Of Date, Date, Integer, String))
        ' Wrapped in informeDelPeriodo, so it gets that method's conAviso. Exit Sub here only
        ' leaves this lambda, which skips the report when the employee list is cancelled.
        informeDelPeriodo(Sub(desde, hasta)
                              Dim empleadoID, cargo As Integer, nombre As String = Nothing
                              If Not pedirEmpleado(loadingOption.EmpleadosActivos, empleadoID, nombre, cargo) Then Exit Sub
                              ' Set only once an employee has been chosen, right before the
                              ' report. Nothing in this file sets it back to False.
                              paraGerente = True
                              informe(desde, hasta, empleadoID, nombre)
                          End Sub)
    End Sub

    ''' <summary>Pide un cliente y hace el informe de él; cancelar lo deja sin hacer.</summary>
    Private Sub informeDelCliente(informe As Action(Of Integer))
        conAviso(Sub()
                     Dim clienteID As Integer
                     If pedirCliente(clienteID) Then informe(clienteID)
                 End Sub)
    End Sub

    ''' <summary>
    ''' El informe de la cartera elegida en el cuadro hasta la fecha que se pida (con los préstamos y el
    ''' nombre de la cartera); sin cartera, o si se cancela el calendario, no se hace.
    ''' </summary>
    Private Sub informeDeCarteraHasta(oBox As ToolStripComboBox, informe As Action(Of prestamosDS.spPrestamosDataTable, String, Date))
        conAviso(Sub()
                     ' The portfolio is checked first, so no calendar opens when no portfolio is
                     ' chosen or the boxes are busy.
                     Dim prestamosTable As prestamosDS.spPrestamosDataTable = Nothing
                     Dim cartera As String = carteraElegida(oBox, prestamosTable)
                     If cartera Is Nothing Then Exit Sub
                     Dim fecha As Date
                     If pedirFecha("Hasta ", fecha) Then informe(prestamosTable, cartera, fecha)
                 End Sub)
    End Sub

#End Region

#Region "Informes"

    Private Sub InformeParaCobrosHastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeParaCobrosHastaToolStripMenuItem.Click
        ' informeDeCobrosHasta pide la fecha y el empleado; como Informe para Cobros, su error se
        ' recoge aquí.
        conAviso(AddressOf informeDeCobrosHasta)
    End Sub

    Private Sub infoCobrosHastaComboBox_Click(sender As Object, e As EventArgs) Handles infoCobrosHastaComboBox.Click
        ' El Click de los cuadros de carteras de estos menús hace lo que el del cuadro de Borrar Grupo:
        ' limpia updatingBoxes para que el DropDownClosed que le sigue haga el informe de la cartera.
        ToolStriBorrarGrupoBox_Click(sender, e)
    End Sub

    Private Sub infoCobrosHastaComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles infoCobrosHastaComboBox.DropDownClosed
        ' porGrupo together with the portfolio name selects the grouped form of the collections
        ' report.
        informeDeCarteraHasta(infoCobrosHastaComboBox, Sub(prestamosTable, cartera, fecha) oLoans.InformeDeCobrosHasta(prestamosTable, tipoDeInformes.porGrupo, cartera, fecha))
    End Sub

    Private Sub InformeDeCobroHastaPorSucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCobroHastaPorSucursalToolStripMenuItem.Click
        ' The date is asked first and the branch second. Cancelling either one skips the report,
        ' and "000" is rejected here because todas is left False.
        informeDeLaFecha("Hasta ", Sub(fecha)
                                       Dim codigo As String = Nothing
                                       If pedirSucursal(codigo) Then oLoans.InformeDeCobrosHastaSucursal(codigo, fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
                                   End Sub)
    End Sub

    Private Sub InformesNominasHastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformesNóminasHastaToolStripMenuItem.Click
        ' Nothing for the loans table and the portfolio name. This is where it differs from the
        ' two portfolio handlers below, which pass both.
        informeDeLaFecha("Hasta ", Sub(fecha) oLoans.InformeDeNominasHasta(fecha, Nothing, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub NominasPorCarterasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NóminasPorCarterasToolStripMenuItem.Click
        ' Sin una cartera elegida en el cuadro: las nóminas de los préstamos de todas las carteras del
        ' empleado.
        informeDeLaFecha("Hasta ", Sub(fecha) oLoans.InformeDeNominasHasta(fecha, oLoans.spPrestamosInformesTA.spPrestamosEnCarteras(oConfig.curEmpleadoID), "todas las carteras", oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub nominasCarterasComboBox_Click(sender As Object, e As EventArgs) Handles nominasCarterasComboBox.Click
        ToolStriBorrarGrupoBox_Click(sender, e)
    End Sub

    Private Sub nominasCarterasComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles nominasCarterasComboBox.DropDownClosed
        ' The same nóminas report as the menu item above, limited to the loans of the portfolio
        ' chosen in the box.
        informeDeCarteraHasta(nominasCarterasComboBox, Sub(prestamosTable, cartera, fecha) oLoans.InformeDeNominasHasta(fecha, prestamosTable, cartera, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub SegumientosPendientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SegumientosPendientesToolStripMenuItem.Click
        ' Overdue loans as of the full currentDate, time included. A Gerente gets every employee's
        ' loans; anyone else gets only their own, through empleadoDelAlcance.
        conAviso(Sub() procesarSeguimientos(oLoans.spPrestamosInformesTA.spPrestamosConAtrasos(oLoans.currentDate, empleadoDelAlcance()), False))
    End Sub

    Private Sub SegDeCarterasComboBox_Click(sender As Object, e As EventArgs) Handles SegDeCarterasComboBox.Click
        ToolStriBorrarGrupoBox_Click(sender, e)
    End Sub

    Private Sub SegDeCarterasComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles SegDeCarterasComboBox.DropDownClosed
        ' Only the DropDownClosed of this box runs the sheet; its Click just clears updatingBoxes.
        conAviso(Sub() seguimientosDeCartera(SegDeCarterasComboBox, False))
    End Sub

    Private Sub SeguimientosPorWhatsAppToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeguimientosPorWhatsAppToolStripMenuItem.Click
        ' The same overdue-loan query as Seguimientos Pendientes, but the loans go out as WhatsApp
        ' notices.
        conAviso(Sub() procesarSeguimientos(oLoans.spPrestamosInformesTA.spPrestamosConAtrasos(oLoans.currentDate, empleadoDelAlcance()), True))
    End Sub

    Private Sub SegWhatsAppToolStripComboBox_Click(sender As Object, e As EventArgs) Handles SegWhatsAppToolStripComboBox.Click
        ' Sólo Click llega de este cuadro: manda los avisos de la cartera que está elegida en él.
        conAviso(Sub()
                     ' Clears the flag directly, without calling ToolStriBorrarGrupoBox_Click, so
                     ' that carteraElegida does not return Nothing.
                     ManageLoan.updatingBoxes = False
                     seguimientosDeCartera(SegWhatsAppToolStripComboBox, True)
                 End Sub)
    End Sub

    Private Sub InformeDeCuotasVencidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCuotasVencidasToolStripMenuItem.Click
        ' Asks for nothing. The report is limited by the session user's role and ID.
        conAviso(Sub() oLoans.InformeDeCuotasVencidas(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub ListaDeClientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListaDeClientesToolStripMenuItem.Click
        conAviso(Sub() oLoans.ListaDeClientes(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub TotalAtrasadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TotalAtrasadosToolStripMenuItem.Click, MontoPorCobrarToolStripMenuItem.Click, SaldosCorrientesToolStripMenuItem.Click
        ' Los préstamos vivos a hoy: lo atrasado (vencido al corte) y lo que queda por cobrar (saldo al corte).
        conAviso(Sub() oLoans.reporteDesglosePrestamosAlCorte(oLoans.currentDate.Date, oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General))
    End Sub

    Private Sub InformeDeCobrosPotencialesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCobrosPotencialesToolStripMenuItem.Click
        ' Both dates come from one calendar that is shown twice. The report then gets the session
        ' user's role and ID.
        informeDelPeriodo(Sub(desde, hasta) oLoans.InformeDeCobrosPotenciales(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub InformeDeCobrosOpcionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCobrosOpcionesToolStripMenuItem.Click
        informeDelPeriodo(Sub(desde, hasta)
                              Dim empleadoID, cargo As Integer, nombre As String = Nothing, codigo As String = Nothing
                              ' This uses cargarEmpleados, not EmpleadosActivos, so inactive
                              ' employees can be picked here too.
                              If Not pedirEmpleado(loadingOption.cargarEmpleados, empleadoID, nombre, cargo) Then Exit Sub
                              ' todas is True, so "000" is accepted here to cover every branch.
                              If Not pedirSucursal(codigo, True) Then Exit Sub
                              paraGerente = True
                              ' Unlike the other handlers, this passes the chosen employee's role
                              ' and ID, not the session's. The branch code and name go with them.
                              oLoans.InformeDeCobrosPorOpciones(desde, hasta, codigo, nombre, cargo, empleadoID)
                          End Sub)
    End Sub

#End Region

#Region "Reportes: cobros e ingresos"

    Private Sub IngresosCobradosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IngresosCobradosToolStripMenuItem.Click
        ' The cobrables kind with the General account type, over the chosen period.
        informeDelPeriodo(Sub(desde, hasta) oLoans.reporteDesgloseIngresosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General))
    End Sub

    Private Sub IngresosCobrablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IngresosCobrablesToolStripMenuItem.Click
        informeDelPeriodo(Sub(desde, hasta) oLoans.reporteIngresosCobrables(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub CobrosDeOficinaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CobrosDeOficinaToolStripMenuItem.Click
        ' La sucursal del empleado de la sesión.
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDeCobros(desde, hasta, CStr(oConfig.curEmpleadoOficinaID), oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub CobradosPorEmpleadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CobradosPorEmpleadoToolStripMenuItem.Click
        ' No employee is asked for; the period and the session user's role and ID are all that is
        ' passed.
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDeCobrosPorEmpleados(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub AnuladosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnuladosToolStripMenuItem.Click
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDeCobrosAnulados(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub ActivosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ActivosToolStripMenuItem1.Click
        ' The second argument is True only in this handler, which sits under the Activos menu.
        informeDelCliente(Sub(clienteID) oLoans.DesgloseDeCobrosPorCliente(clienteID, True))
    End Sub

    Private Sub TotalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TotalToolStripMenuItem.Click
        ' The same client breakdown with the second argument False.
        informeDelCliente(Sub(clienteID) oLoans.DesgloseDeCobrosPorCliente(clienteID, False))
    End Sub

    Private Sub EnExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnExcelToolStripMenuItem.Click
        ' Same as the Total item, plus a third argument of True.
        informeDelCliente(Sub(clienteID) oLoans.DesgloseDeCobrosPorCliente(clienteID, False, True))
    End Sub

    Private Sub GeneralToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles GeneralToolStripMenuItem3.Click
        ' The cobrables kind with no branch code and no name; the next two handlers fill one of
        ' the two.
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDeCobrosPorMoneda(desde, hasta, reportesDeCobros.cobrables, Nothing, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub PorSucursalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PorSucursalToolStripMenuItem1.Click
        informeDelPeriodo(Sub(desde, hasta)
                              Dim codigo As String = Nothing
                              ' The sucursal kind needs the branch code; the name slot stays
                              ' Nothing.
                              If pedirSucursal(codigo) Then oLoans.DesgloseDeCobrosPorMoneda(desde, hasta, reportesDeCobros.sucursal, codigo, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
                          End Sub)
    End Sub

    Private Sub PorEmpleadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorEmpleadoToolStripMenuItem.Click
        ' The individual kind takes the chosen employee's name and ID, while the role stays the
        ' session's.
        informeDelPeriodoPorEmpleado(Sub(desde, hasta, empleadoID, nombre) oLoans.DesgloseDeCobrosPorMoneda(desde, hasta, reportesDeCobros.individual, Nothing, nombre, oConfig.curEmpleadoCargo, empleadoID))
    End Sub

    Private Sub DesgloseDeCostosYGastosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesgloseDeCostosYGastosToolStripMenuItem.Click
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDeCostosYGastos(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub ReporteSARToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteSARToolStripMenuItem.Click
        ' Both dates of the period are passed with the session's role and ID.
        informeDelPeriodo(Sub(desde, hasta) oLoans.ReporteSAR(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub ReporteTrimestralSARToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteTrimestralSARToolStripMenuItem.Click
        ' A single date, chosen under the heading "Trimestre de ", is all the quarterly report
        ' receives.
        informeDeLaFecha("Trimestre de ", Sub(fecha) oLoans.ReporteTrimestralSAR(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

#End Region

#Region "Reportes: préstamos"

    Private Sub PrestamosPorMesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestamosPorMesToolStripMenuItem.Click
        ' A period request with the session scope; no branch or employee is asked for.
        informeDelPeriodo(Sub(desde, hasta) oLoans.reportePrestamosPorMes(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub PrestamosSaldadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestamosSaldadosToolStripMenuItem.Click
        ' Todas las sucursales (0); Saldados > Generales da sólo la del empleado.
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDePrestamosSaldados(desde, hasta, 0, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub ActivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivosToolStripMenuItem.Click
        ' The active-loan breakdown over the chosen period, with the session scope.
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDePrestamosActivos(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub PorSucursalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorSucursalesToolStripMenuItem.Click
        ' No branch code is asked for; the session's role and ID are passed.
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDePrestamosPorSucursales(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub PorEncargadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorEncargadoToolStripMenuItem.Click
        ' Last argument False; the Encargado item below makes the same call with True.
        informeDelPeriodoPorEmpleado(Sub(desde, hasta, empleadoID, nombre) oLoans.DesgloseDePrestamosPorEncargado(desde, hasta, nombre, oConfig.curEmpleadoCargo, empleadoID, False))
    End Sub

    Private Sub EncargadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncargadoToolStripMenuItem.Click
        ' Los préstamos que gestiona el empleado de la sesión.
        informeDelPeriodo(Sub(desde, hasta) oLoans.DesgloseDePrestamosPorEncargado(desde, hasta, Nothing, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, False))
    End Sub

    Private Sub EncargadoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EncargadoToolStripMenuItem1.Click
        ' Identical to Por Encargado except for the final True.
        informeDelPeriodoPorEmpleado(Sub(desde, hasta, empleadoID, nombre) oLoans.DesgloseDePrestamosPorEncargado(desde, hasta, nombre, oConfig.curEmpleadoCargo, empleadoID, True))
    End Sub

    Private Sub GeneralesToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles GeneralesToolStripMenuItem2.Click
        ' Todos los préstamos vivos en el período, de la sucursal del empleado.
        informeDelPeriodo(Sub(desde, hasta) oLoans.reporteDesglosePrestamosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General))
    End Sub

    Private Sub SucursalesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SucursalesToolStripMenuItem1.Click
        informeDelPeriodo(Sub(desde, hasta)
                              Dim codigo As String = Nothing
                              ' The same cut report as Generales, plus the branch code that was
                              ' typed in.
                              If pedirSucursal(codigo) Then oLoans.reporteDesglosePrestamosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General, codigo)
                          End Sub)
    End Sub

    Private Sub EncargadoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles EncargadoToolStripMenuItem2.Click
        ' The individual kind takes the chosen employee's ID and name, with Nothing for the branch
        ' code.
        informeDelPeriodoPorEmpleado(Sub(desde, hasta, empleadoID, nombre) oLoans.reporteDesglosePrestamosAlCorte(desde, hasta, oConfig.curEmpleadoCargo, empleadoID, reportesDeCobros.individual, TipoDeCuenta.General, Nothing, nombre))
    End Sub

    Private Sub HistorialDeCreditoCortoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HistorialDeCréditoCortoToolStripMenuItem.Click
        ' Only the client ID is passed; no date or session scope goes with it.
        informeDelCliente(Sub(clienteID) oLoans.HistorialDeCreditoCorto(clienteID))
    End Sub

    Private Sub reportarDataCredito_Click(sender As Object, e As EventArgs) Handles reportarDataCredito.Click
        ' No prompt; scoped by the session's role and ID.
        conAviso(Sub() oLoans.reporteDataCredito(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        ' Nothing for the branch and False; the two handlers below change one argument each.
        conAviso(Sub() oLoans.ReporteDeGarantias(Nothing, False))
    End Sub

    Private Sub PorSucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorSucursalToolStripMenuItem.Click
        conAviso(Sub()
                     Dim codigo As String = Nothing
                     ' With the branch code typed in, "000" excluded.
                     If pedirSucursal(codigo) Then oLoans.ReporteDeGarantias(codigo, False)
                 End Sub)
    End Sub

    Private Sub PerfilesYGarantiasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PerfilesYGarantíasToolStripMenuItem.Click
        ' Nothing for the branch and True.
        conAviso(Sub() oLoans.ReporteDeGarantias(Nothing, True))
    End Sub

#End Region

#Region "Reportes: desgloses en Excel (CSV)"

    Private Sub SaldosCorrientesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SaldosCorrientesToolStripMenuItem1.Click
        ' As of today's date, with no calendar.
        conAviso(Sub() oLoans.SaldosCorrientesExcel(oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub SaldosCorrientesHastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldosCorrientesHastaToolStripMenuItem.Click
        ' The same export as of a date that is asked for.
        informeDeLaFecha("Hasta ", Sub(fecha) oLoans.SaldosCorrientesExcel(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub EstadosAlCorteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadosAlCorteToolStripMenuItem.Click
        ' The period and the session scope are passed to the export.
        informeDelPeriodo(Sub(desde, hasta) oLoans.EstadosAlCorteExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub MontosAlCorteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MontosAlCorteToolStripMenuItem.Click
        informeDelPeriodo(Sub(desde, hasta) oLoans.MontosAlCorteExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub SaldosAcumuladosAlCorteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldosAcumuladosAlCorteToolStripMenuItem.Click
        ' The period and the session scope again, for the accumulated balances.
        informeDelPeriodo(Sub(desde, hasta) oLoans.SaldosAcumuladosAlCorteExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub RelacionDePerfilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaciónDePerfilesToolStripMenuItem.Click
        ' False here; the item below passes True to the same export.
        conAviso(Sub() oLoans.RelacionDePerfilesExcel(False, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub RelacionDePerfilesYCapitalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaciónDePerfilesYCapitalToolStripMenuItem.Click
        ' Same export with True as its first argument.
        conAviso(Sub() oLoans.RelacionDePerfilesExcel(True, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub RelacionDeValoresDeCuotasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaciónDeValoresDeCuotasToolStripMenuItem.Click
        ' No prompt; the session's role and ID only.
        conAviso(Sub() oLoans.RelacionDeValoresDeCuotasExcel(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub SaldosProyectadosPorPagosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldosProyectadosPorPagosToolStripMenuItem.Click
        ' No prompt; the session's role and ID only.
        conAviso(Sub() oLoans.SaldosProyectadosPorPagosExcel(oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub InformeTrimestralPRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeTrimestralPRToolStripMenuItem.Click
        ' A single date, chosen under "Trimestre de ".
        informeDeLaFecha("Trimestre de ", Sub(fecha) oLoans.InformeTrimestralPR(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

    Private Sub RecapitulationOfContractsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecapitulationOfContractsToolStripMenuItem.Click
        ' The period and the session scope are passed to the recap export.
        informeDelPeriodo(Sub(desde, hasta) oLoans.RecapitulacionDeContratosExcel(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID))
    End Sub

#End Region

#Region "Reportes: cuentas y contabilidad"

    Private Sub BalancesCorrietnesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalancesCorrietnesToolStripMenuItem.Click
        ' Balances at today's date for the cobrables kind, with no prompt.
        conAviso(Sub() oLoans.reporteBalancesDeCuentas(oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General))
    End Sub

    Private Sub BalancesEnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalancesEnToolStripMenuItem.Click
        ' The same balances at a date chosen under "Balances en ".
        informeDeLaFecha("Balances en ", Sub(fecha) oLoans.reporteBalancesDeCuentas(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General))
    End Sub

    Private Sub BalancesCorrientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalancesCorrientesToolStripMenuItem.Click
        conAviso(Sub()
                     Dim codigo As String = Nothing
                     ' Today's balances for one branch. Only the branch code is asked for, with no
                     ' date.
                     If pedirSucursal(codigo) Then oLoans.reporteBalancesDeCuentas(oLoans.currentDate.Date, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General, codigo)
                 End Sub)
    End Sub

    Private Sub BalancesEnToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BalancesEnToolStripMenuItem1.Click
        ' The date is asked first and then the branch. Cancelling either one skips the report.
        informeDeLaFecha("Balances en ", Sub(fecha)
                                             Dim codigo As String = Nothing
                                             If pedirSucursal(codigo) Then oLoans.reporteBalancesDeCuentas(fecha, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, TipoDeCuenta.General, codigo)
                                         End Sub)
    End Sub

    Private Sub TransaccionesDesglosadasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransaccionesDesglosadasToolStripMenuItem.Click
        ' Detailed transactions for the period, cobrables kind, General accounts.
        informeDelPeriodo(Sub(desde, hasta) oLoans.reporteTransacciones(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General))
    End Sub

    Private Sub TransaccionesResumidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransaccionesResumidasToolStripMenuItem.Click
        ' The other transaction report, with the same arguments as the one above.
        informeDelPeriodo(Sub(desde, hasta) oLoans.reporteDesglosadoDeTransacciones(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General))
    End Sub

    Private Sub EntradasDesglosadasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EntradasDesglosadasToolStripMenuItem.Click
        ' Only the two dates are passed, with no role or employee ID.
        informeDelPeriodo(Sub(desde, hasta) oLoans.reporteEntradasDeDiario(desde, hasta))
    End Sub

    Private Sub CatalogoDeCuentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CatálogoDeCuentasToolStripMenuItem.Click
        ' Only the date is passed, with no role or employee ID.
        informeDeLaFecha("Hasta ", Sub(fecha) oLoans.reporteCatalogoDeCuentas(fecha))
    End Sub

#End Region

End Class
