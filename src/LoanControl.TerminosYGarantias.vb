' Edits the terms and collateral part of the loan form: money boxes show a bare number while being
' edited and currency text once left, and Enter, Tab or the calculate link run recalcularLosPagos
' to rebuild the payment plan. When the completedTermsCalculation event fires, saving and the
' insurance link are enabled again. Context-menu items change the state or condition of the
' focused collateral of the client or guarantor, store it, and then redraw the list with
' fillGarantia. prestamoComenzado gates the collateral actions, progLoaded gates the key handlers,
' and the two current collateral tables are kept between dialogs and menu actions. Each handler
' catches its own exceptions and logs them through debugg.debugLog.
Imports CoreBase
Imports CoreDB
Imports Config
Imports Debug
Imports coreTypes
Imports Respaldos
Imports PresTion
Imports Documentos
Imports CoreDB.prestamosDS

Partial Public Class LoanControl
    Inherits coreCredits

#Region "Data validation"

    ''' <summary>
    ''' Turns the formatted payment text back into a plain number for editing; together with
    ''' txtPagos_LostFocus it forms a round trip between bare and currency-formatted text.
    ''' </summary>
    Private Sub txtPagos_GotFocus(sender As Object, e As System.EventArgs) Handles txtPagos.GotFocus
        Dim checKAmount As Decimal = 0

        Try
            If txtPagos.Text <> "" Then
                ' The text is first normalised by oConfig.toDecimal and only then parsed; if
                ' parsing fails the text is left exactly as typed.
                If Decimal.TryParse(oConfig.toDecimal(txtPagos.Text, False, False), checKAmount) Then
                    If checKAmount > 0 Then
                        ' Assigning the Decimal to Text drops the currency symbol and group
                        ' separators that the LostFocus handler adds.
                        txtPagos.Text = checKAmount
                    Else
                        ' Zero or negative amounts are cleared so the user starts from an empty
                        ' box instead of editing a meaningless value.
                        txtPagos.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same bare-number round trip as txtPagos_GotFocus, applied to the total amount box.
    ''' </summary>
    Private Sub txtMontoTotal_GotFocus(sender As Object, e As System.EventArgs) Handles txtMontoTotal.GotFocus
        Dim checKAmount As Decimal = 0
        Try
            If txtMontoTotal.Text <> "" Then
                If Decimal.TryParse(oConfig.toDecimal(txtMontoTotal.Text, False, False), checKAmount) Then
                    If checKAmount > 0 Then
                        txtMontoTotal.Text = checKAmount
                    Else
                        txtMontoTotal.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only Enter triggers a recalculation here; Tab just moves focus without rebuilding the
    ''' payments.
    ''' </summary>
    Private Sub txtCostoDeCierre_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCostoDeCierre.KeyDown
        Try
            ' progLoaded keeps key presses from recalculating while the form is still being filled
            ' during load.
            If progLoaded Then
                If e.KeyCode = Keys.Enter Then

                    recalcularLosPagos(True)

                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Formats the closing cost as currency when the box is left; zero, negative or unparsable text
    ''' stays as typed and is not cleared.
    ''' </summary>
    Private Sub txtCostoDeCierre_LostFocus(sender As Object, e As System.EventArgs) Handles txtCostoDeCierre.LostFocus
        Dim checKAmount As Decimal = 0
        Try
            If txtCostoDeCierre.Text <> "" Then
                If Decimal.TryParse(oConfig.toDecimal(txtCostoDeCierre.Text, False, False), checKAmount) Then
                    If checKAmount > 0 Then
                        ' With oConfig.decimalPlaces = 2, a typed 1500 becomes 1500.00 shown in
                        ' the regional currency format.
                        txtCostoDeCierre.Text = FormatCurrency(checKAmount, oConfig.decimalPlaces)
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the closing-cost box, both Enter and Tab recalculate after the loan amount is
    ''' changed.
    ''' </summary>
    Private Sub txtMontoPrestamo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtMontoPrestamo.KeyDown
        Dim newCuotaValue As Integer = 0
        Dim statusMessage As Decimal = 0
        Try
            If progLoaded Then
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                    recalcularLosPagos(True)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub txtMontoPrestamo_LostFocus(sender As Object, e As System.EventArgs) Handles txtMontoPrestamo.LostFocus
        Dim checKAmount As Decimal = 0
        Try
            If txtMontoPrestamo.Text <> "" Then
                If Decimal.TryParse(oConfig.toDecimal(txtMontoPrestamo.Text, False, False), checKAmount) Then
                    If checKAmount > 0 Then
                        txtMontoPrestamo.Text = FormatCurrency(checKAmount, oConfig.decimalPlaces)
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Formatting for the approved amount is kept in its own method so it can be run without a
    ''' focus event; it follows the same parse, positive-check and currency-format steps as the
    ''' other LostFocus handlers.
    ''' </summary>
    Private Sub MontoLostFocus()
        Dim checkAmount As Decimal = 0
        Try
            If txtMontoAprobado.Text <> "" Then
                If Decimal.TryParse(oConfig.toDecimal(txtMontoAprobado.Text, False, False), checkAmount) Then
                    If checkAmount > 0 Then
                        txtMontoAprobado.Text = FormatCurrency(checkAmount, oConfig.decimalPlaces)
                    End If
                End If
            End If

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Delegates to MontoLostFocus; the extra Try only logs anything that escapes the helper.
    ''' </summary>
    Private Sub txtMontoAprobado_LostFocus(sender As Object, e As System.EventArgs) Handles txtMontoAprobado.LostFocus
        Try
            MontoLostFocus()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Restores the currency format removed by txtPagos_GotFocus, but only for positive values.
    ''' </summary>
    Private Sub txtPagos_LostFocus(sender As Object, e As System.EventArgs) Handles txtPagos.LostFocus
        Dim checKAmount As Decimal = 0
        Try
            If txtPagos.Text <> "" Then
                If Decimal.TryParse(oConfig.toDecimal(txtPagos.Text, False, False), checKAmount) Then
                    If checKAmount > 0 Then
                        txtPagos.Text = FormatCurrency(checKAmount, oConfig.decimalPlaces)
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the currency format removed by txtMontoTotal_GotFocus, but only for positive
    ''' values.
    ''' </summary>
    Private Sub txtMontoTotal_LostFocus(sender As Object, e As System.EventArgs) Handles txtMontoTotal.LostFocus
        Dim checKAmount As Decimal = 0
        Try
            If txtMontoTotal.Text <> "" Then
                If Decimal.TryParse(oConfig.toDecimal(txtMontoTotal.Text, False, False), checKAmount) Then
                    If checKAmount > 0 Then
                        txtMontoTotal.Text = FormatCurrency(checKAmount, oConfig.decimalPlaces)
                    End If
                End If

            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the completedTermsCalculation event is raised, after a terms calculation has
    ''' finished.
    ''' </summary>
    Private Sub completedTermCalculations() Handles Me.completedTermsCalculation
        Try
            SaveToolStripButton.Enabled = True
            ' The insurance cost is only refreshed when the link was already enabled before this
            ' call, so on the first completed calculation the link is merely switched on and
            ' txtSeguros keeps its old text.
            If lnkSeguros.Enabled Then
                If PTent.aContract.curSeguroRow IsNot Nothing Then

                    txtSeguros.Text = FormatCurrency(PTent.aContract.curSeguroRow.MontoCosto, oConfig.decimalPlaces)
                End If

            End If
            ' The insurance link is enabled on every completed calculation, whether or not a
            ' current insurance row exists.
            lnkSeguros.Enabled = True
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Manual recalculation from the link, with no progLoaded check, unlike the key handlers.
    ''' </summary>
    Private Sub lnkCalcular_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCalcular.LinkClicked
        Dim newCuotaValue As Integer = 0
        Dim statusMessage As Decimal = 0
        Dim AplicateParcial As Boolean = False
        Dim parcial As Decimal = 0
        Try
            recalcularLosPagos(True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Changes the state of one collateral item, both in the database and in the table the form
    ''' lists from.
    ''' </summary>
    Private Sub cambiarEstado(estado As coreTypes.EstadoDeGarantia, garantiaID As String, ByRef curGarantiasTable As spGarantiasDataTable)
        Try
            ' The stored procedure writes the new state first, so the in-memory row only ever
            ' mirrors a state that has already been stored.
            PTent.oLoans.spGarantiasTA.spGarantiaUpdateEstado(estado, garantiaID)

            ' The row is looked up by the same ID in the caller's table (client or guarantor), and
            ' the shared spGarantiasRow is left pointing at it.
            PTent.oLoans.spGarantiasRow = curGarantiasTable.FindByGarantiaID(garantiaID)
            PTent.oLoans.spGarantiasRow.Estado = estado
            ' AcceptChanges marks the local edit as unchanged, because the database already holds
            ' it and nothing is left to send.
            curGarantiasTable.AcceptChanges()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
        End Try
    End Sub
    ''' <summary>
    ''' Changes the condition of one collateral item by editing the local row and sending it through
    ''' the table adapter; the ID arrives as text from the list and is converted to Long on the way
    ''' in.
    ''' </summary>
    Private Sub cambiarCondicion(condicion As coreTypes.GarantiaCondicion, garantiaID As Long, ByRef curGarantiasTable As spGarantiasDataTable)
        Try
            PTent.oLoans.spGarantiasRow = curGarantiasTable.FindByGarantiaID(garantiaID)
            PTent.oLoans.spGarantiasRow.Condicion = condicion
            ' Update must come before AcceptChanges; accepting first would mark the row unchanged
            ' and the adapter would write nothing.
            PTent.oLoans.spGarantiasTA.Update(PTent.oLoans.spGarantiasRow)
            curGarantiasTable.AcceptChanges()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the focused collateral to Activa and redraws its list.
    ''' </summary>
    Private Sub ActivaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ActivaToolStripMenuItem.Click
        Try
            If prestamoComenzado Then
                ' The client list is checked first; the guarantor list is only considered when the
                ' client list is not focused or is empty.
                If garantiaList.Focused And garantiaList.Items.Count > 0 Then
                    If PTent.aContract.isClienteActivated Then

                        ' The focused item's Text is the collateral ID that cambiarEstado looks up
                        ' in the client table.
                        cambiarEstado(coreTypes.EstadoDeGarantia.Activa, garantiaList.FocusedItem.Text, curClienteGarantiasTable)


                        ' Redraws the client list from the client ID, with the guarantor flag
                        ' False.
                        fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)
                    End If

                Else
                    ' The guarantor list needs its own focus and items, and a guarantor must be
                    ' selected.
                    If garantiaListGarante.Focused And garantiaListGarante.Items.Count > 0 Then
                        If isGaranteSelected Then

                            cambiarEstado(coreTypes.EstadoDeGarantia.Activa, garantiaListGarante.FocusedItem.Text, curGaranteGarantiasTable)


                            ' Redraws the guarantor list using GaranteID, with the guarantor flag
                            ' True.
                            fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same focus and selection flow as ActivaToolStripMenuItem_Click, setting the state to
    ''' Inactiva.
    ''' </summary>
    Private Sub InactivaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles InactivaToolStripMenuItem.Click
        Try
            If prestamoComenzado Then
                If garantiaList.Focused And garantiaList.Items.Count > 0 Then
                    If PTent.aContract.isClienteActivated Then

                        cambiarEstado(coreTypes.EstadoDeGarantia.Inactiva, garantiaList.FocusedItem.Text, curClienteGarantiasTable)

                        fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)
                    End If
                Else
                    If garantiaListGarante.Focused And garantiaListGarante.Items.Count > 0 Then
                        If isGaranteSelected Then

                            cambiarEstado(coreTypes.EstadoDeGarantia.Inactiva, garantiaListGarante.FocusedItem.Text, curGaranteGarantiasTable)


                            fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same focus and selection flow as ActivaToolStripMenuItem_Click, setting the state to
    ''' EnGarantia.
    ''' </summary>
    Private Sub EnGarantíaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EnGarantíaToolStripMenuItem.Click
        Try
            If prestamoComenzado Then
                If garantiaList.Focused And garantiaList.Items.Count > 0 Then
                    If PTent.aContract.isClienteActivated Then

                        cambiarEstado(coreTypes.EstadoDeGarantia.EnGarantia, garantiaList.FocusedItem.Text, curClienteGarantiasTable)


                        fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)
                    End If
                Else
                    If garantiaListGarante.Focused And garantiaListGarante.Items.Count > 0 Then
                        If isGaranteSelected Then

                            cambiarEstado(coreTypes.EstadoDeGarantia.EnGarantia, garantiaListGarante.FocusedItem.Text, curGaranteGarantiasTable)


                            fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same focus and selection flow as ActivaToolStripMenuItem_Click, setting the state to
    ''' Embargada.
    ''' </summary>
    Private Sub EmbargadaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EmbargadaToolStripMenuItem.Click
        Try
            If prestamoComenzado Then
                If garantiaList.Focused And garantiaList.Items.Count > 0 Then
                    If PTent.aContract.isClienteActivated Then

                        cambiarEstado(coreTypes.EstadoDeGarantia.Embargada, garantiaList.FocusedItem.Text, curClienteGarantiasTable)


                        fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)
                    End If

                Else
                    If garantiaListGarante.Focused And garantiaListGarante.Items.Count > 0 Then
                        If isGaranteSelected Then

                            cambiarEstado(coreTypes.EstadoDeGarantia.Embargada, garantiaListGarante.FocusedItem.Text, curGaranteGarantiasTable)


                            fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same focus and selection flow as ActivaToolStripMenuItem_Click, setting the state to
    ''' Subastada.
    ''' </summary>
    Private Sub SubastadaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SubastadaToolStripMenuItem.Click
        Try
            If prestamoComenzado Then
                If garantiaList.Focused And garantiaList.Items.Count > 0 Then
                    If PTent.aContract.isClienteActivated Then

                        cambiarEstado(coreTypes.EstadoDeGarantia.Subastada, garantiaList.FocusedItem.Text, curClienteGarantiasTable)


                        fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)
                    End If
                Else
                    If garantiaListGarante.Focused And garantiaListGarante.Items.Count > 0 Then
                        If isGaranteSelected Then

                            cambiarEstado(coreTypes.EstadoDeGarantia.Subastada, garantiaListGarante.FocusedItem.Text, curGaranteGarantiasTable)


                            fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same list-selection flow as the state handlers but sets the condition to
    ''' Excelente through cambiarCondicion, which saves through the table adapter.
    ''' </summary>
    Private Sub ExcelenteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ExcelenteToolStripMenuItem.Click
        Try
            If prestamoComenzado Then
                If garantiaList.Focused And garantiaList.Items.Count > 0 Then
                    If PTent.aContract.isClienteActivated Then

                        ' The item text must convert to a Long because cambiarCondicion takes a
                        ' Long ID; text that doesn't convert throws and is logged by the Catch
                        ' below.
                        cambiarCondicion(coreTypes.GarantiaCondicion.Excelente, garantiaList.FocusedItem.Text, curClienteGarantiasTable)


                        fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)
                    End If
                Else
                    If garantiaListGarante.Focused And garantiaListGarante.Items.Count > 0 Then
                        If isGaranteSelected Then


                            cambiarCondicion(coreTypes.GarantiaCondicion.Excelente, garantiaListGarante.FocusedItem.Text, curGaranteGarantiasTable)

                            fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the collateral dialog for the client and, once it closes, takes over the table it
    ''' edited.
    ''' </summary>
    Private Sub lnkGarantiasDeCliente_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGarantiasDeCliente.LinkClicked
        Dim garantiaForm As frmGarantiaPro = Nothing


        Try
            If prestamoComenzado Then

                If PTent.aContract.isClienteActivated Then

                    ' The last argument 0 opens the dialog for the client; the guarantor handler
                    ' passes 1.
                    garantiaForm = New frmGarantiaPro(PTent.aContract.PrestamoRow, PTent, 0)
                    garantiaForm.Owner = PTent
                    garantiaForm.ShowDialog()
                    ' The dialog's table becomes the client table that the state and condition
                    ' menu items later search.
                    curClienteGarantiasTable = garantiaForm.curGarantiasTable

                    fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)

                End If

            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            Try
                ' Uses the same condition that created the form, so destroy is only called when
                ' the dialog was actually built.
                If prestamoComenzado And PTent.aContract.isClienteActivated Then
                    garantiaForm.destroy()
                End If
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)

            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Guarantor counterpart of lnkGarantiasDeCliente_LinkClicked: it requires a selected
    ''' guarantor, passes 1 to the dialog and refills the guarantor list.
    ''' </summary>
    Private Sub lnkGaratiasDeGarante_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGaratiasDeGarante.LinkClicked
        Dim garanteGarantiafrm As frmGarantiaPro = Nothing
        Try
            If prestamoComenzado Then

                If isGaranteSelected Then

                    garanteGarantiafrm = New frmGarantiaPro(PTent.aContract.PrestamoRow, PTent, 1)
                    garanteGarantiafrm.Owner = PTent
                    garanteGarantiafrm.ShowDialog()
                    ' Stores the dialog's table as the guarantor table used by the menu handlers.
                    curGaranteGarantiasTable = garanteGarantiafrm.curGarantiasTable

                    fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)

                End If

            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            Try
                If prestamoComenzado And isGaranteSelected Then
                    garanteGarantiafrm.destroy()
                End If
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, Nothing)

            End Try
        End Try


    End Sub

    ''' <summary>
    ''' Removes the percent sign added by txtIntereses_LostFocus so only the number is edited.
    ''' </summary>
    Private Sub txtIntereses_GotFocus(sender As Object, e As System.EventArgs) Handles txtIntereses.GotFocus
        Try
            txtIntereses.Text = txtIntereses.Text.Replace("%", "")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Enter or Tab moves focus to the closing-cost box; that fires txtIntereses_LostFocus, which
    ''' does the recalculation.
    ''' </summary>
    Private Sub txtIntereses_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtIntereses.KeyDown
        Dim newCuotaValue As Integer = 0
        Dim statusMessage As Decimal = 0
        Try
            If progLoaded Then
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                    txtCostoDeCierre.Focus()
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the interest rate, shows it with a percent sign, stores it as the default rate and
    ''' recalculates the payments.
    ''' </summary>
    Private Sub txtIntereses_LostFocus(sender As Object, e As System.EventArgs) Handles txtIntereses.LostFocus
        Dim checKAmount As Decimal = 0
        Dim addSuffix As Boolean = False
        Try

            ' When curConf.doUPdates is False, rates containing a decimal point or comma are not
            ' accepted.
            If Not curConf.doUPdates Then
                If txtIntereses.Text.Contains(".") Or txtIntereses.Text.Contains(",") Then
                    txtIntereses.Text = ""


                    ' The field has already been cleared; the user is offered a purchase page
                    ' picked from the configured product type.
                    If MsgBox("El demo no permite el uso de decimales para el porcentaje de interés.  Debe adquirir una licencia para retirar esta restricción.  ¿Desea ver los precios para adquirir una licencia?", MsgBoxStyle.YesNo, "Compra") = MsgBoxResult.Yes Then
                        If curConf.curPresTentType = presTentType.PresTenta Then
                            Shell("Explorer.exe https://vendorsite.example/ComprarPresTentProOferta.aspx", vbNormalFocus)
                        ElseIf curConf.curPresTentType = presTentType.GarvelinWeb Then
                            Shell("Explorer.exe https://vendorsite.example/ComprarGarvelinOferta.aspx", vbNormalFocus)
                        ElseIf curConf.curPresTentType = presTentType.PresTentOffline Then
                            Shell("Explorer.exe https://vendorsite.example/ComprarPresTentOferta.aspx", vbNormalFocus)

                        Else
                            ' When the contact value is not set, only a generic contact message is
                            ' shown.
                            If debugg.repWhatsApp = Nothing Then
                                MsgBox("Favor contactarnos")
                            Else

                                MsgBox("Favor contactarnos al " & debugg.repWhatsApp)

                            End If
                        End If
                    Else
                        ' If the user declines, the method ends with the box empty and without
                        ' recalculating; answering Yes falls through with empty text, so the rate
                        ' becomes 0.
                        Exit Sub
                    End If
                End If
            End If
            ' Parses with the current culture instead of oConfig.toDecimal; for "12" the box shows
            ' "12%" and checKAmount is 12.
            If Decimal.TryParse(txtIntereses.Text, checKAmount) Then
                txtIntereses.Text &= "%"
            End If
            ' On text that can't be parsed, checKAmount stays 0, so the default rate is set to 0
            ' before recalculating.
            oConfig.InteresPredeterminado = checKAmount
            recalcularLosPagos(True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)

        End Try
    End Sub


    ''' <summary>
    ''' Public entry point that leaves the loan in progress so its code can be taken up again later;
    ''' it does nothing unless a loan has been started.
    ''' </summary>
    Public Sub suspenderPrestamo()
        Try
            If prestamoComenzado = True Then
                ' Only the traditional management type marks the request as suspended in the
                ' database; other types just reset the form.
                If curTipoDeGestion = tipoDeGestion.Tradicional Then
                    If PTent.aContract IsNot Nothing Then

                        ' Passes the request's own date and ID to the status procedure along with
                        ' the Suspendido status.
                        PTent.aContract.oCoreData.spSolicitudesTA.spSolicitudUpdateStatus(coreTypes.Credstatus.Suspendido, PTent.aContract.SolicitudRow.Fecha, PTent.aContract.SolicitudRow.SolicitudID)
                    End If

                End If

                ' Clearing the flag disables every collateral menu and link handler above until a
                ' new loan is started.
                prestamoComenzado = False
                ClienteToolStripButton.Enabled = False
                GaranteToolStripButton.Enabled = False

                clearFields()


                ' The loan ID is read after clearFields, so PTent.aContract and its PrestamoRow
                ' must still be set at this point.
                PTent.statusText.Text = "El Préstamo " & PTent.aContract.PrestamoRow.PrestamoID & " ha sido suspendido y este código de Préstamo va a estar disponible para ser gestionado luego."
            End If


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

End Class
