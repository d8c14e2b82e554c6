' Handles the context-menu actions of the loan list in LoanControl: approving a loan, approving
' and disbursing it in one step, disbursing an already approved loan, declining it, and opening
' views tied to the loan's second co-debtor. Each state-changing handler looks up the focused list
' item in curPrestamosTable and stores it in the shared curPrestamoRow field. It then sets the
' row's state, stage and dates, saves it through spPrestamosTA, emails employees and opens a
' prefilled note form with the same summary. The two disbursing handlers also generate loan and
' insurance installments and a journal entry, and after their main Try they post the approved
' amount to an accounting account when the parameters enable it. The co-debtor handlers share one
' guard sequence: a single focused loan whose PrestamoGID parses to an integer that has client
' records.
Imports coreTypes
Imports loanBase
Imports CoreBase
Imports Config
Imports Debug.debugg
Imports System.Threading
Imports CoreDB.prestamosDS
Imports CoreDB.segurosDS
Imports CoreDB.ClientesDS
Imports CoreDB.prestamosConstanciaDS
Imports CoreDB.facturasDS
Imports CoreDB.credPolizasDS
Imports DocPortes.CartasPoderes
Imports DocPortes.Cartas
Imports CoreDB.catalogoContableDS
Imports CoreDB.errorReportesDS


