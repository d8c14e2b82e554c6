' Menu handlers for the loan list: branch balancing, legal-cost and seizure steps, list filters,
' legal-document forms and reassignment of the loan's manager. Most handlers either open a modal
' form at PTent.getcurPoint and stop when it reports cancellation, or pass the focused
' ListPrestamos item's text, used as a PrestamoID, to PTent.oLoans. curPrestamoRow,
' curPrestamosTable and PTent.oConfig are shared class state that several handlers read or
' overwrite. Reassignment needs a set order: the Click handler sets reasignarMenuClicked, and
' DropDownClosed acts only when that flag is set, then clears it. Each handler catches its own
' exceptions and passes them to debugg.debugLog.
Imports ProBase
Imports Types = CoreTypes
Imports System.Windows.Forms
Imports System.Windows
Imports CoreTypes
Imports CoreTech
Imports CoreDB
Imports CoreBase
Imports Debug
Imports LoanBase

Partial Public Class LoanControl
    Inherits coreCredits

    ''' <summary>
    ''' Chooses a sucursal and then calls balanceCorriente with True. Authorized roles type the
    ''' sucursal in a prompt, Secretario uses their own office, and any other role gets a message
    ''' and nothing runs.
    ''' </summary>
    Private Sub MoratorioCorrienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SucursalMoratorioCorrienteToolStripMenuItem.Click

        ' Call the balance accounts method


        Dim inputForm As New frmInput
        ' Every path that reaches balanceCorriente assigns sucursal first; the other paths exit
        ' before it.
        Dim sucursal As String = Nothing
        Try
            ' The authorization check runs before the Secretario test, so a Secretario whose role
            ' is authorized for balanceLoanAccounts is prompted instead of getting their own
            ' office.
            If PTent.oLoans.estaAutorizado(CoreTypes.Funciones.balanceLoanAccounts, PTent.oConfig.curEmpleadoCargo) Then

                inputForm.Top = PTent.getcurPoint.Y
                inputForm.Left = PTent.getcurPoint.X
                inputForm.lblMonto.Text = "Sucursal"
                inputForm.ShowDialog()
                If inputForm.operacioCancelada Then
                    debugg.handleMessage("La operación ha sido cancelada.")
                    Exit Sub
                Else
                    ' The typed text is passed on without validation, so an empty entry reaches
                    ' balanceCorriente as an empty string.
                    sucursal = inputForm.txtMonto.Text
                End If

            ElseIf PTent.oConfig.curEmpleadoCargo = RecursoRol.Secretario Then
                ' Converts the current employee's OficinaID to a string so both branches hand
                ' balanceCorriente the same type.
                sucursal = CStr(PTent.oLoans.retrieveEmpleadoRow(PTent.oConfig.curEmpleadoID).OficinaID)
            Else
                debugg.handleMessage("No está autorizado para utilizar esta función")
                Exit Sub
            End If
            PTent.balanceCorriente(True, sucursal)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            ' Finally also runs after the Exit Sub lines, so the prompt is destroyed on cancel and
            ' refusal too; its own Try keeps a cleanup failure from leaving the handler.
            Try
                inputForm.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the moratorio handler above, but checks authorization against
    ''' Funciones.balanceCorriente and passes False to balanceCorriente.
    ''' </summary>
    Private Sub CorrienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SucursalCorrienteToolStripMenuItem.Click
        ' Call the balance accounts method
        Dim inputForm As New frmInput
        Dim sucursal As String = Nothing
        Try
            If PTent.oLoans.estaAutorizado(CoreTypes.Funciones.balanceCorriente, PTent.oConfig.curEmpleadoCargo) Then


                inputForm.Top = PTent.getcurPoint.Y
                inputForm.Left = PTent.getcurPoint.X
                inputForm.lblMonto.Text = "Sucursal"

                inputForm.ShowDialog()
                If inputForm.operacioCancelada Then
                    debugg.handleMessage("La operación ha sido cancelada.")
                    Exit Sub
                Else
                    sucursal = inputForm.txtMonto.Text
                End If

            ElseIf PTent.oConfig.curEmpleadoCargo = RecursoRol.Secretario Then
                sucursal = CStr(PTent.oLoans.retrieveEmpleadoRow(PTent.oConfig.curEmpleadoID).OficinaID)
            Else
                debugg.handleMessage("No está autorizado para utilizar esta función")
                Exit Sub
            End If

            PTent.balanceCorriente(False, sucursal)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            Try
                inputForm.destroy()
            Catch ex As Exception
            End Try
        End Try


    End Sub

    Private Sub ConfirmarEmbargoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfirmarEmbargoToolStripMenuItem.Click
        Try
            ' FocusedItem.Text is used as the PrestamoID. When no item is focused, FocusedItem is
            ' Nothing and the resulting exception is logged.
            PTent.updateStatus(ListPrestamos.FocusedItem.Text)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for an execution date and then a cost, finds the focused loan's row in
    ''' curPrestamosTable, and passes both values to confirmarEmbargo with the current employee ID.
    ''' </summary>
    Private Sub oldEmbargoConfirmation()
        Try
            ' Get the date of the execution of the loan and the cost of publication of the edict.
            Dim dateForm As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            ' If the calendar reports no selected date, executionDate keeps the default Date value
            ' that Nothing gives it.
            Dim executionDate As Date = Nothing
            Dim costInputForm As New frmInput
            ' Est. the cal
            dateForm.Top = PTent.getcurPoint.Y
            dateForm.Left = PTent.getcurPoint.X
            ' calendarTopText lives on the shared oConfig that the calendar form receives, so it
            ' is set before ShowDialog and cleared after.
            PTent.oConfig.calendarTopText = "Ejecutado: "
            dateForm.ShowDialog()
            If dateForm.operacionCancelada Then debugg.handleMessage("La operación ha sido cancelada") : Exit Sub
            If PTent.oConfig.selectedaDate Then executionDate = PTent.oConfig.selectedDate
            PTent.oConfig.calendarTopText = ""
            costInputForm.Top = PTent.getcurPoint.Y
            costInputForm.Left = PTent.getcurPoint.X
            costInputForm.lblMonto.Text = "Costo"
            costInputForm.ShowDialog()
            If costInputForm.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            ' Stores the row in the shared curPrestamoRow, overwriting whatever another handler
            ' left there.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' CDec throws on text that is not numeric, such as an empty entry, and the Catch below
            ' logs it before anything is confirmed.
            PTent.oLoans.confirmarEmbargo(curPrestamoRow, executionDate, CDec(costInputForm.txtMonto.Text), PTent.oConfig.curEmpleadoID)
            ' http://www.cdo.gob.do/assets/uploads/files/cac55968383e64e05c4a51977a438294.pdf


        Catch ex As Exception
            ' Unlike the other handlers, this one takes its display flag from
            ' Config.curConf.displayMessages instead of passing True.
            debugg.debugLog(ex, Config.curConf.displayMessages)
        Finally
            Try

            Catch ex As Exception
            End Try
        End Try

    End Sub
    Private Sub DescripciónDePréstamoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescripciónDePréstamoToolStripMenuItem.Click



        Try
            ' Display the Description of Loan 
            PTent.oLoans.detallesDePrestamo(ListPrestamos.FocusedItem.Text)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same date-then-cost prompts to record a cost of type RegistroMercantil against the
    ''' focused loan through costosLegales.
    ''' </summary>
    Private Sub RegisraciónDeActoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisraciónDeActoToolStripMenuItem.Click
        ' Both forms are declared before Try so Finally can dispose them; the Nothing checks cover
        ' a failure while they are being built.
        Dim dateForm As frmCalendar = Nothing
        Dim costInputForm As frmInput = Nothing
        Try
            dateForm = New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            Dim executionDate As Date = Nothing
            costInputForm = New frmInput
            ' Est. the cal
            dateForm.Top = PTent.getcurPoint.Y
            dateForm.Left = PTent.getcurPoint.X
            PTent.oConfig.calendarTopText = "Ejecutado: "
            dateForm.ShowDialog()
            If dateForm.operacionCancelada Then debugg.handleMessage("La operación ha sido cancelada") : Exit Sub
            If PTent.oConfig.selectedaDate Then executionDate = PTent.oConfig.selectedDate
            PTent.oConfig.calendarTopText = ""
            costInputForm.Top = PTent.getcurPoint.Y
            costInputForm.Left = PTent.getcurPoint.X
            costInputForm.lblMonto.Text = "Costo"
            costInputForm.ShowDialog()
            If costInputForm.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            ' The enum value is cast to Byte because that is the type costosLegales takes here. A
            ' non-numeric cost makes CDec throw, and the exception is logged.
            PTent.oLoans.costosLegales(ListPrestamos.FocusedItem.Text, CDec(costInputForm.txtMonto.Text), executionDate, CByte(pagosDeGastos.RegistroMercantil))

        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            If dateForm IsNot Nothing Then dateForm.Dispose()
            If costInputForm IsNot Nothing Then costInputForm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Each amount, installment and balance filter handler passes its own apartaciones value to
    ''' apartarMonto, which prompts for the amount.
    ''' </summary>
    Private Sub MayorDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MayorDeToolStripMenuItem.Click


        Try
            apartarMonto(CoreTypes.apartaciones.APARTADO_POR_MAYOR_DE)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub ConGaranteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConGaranteToolStripMenuItem.Click

        Try
            ' The guarantor filter needs no typed value, so it passes Nothing where the other
            ' filters pass the amount text.
            downloadPrestamos(Nothing, apartaciones.APARTADO_POR_GARANTE, 0, True)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub MenorDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MenorDeToolStripMenuItem.Click

        Try
            apartarMonto(CoreTypes.apartaciones.APARTADO_POR_MENOR_DE)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub MenorDeToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MenorDeToolStripMenuItem1.Click
        Try
            apartarMonto(CoreTypes.apartaciones.APARTADO_POR_MENOR_DE_CUOTA)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub MayorDeToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MayorDeToolStripMenuItem1.Click

        Try
            apartarMonto(CoreTypes.apartaciones.APARTADO_POR_MAYOR_DE_CUOTA)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub MenorDeToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles MenorDeToolStripMenuItem2.Click

        Try
            apartarMonto(CoreTypes.apartaciones.APARTADO_POR_MENOR_DE_BALANCE)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub MayorDeToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles MayorDeToolStripMenuItem2.Click
        Try
            apartarMonto(CoreTypes.apartaciones.APARTADO_POR_MAYOR_DE_BALANCE)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts under the label "Monto" and passes the raw text to downloadPrestamos with 0 and
    ''' True. Parsing is left to downloadPrestamos, and a cancelled prompt loads nothing.
    ''' </summary>
    Private Sub apartarMonto(apartadoPor As apartaciones)
        Dim inputForm = New frmInput
        Try

            inputForm.Top = PTent.getcurPoint.Y
            inputForm.Left = PTent.getcurPoint.X
            inputForm.lblMonto.Text = "Monto"
            inputForm.ShowDialog()
            If inputForm.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            downloadPrestamos(inputForm.txtMonto.Text, apartadoPor, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            inputForm.destroy()
        End Try
    End Sub


    ''' <summary>
    ''' Works like apartarMonto, but the caller chooses the prompt label.
    ''' </summary>
    Private Sub apartarPor(ByVal apartadoPor As apartaciones, apartarLabel As String)

        Dim inputForm As New frmInput
        Try

            inputForm.Top = PTent.getcurPoint.Y
            inputForm.Left = PTent.getcurPoint.X
            inputForm.lblMonto.Text = apartarLabel
            inputForm.ShowDialog()
            If inputForm.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            downloadPrestamos(inputForm.txtMonto.Text, apartadoPor, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            inputForm.destroy()
        End Try

    End Sub

    Private Sub SinPagarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SinPagarToolStripMenuItem.Click

        Try
            ' Like the guarantor filter, the unpaid filter takes no input.
            downloadPrestamos(Nothing, apartaciones.APARTADO_SIN_PAGO, 0, True)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the legal-costs form for the focused loan. After the form closes, however it was
    ''' closed, it recalculates that loan's balances at currentTime and then reloads its
    ''' installments.
    ''' </summary>
    Private Sub CostoLegalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CostoLegalToolStripMenuItem.Click
        Dim costosLegales As frmCostosLegales = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            costosLegales = New frmCostosLegales(PTent, curPrestamoRow)
            costosLegales.Owner = PTent
            costosLegales.ShowDialog()
            ' The row is looked up again rather than reusing curPrestamoRow, so the balances are
            ' updated for the loan that is focused after the dialog closes.
            PTent.oLoans.ActualizarPrestamoBalances(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), PTent.oLoans.currentTime, Nothing, False)
            ' Runs after ActualizarPrestamoBalances so the reloaded installments include the new
            ' balances.
            refrescarCuotas(ListPrestamos.FocusedItem.Text)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            If costosLegales IsNot Nothing Then costosLegales.Dispose()
        End Try
    End Sub

    Private Sub FijaciónDeEdictoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FijaciónDeEdictoToolStripMenuItem.Click

        Try
            ' Using disposes the edict form even when ShowDialog or selectDoc throws.
            Using fijarEdicto = New ProBase.frmEdicto(PTent, ListPrestamos.FocusedItem.Text)

            ' curPrestamoRow is set to the focused loan before the form opens; selectDoc below
            ' gets no loan ID of its own.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            fijarEdicto.Owner = PTent
            fijarEdicto.ShowDialog()
            ' Runs after the dialog closes, whatever the user did in it, and selects the Edicto
            ' document type.
            PTent.oLoans.selectDoc(tipoDeDocumento.Edicto, Nothing, 0D, TipoDeActo.Ninguno)
            End Using

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub VentaPorSubastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentaPorSubastaToolStripMenuItem.Click

        Try
            ' Follows the same pattern as the edict handler, with the auction form.
            Using ventaSubasta = New frmSubasta(PTent, ListPrestamos.FocusedItem.Text)

            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ventaSubasta.Owner = PTent
            ventaSubasta.ShowDialog()
            ' The auction form is followed by selecting the PublicaciónDeEdicto document type.
            PTent.oLoans.selectDoc(tipoDeDocumento.PublicaciónDeEdicto, Nothing, 0D, TipoDeActo.Ninguno)
            End Using

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub SolicitudDeFurezaPúblicaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SolicitudDeFurezaPúblicaToolStripMenuItem.Click


        Try
            ' Follows the same pattern, with the public-force form and the fuerzaPublica document
            ' type.
            Using furezaPublica = New frmFuerzaPublica(PTent, ListPrestamos.FocusedItem.Text)

            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            furezaPublica.Owner = PTent
            furezaPublica.ShowDialog()
            PTent.oLoans.selectDoc(tipoDeDocumento.fuerzaPublica, Nothing, 0D, TipoDeActo.Ninguno)
            End Using

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub EnFijaciónDeEdictoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnFijaciónDeEdictoToolStripMenuItem.Click


        Try
            ' The state filters pass an estadoDePrestamo value in the same argument slot where the
            ' amount filters pass text.
            downloadPrestamos(Types.estadoDePrestamo.EnFijacionDeEdicto, apartaciones.APARTADO_POR_ESTADO, 0, True)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub EnSubastaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnSubastaToolStripMenuItem.Click


        Try

            downloadPrestamos(Types.estadoDePrestamo.EnSubasta, apartaciones.APARTADO_POR_ESTADO, 0, True)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    Private Sub ReasignarEncargadosToolStrip_Click(sender As Object, e As EventArgs) Handles ReasignarEncargadosToolStrip.Click
        ' Only sets the flag that the DropDownClosed handler checks; no reassignment happens here.
        reasignarMenuClicked = True
    End Sub

    ''' <summary>
    ''' Reassigns every selected loan to the employee and office of the combo box item, saves each
    ''' one, then refreshes the list with only the changed rows and reports the count.
    ''' </summary>
    Private Sub ReasignarEncargadosToolStrip_DropDownClosed(sender As Object, e As EventArgs) Handles ReasignarEncargadosToolStrip.DropDownClosed
        ' A fresh table holds only the reassigned rows, so updatePrestamoList receives just those.
        Dim updatedPrestamosTable = New prestamosDS.spPrestamosDataTable
        Dim currentItem As ListViewItem = Nothing
        Dim statusText As String = Nothing
        Dim reasignarPrestamo As prestamosDS.spPrestamosRow = Nothing
        Dim counter = 0
        Try

            ' Closing the drop-down without a prior click, while the program is loading, or while
            ' the list is being filled does nothing.
            If progLoaded And reasignarMenuClicked Then
                If Not fillingLoanList Then
                    For Each currentItem In ListPrestamos.SelectedItems

                        reasignarPrestamo = updatedPrestamosTable.NewspPrestamosRow
                        ' Copies every field from the cached row into a new row, so the row in
                        ' curPrestamosTable is not edited directly here.
                        reasignarPrestamo.ItemArray = curPrestamosTable.FindByPrestamoID(currentItem.Text).ItemArray
                        ' SelectedItem is read late-bound for EmpleadoID and OficinaID. If nothing
                        ' is selected the loop throws; loans already saved stay saved, but the
                        ' list is not refreshed.
                        reasignarPrestamo.DirectorID = CInt(ReasignarEncargadosToolStrip.ComboBox.SelectedItem.EmpleadoID)
                        reasignarPrestamo.OficinaID = CInt(ReasignarEncargadosToolStrip.ComboBox.SelectedItem.OficinaID)

                        PTent.oLoans.actualizarPrestamo(reasignarPrestamo)
                        ' insert the row into the dataset
                        updatedPrestamosTable.AddspPrestamosRow(reasignarPrestamo)
                        ' AcceptChanges marks the added row as unchanged before it goes to
                        ' updatePrestamoList.
                        updatedPrestamosTable.AcceptChanges()
                        counter += 1
                    Next

                    updatePrestamoList(updatedPrestamosTable)
                    ' counter counts the loans handled, so three selected items give a message
                    ' starting with "3 Préstamos".
                    statusText = CStr(counter) + " Préstamos han sido transferidos satisfactoriamente a cargo de " + ReasignarEncargadosToolStrip.ComboBox.SelectedItem.ToString() + " como encargado de administración."
                    debugg.handleMessage(statusText)
                    PTent.statusText.Text = statusText
                End If

            End If


        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            ' The flag is cleared on every exit, so the next close without a click is ignored.
            reasignarMenuClicked = False
        End Try

    End Sub

    Private Sub DescripciónMoratoriaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescripciónMoratoriaToolStripMenuItem.Click

        ' Process the Moratorio description.
        Try
            ' Sets curPrestamoRow to the focused loan before selectDoc, which receives no loan ID
            ' itself.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.selectDoc(tipoDeDocumento.Moratoria, Nothing, 0D, TipoDeActo.Ninguno)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

End Class
