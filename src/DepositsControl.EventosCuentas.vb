' Handles the account and transaction lists of the deposits control. Picking exactly one account
' looks up its row in curCuentasTable by the focused item's text, adjusts the context menu and
' loads that account's newest transactions through distributeTransacciones; the paging links then
' drive it with other navigation modes. Account and transaction state changes ask the user to
' confirm, write the changed row back through the oLoans table adapters and refresh the lists.
' Most other menu handlers read the focused account or transaction ID and pass it to PTent or
' oLoans for reports, notes, receipts or client screens. Most handlers reassign the shared
' curCuentaRow, so the paging links act on whichever account was last looked up, and each handler
' catches its own exceptions, either logging them with debugLog or dropping them.
Imports System.Threading
Imports CoreDB.CuentasDS
Imports Config
Imports Config.curConf
Imports coreTypes
Imports CoreBase
Imports Debug.debugg

Partial Public Class DepositsControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rows of the accounts currently loaded. Every lookup by account ID in this file goes through
    ''' FindByCuentaID on this table, so a list item whose ID is not in it yields Nothing.
    ''' </summary>
    Public curCuentasTable As New spCuentasDataTable
    Public progLoaded As Boolean = False
    ''' <summary>
    ''' Transactions behind ListTransacciones; cambiarEstadoDeTrans finds the focused transaction
    ''' here by its numeric ID.
    ''' </summary>
    Public curTransTable As New spTransaccionesDataTable

    ''' <summary>
    ''' Search field labels, filled in the constructor. It starts as an empty array so it is never
    ''' Nothing if the constructor fails before assigning it.
    ''' </summary>
    Private otrosParametros() As String = {}
    Private IDIndicesLimit As Integer = 0
    Private oConfig As New curConf
#Disable Warning BC42024 ' Variable local sin usar: 'isGaranteBeingProcessed'.
    Private isGaranteBeingProcessed As Boolean = False
#Enable Warning BC42024 ' Variable local sin usar: 'isGaranteBeingProcessed'.
#Disable Warning BC42024 ' Variable local sin usar: 'isSegundoGaranteBeingProcessed'.
    Private isSegundoGaranteBeingProcessed As Boolean = False
#Enable Warning BC42024 ' Variable local sin usar: 'isSegundoGaranteBeingProcessed'.

    ''' <summary>
    ''' Any exception during setup is swallowed, so a failure here skips the remaining steps and
    ''' writes nothing to the log.
    ''' </summary>
    Public Sub New()
        Try
            InitializeComponent()
            ' The last label is built from curConf.curConsumidor, so its text follows that
            ' configured value.
            otrosParametros = New String() {"Nombres", "Apellidos", "Nombre Completo", "Cuenta", "Fecha De Nacimiento", "Apodo", "Número de " & curConf.curConsumidor}
            prepararListasDeUnClic(ListCuentas, ListTransacciones)
            prepararCasillasDeBarra(txtBuscadoToolStrip)
            ' Llena su pestaña: en Mono la letra agranda lo de adentro y los enlaces de páginas quedaban fuera.
            Dock = DockStyle.Fill
        Catch ex As Exception
        End Try
    End Sub


#Region "Transacciones"
    Private Sub lnkRetiros_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRetiros.LinkClicked
        Try
            ' The withdrawals link starts a withdrawal through doTrans; errors are logged rather
            ' than shown.
            doTrans(coreTypes.transaccion.retiro)
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub
#End Region

