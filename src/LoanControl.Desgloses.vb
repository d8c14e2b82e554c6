' Event handlers for menu items, toolbar buttons, a key press and combo box closings on a loan
' form, covering the loan list (ListPrestamos) and the installment list (ListCuotas). Most
' handlers take a loan ID from the text of the focused ListPrestamos item or from a subitem of the
' focused ListCuotas item. They look up the matching row in curPrestamosTable and pass it to
' PTent.oLoans or to a dialog form. Several handlers first store that row in the shared
' curPrestamoRow field, because the later call does not receive the row itself. Handlers that edit
' a new loan first check progLoaded and prestamoComenzado, and every handler sends exceptions to
' debugLog.
Imports CoreDB.RecursosHDS
Imports Debug
Imports loanBase
Imports ProBase
Imports Documentos
Imports coreTech
Imports coreTypes
Imports Config
Imports DocPortes
Imports Respaldos

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

    ''' <summary>
    ''' Acts only when exactly one loan is selected. With none selected nothing happens and no
    ''' message appears. With more than one, a message is shown. The guarantor's ID is used as the
    ''' client key, and the folder is the guarantor's name from spClienteRetrieveNombre with
    ''' "\Garantías" appended.
    ''' </summary>
    Private Sub VerImágenesDeGarantíaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VerImágenesDeGarantíaToolStripMenuItem1.Click
        Try
            If ListPrestamos.SelectedItems.Count = 1 Then
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                ' A null GaranteID means the loan has no co-debtor, so a message is shown instead
                ' of a download.
                If curPrestamoRow.IsGaranteIDNull() Then
                    handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene Co-Deudor.")
                Else
                    PTent.oLoans.descargarDigitalCopia(CLng(curPrestamoRow.GaranteID), CStr(PTent.oLoans.spClientesTA.spClienteRetrieveNombre(curPrestamoRow.GaranteID) & "\Garantías"), Entidades.Clientes, DigitalFilesTypes.MugshotsGarantes, Long.MinValue)
                End If
            Else
                If ListPrestamos.SelectedItems.Count > 1 Then
                    handleMessage("No se puede seleccionar más de un Préstamo para revisar copias de documentos.")
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every selected loan into a fresh table owned by a new Seguimientos object, which is
    ''' also registered on PTent.oSeguimientos. It then sizes the progress bar and runs
    ''' procesarSeguimientosSeleccion over those copies.
    ''' </summary>
    Private Sub SeguimientosDePréstamosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeguimientosDePréstamosToolStripMenuItem.Click

        Dim ollamada As Seguimientos = Nothing
        Dim oItem As Object = Nothing

        Try

            ollamada = New Seguimientos(PTent, PTent.nombreEmpresa)
            PTent.oSeguimientos = ollamada
            ' A separate table is needed because a DataRow can belong to only one DataTable. Each
            ' row is therefore rebuilt with NewspPrestamosRow and its ItemArray values copied
            ' rather than added directly.
            ollamada.curPrestamoTable = New CoreDB.prestamosDS.spPrestamosDataTable

            For Each oItem In ListPrestamos.SelectedItems
                ' This also overwrites the shared curPrestamoRow, so after the loop it holds the
                ' last selected loan.
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(oItem.text)
                Dim newRow As CoreDB.prestamosDS.spPrestamosRow = ollamada.curPrestamoTable.NewspPrestamosRow
                newRow.ItemArray = curPrestamoRow.ItemArray
                ollamada.curPrestamoTable.Rows.Add(newRow)
            Next

            PTent.statusProgressBar.Value = 0
            ' The maximum equals the number of copied rows, so three selected loans give a range
            ' of 0 to 3.
            PTent.statusProgressBar.Maximum = ollamada.curPrestamoTable.Count
            PTent.statusProgressBar.Visible = True

            ollamada.procesarSeguimientosSeleccion()

        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally

            ' Hides the bar whether or not processing failed, and the inner Try keeps Finally from
            ' throwing. Clearing the local variable still leaves PTent.oSeguimientos referencing
            ' the object.
            Try
                PTent.statusProgressBar.Visible = False
                ollamada = Nothing
            Catch ex As Exception
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Recalculates the loan terms when Enter or Tab is pressed in the installment-count box. This
    ''' only happens after the form has loaded and a new loan has been started.
    ''' </summary>
    Private Sub txtCuotas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCuotas.KeyDown
        Dim cuotas As Integer = 0
        Dim enteredInterest As Decimal = 0
        Try
            If progLoaded Then
                If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab) Then
                    If prestamoComenzado = False Then
                        handleMessage("Debe comenzar un nuevo Préstamo para calcular Préstamos con estas casillas.")
                        Exit Sub
                    End If

                    ' In VB a string compared with Nothing equals the empty string, so an empty
                    ' box skips the calculation but still moves focus to txtIntereses.
                    If txtCuotas.Text = Nothing Or txtIntereses.Text = Nothing Then
                    Else
                        cuotas = curConf.toDigits(txtCuotas.Text)

                        ' The calculation runs only for a positive count and an interest text that
                        ' parses as Decimal. A count of 0 skips it. With And, TryParse is
                        ' evaluated even when the count is not positive.
                        If cuotas > 0 And Decimal.TryParse(oConfig.toDecimal(txtIntereses.Text, False, False), enteredInterest) Then

                            ' Writes the cleaned count back so calculateTerms, which reads
                            ' txtCuotas.Text, sees the normalized digits.
                            txtCuotas.Text = cuotas

                            MyBase.calculateTerms(PTent.oLoans.oLoans, txtMontoAprobado.Text, txtCostoDeCierre.Text, txtIntereses.Text, reTerm, txtTermino.Text, txtCuotas.Text, txtGraciaMoratoriaCuota.Text, txtMontoPrestamo.Text, _
                                                  txtPagos.Text, txtMontoTotal.Text, txtGraciaMoratoria.Text, txtMontoMesMoratorio.Text, txtPorcentageMoratorio.Text, txtMontoCuotaMoratoria.Text)

                            ' Runs after calculateTerms so the new installments are built from the
                            ' freshly computed terms.
                            distributeCuotasNuevas()
                        End If
                    End If

                    ' Focus moves whether or not the calculation ran; only the not-started case
                    ' exits before this.
                    txtIntereses.Focus()
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the form modally for the focused loan. If no item is focused, the resulting exception
    ''' is recorded by debugLog.
    ''' </summary>
    Private Sub AgregarMorasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarMorasToolStripMenuItem.Click
        Dim loMoras As CoreBase.frmAgregarMoras = Nothing
        Try
            loMoras = New CoreBase.frmAgregarMoras(PTent, curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text))
            loMoras.Owner = PTent
            loMoras.ShowDialog()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The AplicarMora12 authorization for the current employee's role is passed to the form, and
    ''' the last argument is 0. The installment-list handler below passes a value from the row there
    ''' instead.
    ''' </summary>
    Private Sub ManejarMorasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManejarMorasToolStripMenuItem.Click
        Dim ollamada As CoreBase.frmDesgloseMoratorio = Nothing
        Try
            Dim Autorizado As Boolean = PTent.oLoans.estaAutorizado(Funciones.AplicarMora12, PTent.oConfig.curEmpleadoCargo)
            ollamada = New CoreBase.frmDesgloseMoratorio(PTent, Autorizado, curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), PTent.oConfig.curEmpleadoID, 0)
            ollamada.StartPosition = FormStartPosition.CenterParent
            ollamada.Owner = PTent
            ollamada.ShowDialog()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the breakdown only when the focused installment's type column (subitem 3) converts to
    ''' TipoDeCobro.Moras. Text that cannot convert to the enum throws and goes to debugLog.
    ''' </summary>
    Private Sub DesgloseMoratorioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesgloseMoratorioToolStripMenuItem.Click
        Dim ollamada As CoreBase.frmDesgloseMoratorio = Nothing
        Dim tipoDeCuota As TipoDeCobro = 251
        Try
            tipoDeCuota = ListCuotas.FocusedItem.SubItems(3).Text

            If tipoDeCuota = TipoDeCobro.Moras Then
                Dim Autorizado As Boolean = PTent.oLoans.estaAutorizado(Funciones.AplicarMora12, PTent.oConfig.curEmpleadoCargo)
                ' Subitem 2 supplies the loan ID and subitem 4 is converted to Short for the last
                ' argument.
                ollamada = New CoreBase.frmDesgloseMoratorio(PTent, Autorizado, curPrestamosTable.FindByPrestamoID(ListCuotas.FocusedItem.SubItems(2).Text), PTent.oConfig.curEmpleadoID, CShort(ListCuotas.FocusedItem.SubItems(4).Text))
                ' Positioned manually at 15 pixels right and 150 below the main window's corner.
                ' It uses Show rather than ShowDialog, so unlike the other dialogs here it is
                ' non-modal.
                ollamada.StartPosition = FormStartPosition.Manual
                ollamada.Left = PTent.Left + 15
                ollamada.Top = PTent.Top + 150
                ollamada.Show()
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the receipt breakdown for the loan in the focused installment row (subitem 2), passing
    ''' the CancelarDocumentos5 authorization for the current role.
    ''' </summary>
    Private Sub DesgloseDeRecibosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesgloseDeRecibosToolStripMenuItem.Click
        Dim loMoras As CoreBase.frmDesgloseRecibos = Nothing
        Try
            Dim Autorizado As Boolean = PTent.oLoans.estaAutorizado(Funciones.CancelarDocumentos5, PTent.oConfig.curEmpleadoCargo)
            loMoras = New CoreBase.frmDesgloseRecibos(PTent, curPrestamosTable.FindByPrestamoID(ListCuotas.FocusedItem.SubItems(2).Text), Autorizado)
            loMoras.StartPosition = FormStartPosition.CenterParent
            loMoras.Owner = PTent
            loMoras.ShowDialog()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same receipt breakdown as above, but the loan comes from the focused item in the loan list.
    ''' </summary>
    Private Sub DesgloseDeRecibosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DesgloseDeRecibosToolStripMenuItem1.Click
        Dim loMoras As CoreBase.frmDesgloseRecibos = Nothing
        Try
            Dim Autorizado As Boolean = PTent.oLoans.estaAutorizado(Funciones.CancelarDocumentos5, PTent.oConfig.curEmpleadoCargo)
            loMoras = New CoreBase.frmDesgloseRecibos(PTent, curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), Autorizado)
            loMoras.StartPosition = FormStartPosition.CenterParent
            loMoras.Owner = PTent
            loMoras.ShowDialog()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates interest as of PTent.oLoans.currentTime, then reloads the installments of the
    ''' same loan. The success message is reached only if neither call throws.
    ''' </summary>
    Private Sub RecalcularMontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalcularMontosToolStripMenuItem.Click
        Try
            PTent.oLoans.calcularInteres(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), PTent.oLoans.currentTime, True, 0, False, True)
            refrescarCuotas(ListPrestamos.FocusedItem.Text)
            handleMessage("Los montos han sido recalculados satisfactorimente.")
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen representative into the contract's loan row and employee row. SelectedItem
    ''' is used late-bound, so each combo item must expose EmpleadoID and empleadoRow.
    ''' </summary>
    Private Sub cbxPresRepresentante_DropDownClosed(sender As Object, e As EventArgs) Handles cbxPresRepresentante.DropDownClosed
        Try
            If progLoaded Then
                If prestamoComenzado Then
                    If Not IsNothing(PTent.aContract) Then
                        PTent.aContract.PrestamoRow.EmpleadoID = cbxPresRepresentante.SelectedItem.EmpleadoID
                        PTent.aContract.curEmpleadoRow = cbxPresRepresentante.SelectedItem.empleadoRow
                    Else
                        handleMessage("Debe comenzar un nuevo Préstamo.")
                    End If
                Else
                    handleMessage("Debe comenzar un nuevo Préstamo.")
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only the "Fecha De Nacimiento" option triggers a search here. Any other selection just
    ''' stores its index as the default search term.
    ''' </summary>
    Private Sub busquedaComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles busquedaComboBox.DropDownClosed

        Try
            Dim rowArray As Object() = New Object() {}
            If progLoaded Then
                Dim ObúsquedaCalendar As CoreBase.frmCalendar = New CoreBase.frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
                Dim clienteRow As CoreDB.ClientesDS.spClientesRow = Nothing
                Dim clienteList As New CoreBase.frmItemList(PTent.oLoans.coreDataCopy, oConfig, 0)

                If busquedaComboBox.SelectedItem.ToString = "Fecha De Nacimiento" Then

                    ObúsquedaCalendar.Top = 3
                    ObúsquedaCalendar.Left = 460
                    ObúsquedaCalendar.ShowDialog()

                    If ObúsquedaCalendar.operacionCancelada Then
                        handleMessage("La operación ha sido cancelada")
                        ' Exiting on cancel also skips saving the search-term index below.
                        Exit Sub
                    End If

                    If PTent.oConfig.selectedaDate Then
                        txtBuscadoToolStrip.Text = oConfig.shortFecha(PTent.oConfig.selectedDate)
                        rowArray = PTent.oLoans.buscarCliente("Fecha De Nacimiento", PTent.oConfig.selectedDate, -1)

                        ' Element 0 of the result holds the match count. Element 1 holds a single
                        ' client row when the count is 1 and a client table when it is greater.
                        ' One match loads that client's loans directly, while three matches open
                        ' the pick list.
                        If Integer.Parse(rowArray(0).ToString) = 1 Then

                            clienteRow = rowArray(1)
                            downloadPrestamos(clienteRow.ClienteID, apartaciones.buscarPorCliente, 0, True)

                            ' When the single client has exactly one loan, its installments are
                            ' shown immediately. The multi-match branch does not do this.
                            If curPrestamosTable.Count = 1 Then
                                distributeCuotas(curPrestamosTable.Item(0))
                            End If

                        ElseIf Integer.Parse(rowArray(0).ToString) > 1 Then

                            clienteList.Owner = PTent
                            clienteList.loadTableItems = False
                            clienteList.curClienteTable = rowArray(1)
                            clienteList.ShowDialog()

                            ' SelectedItem is tested as a Boolean to tell whether the user picked
                            ' a client before closing the list.
                            If clienteList.SelectedItem Then
                                downloadPrestamos(clienteList.curClienteRow.ClienteID, apartaciones.buscarPorCliente, 0, True)
                            End If

                        Else

                            handleMessage("No se encontró el parámetro que busca.")

                        End If

                    End If

                End If

                curConf.defaultSearchTermIndex = busquedaComboBox.ComboBox.SelectedIndex
            End If

        Catch ex As Exception
            ' Passes curConf.developingMachine as the second debugLog argument, where the other
            ' handlers pass True.
            debugLog(ex, curConf.developingMachine, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' curPrestamoRow is set before selectDoc because the call itself carries no loan. The field
    ''' must point at the focused loan when the document is generated.
    ''' </summary>
    Private Sub mnuNotificacionPorEmail_Click(sender As System.Object, e As System.EventArgs) Handles mnuNotificacionPorEmail.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.selectDoc(tipoDeDocumento.ConfirmacionDeCreditoEnviarPorEmail, Nothing, Nothing, TipoDeActo.ExportandoDocumentos)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same order as the e-mail confirmation above, with the late-payment warning document type.
    ''' </summary>
    Private Sub mnuAdvertenciaPorEmail_Click(sender As System.Object, e As System.EventArgs) Handles mnuAdvertenciaPorEmail.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.selectDoc(tipoDeDocumento.AdvertenciaDePagoAtrasadoEnviarPorEmail, Nothing, Nothing, TipoDeActo.ExportandoDocumentos)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets creatingInforme before building the alert. It is cleared here only when an exception
    ''' occurs; on success it is still True when the handler returns.
    ''' </summary>
    Private Sub AlertaDeAtrasoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlertaDeAtrasoToolStripMenuItem.Click
        Try
            PTent.creatingInforme = True
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.selectDoc(tipoDeDocumento.AlertaDePagoAtrasado, Nothing, Nothing, TipoDeActo.ExportandoDocumentos)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
            PTent.creatingInforme = False
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to AlertaDeAtrasoPorEmailMenuItem and selects the
    ''' e-mail variant of the alert.
    ''' </summary>
    Private Sub AlertaDeAtrasoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AlertaDeAtrasoPorEmailMenuItem.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.selectDoc(tipoDeDocumento.AlertaDePagoAtrasadoPorEmail, Nothing, Nothing, TipoDeActo.ExportandoDocumentos)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to suspenderPrestamo; any exception it raises is logged.
    ''' </summary>
    Private Sub SuspenderToolStripButton_Click(sender As Object, e As EventArgs) Handles SuspenderToolStripButton.Click
        Try
            suspenderPrestamo()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Re-dates the focused loan's installments starting from a chosen date. The date defaults to
    ''' today's date when the calendar returns without one. The selection check accepts any count,
    ''' but only the focused loan is changed.
    ''' </summary>
    Private Sub FechasEnCuotasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechasEnCuotasToolStripMenuItem.Click
        Try
            If progLoaded Then
                If ListPrestamos.SelectedItems.Count > 0 Then
                    Dim CuándoVa As System.DateTime = PTent.oLoans.currentDate.Date
                    Dim CalendarNuevoPago As CoreBase.frmCalendar = New CoreBase.frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)

                    CalendarNuevoPago.Top = PTent.getcurPoint.Y
                    CalendarNuevoPago.Left = PTent.getcurPoint.X
                    ' The calendar title is set before the dialog opens and cleared after it
                    ' closes; a cancelled calendar clears it itself.
                    PTent.oConfig.calendarTopText = "Desde "
                    CalendarNuevoPago.ShowDialog()
                    If CalendarNuevoPago.operacionCancelada Then
                        handleMessage("La operación ha sido cancelada")
                        Exit Sub
                    End If
                    If PTent.oConfig.selectedaDate Then
                        CuándoVa = PTent.oConfig.selectedDate
                    End If
                    PTent.oConfig.calendarTopText = ""
                    Refresh()
                    curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                    ' The list row and installments are refreshed only when refecharCuotas returns
                    ' True. Otherwise the status text is left unchanged.
                    If PTent.oLoans.refecharCuotas(curPrestamoRow, CuándoVa, False, True, True, 0, System.DateTime.MinValue, False, Nothing) Then
                        updatePrestamoList(curPrestamoRow)
                        distributeCuotas(curPrestamoRow)
                        PTent.statusText.Text = "Los cambios de fechas se han efectuado satisfactoriamente."
                    End If
                Else
                    PTent.statusText.Text = "Debe seleccionar por lo menos un Préstamo."
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Subitem 9 of the installment row holds the receipt reference, and "Ninguno" means none is
    ''' assigned. That text is passed straight to the three-argument descargarDigitalCopia, with the
    ''' client's name as the folder.
    ''' </summary>
    Private Sub VerCopiaDeChequeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerCopiaDeChequeToolStripMenuItem.Click
        Try
            If ListCuotas.FocusedItem.SubItems(9).Text = "Ninguno" Then
                handleMessage("La cuota no tiene recibo asignado.  Use el desglose de reicibo para ver la copia.")
                Exit Sub
            End If
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListCuotas.FocusedItem.SubItems(2).Text)
            PTent.oLoans.descargarDigitalCopia(ListCuotas.FocusedItem.SubItems(9).Text, PTent.oLoans.spClientesTA.spClienteRetrieveNombre(curPrestamoRow.ClienteID), DigitalFilesTypes.mugshotsClientes)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets promesaIndependiente to False before printing. This handler does not restore it
    ''' afterwards.
    ''' </summary>
    Private Sub PagaréSimpleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagaréSimpleToolStripMenuItem.Click
        Try
            PTent.oLoans.changeParametro(Parametros.promesaIndependiente, False)
            imprimirContrato(TipoDeActo.ImpresionNormal, 0)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Requires both a started loan and an existing contract. And evaluates both conditions before
    ''' the guarantor picker opens.
    ''' </summary>
    Private Sub PrimeroCoDeudorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrimeroCoDeudorToolStripMenuItem.Click
        Try
            If progLoaded Then
                If prestamoComenzado And Not IsNothing(PTent.aContract) Then
                    elegirGarante(Nothing)
                Else
                    handleMessage("Debe darle a comenzar nuevo Préstamo antes de elegir un garante.")
                End If

            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same checks as the first co-debtor, then opens the second-guarantor picker.
    ''' </summary>
    Private Sub SegundoCoDeudorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SegundoCoDeudorToolStripMenuItem.Click
        Try
            If progLoaded Then
                If prestamoComenzado And Not IsNothing(PTent.aContract) Then
                    elegirSegundoGarante(Nothing)
                Else
                    handleMessage("Debe darle a comenzar nuevo Préstamo antes de elegir un garante.")
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists loans whose status is Sometido by searching on status.
    ''' </summary>
    Private Sub SometidosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SometidosToolStripMenuItem.Click
        Try
            prestamosEstatus(estadoDePrestamo.Sometido, apartaciones.buscarPorEstatus)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists loans whose status is Autorizado using the same status search.
    ''' </summary>
    Private Sub AprobadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AprobadosToolStripMenuItem.Click
        Try
            prestamosEstatus(estadoDePrestamo.Autorizado, apartaciones.buscarPorEstatus)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

End Class
