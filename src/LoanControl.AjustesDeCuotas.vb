' Handles the menu and text events of a loan screen: it reloads the loan list under different
' filters, opens per-loan reports and dialogs, and edits instalments (deactivating cost charges,
' skipping dates, reducing capital, rectifying payments, recalculating start dates and arrears).
' Most handlers take the focused or selected ListView items, look up their rows in
' curPrestamosTable, and store the row in the shared curPrestamoRow field. They then hand the work
' to PTent.oLoans and redraw with distributeCuotas, refrescarCuotas or updatePrestamoList. In
' ListCuotas, an item's Text is the PagoID, SubItems(2) the PrestamoID and SubItems(3) the
' instalment type code. Every handler catches its exceptions and sends them to debugLog.
Imports Debug.debugg
Imports CoreDB.prestamosDS
Imports CoreDB.cobrosDS
Imports CoreDB.garantiasDS
Imports CoreBase
Imports coreTypes.enumerados
Imports System.Math
Imports Documentos.coreDocs
Imports Documentos.dataDocs
Imports coreTech
Imports DocPortes

Partial Public Class LoanControl : Inherits coreCredits

    ''' <summary>
    ''' Reloads the loan list with the Inactivos stage and the date-range grouping; the remaining
    ''' arguments are the same 0 and True that every list-switching handler here passes.
    ''' </summary>
    Private Sub InactivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InactivosToolStripMenuItem.Click
        Try
            downloadPrestamos(coreTypes.etapaDePrestamo.Inactivos, apartaciones.rangoDeFecha, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldadosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SaldadosToolStripMenuItem1.Click
        Try
            downloadPrestamos(coreTypes.etapaDePrestamo.Saldados, apartaciones.rangoDeFecha, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub DesactivarGastoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesactivarGastoToolStripMenuItem.Click
        ' oItem is declared outside the loop so For Each reuses it as its control variable.
        Dim oItem As ListViewItem = Nothing
        Try
            ' Only a Yes answer proceeds; selected items whose type is not Gastos are skipped
            ' silently.
            If MsgBox("Está seguro que desea desactivar las cuotas de gastos/cargos seleccionadas?", vbYesNo, "Desactivar Costo") = vbYes Then
                For Each oItem In ListCuotas.SelectedItems
                    ' The subitem text is compared with the enum value through VB's implicit
                    ' conversion, so the column must hold the numeric type code.
                    If oItem.SubItems(3).Text = TipoDeCuota.Gastos Then
                        PTent.oLoans.desactivarCosto(oItem.Text, PTent.oConfig.curEmpleadoID)
                        ' curPrestamoRow is reassigned on each matching item, so the redraw below
                        ' uses the loan of the last Gastos item. If no item matched, it redraws
                        ' whatever loan curPrestamoRow already held.
                        curPrestamoRow = curPrestamosTable.FindByPrestamoID(oItem.SubItems(2).Text)
                    End If
                Next
                distributeCuotas(curPrestamoRow)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ReporteDeCobrosActivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteDeCobrosActivosToolStripMenuItem.Click
        Try
            ' Shows the collection breakdown for the focused loan's main client (ClienteID).
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.DesgloseDeCobrosPorCliente(curPrestamoRow.ClienteID, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ReporteDeCobrosActivosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReporteDeCobrosActivosToolStripMenuItem1.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' Reports for the co-debtor only when GaranteID is set; otherwise it only shows a
            ' message and no report runs.
            If curPrestamoRow.IsGaranteIDNull Then
                handleMessage("El Préstamo " & curPrestamoRow.PrestamoID & " no tiene CoDeudor asignado.")
            Else
                PTent.oLoans.DesgloseDeCobrosPorCliente(curPrestamoRow.GaranteID, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ReporteDeCobrosActivosToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ReporteDeCobrosActivosToolStripMenuItem2.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' The second co-debtor's client ID is kept in PrestamoGID, which needs CInt before it
            ' goes to the report.
            If curPrestamoRow.IsPrestamoGIDNull Then
                handleMessage("El Préstamo " & curPrestamoRow.PrestamoID & " no tiene Segundo CoDeudor asignado.")
            Else
                PTent.oLoans.DesgloseDeCobrosPorCliente(CInt(curPrestamoRow.PrestamoGID), True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RecalcularMorasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalcularMorasToolStripMenuItem.Click
        Try
            ' Recalculates arrears for the focused loan's row, then reloads that loan's
            ' instalments so the new amounts show.
            PTent.oLoans.recalcularMora(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text))
            refrescarCuotas(ListPrestamos.FocusedItem.Text)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaltarFechaDeCuotaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaltarFechaDeCuotaToolStripMenuItem.Click
        Dim oItem As ListViewItem = Nothing, pos As Integer = 0, prestamos() As String = New String() {}, prestamoID As String = Nothing
        ' The skip date defaults to today's date in the loan module and is replaced only when the
        ' calendar reports a selected date.
        Dim MinDate = PTent.oLoans.currentDate.Date
        Dim frmCalendar As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
        Try
            ' Nothing happens until the control has finished loading (progLoaded).
            If progLoaded Then
                If ListPrestamos.SelectedItems.Count > 0 Then
                    If MsgBox("Esta función le permite saltar la fecha de una cuta elegida. " & " ¿Desea continuar?", vbYesNo) = vbYes Then
                        frmCalendar.Top = PTent.getcurPoint.Y
                        frmCalendar.Left = PTent.getcurPoint.X
                        PTent.oConfig.calendarTopText = "Saltar "
                        frmCalendar.ShowDialog()
                        ' Cancelling the calendar aborts before any loan is touched.
                        If frmCalendar.operacionCancelada Then
                            handleMessage("La operación ha sido cancelada")
                            Exit Sub
                        ElseIf PTent.oConfig.selectedaDate Then
                            MinDate = PTent.oConfig.selectedDate
                        End If

                        ' Collects the selected loan IDs in selection order; ReDim Preserve grows
                        ' the array by one slot per item.
                        For Each oItem In ListPrestamos.SelectedItems
                            If Config.curConf.developingMachine Then handleMessage("Saltar cuota en Préstamo " & oItem.Text, "SaltarFechaDeCuota", Config.curConf.developingMachine, Config.curConf.developingMachine)
                            ReDim Preserve prestamos(pos)
                            prestamos.SetValue(oItem.Text, pos)
                            pos += 1
                        Next

                        pos = 0

                        ' saltarFecha returns how many loans were rearranged, reusing pos as that
                        ' count.
                        pos = PTent.oLoans.saltarFecha(prestamos, curPrestamosTable, MinDate)
                        ' With exactly one loan, the focused loan's list entry and instalments are
                        ' refreshed; with several, only the status text changes; with zero,
                        ' nothing is reported.
                        If pos = 1 Then
                            PTent.statusText.Text = "Al Préstamo " & ListPrestamos.FocusedItem.Text & " se le ha reorganizado las fechas satisfactoriamente."
                            updatePrestamoList(ListPrestamos.FocusedItem.Text)
                            refrescarCuotas(ListPrestamos.FocusedItem.Text)
                        ElseIf pos > 1 Then
                            PTent.statusText.Text = "A " & CStr(pos) & " Préstamos se le han reorganizado las fechas satisfactoriamente."
                        End If
                    End If
                Else
                    PTent.statusText.Text = "Debe seleccionar por lo menos un Préstamo antes de proceder."
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CálculosPersonalizadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CálculosPersonalizadosToolStripMenuItem.Click
        Try
            adjustFormulaMenu(coreTypes.Incurrimiento.Personalizado, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RecalcularFechaInicialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalcularFechaInicialToolStripMenuItem.Click
        Try
            ' With more than one selection, each selected loan is recalculated; curPrestamoRow
            ' ends holding the last one.
            If ListPrestamos.SelectedItems.Count > 1 Then
                ' curPrestamoRow itself is the loop variable, so each selected item's row is
                ' looked up and assigned in turn.
                For Each curPrestamoRow In ListPrestamos.SelectedItems.Cast(Of ListViewItem).Select(Function(i) curPrestamosTable.FindByPrestamoID(i.Text)).ToList()
                    PTent.oLoans.spCuotasTable = PTent.oLoans.spCuotasTA.spCuotasPrestamoID(curPrestamoRow.PrestamoID)
                    ' The shared spCuotasRow field of the loan module serves as the loop variable,
                    ' so it is left pointing at the last instalment.
                    For Each PTent.oLoans.spCuotasRow In PTent.oLoans.spCuotasTable
                        If PTent.oLoans.spCuotasRow.Numero = 1 Then
                            ' Instalment 1 starts on the loan's incurrence start date.
                            PTent.oLoans.spCuotasRow.FechaInicio = curPrestamoRow.FechaInicioDeIncurrimiento
                        Else
                            ' Any later instalment starts on the date the adapter's spCuotaFecha
                            ' returns for the instalment numbered one lower. For example,
                            ' instalment 3 starts on the date of instalment 2, so the start dates
                            ' chain through the schedule.
                            PTent.oLoans.spCuotasRow.FechaInicio = CDate(PTent.oLoans.spCuotasTA.spCuotaFecha(curPrestamoRow.PrestamoID, PTent.oLoans.spCuotasRow.Numero - 1))
                        End If
                    Next
                    ' Changes reach the database only here, once per loan, after every instalment
                    ' row has been set.
                    PTent.oLoans.spCuotasTA.Update(PTent.oLoans.spCuotasTable)
                    PTent.statusText.Text = "La fecha inicial del préstamo " & curPrestamoRow.PrestamoID & " ha sido recalculada satisafactoriamente."
                    handleMessage(PTent.statusText.Text)
                    PTent.Refresh()
                Next
            Else
                ' With zero or one selected item, the focused loan is processed with the same
                ' steps as the loop above.
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                PTent.oLoans.spCuotasTable = PTent.oLoans.spCuotasTA.spCuotasPrestamoID(curPrestamoRow.PrestamoID)
                For Each PTent.oLoans.spCuotasRow In PTent.oLoans.spCuotasTable
                    If PTent.oLoans.spCuotasRow.Numero = 1 Then
                        PTent.oLoans.spCuotasRow.FechaInicio = curPrestamoRow.FechaInicioDeIncurrimiento
                    Else
                        PTent.oLoans.spCuotasRow.FechaInicio = CDate(PTent.oLoans.spCuotasTA.spCuotaFecha(curPrestamoRow.PrestamoID, PTent.oLoans.spCuotasRow.Numero - 1))
                    End If
                Next
                PTent.oLoans.spCuotasTA.Update(PTent.oLoans.spCuotasTable)
                PTent.statusText.Text = "La fecha inicial del préstamo " & curPrestamoRow.PrestamoID & " ha sido recalculada satisafactoriamente."
                handleMessage(PTent.statusText.Text)
                PTent.Refresh()
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PerfilDePréstamosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PerfilDePréstamosToolStripMenuItem.Click
        Try
            handleMessage("Comenzando procesarPerfil Seleccion", "procesarPerfil", Config.curConf.developingMachine, Config.curConf.developingMachine)
            ' ImportRow copies each selected row into a new table, so the profile works on its own
            ' table rather than on curPrestamosTable.
            Dim perfilPrestamosTable As New spPrestamosDataTable
            Dim oItem As ListViewItem = Nothing
            For Each oItem In ListPrestamos.SelectedItems
                perfilPrestamosTable.ImportRow(curPrestamosTable.FindByPrestamoID(oItem.Text))
            Next
            ' False produces the profile without sending it by email; the email menu item below
            ' passes True.
            PTent.oLoans.procesarPerfilDePrestamos(perfilPrestamosTable, False)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PerfilDePréstamoPorEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PerfilDePréstamoPorEmailToolStripMenuItem.Click
        Dim perfilPrestamosTable As New spPrestamosDataTable, oItem As ListViewItem = Nothing
        Try
            For Each oItem In ListPrestamos.SelectedItems
                perfilPrestamosTable.ImportRow(curPrestamosTable.FindByPrestamoID(oItem.Text))
            Next
            PTent.oLoans.procesarPerfilDePrestamos(perfilPrestamosTable, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub incobrablesMenuItem_Click(sender As Object, e As EventArgs) Handles incobrablesMenuItem.Click
        Try
            ' Nothing is passed as the first argument, so the list is chosen only by the
            ' Incobrables grouping.
            downloadPrestamos(Nothing, apartaciones.Incobrables, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub OtrosDeudoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OtrosDeudoresToolStripMenuItem.Click
        Dim frmCoDeudores As frmCoDeudores = Nothing, prestamoID As String = Nothing
        Try
            prestamoID = ListPrestamos.FocusedItem.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            ' The co-debtors dialog gets a copy of the core data and the loan ID, and is shown
            ' modally.
            frmCoDeudores = New frmCoDeudores(PTent.oLoans.coreDataCopy, prestamoID, False, PTent)
            frmCoDeudores.ShowDialog()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RectificarPagoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RectificarPagoToolStripMenuItem.Click
        Dim prestamoID As String = Nothing
        Try
            prestamoID = ListCuotas.FocusedItem.SubItems(2).Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            PTent.oLoans.RectificarPago(ListCuotas.FocusedItem.Text)
            distributeCuotas(curPrestamoRow)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the balance details window for the focused loan.
    ''' </summary>
    Private Sub detallesDeSaldos()
        Dim frmSaldos As frmSaldos = Nothing, prestamoID As String = Nothing
        Try
            prestamoID = ListPrestamos.FocusedItem.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            frmSaldos = New frmSaldos(PTent.oLoans, curPrestamoRow, PTent)
            ' Setting Owner keeps the window above PTent. Show is modeless, so the user can keep
            ' working while it is open.
            frmSaldos.Owner = PTent
            frmSaldos.StartPosition = FormStartPosition.CenterParent
            frmSaldos.Show()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub InfoCorrienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InfoCorrienteToolStripMenuItem.Click
        Try
            detallesDeSaldos()
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the closing cost whenever its percentage changes, from the approved amount and
    ''' that percentage.
    ''' </summary>
    Private Sub txtCostoDeCierrePercent_TextChanged(sender As Object, e As EventArgs) Handles txtCostoDeCierrePercent.TextChanged
        Try
            Dim mAprobadoDec As Decimal = 0, percentDec As Decimal = 0, CDC As Decimal = 0
            If progLoaded Then
                ' An emptied percentage clears the cost. A missing approved amount leaves the cost
                ' text as it was. Any value that fails to parse also clears it.
                If txtCostoDeCierrePercent.Text = Nothing Then
                    txtCostoDeCierre.Text = Nothing
                ElseIf txtMontoAprobado.Text <> Nothing Then
                    If Decimal.TryParse(oConfig.toDecimal(txtMontoAprobado.Text, False, False), mAprobadoDec) Then
                        If Decimal.TryParse(oConfig.toDecimal(txtCostoDeCierrePercent.Text, False, False), percentDec) Then
                            ' The cost is the percentage of the approved amount. For example, 3
                            ' percent of 100000 gives (3 * 100000) / 100 = 3000, which is then
                            ' formatted as currency with the configured decimals.
                            CDC = (percentDec * mAprobadoDec) / 100
                            txtCostoDeCierre.Text = FormatCurrency(CDC, oConfig.decimalPlaces)
                        Else
                            txtCostoDeCierre.Text = Nothing
                        End If
                    Else
                        txtCostoDeCierre.Text = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ReducirCapitalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReducirCapitalToolStripMenuItem.Click
        Try
            ' Descuenta capital de la cuota enfocada: su monto y su capital bajan en lo descontado
            ' y su interés se conserva (modificarMontoDeCargo, que lo anota).
            Dim oItem As ListViewItem = ListCuotas.FocusedItem
            ' Works only on a focused item whose type code is a regular Cuota; gastos and other
            ' types are ignored.
            If oItem Is Nothing OrElse CInt(oItem.SubItems(3).Text) <> TipoDeCuota.Cuota Then Exit Sub
            Dim texto As String = pedirValor("Capital a descontar de la cuota " & oItem.SubItems(4).Text)
            ' A Nothing result from the prompt is treated as cancelled, and nothing changes.
            If texto Is Nothing Then Exit Sub
            Dim descuento As Decimal = oConfig.toDecimal(texto, False, False)
            ' Reloads the loan's payments through the view and picks the focused one by PagoID, so
            ' the check below uses stored amounts rather than the list text.
            Dim oCuota As CoreDB.prestamosDS.spPagosViewRow = PTent.oLoans.spPagosViewTA.spPagosViewPrestamoIDNotEstados(oItem.SubItems(2).Text, -1, -1).FindByPagoID(CLng(oItem.Text))
            ' The discount must lie in (0, Principal]. For example, with Principal 500, a discount
            ' of 200 passes and 600 is rejected.
            If descuento <= 0 Or descuento > oCuota.Principal Then
                handleMessage("El capital a descontar debe ser mayor que cero y no mayor que el capital de la cuota (" & FormatCurrency(oCuota.Principal) & ").")
                Exit Sub
            End If
            ' The discounted amount is sent as the instalment's new total. For example, Monto 800
            ' minus 200 becomes 600, recorded under the current employee.
            PTent.oLoans.modificarMontoDeCargo(oCuota.PagoID, oCuota.Monto - descuento, PTent.oConfig.curEmpleadoID)
            refrescarCuotas(oItem.SubItems(2).Text)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub AmortizadoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AmortizadoToolStripMenuItem1.Click
        Try
            ' The Desarrollos grouping is filtered by incurrence type; the next handlers repeat
            ' this with the other Incurrimiento values.
            downloadPrestamos(coreTypes.Incurrimiento.AmortisableEnCuota, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub AmortizadoCompToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AmortizadoCompToolStripMenuItem.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.Amortisable, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CapitalLinealToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CapitalLinealToolStripMenuItem.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.CapitalLineal, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldoInsolutoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldoInsolutoToolStripMenuItem.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.SaldoInsoluto, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CapitalAlTérminoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CapitalAlTérminoToolStripMenuItem.Click
        Try
            ' Same Desarrollos listing, filtered to loans that repay capital at the end of the
            ' term.
            downloadPrestamos(coreTypes.Incurrimiento.CapitalAlTermino, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CapitalSinTérminoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CapitalSinTérminoToolStripMenuItem1.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.CapitalSinTermino, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PersonalizadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PersonalizadoToolStripMenuItem.Click
        Try
            downloadPrestamos(coreTypes.Incurrimiento.Personalizado, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CastigadosMenuItem_Click(sender As Object, e As EventArgs) Handles CastigadosMenuItem.Click
        Try
            ' Lists loans in the executed-guarantee grouping without a stage filter.
            downloadPrestamos(Nothing, apartaciones.GarantiasEjecutadas, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItem21_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem21.Click
        Try
            ' Reloads the default-sorted list; the Corrientes item below makes the identical call.
            downloadPrestamos(Nothing, apartaciones.DefaultSort, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CorrientesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CorrientesToolStripMenuItem1.Click
        Try
            ' Same call as ToolStripMenuItem21, so both menu entries show the same list.
            downloadPrestamos(Nothing, apartaciones.DefaultSort, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

End Class