#Region "Cuentas"
    Private Sub ListCuentas_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListCuentas.LostFocus
        Try
            ' The empty Catch ignores any error while hiding the description tip, so focus changes
            ' never reach debugLog.
            PTent.descriptionTip.Hide(PTent)
        Catch
        End Try
    End Sub

    Private Sub ListCuentas_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListCuentas.MouseClick
        Try
            ' Only a left click hides the description tip; right clicks, which usually open the
            ' context menu, leave it in place.
            If e.Button = Windows.Forms.MouseButtons.Left Then PTent.descriptionTip.Hide(PTent)
        Catch
        End Try
    End Sub


    Private Sub ListCuentas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListCuentas.SelectedIndexChanged
        Try
            ' SelectedIndexChanged also fires when items are deselected, so a count of zero
            ' reaches the Else branch, as does a multiple selection.
            If ListCuentas.SelectedItems.Count = 1 Then
                ' The first column of the focused item is taken as the account ID.
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
                If curCuentaRow IsNot Nothing Then
                    ' The co-holder and attorney entries only appear when the row has those IDs,
                    ' matching the null checks their click handlers repeat.
                    CoTituladoToolStripMenuItem.Visible = Not curCuentaRow.IsCoTituladoIDNull
                    ApoderadoToolStripMenuItem.Visible = Not curCuentaRow.IsApoderadoIDNull
                    PTent.retrieveCuentaDescription(ListCuentas.FocusedItem.Text, curCuentasTable)
                    ' Selecting an account opens its newest page of transactions. The navigation
                    ' links then page from there.
                    distributeTransacciones(curCuentaRow, coreTypes.modoNavegacion.Reset)
                Else
                    ' Reaching this branch means curCuentaRow is now Nothing, so no transactions
                    ' are loaded and the paging links will only ask for an account.
                    handleMessage("No se pudieron leer los datos de esa cuenta.  Trate de nuevo.")
                End If
            Else
                PTent.statusText.Text = "Para utilizar esta función debe seleccionar sólo una cuenta."
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Paging links act on curCuentaRow as last set by any handler, not on the list's current
    ''' selection; with no row they only show a message.
    ''' </summary>
    Private Sub lnkPrevias_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPrevias.LinkClicked
        Try
            If curCuentaRow IsNot Nothing Then
                distributeTransacciones(curCuentaRow, coreTypes.modoNavegacion.Nav_Previo)
            Else
                handleMessage("Debe seleccionar una cuenta.")
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same guard as lnkPrevias, with NAV_Reciente as the navigation mode.
    ''' </summary>
    Private Sub lnkRecientes_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRecientes.LinkClicked
        Try
            If curCuentaRow IsNot Nothing Then
                distributeTransacciones(curCuentaRow, coreTypes.modoNavegacion.NAV_Reciente)
            Else
                handleMessage("Debe seleccionar una cuenta.")
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same guard, paging to the first page with Nav_First.
    ''' </summary>
    Private Sub lnkFirst_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFirst.LinkClicked
        Try
            If curCuentaRow IsNot Nothing Then
                distributeTransacciones(curCuentaRow, coreTypes.modoNavegacion.Nav_First)
            Else
                handleMessage("Debe seleccionar una cuenta.")
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same guard, paging to the last page with NAV_Última.
    ''' </summary>
    Private Sub lnkLast_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLast.LinkClicked
        Try
            If curCuentaRow IsNot Nothing Then
                distributeTransacciones(curCuentaRow, coreTypes.modoNavegacion.NAV_Última)
            Else
                handleMessage("Debe seleccionar una cuenta.")
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changes the focused account's state after a Yes/No prompt. Example: choosing Cerrar on an
    ''' active account sets Estado to estado_Cerrado, stamps FechaEstado and FechaCerrada from
    ''' oLoans.currentTime, saves the row through spCuentasTA and removes the item from the list.
    ''' Answering No leaves the row untouched.
    ''' </summary>
    Private Sub cambiarEstadoDeCuenta(ByVal estado As estadoDeCuenta)
        Dim oldstate As estadoDeCuenta = 250
        Try
            If ListCuentas.SelectedItems.Count = 1 Then
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
                If curCuentaRow IsNot Nothing Then
                    oldstate = curCuentaRow.Estado
                    ' Enum.GetName turns both states into their member names for the prompt; a
                    ' value with no named member adds an empty piece to the text.
                    If MsgBox("Confirmar el cambio estado de la cuenta " & curCuentaRow.CuentaID _
                              & " de " & System.Enum.GetName(GetType(estadoDeCuenta), oldstate) _
                              & " a " & System.Enum.GetName(GetType(estadoDeCuenta), estado),
                              MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                        curCuentaRow.Estado = estado
                        curCuentaRow.FechaEstado = oLoans.currentTime
                        ' Only closing records FechaCerrada; every other state leaves it as it
                        ' was.
                        If estado = coreTypes.estadoDeCuenta.estado_Cerrado Then curCuentaRow.FechaCerrada = oLoans.currentTime
                        ' The row is written before the status text and the list change, so a
                        ' failed Update leaves the list as it was and goes to the Catch.
                        oLoans.spCuentasTA.Update(curCuentaRow)
                        PTent.statusText.Text = "El estado de la cuenta " & curCuentaRow.CuentaID _
                        & " ha sido cambiado de " & System.Enum.GetName(GetType(estadoDeCuenta), oldstate) _
                        & " a " & System.Enum.GetName(GetType(estadoDeCuenta), estado) & " satisfactoriamente."
                        ' Closed and annulled accounts leave the list at once; frozen, suspended
                        ' or reactivated ones stay visible.
                        If estado = coreTypes.estadoDeCuenta.estado_Cerrado Or estado = coreTypes.estadoDeCuenta.estado_Anulado Then ListCuentas.Items.Remove(ListCuentas.FocusedItem)
                    End If
                End If
            Else
                PTent.statusText.Text = "Para utilizar esta función debe seleccionar una cuenta."
            End If
        Catch ex As Exception
            ' Errors are rethrown, and each menu handler that calls this method logs them with
            ' debugLog.
            Throw ex
        End Try
    End Sub


    Private Sub CongelarCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CongelarCuentaToolStripMenuItem.Click
        Try
            cambiarEstadoDeCuenta(coreTypes.estadoDeCuenta.estado_Congelado)
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub


    Private Sub CerrarCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CerrarCuentaToolStripMenuItem.Click
        Try
            cambiarEstadoDeCuenta(coreTypes.estadoDeCuenta.estado_Cerrado)
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    Private Sub SuspenderCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuspenderCuentaToolStripMenuItem.Click
        Try
            cambiarEstadoDeCuenta(coreTypes.estadoDeCuenta.estado_Suspendido)
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    Private Sub ReactivarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReactivarToolStripMenuItem.Click
        Try
            ' Reactivation only proceeds when doUPdates returns True. checkMaxCuentas runs before
            ' the confirmation prompt; if it throws, the state is not changed and the error is
            ' logged.
            If doUPdates() Then
                PTent.oPlanControl.checkMaxCuentas()
                cambiarEstadoDeCuenta(coreTypes.estadoDeCuenta.estado_Activo)
            Else
                handleMessage("No puede reactivar licencia con el DEMO.  Valla a Sistema/Ayuda para adquirir una licencia.")
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    Private Sub AnularCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnularCuentaToolStripMenuItem.Click
        Try
            cambiarEstadoDeCuenta(coreTypes.estadoDeCuenta.estado_Anulado)
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the client screen for the account's holder. TituladoID is read without a null check,
    ''' unlike the co-holder and attorney handlers below.
    ''' </summary>
    Private Sub TituladoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TituladoToolStripMenuItem.Click
        Try
            If ListCuentas.SelectedItems.Count = 1 Then
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
                If curCuentaRow IsNot Nothing Then
                    PTent.switchToManejarCliente(curCuentaRow.TituladoID)
                End If
            Else
                PTent.statusText.Text = "Para utilizar esta función debe seleccionar una cuenta."
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub CoTituladoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoTituladoToolStripMenuItem.Click
        Try
            If ListCuentas.SelectedItems.Count = 1 Then
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
                If curCuentaRow IsNot Nothing Then
                    If Not curCuentaRow.IsCoTituladoIDNull Then PTent.switchToManejarCliente(curCuentaRow.CoTituladoID)
                End If
            Else
                PTent.statusText.Text = "Para utilizar esta función debe seleccionar una cuenta."
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub ApoderadoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApoderadoToolStripMenuItem.Click
        Try
            If ListCuentas.SelectedItems.Count = 1 Then
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
                If curCuentaRow IsNot Nothing Then
                    If Not curCuentaRow.IsApoderadoIDNull Then PTent.switchToManejarCliente(curCuentaRow.ApoderadoID)
                End If
            Else
                PTent.statusText.Text = "Para utilizar esta función debe seleccionar una cuenta."
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the focused account in frmCuenta, shown as a modal dialog owned by PTent.
    ''' </summary>
    Private Sub EditarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditarToolStripMenuItem.Click
        Dim PTCuentaFR As frmCuenta = Nothing
        Try
            If ListCuentas.SelectedItems.Count = 1 Then
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
                ' oLoans.spCuentaRow is assigned before the null check, so it holds the looked-up
                ' row, or Nothing, whenever this handler runs with one selection.
                oLoans.spCuentaRow = curCuentaRow
                If curCuentaRow IsNot Nothing Then
                    ' Only closed accounts are refused here; frozen, suspended and annulled ones
                    ' still open the editor.
                    If oLoans.spCuentaRow.Estado = coreTypes.estadoDeCuenta.estado_Cerrado Then
                        PTent.statusText.Text = "Esta cuenta ya no se puede editar porque ha sido cerrada."
                    Else
                        PTCuentaFR = New frmCuenta(PTent, True)
                        PTCuentaFR.Owner = PTent
                        PTCuentaFR.ShowDialog()
                    End If
                End If
            Else
                PTent.statusText.Text = "Para utilizar esta función debe seleccionar una cuenta."
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the deposits tab, like losing its focus below, hides the description tip in the same
    ''' way as the account list handlers do.
    ''' </summary>
    Private Sub TabDeposits_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabDeposits.Leave
        Try
            PTent.descriptionTip.Hide(PTent)
        Catch
        End Try
    End Sub

    Private Sub TabDeposits_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabDeposits.LostFocus
        Try
            PTent.descriptionTip.Hide(PTent)
        Catch
        End Try
    End Sub
