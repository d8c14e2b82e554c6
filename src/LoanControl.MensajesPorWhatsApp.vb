' Handles the loan list's context-menu actions: dialogs that add an email, job or references to
' the focused loan, retiring a loan by dation in payment, picking a payment frequency or search
' kind, downloading loans by incurrence type, and sending WhatsApp messages. Most handlers find
' the loan by looking up a list item's text in curPrestamosTable and store it in the shared
' curPrestamoRow field, so each action replaces the row the previous one left there. Every
' WhatsApp message handler first fills a new PTent.oSaldos through calcularSaldo and then passes
' that same object to a message method on PTent.oLoans, so the balance must be computed before the
' send. Most handlers catch exceptions and pass them to debugg.debugLog.
Imports CoreBase
Imports coreTypes
Imports loanBase
Imports Config
Imports CoreDB
Imports System.Threading
Imports ProBase
Imports Debug

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

    ''' <summary>
    ''' Opens the add-email dialog for the focused loan, passing its PrestamoGID, the Prestamos
    ''' entity kind and a fresh email row, as a modal dialog owned by PTent. With no focused item,
    ''' or an ID missing from the table, FindByPrestamoID yields Nothing or FocusedItem is Nothing,
    ''' and the resulting exception goes to the Catch.
    ''' </summary>
    Private Sub ToolStripMenuItem47_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem47.Click
        Dim oAddEmail As CoreBase.frmAddEmail = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)

            ' A loan with no global ID opens no dialog, because the email is attached through
            ' PrestamoGID rather than PrestamoID.
            If Not curPrestamoRow.IsPrestamoGIDNull Then
                oAddEmail = New CoreBase.frmAddEmail(PTent.oConfig, curPrestamoRow.PrestamoGID, coreTypes.Entidades.Prestamos, PTent.oLoans.spEmailTable.NewspEmailRow, False, PTent.oLoans.oLoans)
                oAddEmail.Owner = PTent
                oAddEmail.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup and PrestamoGID guard as the email handler, but opens the job dialog with a new
    ''' employment row. It also passes the system parameter value that spParametrosTA returns for
    ''' ObSocioEconimico.
    ''' </summary>
    Private Sub ToolStripMenuItem48_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem48.Click
        Dim oAddJob As CoreBase.frmAddJob = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)

            If Not curPrestamoRow.IsPrestamoGIDNull Then
                oAddJob = New CoreBase.frmAddJob(PTent.oConfig, curPrestamoRow.PrestamoGID, PTent.oLoans.spEmpleoTable.NewspEmpleoRow, False, PTent.oLoans.spParametrosTA.spParametroID(coreTypes.parametrosDelSistema.ObSocioEconimico), PTent.oLoans.oLoans)
                oAddJob.Owner = PTent
                oAddJob.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The guard skips the update when no item has focus or PTent is not yet set, so curPrestamoID
    ''' keeps its last value instead of throwing.
    ''' </summary>
    Private Sub ListPrestamos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListPrestamos.SelectedIndexChanged
        ' Los avisos y actos del menú (selectDoc sin contrato) son del préstamo corriente de oLoans.
        If ListPrestamos.FocusedItem IsNot Nothing AndAlso PTent IsNot Nothing Then PTent.oLoans.curPrestamoID = ListPrestamos.FocusedItem.Text
    End Sub


    ''' <summary>
    ''' Opens the references dialog for the focused loan with a new references row, under the same
    ''' PrestamoGID guard and modal ownership as the email and job handlers.
    ''' </summary>
    Private Sub ToolStripMenuItem49_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem49.Click
        Dim objRef As CoreBase.frmReferencias = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)

            If Not curPrestamoRow.IsPrestamoGIDNull Then
                objRef = New CoreBase.frmReferencias(PTent.oConfig, curPrestamoRow.PrestamoGID, coreTypes.Entidades.Prestamos, PTent.oLoans.spReferenciaTable.NewspReferenciasRow, False, PTent.oLoans.oLoans)
                objRef.Owner = PTent
                objRef.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Retires the focused loan by dation in payment. After confirmation it deactivates the loan's
    ''' pending items, sets the state and stage to retired, saves an automatic note naming the
    ''' employee, and opens a note dialog so the user can write the reason.
    ''' </summary>
    Private Sub CerrarPorDaciónEnPagoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CerrarPorDaciónEnPagoToolStripMenuItem.Click
        Dim oldStatus As String = Nothing
        Dim newEstado As String = Nothing

        Dim strAnotaciones As String = Nothing
        Dim strPrestamoID As String = Nothing
        ' Assigning Nothing to an Integer gives 0, so clienteID stays 0 if the lookup fails before
        ' it is set.
        Dim clienteID As Integer = Nothing
        Dim notaConEmpleado As String = Nothing

        Try
            strPrestamoID = ListPrestamos.FocusedItem.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
            clienteID = curPrestamoRow.ClienteID

            If MsgBox("¿Está seguro de retirar el Préstamo " & curPrestamoRow.PrestamoID & "? ", vbYesNo) = vbYes Then
                ' The old state's name is read before modificarEstado runs, so the note describes
                ' the state the loan had before the change. GetName returns Nothing when Estado
                ' matches no member of estadoDePrestamo.
                oldStatus = curConf.toPhrase(System.Enum.GetName(GetType(coreTypes.estadoDePrestamo), curPrestamoRow.Estado))
                'ojo aca
                PTent.oLoans.desactivarPendientes(curPrestamoRow.PrestamoID)
                ' The row is looked up again by ID from the table and passed to modificarEstado,
                ' together with the new state and the retired stage.
                PTent.oLoans.modificarEstado(curPrestamosTable.FindByPrestamoID(curPrestamoRow.PrestamoID), coreTypes.estadoDePrestamo.retiradoPorDacionEnPago, coreTypes.etapaDePrestamo.retirado)
                newEstado = curConf.toPhrase(coreTypes.estadoDePrestamo.retiradoPorDacionEnPago.ToString)
                ' For example, a loan "123" moving from an active state gives "El estado del
                ' Préstamo 123 ha sido cambiado desde <old phrase> a <new phrase>", each phrase
                ' coming from toPhrase.
                strAnotaciones = "El estado del Préstamo " & strPrestamoID & " ha sido cambiado desde " & oldStatus & " a " & newEstado

                ' Only the saved note gets the employee suffix " por <name>". The text later shown
                ' in the dialog does not, because strAnotaciones is extended separately.
                notaConEmpleado = strAnotaciones & " por " & PTent.oLoans.spEmpleadosTA.spEmpleadoNombre(PTent.oConfig.curEmpleadoID)


                ' The note is stored with the current time from oLoans and the General follow-up
                ' type, before the user-facing note dialog opens.
                PTent.oLoans.guardarAnotaciones(notaConEmpleado, strPrestamoID, 0, clienteID, PTent.oLoans.currentTime, False, coreTypes.tipoDeSeguimientos.General, False, Nothing, Nothing, True)

                ' The trailing " debido a " leaves the sentence open, so the user finishes it with
                ' the reason inside the note dialog.
                strAnotaciones = strAnotaciones & " debido a "

                Dim newNote As New CoreBase.frmAnotaciones
                ' notasMode is called before the text box is filled, and the prefilled text is
                ' written after it, so the text set on the next line is what the dialog shows.
                newNote.notasMode(strPrestamoID, clienteID, PTent.oConfig.curEmpleadoID, coreTypes.tipoDeSeguimientos.General, PTent)
                newNote.txtNotas.Text = strAnotaciones
                newNote.ShowDialog()

            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub cbxPresEncargado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPresEncargado.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Passes the alternate-day payment frequency to marcarFormasDePagos. Any exception it raises
    ''' is logged, not shown to the caller.
    ''' </summary>
    Private Sub InterdiarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterdiarioToolStripMenuItem.Click
        Try
            marcarFormasDePagos(coreTypes.FrecuenciaDePagos.Interdiario, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only records the search kind in oTipoDeBusqueda. No search runs here. The two handlers below
    ''' set the co-signer and second co-signer kinds the same way.
    ''' </summary>
    Private Sub ClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesToolStripMenuItem.Click
        oTipoDeBusqueda = coreTypes.tipoDeBusqueda.Cliente

    End Sub

    Private Sub CodeudorToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeudorToolStripMenuItem2.Click
        oTipoDeBusqueda = coreTypes.tipoDeBusqueda.Codeudor
    End Sub

    Private Sub SegundoCodeudorToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SegundoCodeudorToolStripMenuItem2.Click
        oTipoDeBusqueda = coreTypes.tipoDeBusqueda.Codeudor2do
    End Sub


    Private Sub CapitalPendienteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CapitalPendienteToolStripMenuItem1.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.CapitalPendiente, apartaciones.Todos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub AlquilerToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AlquilerToolStripMenuItem1.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.Alquiler, apartaciones.Todos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SubscripciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubscripciónToolStripMenuItem.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.Subscripcion, apartaciones.Todos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ArrendamientoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ArrendamientoToolStripMenuItem1.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.Arrendamiento, apartaciones.Todos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a payment-notice WhatsApp message. Exactly one selected item sends immediately from
    ''' the focused item. Several selected items ask for confirmation first, then send one message
    ''' per loan with a progress bar. No selection shows a message.
    ''' </summary>
    Private Sub NotificaciónDeCobrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaciónDeCobrosToolStripMenuItem.Click
        Dim strPrestamoID As String = Nothing

        Try
            ' The single-loan path reads FocusedItem rather than the selected item and does not
            ' ask for confirmation.
            If ListPrestamos.SelectedItems.Count() = 1 Then
                strPrestamoID = ListPrestamos.FocusedItem.Text
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                ' A new Saldos object is created for each loan, so balances from an earlier loan
                ' cannot carry into this loan's message.
                PTent.oSaldos = New loanBase.Saldos
                PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                PTent.oLoans.mensajeDeNotificacionPorWhatsApp(PTent.oSaldos, PTent)
            Else
                If ListPrestamos.SelectedItems.Count() > 1 Then
                    ' Answering No leaves before the progress bar is touched, so nothing is sent.
                    If MsgBox("Si desea enviar múltiples mensajes de WhatsApp desde esta PC debe tener WhatsApp instalado en la PC y no va a poder utilizar la PC hasta que todos los mensajes sean eviados si no desea interrumpir el proceso.  Le recomendamos usar las opciones debajo de Sistema Dedicado si ya ha preparado una PC para este propósito.  ¿Desea proseguir?", vbYesNo, "Mensajes por WhatsApp") = vbNo Then Exit Sub
                    ' Maximum equals the number of selected items and Value rises by one per loan,
                    ' so the bar reaches exactly full when the loop ends.
                    PTent.statusProgressBar.Maximum = ListPrestamos.SelectedItems.Count()
                    PTent.statusProgressBar.Value = 0

                    For Each objItem As ListViewItem In ListPrestamos.SelectedItems
                        strPrestamoID = objItem.Text
                        curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                        PTent.oSaldos = New loanBase.Saldos
                        PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                        PTent.oLoans.mensajeDeNotificacionPorWhatsApp(PTent.oSaldos, PTent)
                        PTent.statusProgressBar.Value += 1
                        ' The loop runs on the UI thread. Refresh repaints the form between sends,
                        ' and the 1500 ms Sleep blocks the UI before the next message. With 10
                        ' loans that adds about 15 seconds of blocked UI on top of the send time,
                        ' which is why the confirmation warns that the PC cannot be used
                        ' meanwhile.
                        Me.Refresh()
                        Threading.Thread.Sleep(1500)

                    Next
                Else
                    ' Reached only when the selection count is 0.
                    debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
                End If


            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the payment notice to every listed loan whose item is drawn in red, whether or not it
    ''' is selected. The check uses ForeColor only, so the list's coloring decides which loans are
    ''' messaged.
    ''' </summary>
    Private Sub ATodosLosAtrasadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ATodosLosAtrasadosToolStripMenuItem.Click
        Dim strPrestamoID As String = Nothing

        Try
            If ListPrestamos.Items.Count > 0 Then
                If MsgBox("Si desea enviar múltiples mensajes de WhatsApp desde esta PC debe tener WhatsApp instalado en la PC y no va a poder utilizar la PC hasta que todos los mensajes sean eviados si no desea interrumpir el proceso.  Le recomendamos usar las opciones debajo de Sistema Dedicado si ya ha preparado una PC para este propósito.  ¿Desea proseguir?", vbYesNo, "Mensajes por WhatsApp") = vbNo Then Exit Sub

                ' Maximum is the count of all items, but Value only rises for red ones. With 10
                ' items of which 3 are red, the bar stops at 3 of 10.
                PTent.statusProgressBar.Maximum = ListPrestamos.Items.Count()
                PTent.statusProgressBar.Value = 0

                For Each objItem As ListViewItem In ListPrestamos.Items
                    If objItem.ForeColor = Color.Red Then
                        strPrestamoID = objItem.Text
                        curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                        PTent.oSaldos = New loanBase.Saldos
                        PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                        PTent.oLoans.mensajeDeNotificacionPorWhatsApp(PTent.oSaldos, PTent)
                        PTent.statusProgressBar.Value += 1
                        Me.Refresh()
                        Threading.Thread.Sleep(1500)
                    End If

                Next
            Else
                ' Reached only when the list is empty. A list with items but none in red sends
                ' nothing and shows no message.
                debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
            End If


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same single, multiple and empty flow as the payment notice, but sends the overdue-payment
    ''' message through mensajeDeCobrosAtrasadosPorWhatsApp.
    ''' </summary>
    Private Sub PagoAtrasadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagoAtrasadoToolStripMenuItem.Click
        Dim strPrestamoID As String = Nothing

        Try
            If ListPrestamos.SelectedItems.Count() = 1 Then
                strPrestamoID = ListPrestamos.FocusedItem.Text
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                PTent.oSaldos = New loanBase.Saldos
                PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                PTent.oLoans.mensajeDeCobrosAtrasadosPorWhatsApp(PTent.oSaldos, PTent)
            Else
                If ListPrestamos.SelectedItems.Count() > 1 Then
                    If MsgBox("Si desea enviar múltiples mensajes de WhatsApp desde esta PC debe tener WhatsApp instalado en la PC y no va a poder utilizar la PC hasta que todos los mensajes sean eviados si no desea interrumpir el proceso.  Le recomendamos usar las opciones debajo de Sistema Dedicado si ya ha preparado una PC para este propósito.  ¿Desea proseguir?", vbYesNo, "Mensajes por WhatsApp") = vbNo Then Exit Sub

                    PTent.statusProgressBar.Maximum = ListPrestamos.SelectedItems.Count()
                    PTent.statusProgressBar.Value = 0

                    For Each objItem As ListViewItem In ListPrestamos.SelectedItems
                        strPrestamoID = objItem.Text
                        curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                        PTent.oSaldos = New loanBase.Saldos
                        PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                        PTent.oLoans.mensajeDeCobrosAtrasadosPorWhatsApp(PTent.oSaldos, PTent)
                        PTent.statusProgressBar.Value += 1
                        Me.Refresh()
                        Threading.Thread.Sleep(1500)


                    Next
                Else
                    debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
                End If


            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the overdue-payment message to every red item in the whole list, with the same
    ''' progress-bar behavior as the red-item notice handler, where only red items advance the bar.
    ''' </summary>
    Private Sub ATodosLosAtrasadosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ATodosLosAtrasadosToolStripMenuItem1.Click
        Dim strPrestamoID As String = Nothing

        Try
            If ListPrestamos.Items.Count > 0 Then
                If MsgBox("Si desea enviar múltiples mensajes de WhatsApp desde esta PC debe tener WhatsApp instalado en la PC y no va a poder utilizar la PC hasta que todos los mensajes sean eviados si no desea interrumpir el proceso.  Le recomendamos usar las opciones debajo de Sistema Dedicado si ya ha preparado una PC para este propósito.  ¿Desea proseguir?", vbYesNo, "Mensajes por WhatsApp") = vbNo Then Exit Sub

                PTent.statusProgressBar.Maximum = ListPrestamos.Items.Count()
                PTent.statusProgressBar.Value = 0

                For Each objItem As ListViewItem In ListPrestamos.Items
                    If objItem.ForeColor = Color.Red Then

                        strPrestamoID = objItem.Text
                        curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                        PTent.oSaldos = New loanBase.Saldos
                        PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                        PTent.oLoans.mensajeDeCobrosAtrasadosPorWhatsApp(PTent.oSaldos, PTent)
                        PTent.statusProgressBar.Value += 1
                        Me.Refresh()
                        Threading.Thread.Sleep(1500)
                    End If

                Next

            Else
                debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
            End If


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same selection flow as the other single-or-many handlers, but sends the legal-warning
    ''' message through mensajeDeAdvertenciaLegalPorWhatsApp.
    ''' </summary>
    Private Sub AdvertenciaLegalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AdvertenciaLegalToolStripMenuItem1.Click
        Dim strPrestamoID As String = Nothing

        Try
            If ListPrestamos.SelectedItems.Count() = 1 Then
                strPrestamoID = ListPrestamos.FocusedItem.Text
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                PTent.oSaldos = New loanBase.Saldos
                PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                PTent.oLoans.mensajeDeAdvertenciaLegalPorWhatsApp(PTent.oSaldos, PTent)
            Else
                If ListPrestamos.SelectedItems.Count() > 1 Then
                    If MsgBox("Si desea enviar múltiples mensajes de WhatsApp desde esta PC debe tener WhatsApp instalado en la PC y no va a poder utilizar la PC hasta que todos los mensajes sean eviados si no desea interrumpir el proceso.  Le recomendamos usar las opciones debajo de Sistema Dedicado si ya ha preparado una PC para este propósito.  ¿Desea proseguir?", vbYesNo, "Mensajes por WhatsApp") = vbNo Then Exit Sub

                    PTent.statusProgressBar.Maximum = ListPrestamos.SelectedItems.Count()
                    PTent.statusProgressBar.Value = 0

                    For Each objItem As ListViewItem In ListPrestamos.SelectedItems
                        strPrestamoID = objItem.Text
                        curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                        PTent.oSaldos = New loanBase.Saldos
                        PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                        PTent.oLoans.mensajeDeAdvertenciaLegalPorWhatsApp(PTent.oSaldos, PTent)

                        PTent.statusProgressBar.Value += 1
                        Me.Refresh()
                        Threading.Thread.Sleep(1500)

                    Next
                Else
                    debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
                End If


            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same selection flow again, but sends the legal-notification message through
    ''' mensajeDeNotificacionLegalPorWhatsApp.
    ''' </summary>
    Private Sub NotificaciónLegalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaciónLegalToolStripMenuItem.Click
        Dim strPrestamoID As String = Nothing

        Try
            If ListPrestamos.SelectedItems.Count() = 1 Then
                strPrestamoID = ListPrestamos.FocusedItem.Text
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                PTent.oSaldos = New loanBase.Saldos
                PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                PTent.oLoans.mensajeDeNotificacionLegalPorWhatsApp(PTent.oSaldos, PTent)
            Else
                If ListPrestamos.SelectedItems.Count() > 1 Then
                    If MsgBox("Si desea enviar múltiples mensajes de WhatsApp desde esta PC debe tener WhatsApp instalado en la PC y no va a poder utilizar la PC hasta que todos los mensajes sean eviados si no desea interrumpir el proceso.  Le recomendamos usar las opciones debajo de Sistema Dedicado si ya ha preparado una PC para este propósito.  ¿Desea proseguir?", vbYesNo, "Mensajes por WhatsApp") = vbNo Then Exit Sub

                    PTent.statusProgressBar.Maximum = ListPrestamos.SelectedItems.Count()
                    PTent.statusProgressBar.Value = 0

                    For Each objItem As ListViewItem In ListPrestamos.SelectedItems
                        strPrestamoID = objItem.Text
                        curPrestamoRow = curPrestamosTable.FindByPrestamoID(strPrestamoID)
                        PTent.oSaldos = New loanBase.Saldos
                        PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate(), False, True, PTent.oSaldos, True)
                        PTent.oLoans.mensajeDeNotificacionLegalPorWhatsApp(PTent.oSaldos, PTent)

                        PTent.statusProgressBar.Value += 1
                        Me.Refresh()
                        Threading.Thread.Sleep(1500)

                    Next
                Else
                    debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
                End If


            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For each selected loan, builds the full account-statement document, then sends that file as
    ''' an image to the client's WhatsApp number. This path has no confirmation, progress bar or
    ''' pause, and an empty selection does nothing.
    ''' </summary>
    Private Sub MnuWhatsAppEstadoPrestamo_Click(sender As Object, e As EventArgs) Handles MnuWhatsAppEstadoPrestamo.Click
        Dim objLvItem As ListViewItem = Nothing
        Dim strTelefono As String

        Try
            For Each objLvItem In ListPrestamos.SelectedItems
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(objLvItem.Text)
                ' This must run before the send, because the file sent is whatever path
                ' oReportes.rutaDocDeEstado holds after this call.
                PTent.oLoans.procesarEstadoDePrestamos(curPrestamoRow, PTent, True, templateFiles.estadoCuentaCompleta, PTent.oLoans.currentDate, False, True)
                strTelefono = Nothing
                ' The number is looked up by the loan's ClienteID for each loan, so loans of the
                ' same client go to the same number.
                strTelefono = PTent.oLoans.retrieveWhatsAPPphoneNumber(curPrestamoRow.ClienteID)
                PTent.oLoans.enviarImageEnWhatsApp(strTelefono, PTent.oLoans.oReportes.rutaDocDeEstado, False)
            Next
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' On a machine flagged as a development machine, sends one SMS by an HTTP GET through
    ''' WebClient, with the token, body, recipient, sender and reference in the query string. Any
    ''' other machine only shows a message saying the SMS service must be acquired.
    ''' </summary>
    Private Sub PagosAtrasadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagosAtrasadosToolStripMenuItem.Click
        Try

            If curConf.developingMachine Then

                Dim client As New Net.WebClient()
                client.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
                client.QueryString.Add("producttoken", "YOUR_PRODUCT_TOKEN")
                client.QueryString.Add("body", "Prueba para Mario de Ejemplosoft")
                client.QueryString.Add("to", "00525550100000")
                client.QueryString.Add("from", "Ejemplosoft")
                client.QueryString.Add("reference", "your_reference")
                Dim url As String = "https://secure.cm.nl/smssgateway/cm/gateway.ashx"
                ' OpenRead performs the request. A network or HTTP error throws here and goes to
                ' the Catch, so the success message is never shown.
                Dim data As IO.Stream = client.OpenRead(url)
                Dim reader As New IO.StreamReader(data)
                Dim s As String
                s = reader.ReadToEnd()
                data.Close()
                reader.Close()
                ' The confirmation appears once the response has been read, whatever its content.
                MsgBox("Mensaje enviado")

            Else
                debugg.handleMessage("Debe adquirir el servicio de SMS")
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
End Class
