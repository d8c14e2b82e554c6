' Loads a saved loan, picked from the loan list, back into the loan form so it can be revised, and
' handles two context-menu actions. editarPrestamo reads the focused loan row and stops if any
' payment has been collected. It then builds PTent.aContract from that row and its witnesses and
' fills the form: taxes, loan type, notary and witnesses, client and guarantor collateral,
' currency, amounts, dates, branch and staff. It recalculates the terms before PTent switches to
' edit mode. Steps depend on earlier ones, so keep the order; an exception stops the load and
' leaves the form partly filled.
Imports CoreBase
Imports CoreDB
Imports Config
Imports coreTypes
Imports Debug

Partial Public Class LoanControl
    Inherits coreCredits

    ''' <summary>
    ''' Fills every field from the stored loan; callers pass the management mode that is stored in
    ''' curTipoDeGestion.
    ''' </summary>
    Private Sub editarPrestamo(ByVal editarElPrestamo As coreTypes.tipoDeGestion)
        Dim EmpleadoRow As coreTech.Empleado = Nothing
        Try
            ' Runs before anything is read, so an exception here reaches the outer Catch and
            ' leaves the form untouched.
            PTent.oPlanControl.checkMaxLoans()

            Dim curPrestamoRow As prestamosDS.spPrestamosRow = Nothing

            ' The key is the text of the focused item's first column; with no focused item, or no
            ' matching row, the next lines throw and the outer Catch logs it.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)


            ' Any collected amount blocks editing, even 0.01, and the exit happens before the mode
            ' or any field changes.
            If curPrestamoRow.MontoCobrado > 0 Then
                MsgBox("No se pueden editar préstamo que ya tengan cobros aplicados.")
                Exit Sub
            End If

            curTipoDeGestion = editarElPrestamo

            SuspenderToolStripButton.Enabled = True
            'Editar Cliente, hay que levantar un cliente, un prestamo, un garante y una garantía

            'Basado en el empleadoID y prestamoID carguemos todos los datos partiendo de ellos.





            Dim TestigoDosRow As RecursosHDS.spEmpleadosRow = Nothing
            Dim TestigoUnoRow As RecursosHDS.spEmpleadosRow = Nothing


            ' Fields are cleared before witnesses are fetched; a null witness ID leaves its row
            ' Nothing when it is passed to the contract.
            clearFields()

            If Not curPrestamoRow.IsTestigoUnoIDNull Then
                TestigoUnoRow = PTent.oLoans.retrieveEmpleadoRow(curPrestamoRow.TestigoUnoID)
            End If

            If Not curPrestamoRow.IsTestigoDosIDNull Then
                TestigoDosRow = PTent.oLoans.retrieveEmpleadoRow(curPrestamoRow.TestigoDosID)
            End If

            PTent.Activate()

            ' Later steps read ClienteRow, GaranteRow and PrestamoRow from this contract, so it
            ' must exist before the collateral and date sections.
            PTent.aContract = New loanBase.unContrato(PTent.oLoans.coreDataCopy, curPrestamoRow, TestigoUnoRow, TestigoDosRow)

            ' The stored mode is used directly as the combo index, so its values must follow the
            ' item order.
            cbxModoDePrestamo.SelectedIndex = curPrestamoRow.modoDePrestamo

            Try
                ' When the loan has its own tax rows, only the first one is used.
                PTent.oLoans.spImpuestoPrestamosTable = PTent.oLoans.spImpuestoPrestamosTA.spImpuestoPID(curPrestamoRow.PrestamoID)

                If PTent.oLoans.spImpuestoPrestamosTable.Count > 0 Then
                    PTent.oLoans.spImpuestoPrestamoRow = PTent.oLoans.spImpuestoPrestamosTable(0)
                Else
                    PTent.oLoans.spImpuestoPrestamoRow = Nothing
                End If

                If Not IsNothing(PTent.oLoans.spImpuestoPrestamoRow) Then
                    curTipoDeImpuesto = PTent.oLoans.spImpuestoPrestamoRow.TipoDeImpuesto


                    ' The rate is stored as a fraction and shown as a percentage, for example 0.18
                    ' becomes 18.
                    porcentajeImpuestos = CDec(PTent.oLoans.spImpuestoPrestamoRow.ImpuestoPorcentaje * 100)

                    ImpuestosMontoMinimo = PTent.oLoans.spImpuestoPrestamoRow.MontoMinimo

                    ' The checkbox is only ever switched on here, so a zero rate leaves it in
                    ' whatever state it already had.
                    If porcentajeImpuestos > 0 Then
                        chkIVA.Checked = True
                        chkIVA.Text = CStr(PTent.oLoans.downloadParametro(Parametros.impuestoNombre, "IVA"))
                    End If

                Else
                    ' With no tax row for this loan, the global parameters are read, each
                    ' defaulting to the current field value; if reading or converting fails, a
                    ' value is written back as the parameter.
                    Try
                        ' CByte throws when the stored value is outside 0 to 255, for example 300,
                        ' and the Catch then saves the current type instead.
                        curTipoDeImpuesto = CByte(PTent.oLoans.downloadParametro(Parametros.impuestoTipo, curTipoDeImpuesto))
                    Catch ex As Exception
                        PTent.oLoans.changeParametro(Parametros.impuestoTipo, CStr(curTipoDeImpuesto))
                    End Try

                    Try
                        porcentajeImpuestos = oConfig.toDecimal(PTent.oLoans.downloadParametro(Parametros.impuestoPorcentaje, porcentajeImpuestos).ToString, False, False)
                        If porcentajeImpuestos > 0 Then
                            chkIVA.Checked = True
                            chkIVA.Text = CStr(PTent.oLoans.downloadParametro(Parametros.impuestoNombre, "IVA"))
                        End If
                    Catch ex As Exception
                        ' A bad stored rate is reset to 0 and saved, so taxes stay off for this
                        ' load.
                        porcentajeImpuestos = 0
                        PTent.oLoans.changeParametro(Parametros.impuestoPorcentaje, CStr(porcentajeImpuestos))
                    End Try

                    Try
                        ImpuestosMontoMinimo = oConfig.toDecimal(PTent.oLoans.downloadParametro(Parametros.impuestoMontoMinimo, ImpuestosMontoMinimo).ToString, False, False)
                    Catch ex As Exception
                        ImpuestosMontoMinimo = 0
                        PTent.oLoans.changeParametro(Parametros.impuestoMontoMinimo, CStr(ImpuestosMontoMinimo))
                    End Try

                End If


            Catch ex As Exception
                ' A failure anywhere in the tax block is only logged; loading goes on with
                ' whatever tax values were set before it.
                debugg.handleMessage("editarPrestamo impuestos " & ex.ToString, "editarPrestamo", curConf.developingMachine, curConf.developingMachine)
                debugg.debugLog(ex, curConf.developingMachine)
            End Try

            Try


            Catch ex As Exception

            End Try

            Try

            Catch ex As Exception

            End Try

            ' Both tax paths end here, and whether the contract applies tax follows the checkbox
            ' rather than the rate.
            PTent.aContract.curTipoDeImpuesto = curTipoDeImpuesto
            PTent.aContract.porcentajeImpuestos = porcentajeImpuestos
            PTent.aContract.ImpuestosMontoMinimo = ImpuestosMontoMinimo
            PTent.aContract.implementarImpuesto = chkIVA.Checked


            If Not curPrestamoRow.IsTipoDeCargoNull Then
                PTent.aContract.modoCostoDeCierre = curPrestamoRow.TipoDeCargo
            End If

            ' CheckNumber is used as the disbursement type ID, and null becomes 0.
            If curPrestamoRow.IsCheckNumberNull Then
                PTent.aContract.curTipoDeDesembolsoID = 0
            Else
                PTent.aContract.curTipoDeDesembolsoID = curPrestamoRow.CheckNumber
            End If

            ' The transfer box is shown only when the row has a transfer value; the link text
            ' changes only in that case.
            txtDesembolsoTrans.Visible = Not curPrestamoRow.IsdesembolsoTransNull

            If txtDesembolsoTrans.Visible Then lnkFormaDesembolso.Text = curPrestamoRow.desembolsoTrans


            Try
                ' The loan type is looked up by ID, then matched against the combo items through
                ' late-bound tipoDePrestamoID access. The loop does not exit early, so the last
                ' match wins, and with no match the selection stays as it was.
                PTent.oLoans.spTiposDePrestamosTable = PTent.oLoans.spTiposDePrestamosTA.spTipoDePrestamoIDRow(curPrestamoRow.TipoDePrestamo)
                PTent.oLoans.spTiposDePrestamoRow = PTent.oLoans.spTiposDePrestamosTable.FindByTipoDePrestamoID(curPrestamoRow.TipoDePrestamo)
                Dim curTipoDePrestamos As New coreTech.TipoDePrestamos(PTent.oLoans.spTiposDePrestamoRow)

                Dim curObject As Object = Nothing
                Dim CurCombo As Integer = 0

                For Each curObject In cbxTipoDePrestamo.Items
                    If curTipoDePrestamos.tipoDePrestamoID = curObject.tipoDePrestamoID Then
                        cbxTipoDePrestamo.SelectedIndex = CurCombo
                    End If
                    CurCombo = CurCombo + 1
                Next
            Catch ex As Exception
                debugg.handleMessage("editarPrestamo 1c " & ex.ToString, "editarPrestamo", curConf.developingMachine, curConf.developingMachine)
                debugg.debugLog(ex, curConf.developingMachine)
            End Try


            'al copiar el contrato no se copia el cliente

            cbxTipoActo.SelectedIndex = curPrestamoRow.TipoDeActo

            ' Each staff combo is matched on EmpleadoID; a null ID or no match leaves its
            ' selection unchanged.
            If Not curPrestamoRow.IsNotarioIDNull Then
                For Each EmpleadoRow In cbxNotario.Items
                    If EmpleadoRow.EmpleadoID = curPrestamoRow.NotarioID Then
                        cbxNotario.SelectedItem = CObj(EmpleadoRow)
                    End If
                Next
            End If

            If Not curPrestamoRow.IsTestigoUnoIDNull Then
                For Each EmpleadoRow In cbxTestigoPrimero.Items
                    If EmpleadoRow.EmpleadoID = curPrestamoRow.TestigoUnoID Then
                        cbxTestigoPrimero.SelectedItem = CObj(EmpleadoRow)
                    End If
                Next
            End If

            If Not curPrestamoRow.IsTestigoDosIDNull Then
                For Each EmpleadoRow In cbxTestigoSegundo.Items
                    If EmpleadoRow.EmpleadoID = curPrestamoRow.TestigoDosID Then
                        cbxTestigoSegundo.SelectedItem = CObj(EmpleadoRow)
                    End If
                Next
            End If

            'Cargando las garantias
            GarantiaClienteBox.Enabled = True
            lnkGarantiasDeCliente.Enabled = True

            Dim idCardNumber As String

            garantiaList.Items.Clear() 'Limpiando ListView

            ' The client's primary ID card number is shown in both box titles.
            idCardNumber = PTent.oLoans.spIDCardsTA.spIDCardPrimaria(PTent.aContract.ClienteRow.ClienteID, 1, 0)


            GarantiaClienteBox.Text = "Garantías de: " & PTent.aContract.ClienteRow.Nombres & " " & PTent.aContract.ClienteRow.Apellidos & " ID Principal: " & idCardNumber
            prestamoBox.Text = curConf.curConsumidor & ": " & PTent.aContract.ClienteRow.Nombres & " " & PTent.aContract.ClienteRow.Apellidos & " ID Principal: " & idCardNumber

            fillGarantia(curPrestamoRow.ClienteID, garantiaList, False, True)

            ' The thread culture becomes the loan's currency culture, so every FormatCurrency call
            ' below uses its symbol and separators. It stays in effect on this thread after the
            ' method ends. A Moneda that is not a valid culture name throws, and the rest of the
            ' load is skipped.
            Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(curPrestamoRow.Moneda)

            lnkMoneda.Enabled = True

            oConfig.curMoneda = curPrestamoRow.Moneda
            ' Removing the zeros leaves just the symbol and separators, for example "$0.00"
            ' becomes "$.".
            lnkMoneda.Text = curConf.getMonedaFromCultureInfo(oConfig.curMoneda, 2) & " " & FormatCurrency(0).Replace("0", "")

            ' Called again further down with the loan's own payment frequency.
            marcarFormasDePagos(formaDePagos, True)
            MontoLostFocus()

            ' Guarantor collateral is loaded only when the loan has a guarantor, using the
            ' contract's GaranteRow.
            If Not curPrestamoRow.IsGaranteIDNull Then
                GarantiaGaranteBox.Enabled = True

                garantiaListGarante.Items.Clear() 'Limpiando ListView

                idCardNumber = PTent.oLoans.spIDCardsTA.spIDCardPrimaria(PTent.aContract.GaranteRow.ClienteID, 1, 0)


                GarantiaGaranteBox.Text = "Garantías de: " & PTent.aContract.GaranteRow.Nombres & " " & PTent.aContract.GaranteRow.Apellidos & " ID Principal: " & idCardNumber
                isGaranteSelected = True
                fillGarantia(PTent.aContract.GaranteRow.ClienteID, garantiaListGarante, True, True)
                isGaranteSelected = True
            End If

            txtMontoAprobado.ReadOnly = False
            txtMontoAprobado.BackColor = Color.White
            ' Amounts are formatted with oConfig.decimalPlaces under the culture set above.
            txtMontoAprobado.Text = FormatCurrency(curPrestamoRow.MontoAprobado, oConfig.decimalPlaces)
            txtCuotas.Text = CInt(curPrestamoRow.CantidadDeCuotas)

            Try
                ' If Interes cannot be formatted, the box shows 0 with no percent sign.
                txtIntereses.Text = oConfig.smoothDecimals(curPrestamoRow.Interes) & "%"
            Catch ex As Exception
                txtIntereses.Text = 0
            End Try

            txtCostoDeCierre.Text = FormatCurrency(curPrestamoRow.CostosDeCierre, oConfig.decimalPlaces)

            marcarFormasDePagos(curPrestamoRow.FrecuenciaDePagos, False)

            adjustFormulaMenu(curPrestamoRow.Incurrimiento, False)

            txtMontoPrestamo.Text = FormatCurrency(curPrestamoRow.MontoAprobado, oConfig.decimalPlaces)
            txtTermino.Text = oConfig.smoothDecimals(curPrestamoRow.Termino)
            txtPagos.Text = FormatCurrency(curPrestamoRow.MontoPorPagos, oConfig.decimalPlaces)
            txtMontoTotal.Text = FormatCurrency(curPrestamoRow.MontoEstimadoAlTermino, oConfig.decimalPlaces)
            txtGraciaMoratoria.Text = curPrestamoRow.perdonMoratorioTermino
            txtGraciaMoratoriaCuota.Text = CStr(curPrestamoRow.FrecuenciaMoratoria)
            txtPorcentageMoratorio.Text = oConfig.smoothDecimals(curPrestamoRow.PorcentajeMoratorio) & "%"
            ' The monthly late amount is the payment times PorcentajeMoratorio as stored, for
            ' example 1,000 times 0.05 gives 50.
            txtMontoMesMoratorio.Text = FormatCurrency(curPrestamoRow.MontoPorPagos * curPrestamoRow.PorcentajeMoratorio, oConfig.decimalPlaces)
            txtMontoCuotaMoratoria.Text = FormatCurrency(curPrestamoRow.PorcionMoratoriaPorCuota, oConfig.decimalPlaces)
            ClienteToolStripButton.Enabled = True
            GaranteToolStripButton.Enabled = True

            prestamoComenzado = True

            'Aquí vamos a traerlo de nuevo de la BD

            If PTent.oLoans.spSegurosTA.spSegurosPrestamoIDCount(curPrestamoRow.PrestamoID) > 0 Then

                ' The count query guards the load; the first insurance row found is attached to
                ' the contract as existing, not new.
                PTent.oLoans.spSegurosTable = PTent.oLoans.spSegurosTA.spSegurosPrestamoID(curPrestamoRow.PrestamoID)

                If Not IsNothing(PTent.oLoans.spSegurosTable) Then
                    If PTent.oLoans.spSegurosTable.Count > 0 Then
                        PTent.aContract.curSeguroRow = PTent.oLoans.spSegurosTable(0)
                        PTent.aContract.seguroCreado = True
                        PTent.aContract.esNuevoSeguro = False
                        lnkSeguros.Enabled = True
                    End If
                End If

            End If


            ' The accrual value is copied onto the contract's own PrestamoRow.
            PTent.aContract.PrestamoRow.Incurrimiento = curPrestamoRow.Incurrimiento

            ' The tax values are written again through curContract after it is taken from
            ' PTent.aContract.
            curContract = PTent.aContract

            curContract.curTipoDeImpuesto = curTipoDeImpuesto
            curContract.porcentajeImpuestos = porcentajeImpuestos
            curContract.ImpuestosMontoMinimo = ImpuestosMontoMinimo
            curContract.implementarImpuesto = chkIVA.Checked

            updatePrestamoIDDisplay(PTent, TerminosBox.Text, curPrestamoRow.modoDePrestamo)

            lnkFecha.Enabled = True
            lnkFecha.Text = oConfig.shortFecha(curPrestamoRow.Fecha)
            Dim tempbool As Boolean = False

            ' The parameter defaults to False, and fechaInicial always keeps the stored
            ' first-installment date.
            tempbool = PTent.oLoans.downloadParametro(Parametros.Proxima_Fecha_Cuota_Inicial, tempbool)
            lnkCuotaInicial.Enabled = True

            fechaInicial = curPrestamoRow.FechaInicioDeIncurrimiento


            If tempbool Then
                ' When the parameter is on, the first installment moves to the next payment date
                ' after the stored one, using the loan's frequency.
                curContract.PrestamoRow.FechaInicioDeIncurrimiento = curConf.proximaFechaDePago(curPrestamoRow.FrecuenciaDePagos, curPrestamoRow.FechaInicioDeIncurrimiento, False, 1)
                lnkCuotaInicial.Text = oConfig.shortFecha(curContract.PrestamoRow.FechaInicioDeIncurrimiento)
            Else
                curContract.PrestamoRow.FechaInicioDeIncurrimiento = curPrestamoRow.FechaInicioDeIncurrimiento
                lnkCuotaInicial.Text = oConfig.shortFecha(curPrestamoRow.FechaInicioDeIncurrimiento)
            End If


            ' The combo is bound to a clone of the open branches, then matched on OficinaID with
            ' both sides compared as strings. A match selects the branch and locks the combo.
            cbxSucursal.DataSource = PTent.oLoans.retrieveOficinas(coreTypes.EstadoDeSucursal.abierta).Clone
            Dim oSucursal As coreTech.Sucursal = Nothing
            Dim i As Integer = 0

            While i < cbxSucursal.Items.Count
                oSucursal = cbxSucursal.Items(i)
                debugg.handleMessage("oSucursal.SucursalID.ToString = curPrestamoRow.OficinaID.ToString " & oSucursal.SucursalID.ToString & " " & curPrestamoRow.OficinaID.ToString, "cbxSucursal", curConf.developingMachine, curConf.developingMachine)
                If oSucursal.SucursalID.ToString = curPrestamoRow.OficinaID.ToString Then
                    cbxSucursal.SelectedIndex = i
                    cbxSucursal.Enabled = False
                    Exit While
                End If
                i = i + 1
            End While

            ' Terms are recomputed from the texts filled above, so this must run after every field
            ' is set.
            calculateTerms(PTent.oLoans.oLoans, txtMontoAprobado.Text, txtCostoDeCierre.Text, txtIntereses.Text, reTerm, txtTermino.Text, txtCuotas.Text, txtGraciaMoratoriaCuota.Text, txtMontoPrestamo.Text, txtPagos.Text, txtMontoTotal.Text, txtGraciaMoratoria.Text, txtMontoMesMoratorio.Text, txtPorcentageMoratorio.Text, txtMontoCuotaMoratoria.Text)


            ' Installments are redistributed only after the terms are recalculated.
            distributeCuotasNuevas()

            PTent.switchToEditarPrestamos()
            ' Staff lists come from the selected branch; with no branch selected, SelectedItem is
            ' Nothing and the late-bound access throws.
            cbxPresEncargado.DataSource = PTent.oLoans.retrieveEncargados(cbxSucursal.SelectedItem.SucursalID)


            cbxPresRepresentante.DataSource = PTent.oLoans.retrieveEmpeladosPorSucursal(cbxSucursal.SelectedItem.SucursalID)

            'Seleccionando el director del prestamo

            For Each EmpleadoRow In cbxPresEncargado.Items
                ' The first employee matching the loan's director is selected and the loop stops.
                If EmpleadoRow.EmpleadoID = curPrestamoRow.DirectorID Then
                    cbxPresEncargado.SelectedItem = EmpleadoRow
                    Exit For
                End If
            Next

            'Seleccionando el oficial de créditos

            For Each EmpleadoRow In cbxPresRepresentante.Items
                ' The loan's credit officer is matched the same way.
                If EmpleadoRow.EmpleadoID = curPrestamoRow.EmpleadoID Then
                    cbxPresRepresentante.SelectedItem = EmpleadoRow
                    Exit For
                End If
            Next

            ' The current employee becomes whatever the director combo holds after the loop.
            PTent.curEmpleadoRow = cbxPresEncargado.SelectedItem
            SuspenderToolStripButton.Enabled = True
        Catch ex As Exception
            ' Any failure ends here after only being logged; fields already filled and
            ' curTipoDeGestion keep their new values.
            debugg.debugLog(ex, curConf.displayMessages)
        End Try


    End Sub


    ''' <summary>
    ''' This is wired to RevisarToolStripMenuItem and opens the loan in edition mode.
    ''' </summary>
    Private Sub EditarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevisarToolStripMenuItem.Click
        Try
            editarPrestamo(coreTypes.tipoDeGestion.edicion)
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
        End Try
    End Sub

    Private Sub ImprimirReciboToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirReciboToolStripMenuItem.Click
        Try

            ' Column 9 of the focused installment holds the receipt number, and "Ninguno" means no
            ' receipt is assigned; with no focused item, the exception is logged.
            If ListCuotas.FocusedItem.SubItems.Item(9).Text = "Ninguno" Then
                debugg.handleMessage("La cuota no tiene recibo asignado.")
            Else
                Dim curCobro As New loanBase.Cobros(PTent.oLoans.oLoans)
                ' The receipt number is passed as text along with both receipt classes.
                curCobro.printRecibo(ListCuotas.FocusedItem.SubItems.Item(9).Text, coreTypes.claseDeRecibo.EXTADM, coreTypes.claseDeRecibo.COB_INMEDIATOS)
            End If

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub
End Class
