' Menu handlers on the main loan form that collect a date range, and for some reports a branch
' code or an employee, then ask oLoans to build transaction and account reports. Each flow shows
' one frmCalendar twice, first headed "Desde " and then with setHasta set and headed "Hasta ", and
' reads each pick back from the shared oConfig (selectedaDate and selectedDate), keeping
' oLoans.currentDate when nothing was picked. Cancelling any dialog shows a message and ends the
' flow before a report runs. The account-type menus route through doCuentaGeneral,
' doSucursalesCuentas and doEmpleadosCuentas, which differ in the extra selection they ask for and
' the reportesDeCobros scope they pass. Other handlers switch the form to loan screens, reload the
' accounts tab, or open the management-mode dialog and then reapply authorizations.
Imports coreTypes
Imports coreTech
Imports loanBase
Imports Config
Imports ProBase
Imports Documentos
Imports DocPortes
Imports System.Threading
Imports CoreDB
Imports CoreBase
Imports Debug

Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the general-account transactions report over a chosen date range, scoped as
    ''' reportesDeCobros.cobrables for the signed-in employee (oConfig.curEmpleadoCargo and
    ''' curEmpleadoID).
    ''' </summary>
    Private Sub TransaccionesToolStripMenuItem_Click(sender As Object, _
                                                     e As EventArgs) _
                                Handles TransaccionesToolStripMenuItem.Click
        Try
            ' Both ends start as today's date with no time part, so if neither pick sets a date
            ' the report covers one day, from oLoans.currentDate.Date to the same date.
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            ' Using disposes the calendar on every exit path, including the early Returns after a
            ' cancel and any exception caught below.
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            ' Places the calendar at the point returned by getcurPoint before it is shown.
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            ' The heading text lives on the shared oConfig rather than on the calendar, so it is
            ' cleared after the second pick; otherwise the next calendar opened anywhere would
            ' still show "Hasta ".
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            ' The calendar reports its result through oConfig instead of a return value;
            ' selectedaDate says whether selectedDate holds a fresh pick, and when it is False
            ' elDate keeps today's date.
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            ' The same calendar instance is shown a second time; setHasta switches it to picking
            ' the end of the range.
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""
            ' Repaints the form once the modal calendar has closed, before the report work begins.
            Call Me.Refresh()
            oLoans.reporteTransacciones(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
            End Using
        Catch ex As Exception
            ' Any failure, including one raised while building the report, is logged and not
            ' rethrown, so the click never propagates an exception.
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Branch-scoped version of the transactions report: after the two dates it asks for a branch
    ''' code and passes it with scope reportesDeCobros.sucursal.
    ''' </summary>
    Private Sub TransaccionesToolStripMenuItem1_Click(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) _
                                                      Handles TransaccionesToolStripMenuItem1.Click
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            ' The input form sits in a nested Using, so it is disposed as well when a date dialog
            ' is cancelled before it is ever shown.
            Using oInp As New frmInput
            ' idSucursal only receives the TryParse result for validation; the report is given the
            ' raw text, not this number.
            Dim idSucursal As Integer = 0

            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""

            ' Reuses the generic input dialog, relabelling its amount field to ask for the branch
            ' code.
            oInp.lblMonto.Text = "SucursalID"
            oInp.Owner = Me
            oInp.ShowDialog()
            If (oInp.operacioCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada.")
                Return
            End If

            ' In VB, comparing a String with Nothing treats Nothing as an empty string, so an
            ' empty box also falls through to the last Else and throws.
            If oInp.txtMonto.Text <> Nothing Then
                ' Accepts exactly three characters that parse as an Integer: "015" passes with
                ' idSucursal = 15, "15" fails on length and "A15" fails on the parse; a signed
                ' value such as "-15" also has three characters and parses.
                If oInp.txtMonto.Text.Length = 3 Then
                    If Integer.TryParse(oInp.txtMonto.Text, idSucursal) = False Then
                        ' Each of the three throws lands in the Catch below, which logs the
                        ' message through debugg.debugLog; the report is skipped.
                        Throw New Exception("Favor de revisar el código de la Sucursal.")
                    End If
                Else
                    Throw New Exception("Favor de revisar el código de la Sucursal.")
                End If
            Else
                Throw New Exception("Favor de revisar el código de la Sucursal.")
            End If

            Call Me.Refresh()
            ' Passes the text as typed, so "015" reaches the report with its leading zero,
            ' together with the general account type.
            oLoans.reporteTransacciones(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, _
                                        TipoDeCuenta.General, oInp.txtMonto.Text)
            End Using
            End Using
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Employee-scoped transactions report: the two dates are picked first, then an employee is
    ''' chosen from a list, and the report runs for that employee's ID instead of the signed-in one.
    ''' </summary>
    Private Sub TransaccionesToolStripMenuItem2_Click(ByVal sender As System.Object,
                                                      ByVal e As System.EventArgs) _
                                                      Handles TransaccionesToolStripMenuItem2.Click
        ' Both dialogs are declared outside the Try so the Finally block can dispose whichever of
        ' them was created, even if a later constructor throws.
        Dim oSelectedEmpleado As frmItemList = Nothing
        Dim oCal As frmCalendar = Nothing
        Try
            Dim unDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date


            ' The employee list is built from oLoans.coreDataCopy with loadingOption.empleado
            ' before the calendar opens, so it exists even when a date pick is cancelled; Finally
            ' disposes it in that case too.
            oSelectedEmpleado = New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.empleado)

            oCal = New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then unDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""

            ' Repaints after the calendar closes and before the employee list opens over the form.
            Call Me.Refresh()

            ' Owner ties the list dialog to this form so it stays in front of it while modal.
            oSelectedEmpleado.Owner = Me
            oSelectedEmpleado.ShowDialog()
            If (oSelectedEmpleado.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada.")
                Return
            End If

            'EMPLEADOS
            If oSelectedEmpleado.individualID <> Nothing Then

                ' The report only runs when the list produced an individualID that differs from
                ' Nothing; paraGerente is a form field set True here and nothing in this method
                ' resets it.
                paraGerente = True
                ' The selected employee's ID, converted with CInt, replaces curEmpleadoID; the two
                ' empty argument slots leave those optional parameters at their defaults, and the
                ' employee's name goes in the next position.
                oLoans.reporteTransacciones(unDate, hastaDate, _
                                 oConfig.curEmpleadoCargo, CInt(oSelectedEmpleado.individualID), reportesDeCobros.individual, _
                                 TipoDeCuenta.General, , , CStr(oSelectedEmpleado.individualName))
            End If

        Catch ex As Exception
            ' Logs the failure; the Finally block still disposes both dialogs afterwards.
            debugg.debugLog(ex)
        Finally
            If oSelectedEmpleado IsNot Nothing Then oSelectedEmpleado.Dispose()
            If oCal IsNot Nothing Then oCal.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same cobrables general-account report as the first Transacciones handler, through
    ''' the same two-step date pick.
    ''' </summary>
    Private Sub EnCuentasToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""
            Call Me.Refresh()
            oLoans.reporteTransacciones(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
            End Using

        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub cBoxCuentasGeneral_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Shared by the account-type menus: the same two-date pick, then the cobrables report for the
    ''' signed-in employee restricted to elTipoDeCuenta, for example TipoDeCuenta.Ahorros from the
    ''' Ahorros menu.
    ''' </summary>
    Private Sub doCuentaGeneral(elTipoDeCuenta As TipoDeCuenta)
        ' Disposed in Finally instead of a Using block; the IsNot Nothing check covers a
        ' constructor that threw before the assignment.
        Dim oCal As frmCalendar = Nothing
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date


            ' Unlike the employee flows, only the calendar is created here, since no further
            ' selection is needed.
            oCal = New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""

            ' The caller's account type replaces TipoDeCuenta.General; the scope and employee stay
            ' those of the signed-in user.
            oLoans.reporteTransacciones(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, _
                                        reportesDeCobros.cobrables, elTipoDeCuenta)

        Catch ex As Exception
            ' Failures are logged here and not rethrown, so the callers' own Try blocks normally
            ' receive no exception.
            Call debugg.debugLog(ex)
        Finally
            If oCal IsNot Nothing Then oCal.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Branch flow parameterised by account type: the two dates, then a three-character branch code
    ''' validated the same way as in the branch transactions handler, then the sucursal-scoped
    ''' report for cTipoDeCuenta.
    ''' </summary>
    Private Sub doSucursalesCuentas(cTipoDeCuenta As TipoDeCuenta)
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            Using oInp As New frmInput
            Dim idSucursal As Integer = 0

            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""

            ' The branch code is asked for only after both dates are chosen; cancelling here also
            ' ends the flow with no report.
            oInp.lblMonto.Text = "SucursalID"
            oInp.Owner = Me
            oInp.ShowDialog()
            If (oInp.operacioCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada.")
                Return
            End If

            If oInp.txtMonto.Text <> Nothing Then
                ' Same rule as before: "007" is accepted and sent on as "007", while "7" or "0071"
                ' throws and is only logged.
                If oInp.txtMonto.Text.Length = 3 Then
                    If Integer.TryParse(oInp.txtMonto.Text, idSucursal) = False Then
                        Throw New Exception("Favor de revisar el código de la Sucursal.")
                    End If
                Else
                    Throw New Exception("Favor de revisar el código de la Sucursal.")
                End If
            Else
                Throw New Exception("Favor de revisar el código de la Sucursal.")
            End If

            Call Me.Refresh()
            ' The only difference from the menu-level branch handler is the account type passed in
            ' place of TipoDeCuenta.General.
            oLoans.reporteTransacciones(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.sucursal, _
                                        cTipoDeCuenta, oInp.txtMonto.Text)
            End Using
            End Using
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Employee flow parameterised by account type: dates first, then the employee list, then the
    ''' individual-scoped report for cTipoDeCuenta.
    ''' </summary>
    Private Sub doEmpleadosCuentas(cTipoDeCuenta As TipoDeCuenta)
        Dim oSelectedEmpleado As frmItemList = Nothing
        Dim oCal As frmCalendar = Nothing
        Try
            Dim unDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date

            ' Created before the calendar for the same reason as in the employee transactions
            ' handler, and likewise released in Finally.
            oSelectedEmpleado = New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.empleado)
            oCal = New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then unDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""

            ' Repaints after the date dialogs and before the employee list is shown.
            Call Me.Refresh()

            oSelectedEmpleado.Owner = Me
            oSelectedEmpleado.ShowDialog()
            If (oSelectedEmpleado.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada.")
                Return
            End If

            'EMPLEADOS
            If oSelectedEmpleado.individualID <> Nothing Then

                ' Requires an individualID not equal to Nothing; paraGerente is set True before
                ' the report and is left True.
                paraGerente = True
                ' The empty argument slots keep the defaults of the two optional parameters that
                ' come before the employee name.
                oLoans.reporteTransacciones(unDate, hastaDate, _
                                 oConfig.curEmpleadoCargo, CInt(oSelectedEmpleado.individualID), reportesDeCobros.individual, _
                                  cTipoDeCuenta, , , CStr(oSelectedEmpleado.individualName))
            End If
        Catch ex As Exception
            ' Logged only; Finally then disposes both dialogs whatever happened.
            debugg.debugLog(ex)
        Finally
            If oSelectedEmpleado IsNot Nothing Then oSelectedEmpleado.Dispose()
            If oCal IsNot Nothing Then oCal.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Ahorros menu entry: runs the general-account flow for TipoDeCuenta.Ahorros; anything that
    ''' escapes doCuentaGeneral is dropped by the empty Catch without logging.
    ''' </summary>
    Private Sub AhorrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AhorrosToolStripMenuItem.Click
        Try
            Call doCuentaGeneral(TipoDeCuenta.Ahorros)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Socio menu entry for the same general-account flow with TipoDeCuenta.Socio.
    ''' </summary>
    Private Sub SociosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SociosToolStripMenuItem.Click
        Try
            Call doCuentaGeneral(TipoDeCuenta.Socio)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Corriente menu entry for the general-account flow.
    ''' </summary>
    Private Sub CorrienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CorrienteToolStripMenuItem.Click
        Try
            Call doCuentaGeneral(TipoDeCuenta.Corriente)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Certificate menu entry for the general-account flow with TipoDeCuenta.Certificado.
    ''' </summary>
    Private Sub CertificadoDeDepósitosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificadoDeDepósitosToolStripMenuItem.Click
        Try
            Call doCuentaGeneral(TipoDeCuenta.Certificado)
        Catch ex As Exception

        End Try
    End Sub

    'SUCURSALES
    Private Sub SucursalSocio_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) _
                                     Handles SucursalSocio.Click
        ' Branch report for Socio accounts; doSucursalesCuentas logs its own failures, and the
        ' empty Catch drops anything else.
        Try
            Call doSucursalesCuentas(TipoDeCuenta.Socio)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub SucursalAhorros_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                       Handles SucursalAhorros.Click
        Try
            ' Branch report for Ahorros accounts.
            Call doSucursalesCuentas(TipoDeCuenta.Ahorros)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SucursalCorriente_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                         Handles SucursalCorriente.Click
        Try
            ' Branch report for Corriente accounts.
            Call doSucursalesCuentas(TipoDeCuenta.Corriente)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SucursalCertificado_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                           Handles SucursalCertificado.Click
        Try
            ' Branch report for Certificado accounts.
            Call doSucursalesCuentas(TipoDeCuenta.Certificado)
        Catch ex As Exception

        End Try
    End Sub


    'CAJEROS
    'SOCIOS
    Private Sub CajeroSocio_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                   Handles CajeroSocio.Click
        ' Per-employee report for Socio accounts through doEmpleadosCuentas; an escaping exception
        ' is dropped by the empty Catch.
        Try
            Call doEmpleadosCuentas(TipoDeCuenta.Socio)
        Catch ex As Exception

        End Try
    End Sub
    'AHORROS
    Private Sub CajeroAhorros_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) _
                                     Handles CajeroAhorros.Click
        Try
            ' Per-employee report for Ahorros accounts.
            Call doEmpleadosCuentas(TipoDeCuenta.Ahorros)
        Catch ex As Exception

        End Try
    End Sub
    'CORRIENTE
    Private Sub CajeroCorriente_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                       Handles CajeroCorriente.Click
        Try
            ' Per-employee report for Corriente accounts.
            Call doEmpleadosCuentas(TipoDeCuenta.Corriente)
        Catch ex As Exception

        End Try
    End Sub
    'CERTIFICADOS
    Private Sub CajeroCertificado_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                         Handles CajeroCertificado.Click
        Try
            ' Per-employee report for Certificado accounts.
            Call doEmpleadosCuentas(TipoDeCuenta.Certificado)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Asks whether a new client record should be created for the loan; Yes goes to the new-client
    ''' screen, No goes straight to the add-loan screen.
    ''' </summary>
    Private Sub AgregarPréstamoToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles AgregarPréstamoToolStripMenuItem.Click
        Try
            ' The prompt uses curConf.curConsumidor as the client noun in the question text.
            If MsgBox("¿Desea agregar un nuevo " & curConf.curConsumidor & " para gestionar este nuevo préstamo?", vbYesNo) = vbYes Then
                ' The ManageLoan flag is set before the screen switch, and Return keeps
                ' switchToAgregarNuevoPrestamo from also running on the Yes path.
                ManageLoan.continuarPrestamo = True
                Call switchToNuevoCliente(False)
                Return
            End If

            Call switchToAgregarNuevoPrestamo()

        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub ManejarPréstamoToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles ManejarPréstamoToolStripMenuItem.Click
        Try
            ' Switches to loan management, passing the signed-in employee's office ID from
            ' oConfig.curEmpleadoOficinaID.
            Call switchToManejarPrestamos(oConfig.curEmpleadoOficinaID)
            Return

        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub TabCuentas_Enter(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles TabCuentas.Enter
        Try
            If oLoans.spCuentasTA.spCuentas().Count > 0 Then oCuentasControl.loadCuentas(estadoDeCuenta.todos, apartaciones.todas)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Breakdown version of the transactions report: same date pick and cobrables scope, but calls
    ''' reporteDesglosadoDeTransacciones.
    ''' </summary>
    Private Sub TransaccionesToolStripMenuItem3_Click(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) _
                                                      Handles TransaccionesToolStripMenuItem3.Click
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""
            Call Me.Refresh()
            ' Arguments match the plain transactions report; only the report method differs.
            oLoans.reporteDesglosadoDeTransacciones(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
            End Using
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Per-account version of the transactions report over the chosen range, for the signed-in
    ''' employee and the general account type.
    ''' </summary>
    Private Sub CuentasToolStripMenuItem2_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                                Handles CuentasToolStripMenuItem2.Click
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""
            Call Me.Refresh()
            oLoans.reporteDeTransaccionesPorCuentas(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
            End Using
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Income breakdown at cut-off over the chosen date range, via reporteDesgloseIngresosAlCorte
    ''' with the same employee and cobrables scope.
    ''' </summary>
    Private Sub IngresosAlCorteToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles IngresosAlCorteToolStripMenuItem.Click
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""
            Call Me.Refresh()
            oLoans.reporteDesgloseIngresosAlCorte(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
            End Using

        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loan breakdown at cut-off over the chosen date range, via reporteDesglosePrestamosAlCorte
    ''' with the same arguments as the income version.
    ''' </summary>
    Private Sub PréstamosAlCorteToolStripMenuItem_Click(ByVal sender As System.Object,
                                                        ByVal e As System.EventArgs) _
                                                        Handles PréstamosAlCorteToolStripMenuItem.Click
        Try
            Dim elDate As Date = oLoans.currentDate.Date
            Dim hastaDate As Date = oLoans.currentDate.Date
            Using oCal As New frmCalendar(oConfig, oLoans.currentTime)
            oCal.Top = getcurPoint.Y
            oCal.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then elDate = oConfig.selectedDate
            oConfig.calendarTopText = "Hasta "
            oCal.setHasta = True
            oCal.ShowDialog()
            If (oCal.operacionCancelada) Then
                Call debugg.handleMessage("La operación ha sido cancelada")
                Return
            End If
            If oConfig.selectedaDate = True Then hastaDate = oConfig.selectedDate
            oConfig.calendarTopText = ""

            Call Me.Refresh()
            oLoans.reporteDesglosePrestamosAlCorte(elDate, hastaDate, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID, reportesDeCobros.cobrables, TipoDeCuenta.General)
            End Using

        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the management-mode dialog modally and, once it closes, reapplies the form's
    ''' authorizations.
    ''' </summary>
    Private Sub ModoDeGestionToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) _
                                                     Handles ModoDeGestionToolStripMenuItem.Click
        Try
            ' The dialog receives this form both in its constructor and as Owner; it is not
            ' disposed here after ShowDialog returns.
            Dim oModoDeGestion As New ProBase.frmModoGestionPres(Me)
            oModoDeGestion.Owner = Me
            oModoDeGestion.ShowDialog()

            ' ImplementarAutorizaciones runs once the mode dialog is closed, on the UI thread,
            ' because it sets Enabled and Visible on the form's controls.
            ImplementarAutorizaciones()

        Catch ex As Exception
            ' Logging here also passes curConf.developingMachine to debugg.debugLog, unlike the
            ' other handlers in this file.
            debugg.debugLog(ex, curConf.developingMachine)
        End Try
    End Sub

End Class