#End Region

#Region "Cambiar Estado de Transacción"

    ''' <summary>
    ''' Changes the state of the top transaction in ListTransacciones, writes it back, records a
    ''' journal entry and reloads the owning account's transaction page.
    ''' </summary>
    Private Sub cambiarEstadoDeTrans(ByVal estadoTras As coreTypes.TransaccionesEstado)
        Dim curTransID As Int64 = 0, iSI As Integer = 0, iEL As Integer = 0, estadoName As String = Nothing, cdid As String = Nothing
        Try
            If ListTransacciones.FocusedItem.Index = 0 Then  'no permite borrar transacciones anteriores
                estadoName = System.Enum.GetName(GetType(coreTypes.TransaccionesEstado), estadoTras)
                cdid = ListTransacciones.FocusedItem.Text
                ' And evaluates both TryParse calls. The ID in the first column and the value in
                ' the column at index 7 must both parse; otherwise nothing happens and no message
                ' is shown.
                If Int64.TryParse(cdid, curTransID) And Integer.TryParse(ListTransacciones.FocusedItem.SubItems(7).Text, iEL) Then
                    curTransRow = curTransTable.FindByTransaccionID(curTransID)
                    If curTransRow IsNot Nothing Then
                        If MsgBox("¿Continuar con el cambio del estado de la transacción " & cdid & " a " & estadoName & "?", MsgBoxStyle.YesNo, "Transacción Estado") = MsgBoxResult.Yes Then
                            curTransRow.Estado = estadoTras
                            ' The row is saved before RegistrarEntradaDeDiarioDeDepositoORetiro
                            ' receives it with True, so the journal call sees the new Estado.
                            oLoans.spTransaccionesTA.Update(curTransRow)
                            oLoans.RegistrarEntradaDeDiarioDeDepositoORetiro(curTransRow, True)
                            ' The account is found again from the transaction's own CuentaID, so
                            ' the refresh targets that account even if curCuentaRow pointed
                            ' elsewhere.
                            curCuentaRow = curCuentasTable.FindByCuentaID(curTransRow.CuentaID)
                            distributeTransacciones(curCuentaRow, coreTypes.modoNavegacion.Reset) ' refrescar transacciones
                            PTent.statusText.Text = "El estado de la transacción " & cdid & " ha sido cambiado a " & estadoName & " satisfactoriamente."
                            ' The same success text goes to the status bar and to handleMessage.
                            handleMessage(PTent.statusText.Text)
                        End If
                    End If
                End If
            Else
                MsgBox("Las transacciones solamente se pueden borrar en orden cronológico reverso.")
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

