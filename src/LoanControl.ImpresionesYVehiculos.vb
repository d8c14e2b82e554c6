' Menu and control event handlers on the loan screen print loan statements, payment schedules,
' promissory notes and contracts, fetch receipt copies, and edit a loan's plate or chassis value.
' Most handlers resolve the loan list's focused or selected item to a row of curPrestamosTable by
' PrestamoID, then pass that row to PTent.oLoans or to a dialog. Handlers that change the contract
' or rows check progLoaded and prestamoComenzado, or require exactly one selected loan, before
' acting. Errors are caught in each handler and sent to debugLog or handleMessage rather than
' propagated.
Imports CoreDB
Imports CoreBase
Imports CoreBase.coreCreditProducts
Imports coreTypes
Imports Config
Imports ProBase
Imports loanBase
Imports Documentos
Imports CoreBase.coreCreditMonto
Imports CoreBase.coreCreditTasa
Imports CoreBase.coreCreditPlazo
Imports Debug.debugg

Partial Public Class LoanControl
    Inherits coreCredits

#Region "Code"

#End Region
#Region "Methods"

    Private Sub EstadoDePréstamosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstadoDePréstamosToolStripMenuItem.Click

        ' Rows for every selected loan are imported into this fresh table, so the statement is
        ' built for the whole multi-selection rather than only the focused item.
        Dim prestamoTable As New prestamosDS.spPrestamosDataTable
        Dim curELement As ListViewItem = Nothing
        Try
            For Each curELement In ListPrestamos.SelectedItems
                prestamoTable.ImportRow(Me.curPrestamosTable.FindByPrestamoID(curELement.Text))
            Next
            ' Answering Yes picks the email template and passes True as the last argument; No
            ' picks the printable template and passes False, so the template and the flag always
            ' change together.
            If MsgBox("Enviar por Email", MsgBoxStyle.YesNo, "Estado de Préstamo") = MsgBoxResult.Yes Then
                PTent.oLoans.procesarEstadoDePrestamos(prestamoTable, PTent, True, templateFiles.Estado_de_Préstamos__Email, PTent.oLoans.currentDate, True)
            Else
                PTent.oLoans.procesarEstadoDePrestamos(prestamoTable, PTent, True, templateFiles.Estado_de_Préstamos, PTent.oLoans.currentDate, False)
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try

    End Sub

    Private Sub ItinerarioDePagosSimpleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItinerarioDePagosSimpleToolStripMenuItem.Click
        Try
            ' Uses FocusedItem rather than SelectedItems, so only one loan's payment schedule is
            ' produced even when several rows are selected.
            PTent.oLoans.itinerarioDePagos(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text))
        Catch ex As Exception
            debugLog(ex, True)
        End Try

    End Sub

    Private Sub PagaréSimpleCapitalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PagaréSimpleCapitalToolStripMenuItem.Click

        Try
            ' The parameter is set to True first, and the capital-only promissory note is printed
            ' after it.
            PTent.oLoans.changeParametro(Parametros.ImprimirPagareConCapital, True)
            imprimirContrato(TipoDeActo.PagareSoloCapital)

        Catch ex As Exception
            debugLog(ex, True)
        End Try

    End Sub

    Private Sub EstadoDePréstamoYDesgloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstadoDePréstamoYDesgloseToolStripMenuItem.Click

        ' Same flow as the loan-status handler above, but with the single-loan status templates;
        ' the non-email choice adds the breakdown template.
        Dim prestamoTable As New prestamosDS.spPrestamosDataTable
        Dim curELement As ListViewItem = Nothing
        Try
            For Each curELement In ListPrestamos.SelectedItems
                prestamoTable.ImportRow(Me.curPrestamosTable.FindByPrestamoID(curELement.Text))
            Next
            If MsgBox("Enviar por Email", MsgBoxStyle.YesNo, "Estado de Préstamo") = MsgBoxResult.Yes Then
                PTent.oLoans.procesarEstadoDePrestamos(prestamoTable, PTent, True, templateFiles.Estado_de_Préstamo__Email, PTent.oLoans.currentDate, True)
            Else
                PTent.oLoans.procesarEstadoDePrestamos(prestamoTable, PTent, True, templateFiles.Estado_de_Préstamo_y_Desglose, PTent.oLoans.currentDate, False)
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try


    End Sub


    Private Sub chkIVA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIVA.Click

        Try
            ' progLoaded keeps the handler from touching curContract before the form has finished
            ' loading.
            If progLoaded Then
                ' The checkbox state becomes the contract's tax flag, and the payments are
                ' recalculated right away so the schedule reflects the change.
                Me.curContract.implementarImpuesto = Me.chkIVA.Checked
                recalcularLosPagos(True)
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try

    End Sub

    Private Sub TabPrestamos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPrestamos.Enter

        Try
            If Not IsNothing(PTent) Then
                ' The status log on the parent form is resized whenever this tab gains focus; the
                ' null check covers the case where PTent has not been assigned.
                PTent.txtStatusLog.Height = 175
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub txtDesembolsoTrans_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesembolsoTrans.LostFocus
        Try
            If progLoaded Then
                ' The disbursement text is copied into the contract only after a loan has been
                ' started; before that, edits to the field are not stored.
                If prestamoComenzado Then
                    curContract.curDesembolsoTrans = txtDesembolsoTrans.Text
                End If

            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub CopiadeTransToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiadeTransToolStripMenuItem.Click

        Try

            ' Column 9 of the installment list holds the receipt identifier, and "Ninguno" marks
            ' an installment without a receipt, so no download is attempted for it.
            If Me.ListCuotas.FocusedItem.SubItems(9).Text = "Ninguno" Then
                handleMessage("La cuota no tiene recibo asignado.")
            Else
                ' Column 2 holds the loan ID; the loan row is needed to look up the client's name
                ' for the digital copy.
                Me.curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListCuotas.FocusedItem.SubItems(2).Text)
                Dim oRecibo As New recibo(Me.oConfig)
                ' The receipt copy is requested by receipt identifier, client name and the
                ' ReciboDinero file type.
                PTent.oLoans.descargarDigitalCopia(ListCuotas.FocusedItem.SubItems(9).Text, Me.PTent.oLoans.spClientesTA.spClienteRetrieveNombre(curPrestamoRow.ClienteID), DigitalFilesTypes.ReciboDinero)

            End If

        Catch ex As Exception
            debugLog(ex, True)
        End Try



    End Sub

    Private Sub SubscripcionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubscripcionToolStripMenuItem.Click
        Try
            ' Switches the formula menu to the subscription portfolio type; failures are shown to
            ' the user instead of being logged.
            adjustFormulaMenu(Incurrimiento.TipoCarteraSubscripcion, True)
        Catch ex As Exception
            handleMessage(ex.Message)
        End Try
    End Sub

    Private Sub ContratoDeAlquilerToolStripMenuItem44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContratoDeAlquilerToolStripMenuItem44.Click

        Try
            imprimirContrato(TipoDeActo.ContratoInstrumentos)
        Catch ex As Exception
            debugLog(ex, True)
        End Try


    End Sub

    Private Sub administrarPrestamoGarantiaMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles administrarPrestamoGarantiaMenuItem.Click


        Dim garantiaObj As frmGarantiaPro = Nothing
        Try
            ' The guard runs first so the warranty form is only opened for exactly one loan.
            If Me.ListPrestamos.FocusedItem Is Nothing Then
                handleMessage("Debe seleccionar un préstamo.")
                Exit Sub
            ElseIf Me.ListPrestamos.SelectedItems.Count > 1 Then
                handleMessage("No se puede seleccionar más de un préstamo para esta función.")
                Exit Sub
            Else
                ' The warranty form gets the loan row, the parent form and the Prestamos profile
                ' type, and is shown modally with PTent as owner.
                garantiaObj = New frmGarantiaPro(curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text), Me.PTent, tipoDePerfil.Prestamos)
                garantiaObj.Owner = PTent
                garantiaObj.ShowDialog()
            End If
        Catch ex As Exception
            debugLog(ex, True)
        Finally
            ' destroy is wrapped in its own Try so that its failure, including when garantiaObj
            ' was never created because a guard exited early, cannot escape the Finally block.
            Try
                garantiaObj.destroy()
            Catch ex As Exception

            End Try
        End Try

    End Sub


    Private Sub ArrendamientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArrendamientoToolStripMenuItem.Click
        Try
            ' Same as the subscription item, but with the leasing portfolio type.
            adjustFormulaMenu(Incurrimiento.TipoCarteraLeasing, True)
        Catch ex As Exception
            handleMessage(ex.Message)
        End Try
    End Sub


    Private Sub ListPrestamos_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListPrestamos.MouseEnter
        Try

            ' Giving the list focus on mouse entry lets it receive input without a prior click.
            Me.ListPrestamos.Focus()
        Catch ex As Exception
            handleMessage(ex.Message)
        End Try
    End Sub

    Private Sub ListPrestamos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListPrestamos.Click

        ' Only sets the flag; clickedToDistribuirCuotas records that the loan list was clicked.
        clickedToDistribuirCuotas = True

    End Sub

    Private Sub ActualizarPlacaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarPlacaToolStripMenuItem.Click

        Dim prestamoID As String = Nothing
        Dim logInputg As frmInput = Nothing
        Try

            ' Editing the plate requires exactly one focused and selected loan; otherwise the user
            ' is told why and nothing changes.
            If Me.ListPrestamos.FocusedItem Is Nothing Then
                handleMessage("Debe seleccionar un préstamo.")
                Exit Sub
            ElseIf Me.ListPrestamos.SelectedItems.Count > 1 Then
                handleMessage("No se puede seleccionar más de un préstamo para esta función.")
                Exit Sub
            End If
            prestamoID = Me.ListPrestamos.FocusedItem.Text


            Me.curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)

            logInputg = New frmInput
            logInputg.Owner = PTent
            ' The generic input dialog is reused for the plate, with its label taken from the
            ' configured plate field name.
            logInputg.lblMonto.Text = curConf.PrestamoPlacaNombre
            logInputg.ShowDialog()

            ' On cancel the row is left untouched; otherwise the typed text replaces Placa and the
            ' row is written back through the loans table adapter.
            If logInputg.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
            Else

                Me.curPrestamoRow.Placa = logInputg.txtMonto.Text
                PTent.oLoans.spPrestamosTA.Update(curPrestamoRow)

            End If

        Catch ex As Exception
            debugLog(ex, True)
        Finally
            ' Finally disposes the dialog on every path, including cancel and exceptions, and
            ' skips disposal when an early guard exited before it was created.
            If logInputg IsNot Nothing Then logInputg.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the plate handler, but labels the dialog with the configured series name and stores
    ''' the input in Chasis.
    ''' </summary>
    Private Sub ActualizarChasisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarChasisToolStripMenuItem.Click

        Dim prestamoID As String = Nothing
        Dim logInputg As frmInput = Nothing
        Try
            If Me.ListPrestamos.FocusedItem Is Nothing Then
                handleMessage("Debe seleccionar un préstamo.")
                Exit Sub
            ElseIf Me.ListPrestamos.SelectedItems.Count > 1 Then
                handleMessage("No se puede seleccionar más de un préstamo para esta función.")
                Exit Sub
            End If
            prestamoID = Me.ListPrestamos.FocusedItem.Text
            Me.curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)

            logInputg = New frmInput
            logInputg.Owner = PTent
            logInputg.lblMonto.Text = curConf.PrestamoSerieNombre
            logInputg.ShowDialog()

            If logInputg.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
            Else
                ' The entered text is written to Chasis as typed, and Update persists only this
                ' loan's row.
                Me.curPrestamoRow.Chasis = logInputg.txtMonto.Text
                PTent.oLoans.spPrestamosTA.Update(curPrestamoRow)
            End If

        Catch ex As Exception
            debugLog(ex, True)
        Finally
            If logInputg IsNot Nothing Then logInputg.Dispose()
        End Try
    End Sub
#End Region

End Class
