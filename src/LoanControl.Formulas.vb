' Handles the loan form's context-menu and link actions: setting a late-fee percentage on the
' selected loans, choosing the interest formula, picking the first installment date, voiding
' insurance installments, deleting costs or payments, moving loans to another branch and switching
' between national and foreign currency. Most handlers read the selection in ListPrestamos or
' ListCuotas, look up the loan row in curPrestamosTable by PrestamoID, and call PTent.oLoans to
' change the database. They then refresh the view through distributeCuotas or readPrestamos.
' curPrestamoRow is a shared field that each handler overwrites, so after a handler runs it points
' at the last loan that handler touched. Formula changes all go through adjustFormulaMenu, which
' sets up the controls, can recalculate the payments, and then saves the formula to curConf and
' both contract rows.
Imports System.Threading
Imports CoreDB
Imports coreTypes
Imports Config
Imports CoreBase

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

#Region "Menu Item Collections"
    ''' <summary>
    ''' Asks for a percentage and applies it to every selected loan. The value goes to the database
    ''' through spUpdatePorcentajeMoratorio and also to the matching in-memory row, so the list
    ''' shows it without a reload. The value is then saved as the fixed late-fee parameter. If the
    ''' text does not parse (for example "abc"), nothing is written. Input such as "3.5" becomes
    ''' 3.5.
    ''' </summary>
    Private Sub PorcentajeMoratorioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PorcentajeMoratorioToolStripMenuItem.Click
        Dim lvItem
        Dim porcentaje As Decimal = 0
        Dim oMora As New CoreBase.frmInput
        Dim lvItemEnumerator As IEnumerator

        Try
            ' The input dialog opens at PTent's current point rather than at the mouse position.
            oMora.Top = PTent.getcurPoint.Y
            oMora.Left = PTent.getcurPoint.X
            oMora.lblMonto.Text = "Porcentaje"
            oMora.ShowDialog()
            ' Exiting here still runs the Finally block, so the dialog is destroyed on cancel too.
            If oMora.operacioCancelada Then
                Debug.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If

            ' Maximum equals the number of selected loans because the loop adds exactly one per
            ' loan. With three loans selected, the bar goes 0, 1, 2, 3.
            Me.PTent.statusProgressBar.Value = 0
            PTent.statusProgressBar.Maximum = Me.ListPrestamos.SelectedItems.Count
            PTent.statusProgressBar.Visible = True

            If Decimal.TryParse(oMora.txtMonto.Text, porcentaje) Then

                lvItemEnumerator = Me.ListPrestamos.SelectedItems.GetEnumerator

                While lvItemEnumerator.MoveNext

                    lvItem = lvItemEnumerator.Current

                    Me.PTent.oLoans.spPrestamosTA.spUpdatePorcentajeMoratorio(porcentaje, lvItem.text)
                    ' The item text is the PrestamoID. If no row matches, the next line throws and
                    ' the Catch logs it. Loans processed before that point keep their database
                    ' update, and the remaining loans are skipped.
                    curPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(lvItem.text)
                    Me.curPrestamoRow.PorcentajeMoratorio = porcentaje
                    PTent.statusProgressBar.Value += 1
                End While
                ' Runs once after the loop, and only when parsing succeeded. It runs even when no
                ' loan was selected, so the parameter can change while no loan does.
                Me.PTent.oLoans.changeParametro(Parametros.PorcientoMoratorioFijo, porcentaje)
            Else
                Debug.handleMessage("Favor revisar la cifra sometida y trate de nuevo")
            End If
        Catch ex As Exception
            Debug.debugLog(ex, True, Nothing)
        Finally
            ' Errors during cleanup are swallowed. If destroy throws, the progress bar stays
            ' visible because hiding it comes afterwards.
            Try
                oMora.destroy()
                PTent.statusProgressBar.Visible = False
            Catch
            End Try
        End Try

    End Sub


    ''' <summary>
    ''' Applies a formula in three stages. First it resets the controls to a default layout:
    ''' payments field and insurance hidden, interest and installments editable, amount, term and
    ''' total read-only. Then the Select Case checks the menu item for the formula and applies that
    ''' formula's overrides. Last, it can recalculate and then saves the formula. A formula with no
    ''' case here keeps the previous check marks. If recalculation throws, the message is shown and
    ''' the formula is not saved to curConf or the contract rows, although oIncurrimientos and the
    ''' link text have already changed.
    ''' </summary>
    Private Sub adjustFormulaMenu(ByVal oFormula As Incurrimiento, ByVal recalcularPagos As Boolean)
        Try

            Me.oIncurrimientos = oFormula
            ' The link shows the enum member's name turned into a phrase by oConfig.toPhrase, not
            ' a separate caption.
            Me.lnkFormula.Text = oConfig.toPhrase([Enum].GetName(GetType(Incurrimiento), Me.oIncurrimientos))

            Me.lblMontoPorPago.Visible = False
            Me.txtPagos.Visible = False
            Me.lnkSeguros.Visible = False
            Me.txtSeguros.Visible = False
            Me.txtIntereses.Enabled = True
            Me.txtCuotas.Enabled = True
            Me.txtMontoPrestamo.ReadOnly = True
            Me.txtTermino.ReadOnly = True
            Me.txtMontoTotal.ReadOnly = True
            ' Read-only fields copy txtSeguros' background so they look inactive. Only the
            ' Personalizado case sets them back to white.
            Me.txtMontoPrestamo.BackColor = Me.txtSeguros.BackColor
            Me.txtTermino.BackColor = Me.txtSeguros.BackColor
            Me.txtMontoTotal.BackColor = Me.txtSeguros.BackColor

            Select Case Me.oIncurrimientos

                Case Incurrimiento.Amortizado
                    AmortizadoToolStripMenuItem.Checked = True
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False
                ' FinanceraDom checks the AmortizaciónCmpta item. Several formulas map to items
                ' with different names: aHumano checks Alquiler, aMáquinas checks Subscripcion,
                ' Alquiler checks Arrendamiento, SobreSaldoAnterior checks Linear and
                ' SobreSaldoInsoluto checks InsolutoCapital.
                Case Incurrimiento.FinanceraDom
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = True
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False

                ' The three rental-type formulas (aHumano, aMáquinas, Alquiler) force interest to
                ' 0 and lock the field, so any recalculation runs with no interest.
                Case Incurrimiento.aHumano
                    Me.txtIntereses.Enabled = False
                    Me.txtIntereses.Text = 0
                    AlquilerToolStripMenuItem.Checked = True
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False

                Case Incurrimiento.aMáquinas
                    Me.txtIntereses.Enabled = False
                    Me.txtIntereses.Text = 0
                    AlquilerToolStripMenuItem.Checked = False
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = True
                    ArrendamientoToolStripMenuItem.Checked = False
                Case Incurrimiento.Alquiler
                    Me.txtIntereses.Enabled = False
                    Me.txtIntereses.Text = 0
                    AlquilerToolStripMenuItem.Checked = False
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = True
                Case Incurrimiento.SóloAIntereses
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = True
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False
                ' SinTermino fixes the installment count at 1 and locks it. This is set before the
                ' recalculation below, so the payments are built from that single installment.
                Case Incurrimiento.SinTermino
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = True
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False
                    Me.txtCuotas.Text = 1
                    Me.txtCuotas.Enabled = False
                Case Incurrimiento.SobreCapitalPendiente
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = True
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False
                    ' SobreCapitalPendiente fixes the installment count at 2, set ahead of the
                    ' recalculation just as SinTermino does.
                    Me.txtCuotas.Text = 2
                    Me.txtCuotas.Enabled = False
                Case Incurrimiento.SobreSaldoAnterior
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = True
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False

                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False

                Case Incurrimiento.SobreSaldoInsoluto
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = True
                    CálculosPersonalizadosToolStripMenuItem.Checked = False
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False

                ' Personalizado is the only formula that shows the per-payment amount and lets the
                ' user edit the loan amount, term and total.
                Case Incurrimiento.Personalizado
                    AmortizadoToolStripMenuItem.Checked = False
                    AmortizaciónCmptaToolStripMenuItem.Checked = False
                    SóloAInterésToolStripMenuItem.Checked = False
                    LinearToolStripMenuItem.Checked = False
                    InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Checked = False
                    CálculosPersonalizadosToolStripMenuItem.Checked = True
                    CapitalSinTérminoToolStripMenuItem.Checked = False
                    AlquilerToolStripMenuItem.Checked = False
                    CapitalPendienteToolStripMenuItem.Checked = False
                    SubscripcionToolStripMenuItem.Checked = False
                    ArrendamientoToolStripMenuItem.Checked = False


                    Me.lblMontoPorPago.Visible = True
                    Me.txtPagos.Visible = True
                    Me.txtSeguros.Visible = False
                    Me.lnkSeguros.Visible = False
                    Me.txtMontoPrestamo.ReadOnly = False
                    Me.txtTermino.ReadOnly = False
                    Me.txtMontoTotal.ReadOnly = False
                    Me.txtMontoPrestamo.BackColor = Drawing.Color.White
                    Me.txtTermino.BackColor = Drawing.Color.White
                    Me.txtMontoTotal.BackColor = Drawing.Color.White

            End Select

            ' The recalculation comes after the layout changes so that it uses the forced values
            ' (0 interest, 1 or 2 installments).
            If recalcularPagos Then
                recalcularLosPagos(True)
            End If

            ' The formula is stored in three places: curConf, PTent's contract row and this
            ' control's contract row. Any one of them can then be read later and still agree with
            ' the menu.
            curConf.IncurrimientoIndex = Me.oIncurrimientos
            Me.PTent.aContract.PrestamoRow.Incurrimiento = Me.oIncurrimientos
            Me.curContract.PrestamoRow.Incurrimiento = Me.oIncurrimientos

        Catch ex As Exception
            Debug.handleMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the formula menu at a fixed offset (275 down, 130 right) from curLocaltion, in this
    ''' control's coordinates.
    ''' </summary>
    Private Sub lnkFormula_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFormula.LinkClicked
        Dim oPoint As New Point
        Try
            oPoint.Y = curLocaltion.Y + 275
            oPoint.X = curLocaltion.X + 130
            Me.FormulasContextMenu.Show(Me, oPoint)
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The menu handlers all delegate to adjustFormulaMenu with recalculation turned on, so
    ''' choosing a formula rebuilds the payments at once.
    ''' </summary>
    Private Sub AmortizadoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmortizadoToolStripMenuItem.Click
        Try
            adjustFormulaMenu(Incurrimiento.Amortizado, True)
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

    Private Sub AmortizaciónCmptaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmortizaciónCmptaToolStripMenuItem.Click
        Try
            adjustFormulaMenu(Incurrimiento.FinanceraDom, True)
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

    Private Sub SóloAInterésToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SóloAInterésToolStripMenuItem.Click
        Try
            adjustFormulaMenu(Incurrimiento.SóloAIntereses, True)
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Linear menu item selects the SobreSaldoAnterior formula.
    ''' </summary>
    Private Sub LinearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearToolStripMenuItem.Click
        Try
            adjustFormulaMenu(Incurrimiento.SobreSaldoAnterior, True)
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Changes the first installment date, but only for an employee whose position is allowed to
    ''' manage loans. The calendar does not return the date. It records it in PTent.oConfig
    ''' (selectedaDate and selectedDate), which this handler reads after the dialog closes. The
    ''' Using block disposes the calendar on every path, including the early exits.
    ''' </summary>
    Private Sub lnkCuotaInicial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCuotaInicial.LinkClicked
        Try
            Using ofrmCalendar As New CoreBase.frmCalendar(Me.PTent.oConfig, Me.PTent.oLoans.currentTime)
            Dim cuotaIndex As Integer = 0

            Dim ValorCuotas As Decimal = 0

            If PTent.oLoans.estaAutorizado(coreTypes.Funciones.GestionarPréstamos, PTent.oConfig.curEmpleadoCargo) Then

                With ofrmCalendar

                    ' The calendar opens 30 pixels below and to the right of the mouse.
                    .Top = Control.MousePosition.Y + 30
                    .Left = Control.MousePosition.X + 30

                    .ShowDialog()

                    If .operacionCancelada Then
                        Debug.handleMessage("La operación ha sido cancelada")
                        Exit Sub
                    Else

                        ' If no date was picked, nothing changes. A date earlier than the loan's
                        ' Fecha is rejected; the same day is accepted.
                        If Me.PTent.oConfig.selectedaDate Then
                            If Me.PTent.oConfig.selectedDate < Me.PTent.aContract.PrestamoRow.Fecha Then
                                Debug.handleMessage("La fecha de la primera cuota no puede ser menor que la fecha del Préstamo.")
                                Exit Sub
                            End If
                            ' The contract stores the value returned by curConf.startDate, while
                            ' the link shows the raw selected date. The two can therefore differ
                            ' if startDate adjusts it.
                            Me.PTent.aContract.PrestamoRow.FechaInicioDeIncurrimiento = curConf.startDate(Me.PTent.oConfig.selectedDate)
                            Me.lnkCuotaInicial.Text = oConfig.shortFecha((Me.PTent.oConfig.selectedDate))
                            recalcularLosPagos(True)
                        End If

                    End If

                End With

            Else
                Debug.handleMessage("No está autorizado para cambiar la fecha de gestionar Préstamos.")
            End If
            End Using

        Catch ex As Exception
            ' The exception's details are shown according to curConf.developingMachine.
            Debug.handleMessage(ex, curConf.developingMachine, True)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Voids the insurance part of the focused installment. Column 2 of the row holds the
    ''' PrestamoID. With no focused row, the first access throws, and the Catch logs it with index
    ''' 0. CShort throws on text that is not numeric or is above 32767.
    ''' </summary>
    Private Sub AnularCuotaDeSeguroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnularCuotaDeSeguroToolStripMenuItem.Click
        Dim cuotaNumero As Short = 0
        Dim SeguroPagoID As Long = 0
        Dim lvIndex As Long = 0

        Try

            Me.curPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(Me.ListCuotas.FocusedItem.SubItems(2).Text)

            lvIndex = Me.ListCuotas.FocusedItem.Index

            ' The installment number is the row's column 4; the ListView row index is used
            ' directly as the oCuotaViews index for the seguro's ID (set once it has payments).
            cuotaNumero = CShort(Me.ListCuotas.FocusedItem.SubItems(4).Text)
            SeguroPagoID = Me.oCuotaViews.GetValue(lvIndex).seguroCuotaID

            ' This diagnostic message is shown only on a development machine.
            If curConf.developingMachine Then
                Debug.handleMessage("SeguroPagoID = " & SeguroPagoID & " cuotaNumero = " & cuotaNumero & " elIndice = " & lvIndex, "AnularSeguros", curConf.developingMachine, curConf.developingMachine)
            End If

            Me.PTent.oLoans.anularCuotaDeSeguro(curPrestamoRow.PrestamoID, cuotaNumero, SeguroPagoID)

            ' Reloads the installment list for the loan so the voided insurance installment shows
            ' up.
            Me.distributeCuotas(curPrestamoRow)

        Catch ex As Exception
            Debug.debugLog(ex, True, " elIndice = " & lvIndex)
        End Try

    End Sub

    ''' <summary>
    ''' After one confirmation, deletes every selected row whose column 3 matches
    ''' TipoDeCuota.Costos. Rows of any other type are skipped without a message. The row text is
    ''' passed as the cost to delete, together with the current employee's ID.
    ''' </summary>
    Private Sub EliminarCostoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminarCostoToolStripMenuItem.Click
        Dim selectedItem As ListViewItem = Nothing
        Dim itemEnumerator As IEnumerator

        Try

            If MsgBox("Está seguro que desea eliminar esta cuota de costos/cargos?", MsgBoxStyle.YesNo, "Eliminar Costo") = MsgBoxResult.Yes Then

                If Me.ListCuotas.SelectedItems.Count > 0 Then
                    itemEnumerator = Me.ListCuotas.SelectedItems.GetEnumerator

                    While itemEnumerator.MoveNext

                        selectedItem = itemEnumerator.Current
                        ' The column text is compared with the enum value, so the column must hold
                        ' the type's numeric value for the match to succeed.
                        If selectedItem.SubItems(3).Text = TipoDeCuota.Costos Then
                            Me.PTent.oLoans.eliminarCosto(selectedItem.Text, Me.PTent.oConfig.curEmpleadoID)
                        End If

                    End While

                End If

                ' The refresh uses the loan of the focused row, not of the selected rows. It runs
                ' even when nothing was selected, and it throws if no row has focus.
                Me.curPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(Me.ListCuotas.FocusedItem.SubItems(2).Text)

                Me.distributeCuotas(curPrestamoRow)

            End If

        Catch ex As Exception
            Debug.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a payment only when the focused row is of type Pagos. For any other row type the
    ''' handler does nothing, and no refresh happens.
    ''' </summary>
    Private Sub EliminarPagoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminarPagoToolStripMenuItem.Click
        Try
            If Me.ListCuotas.FocusedItem.SubItems(3).Text = TipoDeCuota.Pagos Then
                Me.PTent.oLoans.eliminarPago(Me.ListCuotas.FocusedItem.Text, Me.PTent.oConfig.curEmpleadoID)
                Me.curPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(Me.ListCuotas.FocusedItem.SubItems(2).Text)
                Me.distributeCuotas(curPrestamoRow)
            End If

        Catch ex As Exception
            Debug.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Moves every selected loan to the branch whose code is entered. The code must be exactly
    ''' three characters and parse as an integer: "007" becomes 7, while "12" or "abc" throw a
    ''' message that debugLog records. The rows are changed in memory first, and one adapter Update
    ''' then writes them.
    ''' </summary>
    Private Sub ReasignarSucursalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReasignarSucursalToolStripMenuItem.Click
        Try
            Using oFrmInput As New CoreBase.frmInput
            Dim sucursalID As Integer = 0
            Dim changeCounter As Integer = 0
            Dim mPrestamosTable As New prestamosDS.spPrestamosDataTable

            Dim lvItem As ListViewItem = Nothing
            Dim lvItemEnumerator As IEnumerator

            oFrmInput.lblMonto.Text = "SucursalID"
            oFrmInput.Owner = Me.PTent
            oFrmInput.ShowDialog()

            If oFrmInput.operacioCancelada Then
                Debug.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If

            If Not oFrmInput.txtMonto.Text = Nothing Then
                ' The length check comes before parsing, so a number with fewer or more than three
                ' digits is rejected even if it is a valid integer.
                If oFrmInput.txtMonto.Text.Length = 3 Then
                    If Not Integer.TryParse(oFrmInput.txtMonto.Text, sucursalID) Then
                        Throw New Exception("Favor de revisar el código de la Sucursal.")
                    End If
                Else
                    Throw New Exception("Favor de revisar el código de la Sucursal.")
                End If
            Else
                Throw New Exception("Favor de revisar el código de la Sucursal.")
            End If


            lvItemEnumerator = Me.ListPrestamos.SelectedItems.GetEnumerator

            While lvItemEnumerator.MoveNext
                lvItem = lvItemEnumerator.Current
                Me.curPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(lvItem.Text)
                ' Only the in-memory row changes here. If a lookup fails partway through, the loop
                ' stops before the Update, and the rows already changed stay modified in the
                ' table.
                Me.curPrestamoRow.OficinaID = sucursalID

                changeCounter += 1
            End While

            With Me.PTent.oLoans
                ' A single Update writes every pending change in curPrestamosTable, not only the
                ' OficinaID edits made just above.
                .spPrestamosTA.Update(Me.curPrestamosTable)
            End With

            ' The count is the number of selected loans processed, shown with the code as typed.
            Me.PTent.statusText.Text = changeCounter & " han sido transferidos a la sucursal " & oFrmInput.txtMonto.Text & " satisfactoriamente."
            End Using

        Catch ex As Exception
            Debug.debugLog(ex, True, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Opens the currency menu at a fixed offset (270 down, 470 right) from curLocaltion.
    ''' </summary>
    Private Sub lnkMoneda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMoneda.LinkClicked
        Dim oPoint As New Point
        Try
            oPoint.Y = curLocaltion.Y + 270
            oPoint.X = curLocaltion.X + 470
            Me.MonedasContextMenu.Show(Me, oPoint)
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the national currency. The culture name comes from the currency parameter for
    ''' the current country, and the decimal places from a parameter that defaults to curConf's
    ''' value for that country. The thread culture must be set before the symbol is formatted and
    ''' the loans are reloaded, so that both use it.
    ''' </summary>
    Private Sub cmdMonedaNacional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonedaNacional.Click
        Try
            oConfig.curMoneda = oConfig.getCultureInfo(Me.PTent.oLoans.downloadParametro(Parametros.curMoneda, oConfig.curPais))
            oConfig.decimalPlaces = Me.PTent.oLoans.downloadParametro(Parametros.DecimalesRedondeo, curConf.initialDecimalPlaces(oConfig.curPais))

            Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(oConfig.curMoneda)
            ' Formats zero with no decimals and removes the digit, leaving only the currency
            ' symbol. Under en-US, "$0" becomes "$".
            Me.cmdTipoDeMoneda.Text = FormatCurrency(0, 0, , , ).Replace("0", "")
            Me.readPrestamos()
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the foreign currency. The culture comes from the foreign-currency parameter,
    ''' which defaults to the country "Estados Unidos". Decimal places come from
    ''' DecimalesFinancieros, which defaults to 2. The culture and reload steps run in the same
    ''' order as for the national currency.
    ''' </summary>
    Private Sub cmdMonedaExtragera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonedaExtragera.Click
        Try
            oConfig.curMoneda = oConfig.getCultureInfo(Me.PTent.oLoans.downloadParametro(Parametros.curMonedaExtranjera, "Estados Unidos"))
            oConfig.decimalPlaces = Me.PTent.oLoans.downloadParametro(Parametros.DecimalesFinancieros, 2)

            Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(oConfig.curMoneda)
            Me.cmdTipoDeMoneda.Text = FormatCurrency(0, 0, , , ).Replace("0", "")
            Me.readPrestamos()
        Catch ex As Exception
            Debug.handleMessage(ex.Message)
        End Try
    End Sub

#Region " Windows Form Designer generated code "

#End Region

End Class