#End Region

    Private Sub AnularTransacciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnularTransacciónToolStripMenuItem.Click
        Try
            ' Annulment is the only transaction state change this file wires to a menu; any error
            ' escaping cambiarEstadoDeTrans is dropped.
            cambiarEstadoDeTrans(coreTypes.TransaccionesEstado.Anulado)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub allContractsToolStripB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cuetnasButton.Click
        Try
            ' Reloads the list with active accounts, selected by Estado; errors are dropped
            ' without logging.
            loadCuentas(coreTypes.estadoDeCuenta.estado_Activo, apartaciones.Estado)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub VerComprobanteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerComprobanteToolStripMenuItem.Click
        Dim id As Int64 = 0
        Try
            ' A focused item whose text is not a number is ignored. A valid ID downloads its copy
            ' from the Comprobantes area as a withdrawal receipt.
            If Int64.TryParse(ListTransacciones.FocusedItem.Text, id) Then
                oLoans.descargarDigitalCopia(id, "Comprobantes", DigitalFilesTypes.Recibos_Retiros)
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

#Region "Cuentas adicionales"

    Private Sub CertificaciónDeCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertificaciónDeCuentaToolStripMenuItem.Click
        Try
            ' Uses the focused account and the current employee ID; any error, including a missing
            ' focused item, goes to debugLog with True.
            PTent.oLoans.certificacionDeCuenta(ListCuentas.FocusedItem.Text, PTent.oConfig.curEmpleadoID)
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub


    Private Sub LocalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalToolStripMenuItem.Click
        Try
            ' Both ends of the range default to today's date, and each end is replaced only when
            ' the calendar reports a selected date. Example: if the second dialog closes
            ' uncancelled with selectedaDate False, hasta stays today.
            Dim desde As Date = oLoans.currentDate.Date, hasta As Date = oLoans.currentDate.Date
            Dim prevCalFR As New frmCalendar(PTent.oConfig, oLoans.currentTime)
            prevCalFR.Top = PTent.getcurPoint.Y
            prevCalFR.Left = PTent.getcurPoint.X
            PTent.oConfig.calendarTopText = "Desde "
            prevCalFR.ShowDialog()
            ' Cancelling either dialog stops the whole report with a message.
            If prevCalFR.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then desde = PTent.oConfig.selectedDate
            PTent.oConfig.calendarTopText = "Hasta "
            ' The same form instance is reused for the end date, with setHasta switched on and a
            ' new top label.
            prevCalFR.setHasta = True
            prevCalFR.ShowDialog()
            If prevCalFR.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then hasta = PTent.oConfig.selectedDate
            ' The label is cleared so later users of the shared calendar config do not inherit
            ' "Hasta ".
            PTent.oConfig.calendarTopText = ""
            Me.Refresh()
            ' The final False is the only argument that differs from
            ' PorEmailToolStripMenuItem_Click, which passes True.
            PTent.oLoans.estadoDeCuentas(desde, hasta, ListCuentas.FocusedItem.Text, PTent.oConfig.curEmpleadoID, False)
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the range-picking steps of LocalToolStripMenuItem_Click, ending with True in the
    ''' statement call.
    ''' </summary>
    Private Sub PorEmailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PorEmailToolStripMenuItem.Click
        Try
            Dim desde As Date = oLoans.currentDate.Date, hasta As Date = oLoans.currentDate.Date
            Dim prevCalFR As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            prevCalFR.Top = PTent.getcurPoint.Y
            prevCalFR.Left = PTent.getcurPoint.X
            PTent.oConfig.calendarTopText = "Desde "
            prevCalFR.ShowDialog()
            If prevCalFR.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then desde = PTent.oConfig.selectedDate
            PTent.oConfig.calendarTopText = "Hasta "
            prevCalFR.setHasta = True
            prevCalFR.ShowDialog()
            If prevCalFR.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then hasta = PTent.oConfig.selectedDate
            PTent.oConfig.calendarTopText = ""
            Me.Refresh()
            PTent.oLoans.estadoDeCuentas(desde, hasta, ListCuentas.FocusedItem.Text, PTent.oConfig.curEmpleadoID, True)
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub


#End Region

#Region "Mouse Overs"

    Private Sub ListTransacciones_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles ListTransacciones.ItemMouseHover
        Try
            ' ToolTip.Show durations are in milliseconds: the line shows for 5 ms, then the item's
            ' tip replaces it for 30 seconds at PTent's cursor point. The text comes from the
            ' focused item rather than e.Item, so it follows focus, not the hovered row.
            DepositoControlToolTip.Show("____________________________________________________________________________", PTent, PTent.getcurPoint, 5)
            DepositoControlToolTip.Show(ListTransacciones.FocusedItem.ToolTipText, PTent, PTent.getcurPoint, 30000)
        Catch
        End Try
    End Sub

#End Region

    Private Sub ImprimirComprobanteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirComprobanteToolStripMenuItem.Click
        Try
            ' Printing needs exactly one selected transaction; the focused item's text is passed
            ' as the receipt ID to DocPortes.Trans.
            If ListTransacciones.SelectedItems.Count = 1 Then
                Dim trans As DocPortes.Trans = New DocPortes.Trans(PTent)
                trans.printRecibo(ListTransacciones.FocusedItem.Text)
            Else
                handleMessage("Debe seleccionar una transacción.")
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

#Region "Menus"
    Private Sub CuentasCerradas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CuentasAnuladas.Click
        Try
            ' Despite the handler's name, this loads annulled accounts, selected by Estado.
            loadCuentas(coreTypes.estadoDeCuenta.estado_Anulado, apartaciones.Estado)
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub AnotacionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnotacionesToolStripMenuItem.Click
        Dim notas As New frmAnotaciones
        Try
            ' There is no selection count check here: the focused account is looked up directly,
            ' and a missing item or row ends in debugLog.
            curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)
            notas.ControlBox = True
            ' Notes are opened for the account and its holder under the Ahorros follow-up type,
            ' attributed to the current employee.
            notas.notasMode(curCuentaRow.CuentaID, curCuentaRow.TituladoID, PTent.oConfig.curEmpleadoID, coreTypes.tipoDeSeguimientos.Ahorros, PTent)
            ' The result of loadNotes decides whether the form is shown next to this control or
            ' closed without being shown.
            If notas.loadNotes Then
                notas.Left = Me.Left
                notas.Top = Me.Top + 30
                notas.Show()
            Else
                notas.Close()
            End If
        Catch ex As Exception
            debugLog(ex)
        End Try
    End Sub

    Private Sub ToolStripElegirPlazos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripElegirPlazos.Click
        Try
            ' Uses the same two-step range selection as the statement handlers, but the result
            ' reloads the account list instead of producing a report.
            Dim desde As Date = oLoans.currentDate.Date, hasta As Date = oLoans.currentDate.Date
            Dim prevCalFR As New frmCalendar(PTent.oConfig, oLoans.currentTime)
            prevCalFR.Top = PTent.getcurPoint.Y
            prevCalFR.Left = PTent.getcurPoint.X
            PTent.oConfig.calendarTopText = "Desde "
            prevCalFR.ShowDialog()
            If prevCalFR.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then desde = PTent.oConfig.selectedDate
            PTent.oConfig.calendarTopText = "Hasta "
            prevCalFR.setHasta = True
            prevCalFR.ShowDialog()
            If prevCalFR.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then hasta = PTent.oConfig.selectedDate
            PTent.oConfig.calendarTopText = ""
            Me.Refresh()
            ' This loads the accounts whose term falls in the chosen range. Note the argument
            ' order: start date, criterion, then end date.
            loadCuentas(desde, coreTypes.apartaciones.CuentasEnPlazos, hasta)
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

End Class