Partial Public Class LoanControl
    Inherits coreCredits



    ''' <summary>
    ''' Approves the focused loan without disbursing it. It sets the disbursement dates according to
    ''' the Load_Fecha_Desembolsos parameter, marks the row with state 1 (the value
    ''' DesembolsarToolStripMenuItem_Click later requires), saves it and notifies the loan's
    ''' EmpleadoID. Any exception is logged with display enabled and the handler ends, so a failure
    ''' after Update leaves the row saved with the email or note skipped.
    ''' </summary>
    Private Sub AprobarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AprobarToolStripMenuItem.Click

        'Aqui Aprobamos el prestamo
        Dim tipoDeFechaDeDesembolsos As fechaDeDesembolsos = 0
        Try
            ' Runs before the row is touched, so an exception thrown here reaches the Catch with
            ' nothing changed or saved.
            PTent.oPlanControl.checkMaxLoans()
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' The local value 0 is handed in together with the parameter key and the result
            ' replaces it; the Select below acts on 2, 1 and 0 and leaves the dates untouched for
            ' any other value.
            tipoDeFechaDeDesembolsos = PTent.oLoans.downloadParametro(Parametros.Load_Fecha_Desembolsos, tipoDeFechaDeDesembolsos)


            Select Case tipoDeFechaDeDesembolsos

                ' Mode 2 stamps both the incurrence start and the loan date with the system's
                ' current date, without adjustment.
                Case 2
                    curPrestamoRow.FechaInicioDeIncurrimiento = PTent.oLoans.currentDate

                    'Si estamos desembolsando los intereses usamos el FechaInicioIncurrimiento
                    curPrestamoRow.Fecha = PTent.oLoans.currentDate
                ' Mode 1 lets the user pick the date in a calendar dialog placed at the
                ' coordinates from PTent.getcurPoint; the resulting date goes through
                ' curConf.startDate before being stored.
                Case 1
                    Dim curNow As DateTime = PTent.oLoans.currentDate.Date
                    Dim showCal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
                    showCal.Top = PTent.getcurPoint().Y
                    showCal.Left = PTent.getcurPoint().X

                    showCal.ShowDialog()

                    ' Cancelling leaves before any field is assigned or saved, so the loan keeps
                    ' its previous state and dates.
                    If showCal.operacionCancelada Then
                        handleMessage("La operación ha sido cancelada")
                        Exit Sub
                    End If

                    ' If oConfig.selectedaDate is False, curNow keeps today's date part and the
                    ' loan starts from curConf.startDate of today.
                    If PTent.oConfig.selectedaDate Then
                        curNow = PTent.oConfig.selectedDate
                    End If
                    curPrestamoRow.Fecha = curConf.startDate(curNow)
                    ' Incurrence starts on the same adjusted date as the loan, unlike mode 2,
                    ' where both get the raw current date.
                    curPrestamoRow.FechaInicioDeIncurrimiento = curPrestamoRow.Fecha
                ' Mode 0 keeps whatever Fecha and FechaInicioDeIncurrimiento the row already
                ' holds.
                Case 0
            End Select

            curPrestamoRow.Estado = 1
            curPrestamoRow.EstadoModificado = PTent.oLoans.currentDate
            ' Saved before the message is built, so the approval persists even if the email or
            ' note dialog fails afterwards.
            PTent.oLoans.spPrestamosTA.Update(curPrestamoRow)

            ' The status text doubles as the first line of the email body below.
            PTent.statusText.Text = "El Préstamo " & curPrestamoRow.PrestamoID & " ha sido aprobado."

            Dim mniBody As String = Nothing
            ' The body is HTML joined with <br>; the same text later seeds the note form with each
            ' <br> turned into a line break. For example, an approved amount of 1500 appears as
            ' the FormatCurrency output of 1500 under the current culture.
            mniBody = "Saludos,<br><br>" & PTent.statusText.Text & "<br><br>Detalles de Aprobación: <br><br>"
            mniBody += curConf.curConsumidor & ": " & PTent.oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) & "<br>"
            mniBody += "Monto: " & FormatCurrency(curPrestamoRow.MontoAprobado) & "<br>"
            mniBody += "Cuotas: " & curPrestamoRow.CantidadDeCuotas & "<br>"
            mniBody += "Interés: " & oConfig.smoothDecimals(curPrestamoRow.Interes) & "% Mensual<br>"
            mniBody += "Monto Por Pagos: " & FormatCurrency(curPrestamoRow.MontoPorPagos) & "<br>"


            ' Only the loan's EmpleadoID is notified on approval, while the disbursing handlers
            ' mail DirectorID and EmitidoPorEID instead.
            PTent.oLoans.emailEmpleado(curPrestamoRow.EmpleadoID, mniBody, "Préstamo Aprobado")
            Dim addNota As New frmAnotaciones
            ' notasMode binds the note to this loan, its client and the logged-in employee before
            ' the text box is filled, so the modal dialog lets the user edit and keep the summary
            ' as a note on the loan.
            addNota.notasMode(curPrestamoRow.PrestamoID,
                             curPrestamoRow.ClienteID, PTent.oConfig.curEmpleadoID, 0, PTent)
            addNota.txtNotas.Text = mniBody.Replace("<br>", vbNewLine)
            addNota.ShowDialog()

        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Approves and disburses in one step. Dates are set as in the approval handler, the row gets
    ''' state 53 and stage 1, and installments, insurance installments and the disbursement journal
    ''' entry are created from it. The desembolsado flag splits failures: an exception before it is
    ''' set ends the handler, while one in the email or note stage still lets the accounting post
    ''' and the list removal run.
    ''' </summary>
    Private Sub AprobarYDesembolsarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AprobarYDesembolsarToolStripMenuItem.Click

        'Aqui Aprobamos el prestamo
        Dim tipoDeFechaDeDesembolsos As fechaDeDesembolsos = 0
        Dim desembolsado As Boolean = False
        Try
            PTent.oPlanControl.checkMaxLoans()
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            tipoDeFechaDeDesembolsos = PTent.oLoans.downloadParametro(Parametros.Load_Fecha_Desembolsos, tipoDeFechaDeDesembolsos)


            Select Case tipoDeFechaDeDesembolsos

                Case 2
                    curPrestamoRow.FechaInicioDeIncurrimiento = PTent.oLoans.currentDate
                    curPrestamoRow.Fecha = PTent.oLoans.currentDate
                Case 1
                    Dim curNow As DateTime = PTent.oLoans.currentDate.Date
                    Dim showCal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
                    showCal.Top = PTent.getcurPoint().Y
                    showCal.Left = PTent.getcurPoint().X

                    showCal.ShowDialog()

                    If showCal.operacionCancelada Then
                        handleMessage("La operación ha sido cancelada")
                        Exit Sub
                    End If

                    If PTent.oConfig.selectedaDate Then
                        curNow = PTent.oConfig.selectedDate
                    End If
                    curPrestamoRow.Fecha = curConf.startDate(curNow)
                    curPrestamoRow.FechaInicioDeIncurrimiento = curPrestamoRow.Fecha
                Case 0
            End Select


            ' State 53 with stage 1 is the same pair DesembolsarToolStripMenuItem_Click writes, so
            ' both disbursing paths leave the loan in the same state.
            curPrestamoRow.Estado = 53
            curPrestamoRow.Etapa = 1
            ' Unlike the standalone disburse handler, the change date here is today rather than
            ' the loan date.
            curPrestamoRow.EstadoModificado = PTent.oLoans.currentDate
            ' Saving first means the installments generated next come from a row whose dates and
            ' state are already stored.
            PTent.oLoans.spPrestamosTA.Update(curPrestamoRow)

            PTent.oLoans.createCuotas(curPrestamoRow, True)

            'Miramos si tiene seguro y procesamos sus cuotas
            If PTent.oLoans.spSegurosTA.spSegurosPrestamoIDCount(curPrestamoRow.PrestamoID) > 0 Then
                ' Only the first insurance row returned for the loan is processed; the shared
                ' spSegurosRow is cleared first, so a failed lookup leaves it Nothing rather than
                ' holding another loan's row.
                PTent.oLoans.spSegurosRow = Nothing
                PTent.oLoans.spSegurosRow = PTent.oLoans.spSegurosTA.spSegurosPrestamoID(curPrestamoRow.PrestamoID)(0)
                ' Insurance installments start from the incurrence date set above and follow the
                ' loan's excluirDiasFestivos flag.
                PTent.oLoans.ProcesarCuotasDeSeguros(PTent.oLoans.spSegurosRow, curPrestamoRow.FechaInicioDeIncurrimiento, True, 1, curPrestamoRow.excluirDiasFestivos)
            End If


            ' The journal entry is the last step before the flag; if it throws, desembolsado stays
            ' False and the Catch ends the handler before the accounting post and the list
            ' removal.
            PTent.oLoans.RegistrarEntradaDeDiarioDeDesembolsoDePRestamo(curPrestamoRow, False)


            ' From here on a failure no longer blocks the accounting post below.
            desembolsado = True
            PTent.statusText.Text = "El Préstamo " & curPrestamoRow.PrestamoID & " ha sido aprobado y desembolsado."

            Dim mniBody As String = Nothing
            mniBody = "Saludos,<br><br>" & PTent.statusText.Text & "<br><br>Detalles: <br><br>"
            mniBody += curConf.curConsumidor & ": " & PTent.oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) & "<br>"
            mniBody += "Monto: " & FormatCurrency(curPrestamoRow.MontoAprobado) & "<br>"
            mniBody += "Cuotas: " & curPrestamoRow.CantidadDeCuotas & "<br>"
            mniBody += "Interés: " & oConfig.smoothDecimals(curPrestamoRow.Interes) & "% Mensual<br>"
            mniBody += "Monto Por Pagos: " & FormatCurrency(curPrestamoRow.MontoPorPagos) & "<br>"


            PTent.oLoans.emailEmpleado(curPrestamoRow.DirectorID, mniBody, "Préstamo Aprobado y Desembolsado")
            ' The director and the issuer get the same body; the 250 ms pause blocks the UI thread
            ' between the two sends.
            Thread.Sleep(250)
            PTent.oLoans.emailEmpleado(curPrestamoRow.EmitidoPorEID, mniBody, "Préstamo Aprobado y Desembolsado")

            Dim addNota As New frmAnotaciones
            addNota.notasMode(curPrestamoRow.PrestamoID,
                             curPrestamoRow.ClienteID, PTent.oConfig.curEmpleadoID, 0, PTent)
            addNota.txtNotas.Text = mniBody.Replace("<br>", vbNewLine)
            addNota.ShowDialog()

        Catch ex As Exception
            debugLog(ex, True, Nothing)
            ' Only failures before the flag stop here; a failure in the emails or note dialog
            ' falls through to accounting.
            If Not desembolsado Then Exit Sub
        End Try

        'Registrar Entrada de Diario del Desembolso
        Dim contabilidadCuenta As Integer = -5
        ' Accounting is on unless the Contabilidad_Usar parameter says otherwise. The account
        ' starts at -5, so without a configured account the check below fails. For example, a
        ' stored account of 0, or the default -5, shows the warning and posts nothing, while 12
        ' posts the approved amount.
        Dim usarContabilidad As Boolean = True
        Try
            usarContabilidad = PTent.oLoans.downloadParametro(Parametros.Contabilidad_Usar, usarContabilidad)
            If usarContabilidad Then
                contabilidadCuenta = PTent.oLoans.downloadParametro(Parametros.Contabilidad_Cuenta_Desembolsos, contabilidadCuenta)
                If contabilidadCuenta > 0 Then
                    ' The posting uses the approved amount, the logged-in employee, the loan date
                    ' chosen by the date mode and the loan currency.
                    PTent.oLoans.cargarTransaccion(contabilidadCuenta, curPrestamoRow.MontoAprobado, PTent.oConfig.curEmpleadoID, curPrestamoRow.Fecha, curPrestamoRow.Moneda)
                Else
                    handleMessage("Debe programar una cuenta para registrar los cobros en la contabilidad.")

                End If
            End If
        Catch ex As Exception
            ' Errors here are shown only when curConf.displayMessages is set, unlike the main
            ' block, which always displays them.
            debugLog(ex, curConf.displayMessages, Nothing)
        End Try

        'Remover de la lista
        removeFromPrestamoList(curPrestamoRow)

    End Sub

    ''' <summary>
    ''' Disburses a loan that was approved earlier; only a row with state 1 goes through, otherwise
    ''' the status bar says it is not approved yet and nothing changes. The dates, save,
    ''' installments, insurance, journal entry, notifications and accounting post follow the
    ''' approve-and-disburse handler, but the loan is not removed from the list afterwards.
    ''' </summary>
    Private Sub DesembolsarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesembolsarToolStripMenuItem.Click
        'Aqui Desembolsamos cuando los prestamos estan aprobados

        Dim tipoDeFechaDeDesembolsos As fechaDeDesembolsos = 0
        Dim desembolsado As Boolean = False
        Try
            PTent.oPlanControl.checkMaxLoans()
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            tipoDeFechaDeDesembolsos = PTent.oLoans.downloadParametro(Parametros.Load_Fecha_Desembolsos, tipoDeFechaDeDesembolsos)

            ' The check runs after the date mode is read but before the Select, so a loan that is
            ' not yet approved never opens the calendar.
            If curPrestamoRow.Estado = 1 Then

                Select Case tipoDeFechaDeDesembolsos

                    Case 2
                        curPrestamoRow.FechaInicioDeIncurrimiento = PTent.oLoans.currentDate
                        curPrestamoRow.Fecha = PTent.oLoans.currentDate
                    Case 1
                        Dim curNow As DateTime = PTent.oLoans.currentDate.Date
                        Dim showCal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
                        showCal.Top = PTent.getcurPoint().Y
                        showCal.Left = PTent.getcurPoint().X

                        showCal.ShowDialog()

                        If showCal.operacionCancelada Then
                            handleMessage("La operación ha sido cancelada")
                            Exit Sub
                        End If

                        If PTent.oConfig.selectedaDate Then
                            curNow = PTent.oConfig.selectedDate
                        End If
                        curPrestamoRow.Fecha = curConf.startDate(curNow)
                        curPrestamoRow.FechaInicioDeIncurrimiento = curPrestamoRow.Fecha
                    Case 0
                End Select

                curPrestamoRow.Estado = 53
                curPrestamoRow.Etapa = 1
                ' The change date copies the loan date: in mode 1 it is the calendar-derived start
                ' date, and in mode 0 it is whatever Fecha the row already had.
                curPrestamoRow.EstadoModificado = curPrestamoRow.Fecha


                PTent.oLoans.spPrestamosTA.Update(curPrestamoRow)

                PTent.oLoans.createCuotas(curPrestamoRow, True)

                'Miramos si tiene seguro y procesamos sus cuotas
                If PTent.oLoans.spSegurosTA.spSegurosPrestamoIDCount(curPrestamoRow.PrestamoID) > 0 Then
                    PTent.oLoans.spSegurosRow = Nothing
                    PTent.oLoans.spSegurosRow = PTent.oLoans.spSegurosTA.spSegurosPrestamoID(curPrestamoRow.PrestamoID)(0)
                    PTent.oLoans.ProcesarCuotasDeSeguros(PTent.oLoans.spSegurosRow, curPrestamoRow.FechaInicioDeIncurrimiento,
                                                   True, 1, curPrestamoRow.excluirDiasFestivos)
                End If
                PTent.oLoans.RegistrarEntradaDeDiarioDeDesembolsoDePRestamo(curPrestamoRow, False)


                desembolsado = True
                PTent.statusText.Text = "El Préstamo " & curPrestamoRow.PrestamoID & " ha sido desembolsado."
                Dim mniBody As String = Nothing
                mniBody = "Saludos,<br><br>" & PTent.statusText.Text & "<br><br>Detalles: <br><br>"
                mniBody += curConf.curConsumidor & ": " & PTent.oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) & "<br>"
                mniBody += "Monto: " & FormatCurrency(curPrestamoRow.MontoAprobado) & "<br>"
                mniBody += "Cuotas: " & curPrestamoRow.CantidadDeCuotas & "<br>"
                mniBody += "Interés: " & oConfig.smoothDecimals(curPrestamoRow.Interes) & "% Mensual<br>"
                mniBody += "Monto Por Pagos: " & FormatCurrency(curPrestamoRow.MontoPorPagos) & "<br>"


                PTent.oLoans.emailEmpleado(curPrestamoRow.DirectorID, mniBody, "Préstamo Desembolsado")
                Thread.Sleep(250)
                PTent.oLoans.emailEmpleado(curPrestamoRow.EmitidoPorEID, mniBody, "Préstamo Desembolsado")

                Dim addNota As New frmAnotaciones
                addNota.notasMode(curPrestamoRow.PrestamoID,
                                 curPrestamoRow.ClienteID, PTent.oConfig.curEmpleadoID, 0, PTent)
                addNota.txtNotas.Text = mniBody.Replace("<br>", vbNewLine)
                addNota.ShowDialog()

            Else
                ' Leaving here also skips the accounting block, so nothing is posted for an
                ' unapproved loan.
                PTent.statusText.Text = "El Préstamo " & curPrestamoRow.PrestamoID & " No ha sido aprobado todavía."
                Exit Sub
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
            ' A failure after the flag, such as in the emails or the note dialog, still lets the
            ' approved amount post to accounting.
            If Not desembolsado Then Exit Sub
        End Try

        'Registrar Entrada de Diario del Desembolso
        Dim contabilidadCuenta As Integer = -5
        Dim usarContabilidad As Boolean = True
        Try
            ' Reads the same two accounting parameters as the approve-and-disburse handler; the
            ' amount is posted on the loan date set by the date mode above.
            usarContabilidad = PTent.oLoans.downloadParametro(Parametros.Contabilidad_Usar, usarContabilidad)
            If usarContabilidad Then
                contabilidadCuenta = PTent.oLoans.downloadParametro(Parametros.Contabilidad_Cuenta_Desembolsos, contabilidadCuenta)
                If contabilidadCuenta > 0 Then
                    PTent.oLoans.cargarTransaccion(contabilidadCuenta, curPrestamoRow.MontoAprobado, PTent.oConfig.curEmpleadoID, curPrestamoRow.Fecha, curPrestamoRow.Moneda)
                Else
                    handleMessage("Debe programar una cuenta para registrar los cobros en la contabilidad.")

                End If
            End If
        Catch ex As Exception
            debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Declines the focused loan with state 54 and stage 0 and sets the change date to today. It
    ''' then emails the loan's EmpleadoID and opens a note form with the summary. No loan-limit
    ''' check or date mode is applied here.
    ''' </summary>
    Private Sub DeclinarToolStripMenuItem_Click( _
        ByVal sender As Object, ByVal e As System.EventArgs _
        ) Handles DeclinarToolStripMenuItem.Click

        'Aqui Declinamos el prestamo
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            curPrestamoRow.Estado = 54
            curPrestamoRow.Etapa = 0
            curPrestamoRow.EstadoModificado = PTent.oLoans.currentDate
            ' Saved before the message is built, so the decline persists even if the email or note
            ' dialog fails.
            PTent.oLoans.spPrestamosTA.Update(curPrestamoRow)


            PTent.statusText.Text = "El préstamo " & curPrestamoRow.PrestamoID & " ha sido declinado."


            Dim mniBody As String = Nothing
            mniBody = "Saludos,<br><br>" & PTent.statusText.Text & "<br><br>Detalles de Aprobación: <br><br>"
            mniBody += curConf.curConsumidor & ": " & PTent.oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) & "<br>"
            mniBody += "Monto: " & FormatCurrency(curPrestamoRow.MontoAprobado) & "<br>"
            mniBody += "Cuotas: " & curPrestamoRow.CantidadDeCuotas & "<br>"
            mniBody += "Interés: " & oConfig.smoothDecimals(curPrestamoRow.Interes) & "% Mensual<br>"
            mniBody += "Monto Por Pagos: " & FormatCurrency(curPrestamoRow.MontoPorPagos) & "<br>"


            PTent.oLoans.emailEmpleado(curPrestamoRow.EmpleadoID, mniBody, "Préstamo Declinado")

            Dim addNota As New frmAnotaciones
            addNota.notasMode(curPrestamoRow.PrestamoID,
                             curPrestamoRow.ClienteID, PTent.oConfig.curEmpleadoID, 0, PTent)
            addNota.txtNotas.Text = mniBody.Replace("<br>", vbNewLine)
            addNota.ShowDialog()


        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates the listing to prestamosEstatus with the declined state and the Declinados
    ''' section; errors are logged and shown.
    ''' </summary>
    Private Sub DeclinadosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeclinadosToolStripMenuItem.Click
        Try
            prestamosEstatus(estadoDePrestamo.Declinado, apartaciones.Declinados)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Calls downloadPrestamos with the pasadas section for the client whose ID is stored in the
    ''' focused loan's PrestamoGID, after confirming that this client has records.
    ''' </summary>
    Private Sub MostrarPréstamosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MostrarPréstamosToolStripMenuItem.Click

        Dim purchaseRow As spPrestamosRow = Nothing
        Dim curPrestamoGid As Integer = 0
        Try
            ' The guards run in order, first no focused item and then more than one selection;
            ' each ends with a message before the row lookup.
            If ListPrestamos.FocusedItem Is Nothing Then
                handleMessage("Debe seleccionar un Préstamo.")
                Exit Sub
            End If
            If ListPrestamos.SelectedItems.Count > 1 Then
                handleMessage("No se puede seleccionar más de un Préstamo para agregar copia de documento.")
                Exit Sub
            End If
            purchaseRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)

            ' Three nested checks all give the same "no second co-debtor" message: a null
            ' PrestamoGID, text that is not an Int32, and an ID with no client records. For
            ' example, "12a" fails TryParse and shows the message without a database query.
            If Not purchaseRow.IsPrestamoGIDNull Then
                If Int32.TryParse(purchaseRow.PrestamoGID, curPrestamoGid) Then
                    If PTent.oLoans.spClienteIDCount(curPrestamoGid) > 0 Then
                        downloadPrestamos(curPrestamoGid, apartaciones.pasadas, 0, True)
                    Else
                        handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If

            Else
                handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
            End If
        Catch ex As Exception
            debugLog(ex, curConf.displayMessages, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same guards and PrestamoGID checks as the previous handler, but a valid co-debtor
    ''' switches the parent to its client management view through switchToManejarCliente.
    ''' </summary>
    Private Sub MásInformaciónToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MásInformaciónToolStripMenuItem2.Click

        Dim purchaseRow As spPrestamosRow = Nothing
        Dim curPrestamoGid As Integer = 0
        Try
            If ListPrestamos.FocusedItem Is Nothing Then
                handleMessage("Debe seleccionar un Préstamo.")
                Exit Sub
            End If
            If ListPrestamos.SelectedItems.Count > 1 Then
                handleMessage("No se puede seleccionar más de un Préstamo para agregar copia de documento.")
                Exit Sub
            End If
            ' The row goes into a local variable, so the shared curPrestamoRow is left as it was.
            purchaseRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If Not purchaseRow.IsPrestamoGIDNull Then
                If Int32.TryParse(purchaseRow.PrestamoGID, curPrestamoGid) Then
                    If PTent.oLoans.spClienteIDCount(curPrestamoGid) > 0 Then
                        PTent.switchToManejarCliente(curPrestamoGid)
                    Else
                        handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If
            Else
                handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
            End If
        Catch ex As Exception
            debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the guarantee form in mode 2 for the focused loan once the co-debtor checks pass;
    ''' unlike the two handlers above, it writes the lookup into the shared curPrestamoRow.
    ''' </summary>
    Private Sub MostrarGarantíasToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MostrarGarantíasToolStripMenuItem2.Click

        Dim guaranteePro As frmGarantiaPro = Nothing
        Dim curPrestamoGid As Integer = 0
        Try
            If ListPrestamos.FocusedItem Is Nothing Then
                handleMessage("Debe seleccionar un Préstamo.")
                Exit Sub
            End If
            If ListPrestamos.SelectedItems.Count > 1 Then
                handleMessage("No se puede seleccionar más de un Préstamo para esta función.")
                Exit Sub
            End If
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If Not curPrestamoRow.IsPrestamoGIDNull Then
                If Int32.TryParse(curPrestamoRow.PrestamoGID, curPrestamoGid) Then
                    If PTent.oLoans.spClienteIDCount(curPrestamoGid) > 0 Then
                        ' The form receives the loan row, the parent and mode 2, and the parent
                        ' owns it, so it stays in front of the parent while modal.
                        guaranteePro = New frmGarantiaPro(curPrestamoRow, PTent, 2)
                        guaranteePro.Owner = PTent
                        guaranteePro.ShowDialog()

                    Else
                        handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If
            Else
                handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
            End If

        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            ' Finally also runs after the Exit Sub guards, when guaranteePro is still Nothing; the
            ' empty Catch absorbs the exception that destroy raises in that case.
            Try
                guaranteePro.destroy()
            Catch

            End Try

        End Try
    End Sub

End Class
