Imports coreTypes
Imports CoreBase
Imports CoreDB
Imports Config
Imports Debug

''' <summary>
''' Los eventos de la pestaña Gestionar (préstamo nuevo o en edición) y de Tramitar que ningún
''' otro archivo atiende: guardar y calcular el préstamo, la forma de pago, las fechas, el código
''' manual, los costos, la mora, los seguros y las condiciones de las garantías.
''' </summary>
Partial Public Class LoanControl

#Region "Barra del préstamo"
    ''' <summary>Al entrar a Gestionar, las oficinas, el personal y los tipos si aún no están.</summary>
    Private Sub TabCrearPrestamo_Enter(sender As Object, e As EventArgs) Handles TabCrearPrestamo.Enter
        Try
            ' An empty branch list is taken as the sign that resources are not loaded yet, so they
            ' load on the first entry only, and only once the program and the parent form are
            ' ready.
            If progLoaded AndAlso PTent IsNot Nothing AndAlso cbxSucursal.Items.Count = 0 Then cargarRecursos(True, True)
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>Cliente: elige (o cambia) el cliente del préstamo que se gestiona.</summary>
    Private Sub ClienteToolStripButton_Click(sender As Object, e As EventArgs) Handles ClienteToolStripButton.Click
        Try
            ' Choosing a client only works inside a loan being created or edited; otherwise a
            ' message says so.
            If Not prestamoComenzado Then
                debugg.handleMessage("Debe comenzar un nuevo Préstamo para elegir el " & curConf.curConsumidor & ".")
                Exit Sub
            End If
            elegirCliente(Nothing)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Hacer Cálculos: las cuotas con lo escrito en las casillas.</summary>
    Private Sub CalcularToolStripBtn_Click(sender As Object, e As EventArgs) Handles CalcularToolStripBtn.Click
        Try
            If Not prestamoComenzado Then
                debugg.handleMessage("Debe comenzar un nuevo Préstamo para calcular Préstamos con estas casillas.")
                Exit Sub
            End If
            ' True is passed to recalcularLosPagos, as in every other recalculation in this file.
            recalcularLosPagos(True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaveToolStripButton_Click(sender As Object, e As EventArgs) Handles SaveToolStripButton.Click
        Try
            ' All checks and messages live in guardarPrestamo; this handler only logs what escapes
            ' it.
            guardarPrestamo()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Guarda el préstamo que se gestiona: la solicitud automática, el préstamo (sometido), su
    ''' impuesto, su seguro y sus cuotas. Rehúsa sin cliente o sin monto, y el plan se revisa antes.
    ''' En edición reescribe el préstamo y sus cuotas.
    ''' </summary>
    Private Sub guardarPrestamo()
        Dim oRow As prestamosDS.spPrestamosRow = Nothing
        Dim esNuevo As Boolean = True
        Try
            ' A save needs both the started flag and a contract on the parent form, and either can
            ' be missing.
            If Not prestamoComenzado OrElse PTent.aContract Is Nothing Then
                debugg.handleMessage("Debe comenzar un nuevo Préstamo antes de guardarlo.")
                Exit Sub
            End If
            ' The client must be both activated on the contract and loaded as a row.
            If Not PTent.aContract.isClienteActivated OrElse PTent.aContract.ClienteRow Is Nothing Then
                debugg.handleMessage("Debe elegir el " & curConf.curConsumidor & " del Préstamo antes de guardarlo.")
                Exit Sub
            End If
            ' An amount that toDecimal reads as zero or less stops the save before anything is
            ' written.
            If curConf.toDecimal(txtMontoAprobado.Text) <= 0 Then
                debugg.handleMessage("Debe escribir el monto del Préstamo antes de guardarlo.")
                Exit Sub
            End If
            ' The plan check runs before any row is touched; an exception from it is logged by the
            ' Catch below, and nothing is saved.
            PTent.oPlanControl.checkMaxLoans()

            ' curContract is pointed at the parent's contract, so the rest of the control works on
            ' the same one.
            curContract = PTent.aContract
            oRow = PTent.aContract.PrestamoRow
            ' A row never written to the database is Detached or Added. Any other state means a
            ' loan being edited, which is rewritten instead of inserted.
            esNuevo = oRow.RowState = DataRowState.Detached Or oRow.RowState = DataRowState.Added

            ' Los términos con lo que está escrito ahora.
            calculateTerms(PTent.oLoans.oLoans, txtMontoAprobado.Text, txtCostoDeCierre.Text, txtIntereses.Text, reTerm, txtTermino.Text, txtCuotas.Text,
                           txtGraciaMoratoriaCuota.Text, txtMontoPrestamo.Text, txtPagos.Text, txtMontoTotal.Text, txtGraciaMoratoria.Text,
                           txtMontoMesMoratorio.Text, txtPorcentageMoratorio.Text, txtMontoCuotaMoratoria.Text)
            ' The terms are recalculated from the boxes and the cuotas rebuilt before any field is
            ' copied, so the saved row matches what the screen shows now.
            distributeCuotasNuevas()

            ' The office is set before a code is made, because extractID is given the office ID.
            If cbxSucursal.SelectedItem IsNot Nothing Then oRow.OficinaID = CInt(cbxSucursal.SelectedItem.SucursalID)
            ' A code is generated only when the row has none, so an existing code on the row is
            ' kept.
            If oRow.IsNull("PrestamoID") OrElse oRow.PrestamoID = "" Then
                PTent.aContract.curPrestamoID = PTent.extractID(CShort(oRow.OficinaID))
            End If
            ' Only new loans are checked for a duplicate code; an edited loan would find itself
            ' and must not be refused.
            If esNuevo AndAlso PTent.oLoans.spPrestamosTA.spPrestamoID(oRow.PrestamoID).Count > 0 Then
                debugg.handleMessage("Ya existe un Préstamo con el código " & oRow.PrestamoID & ".")
                Exit Sub
            End If

            ' A combo with no selection (-1) is stored as mode 0.
            oRow.modoDePrestamo = CShort(Math.Max(cbxModoDePrestamo.SelectedIndex, 0))
            oRow.Moneda = oConfig.curMoneda
            oRow.TipoDeCargo = PTent.aContract.modoCostoDeCierre
            ' CheckNumber receives the contract's disbursement-type ID.
            oRow.CheckNumber = PTent.aContract.curTipoDeDesembolsoID
            ' The transfer reference is copied only when its box is visible and filled.
            If txtDesembolsoTrans.Visible AndAlso txtDesembolsoTrans.Text <> "" Then oRow.desembolsoTrans = txtDesembolsoTrans.Text
            ' Employee and director are filled with the current user only when unset (zero), so an
            ' edited loan keeps its original staff.
            If oRow.EmpleadoID = 0 Then oRow.EmpleadoID = PTent.oConfig.curEmpleadoID
            If oRow.DirectorID = 0 Then oRow.DirectorID = PTent.oConfig.curEmpleadoID

            ' New loans start as Sometido in the _Inactivo stage, stamped with the date from
            ' oLoans and the issuing employee.
            If esNuevo Then
                oRow.EmitidoPorEID = PTent.oConfig.curEmpleadoID
                oRow.Estado = CShort(estadoDePrestamo.Sometido)
                oRow.Etapa = CShort(etapaDePrestamo._Inactivo)
                oRow.EstadoModificado = PTent.oLoans.currentDate
                ' La solicitud automática se guarda con el préstamo.
                Dim oSolicitud As prestamosDS.spSolicitudesRow = PTent.aContract.SolicitudRow
                ' The automatic request is inserted only while still Detached, after taking the
                ' loan's client and approved amount, so a request already saved is not inserted
                ' twice.
                If oSolicitud IsNot Nothing AndAlso oSolicitud.RowState = DataRowState.Detached Then
                    oSolicitud.clienteID = oRow.ClienteID
                    oSolicitud.Monto = oRow.MontoAprobado
                    oSolicitud.Table.Rows.Add(oSolicitud)
                    PTent.aContract.oCoreData.spSolicitudesTA.Update(oSolicitud)
                End If
                ' The loan row joins its table before Update, so the adapter sees it as Added and
                ' inserts it; an edited loan goes through UpdatePrestamo instead.
                oRow.Table.Rows.Add(oRow)
                PTent.oLoans.spPrestamosTA.Update(oRow)
            Else
                PTent.oLoans.spPrestamosTA.UpdatePrestamo(oRow)
            End If

            ' El impuesto del préstamo (una fracción: 18 % se guarda 0.18).
            If PTent.aContract.implementarImpuesto AndAlso PTent.aContract.porcentajeImpuestos > 0 Then
                ' The loan's first existing tax row is reused when there is one, so saving again
                ' updates it rather than adding a second tax.
                Dim oImpuestos As prestamosDS.spImpuestoPrestamosDataTable = PTent.oLoans.spImpuestoPrestamosTA.spImpuestoPID(oRow.PrestamoID)
                Dim oImpuesto As prestamosDS.spImpuestoPrestamosRow = oImpuestos.FirstOrDefault()
                If oImpuesto Is Nothing Then
                    oImpuesto = oImpuestos.NewspImpuestoPrestamosRow
                    oImpuesto.PrestamoID = oRow.PrestamoID
                    oImpuestos.AddspImpuestoPrestamosRow(oImpuesto)
                End If
                oImpuesto.TipoDeImpuesto = CShort(PTent.aContract.curTipoDeImpuesto)
                ' Values of 1 or more are taken as percents and divided by 100 (18 → 0.18).
                ' Smaller values are taken as fractions already (0.18 stays 0.18).
                oImpuesto.ImpuestoPorcentaje = If(PTent.aContract.porcentajeImpuestos >= 1, PTent.aContract.porcentajeImpuestos / 100D, PTent.aContract.porcentajeImpuestos)
                oImpuesto.MontoMinimo = PTent.aContract.ImpuestosMontoMinimo
                PTent.oLoans.spImpuestoPrestamosTA.Update(oImpuesto)
            End If

            ' El seguro elegido en Seguros.
            If PTent.aContract.curSeguroRow IsNot Nothing Then
                ' The seguro picked through lnkSeguros is held on the contract until this save,
                ' and here it is tied to the loan by PrestamoID.
                Dim oSeguro As segurosDS.spSegurosRow = PTent.aContract.curSeguroRow
                oSeguro.PrestamoID = oRow.PrestamoID
                ' A new seguro from pedirSeguro is detached, so it is added to its table before
                ' Update can insert it.
                If oSeguro.RowState = DataRowState.Detached Then oSeguro.Table.Rows.Add(oSeguro)
                PTent.oLoans.spSegurosTA.Update(oSeguro)
                ' The two flags record that the seguro is now saved and no longer new.
                PTent.aContract.seguroCreado = True
                PTent.aContract.esNuevoSeguro = False
            End If

            ' Cuotas are created last, after the loan, tax and seguro rows have been written.
            PTent.oLoans.createCuotas(oRow, True)

            PTent.statusText.Text = "El Préstamo " & oRow.PrestamoID & " ha sido guardado."
            ' Clearing prestamoComenzado and disabling Save, Suspend and the code link stops a
            ' second save of the same loan; a new loan must be started first.
            prestamoComenzado = False
            SaveToolStripButton.Enabled = False
            SuspenderToolStripButton.Enabled = False
            lnkCodigoDePrestamo.Enabled = False
            isCodigoManual = False
            debugg.handleMessage("El préstamo " & oRow.PrestamoID & " ha sido guardado satisfactoriamente.")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Forma de pago y fechas"
    Private Sub lnkFormaDePago_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkFormaDePago.LinkClicked
        Try
            ' The context menu opens just below the link.
            FormaDePagoContextMenu.Show(lnkFormaDePago, 0, lnkFormaDePago.Height)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>La forma de pago del menú: se marca, queda como la predeterminada y recalcula.</summary>
    Private Sub elegirFormaDePago(forma As FrecuenciaDePagos)
        Try
            ' The chosen frequency is marked, and prestamoComenzado tells marcarFormasDePagos
            ' whether a loan is in progress.
            marcarFormasDePagos(forma, prestamoComenzado)
            ' The frequency is stored in the config as the enum's integer.
            curConf.FrecuenciaDePagoIndex = CInt(forma)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub DiarioToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DiarioToolStripMenuItem1.Click
        ' Each frequency item only forwards its enum value to elegirFormaDePago.
        elegirFormaDePago(FrecuenciaDePagos.Diario)
    End Sub

    Private Sub SemanalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SemanalToolStripMenuItem1.Click
        elegirFormaDePago(FrecuenciaDePagos.semanal)
    End Sub

    Private Sub BiSemanalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BiSemanalToolStripMenuItem.Click
        elegirFormaDePago(FrecuenciaDePagos.BiSemanal)
    End Sub

    Private Sub DecenalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DecenalToolStripMenuItem1.Click
        elegirFormaDePago(FrecuenciaDePagos.decenal)
    End Sub

    Private Sub QuincenalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles QuincenalToolStripMenuItem1.Click
        elegirFormaDePago(FrecuenciaDePagos.quincenal)
    End Sub

    Private Sub MensualToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MensualToolStripMenuItem1.Click
        elegirFormaDePago(FrecuenciaDePagos.mensual)
    End Sub

    Private Sub BimestralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BimestralToolStripMenuItem.Click
        elegirFormaDePago(FrecuenciaDePagos.Bimestral)
    End Sub

    Private Sub TrimestralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrimestralToolStripMenuItem.Click
        elegirFormaDePago(FrecuenciaDePagos.Trimestral)
    End Sub

    Private Sub SemestralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SemestralToolStripMenuItem.Click
        elegirFormaDePago(FrecuenciaDePagos.Semestral)
    End Sub

    Private Sub AnualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnualToolStripMenuItem.Click
        elegirFormaDePago(FrecuenciaDePagos.Anual)
    End Sub

    ''' <summary>
    ''' La fecha del préstamo (frmCalendar). La primera cuota no puede quedar antes: si queda, se
    ''' mueve a la misma fecha.
    ''' </summary>
    Private Sub lnkFecha_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkFecha.LinkClicked
        Try
            ' Only a loan in progress can change its date.
            If Not prestamoComenzado Then Exit Sub
            ' The calendar opens on the current time from oLoans, placed just beside the mouse
            ' pointer.
            Dim ofrmCalendar As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            ofrmCalendar.Top = Control.MousePosition.Y + 30
            ofrmCalendar.Left = Control.MousePosition.X + 30
            ofrmCalendar.ShowDialog()
            If ofrmCalendar.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            ' Even without a cancel, nothing changes unless the shared config reports a picked
            ' date.
            If PTent.oConfig.selectedaDate Then
                ' Fecha stores curConf.startDate of the picked day, while the link shows the
                ' picked day itself.
                PTent.aContract.PrestamoRow.Fecha = curConf.startDate(PTent.oConfig.selectedDate)
                lnkFecha.Text = oConfig.shortFecha(PTent.oConfig.selectedDate)
                ' If the first cuota would fall before the new loan date, it is pulled up to that
                ' date. For example, a loan moved to the 20th with its first cuota on the 15th
                ' gets a first cuota on the 20th; a later first cuota stays as it is.
                If PTent.aContract.PrestamoRow.FechaInicioDeIncurrimiento < PTent.aContract.PrestamoRow.Fecha Then
                    PTent.aContract.PrestamoRow.FechaInicioDeIncurrimiento = PTent.aContract.PrestamoRow.Fecha
                    lnkCuotaInicial.Text = oConfig.shortFecha(PTent.oConfig.selectedDate)
                End If
                ' fechaInicial follows the row before recalcularLosPagos runs, so the
                ' recalculation starts from the kept or moved first cuota.
                fechaInicial = PTent.aContract.PrestamoRow.FechaInicioDeIncurrimiento
                recalcularLosPagos(True)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>CP: un código de préstamo escrito a mano, si ningún préstamo lo tiene.</summary>
    Private Sub lnkCodigoDePrestamo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCodigoDePrestamo.LinkClicked
        ' Created before Try so the Finally destroys it on every path.
        Dim oInput As New frmInput
        Try
            If Not prestamoComenzado Then Exit Sub
            oInput.lblMonto.Text = "el código del Préstamo"
            oInput.StartPosition = FormStartPosition.CenterParent
            oInput.ShowDialog()
            If oInput.operacioCancelada Then Exit Sub
            ' Surrounding spaces are removed before both the duplicate check and storing the code.
            Dim codigo As String = oInput.txtMonto.Text.Trim
            ' The code is checked against saved loans, and a match leaves the current code
            ' unchanged.
            If PTent.oLoans.spPrestamosTA.spPrestamoID(codigo).Count > 0 Then
                debugg.handleMessage("Ya existe un Préstamo con el código " & codigo & ".")
                Exit Sub
            End If
            PTent.aContract.curPrestamoID = codigo
            ' isCodigoManual marks the code as typed by hand; guardarPrestamo resets it to False
            ' after a save.
            isCodigoManual = True
            doUpdatePrestamoIDDisplay()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            oInput.destroy()
        End Try
    End Sub
#End Region

#Region "Costos, mora y tipo"
    ''' <summary>
    ''' Costos de Cierre: cómo se cobran. Financiados entran en el monto del contrato; descontados
    ''' se rebajan del desembolso y no entran en las cuotas.
    ''' </summary>
    Private Sub lnkCostosDeTramites_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCostosDeTramites.LinkClicked
        Try
            If Not prestamoComenzado Then Exit Sub
            ' Each click flips the mode between 0 and 1 and relabels the link, then recalculates
            ' so the cuotas reflect the new mode.
            PTent.aContract.modoCostoDeCierre = CShort(If(PTent.aContract.modoCostoDeCierre = 0, 1, 0))
            lnkCostosDeTramites.Text = If(PTent.aContract.modoCostoDeCierre = 0, "Costos de Cierre:", "Costos (Descontados):")
            recalcularLosPagos(True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Opciones de mora: muestra u oculta el cálculo de la mora.</summary>
    Private Sub lnkOpcionesMoratorias_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkOpcionesMoratorias.LinkClicked
        Try
            ' Only the visibility of the calculate link changes; no values are touched.
            lnkCalcularMoras.Visible = Not lnkCalcularMoras.Visible
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub lnkCalcularMoras_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCalcularMoras.LinkClicked
        Try
            ' The click recalculates only inside a loan in progress; otherwise it does nothing.
            If prestamoComenzado Then recalcularLosPagos(True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub txtPorcentageMoratorio_GotFocus1(sender As Object, e As EventArgs) Handles txtPorcentageMoratorio.GotFocus
        Try
            ' The % sign is removed while editing, so the box holds a plain number.
            txtPorcentageMoratorio.Text = txtPorcentageMoratorio.Text.Replace("%", "")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub txtPorcentageMoratorio_LostFocus(sender As Object, e As EventArgs) Handles txtPorcentageMoratorio.LostFocus
        Try
            ' The sign is added back when leaving a non-empty box (for example, "5" becomes "5%"),
            ' and the recalculation then uses the new percent.
            If txtPorcentageMoratorio.Text <> "" AndAlso Not txtPorcentageMoratorio.Text.EndsWith("%") Then txtPorcentageMoratorio.Text &= "%"
            If prestamoComenzado Then recalcularLosPagos(True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>El por ciento de mora va a la fila del préstamo y a la mora de un mes de la cuota.</summary>
    Private Sub txtPorcentageMoratorio_TextChanged(sender As Object, e As EventArgs) Handles txtPorcentageMoratorio.TextChanged
        Try
            ' This handler also fires from the focus handlers' edits; nothing is stored unless a
            ' loan with a contract is in progress.
            If Not prestamoComenzado OrElse PTent Is Nothing OrElse PTent.aContract Is Nothing Then Exit Sub
            ' The % is dropped before parsing, so "5%" and "5" both give 5.
            Dim porciento As Decimal = curConf.toDecimal(txtPorcentageMoratorio.Text.Replace("%", ""))
            PTent.aContract.PrestamoRow.PorcentajeMoratorio = porciento
            If PTent.aContract.PrestamoRow.MontoPorPagos > 0 Then
                ' One month of late charge is the payment times the percent: with MontoPorPagos
                ' 3000 and 5 %, 3000 * 5 / 100 = 150 is shown. Without a payment amount yet, the
                ' box is left as it was.
                txtMontoMesMoratorio.Text = FormatCurrency(PTent.aContract.PrestamoRow.MontoPorPagos * porciento / 100D, oConfig.decimalPlaces)
            End If
        Catch ex As Exception
            ' Errors here are displayed only when curConf.developingMachine is set, rather than
            ' always.
            debugg.debugLog(ex, curConf.developingMachine, Nothing)
        End Try
    End Sub

    Private Sub cbxModoDePrestamo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxModoDePrestamo.SelectedIndexChanged
        Try
            ' A combo with no selection (-1) changes nothing.
            If Not prestamoComenzado OrElse PTent.aContract Is Nothing OrElse cbxModoDePrestamo.SelectedIndex < 0 Then Exit Sub
            PTent.aContract.PrestamoRow.modoDePrestamo = CShort(cbxModoDePrestamo.SelectedIndex)
            ' The shown code is redrawn only once the loan has a PrestamoID.
            If Not PTent.aContract.PrestamoRow.IsNull("PrestamoID") Then doUpdatePrestamoIDDisplay()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>El tipo de préstamo elegido (los tipos de la empresa, o el orden de la lista).</summary>
    Private Sub cbxTipoDePrestamo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxTipoDePrestamo.SelectedIndexChanged
        Try
            If Not prestamoComenzado OrElse PTent.aContract Is Nothing OrElse cbxTipoDePrestamo.SelectedIndex < 0 Then Exit Sub
            ' The list may hold TipoDePrestamos objects, whose tipoDePrestamoID is stored;
            ' otherwise the item's position becomes the type.
            If TypeOf cbxTipoDePrestamo.SelectedItem Is coreTech.TipoDePrestamos Then
                PTent.aContract.PrestamoRow.TipoDePrestamo = CType(cbxTipoDePrestamo.SelectedItem, coreTech.TipoDePrestamos).tipoDePrestamoID
            Else
                PTent.aContract.PrestamoRow.TipoDePrestamo = CShort(cbxTipoDePrestamo.SelectedIndex)
            End If
            ' The request row, when present, is kept on the same type as the loan.
            If PTent.aContract.SolicitudRow IsNot Nothing Then PTent.aContract.SolicitudRow.TipoDePrestamo = PTent.aContract.PrestamoRow.TipoDePrestamo
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub txtMontoAprobado_GotFocus(sender As Object, e As EventArgs) Handles txtMontoAprobado.GotFocus
        Dim value As Decimal = 0D
        Try
            ' Only a non-empty, editable box is touched; in VB, <> Nothing treats an empty string
            ' as Nothing.
            If txtMontoAprobado.Text <> Nothing AndAlso Not txtMontoAprobado.ReadOnly Then
                ' The formatted text is read through toDecimal and shown back as a plain number
                ' for editing; an amount of zero or less empties the box.
                If Decimal.TryParse(CStr(oConfig.toDecimal(txtMontoAprobado.Text)), value) Then
                    txtMontoAprobado.Text = If(value > 0D, CStr(value), Nothing)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Enter o Tab en el monto recalcula las cuotas, como en el monto del contrato.</summary>
    Private Sub txtMontoAprobado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMontoAprobado.KeyDown
        Try
            ' Only a loaded program with a loan in progress recalculates, and only on Enter or
            ' Tab.
            If progLoaded And prestamoComenzado Then
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then recalcularLosPagos(True)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Seguros"
    ''' <summary>Seguros: el costo del seguro del préstamo y en cuántas cuotas se cobra.</summary>
    Private Sub lnkSeguros_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSeguros.LinkClicked
        Try
            If Not prestamoComenzado Then Exit Sub
            ' The current seguro, if any, seeds the prompts; otherwise the loan's CantidadDeCuotas
            ' is offered as the cuota count.
            Dim oSeguro As segurosDS.spSegurosRow = pedirSeguro(PTent.aContract.curSeguroRow, PTent.aContract.PrestamoRow.CantidadDeCuotas)
            If oSeguro Is Nothing Then Exit Sub
            ' Here the row is only held on the contract; guardarPrestamo writes it to the
            ' database.
            PTent.aContract.curSeguroRow = oSeguro
            txtSeguros.Text = FormatCurrency(oSeguro.MontoCosto, oConfig.decimalPlaces)
            recalcularLosPagos(True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Agregar Seguro al préstamo de la lista; si ya está desembolsado, sus cuotas de seguro.</summary>
    Private Sub AgregarSeguroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarSeguroToolStripMenuItem.Click
        Try
            If ListPrestamos.FocusedItem Is Nothing Then
                debugg.handleMessage("Debe seleccionar un Préstamo.")
                Exit Sub
            End If
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' The loan's first stored seguro, if any, is edited instead of adding another.
            Dim oSeguro As segurosDS.spSegurosRow = pedirSeguro(PTent.oLoans.spSegurosTA.spSegurosPrestamoID(curPrestamoRow.PrestamoID).FirstOrDefault(), curPrestamoRow.CantidadDeCuotas)
            If oSeguro Is Nothing Then Exit Sub
            oSeguro.PrestamoID = curPrestamoRow.PrestamoID
            ' A new seguro row is still detached, so it must join its table before Update can
            ' insert it.
            If oSeguro.RowState = DataRowState.Detached Then oSeguro.Table.Rows.Add(oSeguro)
            PTent.oLoans.spSegurosTA.Update(oSeguro)
            ' Insurance cuotas are created only for loans already emitted or in the active stage;
            ' for any other loan the seguro is just stored.
            If curPrestamoRow.Estado = estadoDePrestamo.emitido Or curPrestamoRow.Etapa = etapaDePrestamo.Activo Then
                ' The seguro is read back from the database after the update, so
                ' ProcesarCuotasDeSeguros gets the stored row.
                oSeguro = PTent.oLoans.spSegurosTA.spSegurosPrestamoID(curPrestamoRow.PrestamoID)(0)
                PTent.oLoans.ProcesarCuotasDeSeguros(oSeguro, curPrestamoRow.FechaInicioDeIncurrimiento, True, 1, curPrestamoRow.excluirDiasFestivos)
            End If
            PTent.statusText.Text = "El seguro del Préstamo " & curPrestamoRow.PrestamoID & " ha sido agregado."
            ' Redraws the loan's row in the list by its ID.
            updatePrestamoList(curPrestamoRow.PrestamoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Pide el costo del seguro y sus cuotas; Nothing si se cancela.</summary>
    Private Function pedirSeguro(oSeguro As segurosDS.spSegurosRow, cuotasDelPrestamo As Integer) As segurosDS.spSegurosRow
        ' Both dialogs are created up front, so the Finally destroys both on every path, including
        ' a cancel in the first one.
        Dim oCosto As New frmInput, oCuotas As New frmInput
        Try
            oCosto.lblMonto.Text = "el costo del seguro"
            oCosto.StartPosition = FormStartPosition.CenterParent
            If oSeguro IsNot Nothing Then oCosto.txtMonto.Text = CStr(oSeguro.MontoCosto)
            oCosto.ShowDialog()
            If oCosto.operacioCancelada Then Return Nothing
            ' The cost is checked before the second prompt, so a zero or negative cost never
            ' reaches the cuotas question.
            Dim costo As Decimal = curConf.toDecimal(oCosto.txtMonto.Text)
            If costo <= 0 Then
                debugg.handleMessage("El costo del seguro debe ser mayor que cero.")
                Return Nothing
            End If
            oCuotas.lblMonto.Text = "las cuotas en que se cobra el seguro"
            oCuotas.StartPosition = FormStartPosition.CenterParent
            ' The cuotas prompt defaults to the seguro's own count when editing, else to the
            ' loan's number of cuotas.
            oCuotas.txtMonto.Text = CStr(If(oSeguro IsNot Nothing, oSeguro.CantidadDeCuotas, cuotasDelPrestamo))
            oCuotas.ShowDialog()
            If oCuotas.operacioCancelada Then Return Nothing
            If oSeguro Is Nothing Then
                ' A brand-new row comes from a throwaway table, so it stays Detached until the
                ' caller adds it to a real table.
                oSeguro = New segurosDS.spSegurosDataTable().NewspSegurosRow
                oSeguro.Fecha = PTent.oLoans.currentDate
                oSeguro.Estado = 1
            End If
            oSeguro.MontoCosto = costo
            ' The text goes through toDigits and Val before CInt, and the count itself is not
            ' range-checked here.
            oSeguro.CantidadDeCuotas = CInt(Val(curConf.toDigits(oCuotas.txtMonto.Text)))
            Return oSeguro
        Finally
            oCosto.destroy()
            oCuotas.destroy()
        End Try
    End Function
#End Region

#Region "Garantías y desembolso"
    ''' <summary>Cliente ▸ Administrar Garantías del préstamo de la lista.</summary>
    Private Sub MostrarGarantíasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MostrarGarantíasToolStripMenuItem.Click
        ' tipoDePerfil.producto opens the client's guarantees.
        administrarGarantias(tipoDePerfil.producto)
    End Sub

    ''' <summary>Co-Deudor ▸ Administrar Garantías del préstamo de la lista.</summary>
    Private Sub MostrarGarantíasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MostrarGarantíasToolStripMenuItem1.Click
        ' tipoDePerfil.garante opens the co-debtor's guarantees, which needs a co-debtor on the
        ' loan.
        administrarGarantias(tipoDePerfil.garante)
    End Sub

    Private Sub administrarGarantias(perfil As tipoDePerfil)
        Dim garantiaFrm As frmGarantiaPro = Nothing
        Try
            If ListPrestamos.FocusedItem Is Nothing Then
                debugg.handleMessage("Debe seleccionar un Préstamo.")
                Exit Sub
            End If
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' The co-debtor view needs a GaranteID; a loan without one gets a message instead of
            ' the form.
            If perfil = tipoDePerfil.garante AndAlso curPrestamoRow.IsGaranteIDNull Then
                debugg.handleMessage("El Préstamo " & curPrestamoRow.PrestamoID & " no tiene Co-Deudor.")
                Exit Sub
            End If
            garantiaFrm = New frmGarantiaPro(curPrestamoRow, PTent, perfil)
            garantiaFrm.Owner = PTent
            garantiaFrm.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            ' The form is destroyed only if it was created, since the early exits leave it
            ' Nothing.
            If garantiaFrm IsNot Nothing Then garantiaFrm.destroy()
        End Try
    End Sub

    Private Sub MuyBuenaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MuyBuenaToolStripMenuItem.Click
        condicionDeGarantia(GarantiaCondicion.MuyBuena)
    End Sub

    Private Sub BuenaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BuenaToolStripMenuItem.Click
        condicionDeGarantia(GarantiaCondicion.Buena)
    End Sub

    Private Sub MediaBuenaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MediaBuenaToolStripMenuItem.Click
        condicionDeGarantia(GarantiaCondicion.MediaBuena)
    End Sub

    Private Sub AcabadaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcabadaToolStripMenuItem.Click
        condicionDeGarantia(GarantiaCondicion.Acabada)
    End Sub

    ''' <summary>Como Excelente: la condición de la garantía de la lista que tiene el foco.</summary>
    Private Sub condicionDeGarantia(condicion As GarantiaCondicion)
        Try
            If Not prestamoComenzado Then Exit Sub
            ' A change applies only to a list that has focus and is not empty. The client list
            ' also needs an activated client, and the co-debtor list a selected co-debtor.
            If garantiaList.Focused And garantiaList.Items.Count > 0 Then
                If PTent.aContract.isClienteActivated Then
                    ' The focused item's text is the guarantee ID; after the change the list is
                    ' refilled so the new condition shows.
                    cambiarCondicion(condicion, CLng(garantiaList.FocusedItem.Text), curClienteGarantiasTable)
                    fillGarantia(PTent.aContract.PrestamoRow.ClienteID, garantiaList, False, False)
                End If
            ElseIf garantiaListGarante.Focused And garantiaListGarante.Items.Count > 0 And isGaranteSelected Then
                cambiarCondicion(condicion, CLng(garantiaListGarante.FocusedItem.Text), curGaranteGarantiasTable)
                fillGarantia(PTent.aContract.PrestamoRow.GaranteID, garantiaListGarante, True, False)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Préstamo ▸ Registrar Desembolso/Cheque del préstamo de la lista.</summary>
    Private Sub AgregarChequeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarChequeToolStripMenuItem.Click
        Try
            If ListPrestamos.FocusedItem Is Nothing Then
                debugg.handleMessage("Debe seleccionar un Préstamo.")
                Exit Sub
            End If
            ' The focused loan's row, looked up by its ID, is handed to registrarCheque.
            registrarCheque(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text))
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

End Class
