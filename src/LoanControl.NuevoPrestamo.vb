' Starts and prepares a new loan on the loan-control form. A button click calls nuevoPrestamo,
' which clears the form through clearFields, reloads tax and loan-mode parameters, and creates a
' new contract shared as PTent.aContract and curContract. It then takes the client and loan type
' from an approved request picked in a dialog, or builds a request row on the spot. After a
' successful selection it seeds dates, act, payment frequency and resources, and sets
' prestamoComenzado; the branch, witness and ID handlers check that flag before they write to
' PTent.aContract.PrestamoRow. The moratorium amount box shows a bare number while focused and
' currency text otherwise.
Imports CoreDB.prestamosDS
Imports CoreDB.RecursosHDS
Imports CoreDB.ClientesDS

Imports coreTech
Imports CoreDB
Imports CoreBase
Imports ProBase
Imports DocPortes
Imports Debug
Imports Config
Imports PresTion
Imports Respaldos
Imports System.Globalization
Imports Documentos
Imports GarveLin.frmPresTent
Imports coreTypes
Imports loanBase

Partial Public Class LoanControl
    Inherits coreCredits

#Region "Prestamos"
    ''' <summary>
    ''' Returns the form to its blank state before a loan starts: titles reset, guarantee lists and
    ''' new-installment list emptied, save, suspend and notary/witness controls disabled, and type,
    ''' branch and currency pickers re-enabled. Any exception is logged and swallowed, so a partly
    ''' cleared form can follow.
    ''' </summary>
    Private Sub clearFields()
        Try
            isCodigoManual = False
            lnkCodigoDePrestamo.Enabled = True
            prestamoBox.Text = "Préstamo"
            TerminosBox.Text = "Términos"
            GarantiaClienteBox.Text = "Bienes en Garantías del " & curConf.curConsumidor
            GarantiaGaranteBox.Text = "Bienes en Garantía del garante"
            SaveToolStripButton.Enabled = False
            cbxNotario.Enabled = False
            cbxTestigoPrimero.Enabled = False
            cbxTestigoSegundo.Enabled = False
            SuspenderToolStripButton.Enabled = False
            garantiaList.Items.Clear()
            garantiaListGarante.Items.Clear()
            GarantiaGaranteBox.Enabled = False
            lnkGarantiasDeCliente.Enabled = False
            isGaranteSelected = False
            listCuotasNuevas.Items.Clear()
            cuotasNuevasBox.Text = "Cuotas"
            txtSeguros.Text = vbNullString
            ' The grace field gets 0 rather than an empty string, unlike the other amount boxes.
            txtGraciaMoratoria.Text = 0
            txtCostoDeCierre.Text = vbNullString
            txtIntereses.Text = vbNullString
            txtCuotas.Text = vbNullString
            txtMontoAprobado.Text = vbNullString
            txtMontoPrestamo.Text = vbNullString
            txtMontoTotal.Text = vbNullString
            txtPagos.Text = vbNullString
            txtTermino.Text = vbNullString
            txtMontoMesMoratorio.Text = vbNullString
            cbxTipoDePrestamo.Enabled = True
            cbxSucursal.Enabled = True
            txtDesembolsoTrans.Text = vbNullString
            lnkMoneda.Enabled = True
            ' FormatCurrency depends on the thread culture, so it is switched to the configured
            ' currency culture first.
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(oConfig.curMoneda)
            ' Removing every "0" from a formatted zero leaves only the symbol and separators;
            ' under en-US, for example, "$0.00" becomes "$.".
            lnkMoneda.Text = curConf.getMonedaFromCultureInfo(oConfig.curMoneda, 2) & " " & FormatCurrency(0).Replace("0", "")
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a loan in one of three ways. With no clients stored it switches to client creation.
    ''' In request mode it takes an approved request from a dialog. Otherwise it makes a request row
    ''' locally. clienteRow is used only when the request gives no client. Any failure is logged,
    ''' disables suspension and is rethrown to the caller.
    ''' </summary>
    Public Sub nuevoPrestamo(Optional ByVal clienteRow As CoreDB.ClientesDS.spClientesRow = Nothing)
        Dim solicitudDialog As frmSolicitudes = Nothing
        Dim curModoDePrestamo As gestionDePrestamos = 0
        Dim succesfulSelection As Boolean = False
        Try
            editandoPrestamo = False
            ' Runs before anything is cleared; an exception here goes straight to the outer catch
            ' and no loan is started.
            PTent.oPlanControl.checkMaxLoans()
            clearFields()
            Dim enableSolicitudesPrestamos As Object = curModoDePrestamo
            ' The current value, 0, is passed as the second argument along with the parameter key,
            ' and the result is narrowed with CByte.
            curModoDePrestamo = CByte(PTent.oLoans.downloadParametro(Parametros.modoDePrestamo, enableSolicitudesPrestamos))
            Try
                Dim oCurTipoDeImpuesto As Object = curTipoDeImpuesto
                curTipoDeImpuesto = CByte(PTent.oLoans.downloadParametro(Parametros.tipoDeImpuesto, oCurTipoDeImpuesto))
            Catch ex As Exception
                ' If reading or converting the stored tax type fails, the value already held in
                ' memory is written back as the parameter.
                PTent.oLoans.changeParametro(Parametros.tipoDeImpuesto, CStr(CByte(curTipoDeImpuesto)))
            End Try
            Try
                Dim ObjporcentajeImpuestos As Object = porcentajeImpuestos
                porcentajeImpuestos = oConfig.toDecimal(PTent.oLoans.downloadParametro(Parametros.PorcentajeImpuesto, ObjporcentajeImpuestos).ToString(), False, False)
                If porcentajeImpuestos > 0 Then
                    ' The tax checkbox is switched on, and renamed from the stored tax name
                    ' (default "IVA"), only when the percentage is positive.
                    chkIVA.Checked = True
                    chkIVA.Text = CStr(PTent.oLoans.downloadParametro(Parametros.NombreImpuesto, "IVA"))
                End If
            Catch ex As Exception
                ' A failed read resets the tax percentage to 0 and stores that 0, so the same
                ' handling applies to the minimum amount below.
                porcentajeImpuestos = 0
                PTent.oLoans.changeParametro(Parametros.PorcentajeImpuesto, CStr(porcentajeImpuestos))
            End Try
            Try
                Dim ObjImpuestosMontoMinimo As Object = ImpuestosMontoMinimo
                ImpuestosMontoMinimo = oConfig.toDecimal(PTent.oLoans.downloadParametro(Parametros.PorcentajeImpuestoMonto, ObjImpuestosMontoMinimo).ToString(), False, False)
            Catch ex As Exception
                ImpuestosMontoMinimo = 0
                PTent.oLoans.changeParametro(Parametros.PorcentajeImpuestoMonto, CStr(ImpuestosMontoMinimo))
            End Try

            ' The culture is set again so later currency formatting in this method uses the
            ' configured currency.
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(oConfig.curMoneda)

            curTipoDeGestion = tipoDeGestion.crearPrestamo
            PTent.topTitle()
            ' A new contract built from a copy of the core data; PTent.aContract and curContract
            ' refer to this same object, so changes through either are seen by both.
            PTent.aContract = New loanBase.unContrato(PTent.oLoans.coreDataCopy())
            curContract = PTent.aContract
            curContract.curTipoDeImpuesto = curTipoDeImpuesto
            curContract.porcentajeImpuestos = porcentajeImpuestos
            curContract.ImpuestosMontoMinimo = ImpuestosMontoMinimo
            curContract.implementarImpuesto = chkIVA.Checked
            Try
                ' defaultTipoDeDesembolso is read as "id|label|visible"; for instance
                ' "2|Transferencia|True" sets ID 2, shows that label and shows the transaction
                ' box.
                curContract.curTipoDeDesembolsoID = CInt(curConf.defaultTipoDeDesembolso.Split("|"c).GetValue(0))
                lnkFormaDesembolso.Text = CStr(curConf.defaultTipoDeDesembolso.Split("|"c).GetValue(1))
                txtDesembolsoTrans.Visible = CBool(curConf.defaultTipoDeDesembolso.Split("|"c).GetValue(2))
            Catch ex As Exception
                ' A missing field or failed conversion in any of the three parts resets all three
                ' to ID 0, "Efectivo" and a hidden transaction box.
                curContract.curTipoDeDesembolsoID = 0
                lnkFormaDesembolso.Text = "Efectivo"
                txtDesembolsoTrans.Visible = False
            End Try
            ' Holiday exclusion starts on, and is set on the contract, the checkbox and the loan
            ' row so all three agree.
            curContract.excluirDiasFestivos = True
            chkExcluirDiasFestivos.Checked = True
            curContract.PrestamoRow.excluirDiasFestivos = True
            txtCuotas.Enabled = True
            txtCuotas.Text = vbNullString
            SaveToolStripButton.Enabled = False
            lnkSeguros.Enabled = False

            redondearMesesA30Dias = CBool(PTent.oLoans.downloadParametro(Parametros.roundMesesA30Dias, redondearMesesA30Dias))
            ' With zero clients there is nothing to lend to, so the else branch at the end sends
            ' the user to create a client.
            Dim spClientes As Integer = Integer.Parse(CStr(PTent.oLoans.spClientesTA.spClientesCount()))
            If spClientes > 0 Then
                ' Request modes open the approved-requests dialog; any other mode skips the dialog
                ' and builds a request row below.
                If curModoDePrestamo = gestionDePrestamos.PrestamosSolicitados Or curModoDePrestamo = gestionDePrestamos.ambos Then
                    solicitudDialog = New frmSolicitudes(PTent, estadoDeSolicitud.Aprovadas, startSolicitudMode.ElegirCliente)

                    solicitudDialog.Owner = PTent
                    solicitudDialog.ShowDialog()
                    succesfulSelection = solicitudDialog.succesfulSelection
                    If succesfulSelection Then
                        Try
                            prestamoComenzado = True
                            ' The loan type comes from the selected request: its type table row is
                            ' loaded and then found by ID.
                            PTent.oLoans.spTiposDePrestamosTable = PTent.oLoans.spTiposDePrestamosTA.spTipoDePrestamoIDRow(PTent.aContract.SolicitudRow.TipoDePrestamo)
                            PTent.oLoans.spTiposDePrestamoRow = PTent.oLoans.spTiposDePrestamosTable.FindByTipoDePrestamoID(PTent.aContract.SolicitudRow.TipoDePrestamo)

                            Dim newTipoPrestamo As New TipoDePrestamos(PTent.oLoans.spTiposDePrestamoRow)
                            PTent.aContract.PrestamoRow.TipoDePrestamo = CByte(PTent.aContract.SolicitudRow.TipoDePrestamo)

                            Dim tipoIterator As Object = Nothing
                            Dim cbxIndexIterator As Integer = 0

                            ' Items are late-bound; the loop keeps going after a match, so the
                            ' last matching item's index wins.
                            For Each tipoIterator In cbxTipoDePrestamo.Items
                                If newTipoPrestamo.tipoDePrestamoID = tipoIterator.tipoDePrestamoID Then
                                    cbxTipoDePrestamo.SelectedIndex = cbxIndexIterator
                                End If
                                cbxIndexIterator += 1
                            Next

                            ' A client ID on the request replaces any clienteRow passed in; with
                            ' ID 0 the argument (possibly Nothing) is used.
                            If PTent.aContract.SolicitudRow.clienteID > 0 Then clienteRow = PTent.oLoans.spClientesTA.spClienteID(PTent.aContract.SolicitudRow.clienteID).FindByClienteID(PTent.aContract.SolicitudRow.clienteID)
                            elegirCliente(clienteRow)
                            ' The type is locked because it was fixed by the request.
                            cbxTipoDePrestamo.Enabled = False
                        Catch ex As Exception
                            ' On any failure while applying the request, the loan type falls back
                            ' to 0 and the error is logged without stopping the start.
                            PTent.aContract.PrestamoRow.TipoDePrestamo = 0
                            debugg.debugLog(ex, curConf.displayMessages, Nothing)
                        End Try
                    End If
                Else
                    Dim intAmount As Integer = 0
                    ' Without a request dialog, a request row is made in memory and filled from
                    ' the current employee and date.
                    Dim solicitudRow As CoreDB.prestamosDS.spSolicitudesRow = PTent.oLoans.spSolicitudesTable.NewspSolicitudesRow

                    solicitudRow.SolicitudID = CInt(PTent.oLoans.processIndex(IndexesID.SolicitudID, PTent.oConfig.curEmpleadoID, 1, 2))
                    PTent.aContract.PrestamoRow.SolicitudID = solicitudRow.SolicitudID
                    PTent.aContract.PrestamoRow.Moneda = oConfig.curMoneda
                    PTent.aContract.isPrestamoActivated = True
                    solicitudRow.Monto = intAmount
                    elegirCliente(clienteRow)

                    autoSolicitud = CBool(PTent.oLoans.downloadParametro(Parametros.autoSolicitudID, autoSolicitud))
                    If autoSolicitud Then
                        ' With auto numbering, the next number is formatted by the configured
                        ' pattern; a pattern of "00000" would turn 42 into "00042". Otherwise the
                        ' client request code is "NA".
                        autoSolicitudNumber = PTent.oLoans.processIndex(IndexesID.autoSolicitudID, PTent.oConfig.curEmpleadoID, 1, 2)
                        solicitudRow.SolicitudCliente = Format(autoSolicitudNumber, CStr(curConf.autoSolicitudFormat))
                    Else
                        solicitudRow.SolicitudCliente = "NA"
                    End If

                    solicitudRow.SometidoPorEmpleadoID = PTent.oConfig.curEmpleadoID
                    solicitudRow.Monto = 0
                    solicitudRow.Fecha = PTent.oLoans.currentDate
                    solicitudRow.Estatus = 3
                    solicitudRow.AprobadoPorEmpleadoID = PTent.oConfig.curEmpleadoID
                    solicitudRow.FechaProcesada = PTent.oLoans.currentDate
                    solicitudRow.clienteID = 0
                    Try
                        Dim curTipoPrestamo As String = cbxTipoDePrestamo.SelectedItem.ToString
                        solicitudRow.TipoDePrestamo = PTent.oLoans.spTiposDePrestamosTA.spTipoDePrestamoRow(curTipoPrestamo)(0).TipoDePrestamoID
                    Catch ex As Exception
                    End Try

                    PTent.aContract.curSolicitudRow = solicitudRow

                    ' There is no request amount here, so the approved amount box is opened for
                    ' typing and given focus.
                    txtMontoAprobado.ReadOnly = False
                    txtMontoAprobado.BackColor = Color.White
                    txtMontoAprobado.Focus()
                    succesfulSelection = True

                    Try
                        PTent.aContract.PrestamoRow.TipoDePrestamo = CByte(solicitudRow.TipoDePrestamo)
                    Catch ex As Exception
                        PTent.aContract.PrestamoRow.TipoDePrestamo = 0
                        debugg.debugLog(ex, curConf.displayMessages, Nothing)
                    End Try
                End If


                ' Both selection paths meet here; the loan date and the first installment date
                ' both default to the current date.
                If succesfulSelection = True Then
                    lnkFecha.Enabled = True
                    lnkCuotaInicial.Enabled = True
                    lnkFecha.Text = oConfig.shortFecha(PTent.oLoans.currentDate)
                    PTent.aContract.PrestamoRow.Fecha = PTent.oLoans.currentDate
                    lnkCuotaInicial.Text = oConfig.shortFecha(PTent.oLoans.currentDate)
                    PTent.aContract.PrestamoRow.FechaInicioDeIncurrimiento = (PTent.oLoans.currentDate)
                    continuarPrestamo = False
                    prestamoComenzado = True
                    ClienteToolStripButton.Enabled = True

                    ' The combo text with spaces removed must equal a TipoDeActo member name.
                    ' Otherwise Enum.Parse throws and the whole start is logged and rethrown.
                    ' With no act or mode chosen yet, the first of each (Contrato De Préstamo,
                    ' Nuevo) is taken; CByte(-1) below would overflow.
                    If cbxTipoActo.SelectedIndex < 0 Then cbxTipoActo.SelectedIndex = 0
                    If cbxModoDePrestamo.SelectedIndex < 0 Then cbxModoDePrestamo.SelectedIndex = 0
                    PTent.aContract.PrestamoRow.TipoDeActo = CByte(System.Enum.Parse(GetType(TipoDeActo), cbxTipoActo.SelectedItem.ToString.Replace(" ", "")))

                    cargarRecursos(True, True)
                    fechaInicial = PTent.oLoans.currentDate
                    ' The configured indexes are cast to the frequency and accrual enums and
                    ' applied to the form menus.
                    marcarFormasDePagos(CType(CByte(curConf.FrecuenciaDePagoIndex), FrecuenciaDePagos), False)
                    adjustFormulaMenu(CType(CByte(curConf.IncurrimientoIndex), Incurrimiento), False)
                    PTent.aContract.PrestamoRow.modoDePrestamo = CByte(cbxModoDePrestamo.SelectedIndex)
                    SuspenderToolStripButton.Enabled = True
                    ' Clearing oSeguros keeps insurance from a previous loan off this one.
                    oSeguros = Nothing

                    Try
                        ' The late charge shows the stored percentage, 10 by default, with a "%"
                        ' suffix; the default interest is filled only when it is positive.
                        txtPorcentageMoratorio.Text = oConfig.toDecimal(PTent.oLoans.downloadParametro(Parametros.cargoPorMora, 10).ToString(), False, False) & "%"
                        If oConfig.InteresPredeterminado > 0 Then
                            txtIntereses.Text = oConfig.InteresPredeterminado & "%"
                        End If

                    Catch ex As Exception
                        debugg.debugLog(ex, curConf.developingMachine, Nothing)
                    End Try
                    seleccionarRecursosParaPrestamo()
                Else
                    ' When the dialog was closed without a selection, the loan is marked not
                    ' started and the user is told to choose a request or client.
                    prestamoComenzado = False
                    debugg.handleMessage("Debe elegir una solicitud o " & curConf.curConsumidor & " antes de proceder.")
                End If
            Else
                prestamoComenzado = False
                ' continuarPrestamo tells later code that a loan start was interrupted to create a
                ' client.
                continuarPrestamo = True
                PTent.switchToNuevoCliente(False)
            End If
            lnkSeguros.Enabled = False
        Catch ex As Exception
            ' Suspension is turned off because the loan did not start; the exception is then
            ' rethrown to the caller, which logs it.
            SuspenderToolStripButton.Enabled = False
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
            Throw ex
        Finally
            Try
                ' The dialog is disposed on every exit path; a failure while disposing is only
                ' logged.
                If solicitudDialog IsNot Nothing Then solicitudDialog.Dispose()
                solicitudDialog = Nothing
            Catch enx As Exception
                debugg.debugLog(enx, False, Nothing)
            End Try
        End Try
    End Sub

    Private Sub NuevoPrestamoButton_Click(sender As Object, e As EventArgs) Handles NuevoPrestamoButton.Click
        Try
            nuevoPrestamo(Nothing)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' While focused, the moratorium amount is shown as a plain number so it can be edited; text
    ''' that does not parse is left unchanged.
    ''' </summary>
    Private Sub txtMontoCuotaMoratoria_GotFocus(sender As Object, e As EventArgs) Handles txtMontoMesMoratorio.GotFocus
        Dim prestamoMontoAprobado As Decimal = 0
        Try
            If Not txtMontoMesMoratorio.Text = vbNullString Then
                If Decimal.TryParse(CStr(oConfig.toDecimal(txtMontoMesMoratorio.Text, False, False)), prestamoMontoAprobado) Then
                    txtMontoMesMoratorio.Text = CStr(prestamoMontoAprobado)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' On leaving, the amount is shown as currency with the configured number of decimal places;
    ''' empty or unparsable text is left as typed.
    ''' </summary>
    Private Sub txtMontoCuotaMoratoria_LostFocus(sender As Object, e As EventArgs) Handles txtMontoMesMoratorio.LostFocus
        Dim prestamoMontoAprobado As Decimal = 0
        Try
            If Not txtMontoMesMoratorio.Text = vbNullString Then
                If Decimal.TryParse(CStr(oConfig.toDecimal(txtMontoMesMoratorio.Text, False, False)), prestamoMontoAprobado) Then
                    txtMontoMesMoratorio.Text = FormatCurrency(prestamoMontoAprobado, oConfig.decimalPlaces)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Public entry for refreshing the displayed loan ID from the terms title and the selected loan
    ''' mode.
    ''' </summary>
    Public Sub doUpdatePrestamoIDDisplay()
        Try
            MyBase.updatePrestamoIDDisplay(PTent, TerminosBox.Text, CByte(cbxModoDePrestamo.SelectedIndex))
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing until the program has loaded and a loan has started. It takes the office from
    ''' the selected branch, derives the loan ID from it, and clears the manual-code flag because
    ''' the code was just regenerated.
    ''' </summary>
    Private Sub prepareIDs()
        Try
            If progLoaded And prestamoComenzado Then
                PTent.aContract.PrestamoRow.OficinaID = Integer.Parse(cbxSucursal.SelectedItem.SucursalID.ToString)
                PTent.aContract.curPrestamoID = PTent.extractID(CShort(PTent.aContract.PrestamoRow.OficinaID))
                MyBase.updatePrestamoIDDisplay(PTent, TerminosBox.Text, CByte(cbxModoDePrestamo.SelectedIndex))
                isCodigoManual = False
                ' Act index 0 needs no notary or witnesses, index 1 needs witnesses only, and
                ' index 2 or higher needs both.
                If cbxTipoActo.SelectedIndex > 1 Then notarioLoad(CShort(cbxSucursal.SelectedItem.SucursalID))
                If cbxTipoActo.SelectedIndex > 0 Then testigosLoad(CShort(cbxSucursal.SelectedItem.SucursalID))
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    Private Sub cbxSucursal_DropDownClosed(sender As Object, e As EventArgs) Handles cbxSucursal.DropDownClosed
        Try
            Try
                ' Representatives are reloaded for the chosen branch; if that returns Nothing, all
                ' active employees are used instead.
                cbxPresRepresentante.DataSource = PTent.oLoans.retrieveEmpeladosPorSucursal(CShort(cbxSucursal.SelectedItem.SucursalID)).Clone()
                If cbxPresRepresentante.DataSource Is Nothing Then cbxPresRepresentante.DataSource = PTent.oLoans.retrieveEmpleados(empleadoEstado.Activo).Clone()
                cbxPresRepresentante.SelectedIndex = 0

                If Not IsNothing(cbxPresEncargado.SelectedItem.empleadoRow) Then
                    ' The chosen manager becomes both director and executive of the loan.
                    PTent.aContract.PrestamoRow.DirectorID = cbxPresEncargado.SelectedItem.empleadoRow.EmpleadoID
                    PTent.aContract.PrestamoRow.EjecutivoID = cbxPresEncargado.SelectedItem.empleadoRow.EmpleadoID
                Else
                    PTent.statusText.Text = "Recuerde seleccionar el encargado..."
                End If
            Catch ex As Exception
                ' Failures loading employees are logged only, so prepareIDs below still runs.
                debugg.debugLog(ex, curConf.developingMachine, Nothing)
            End Try

            prepareIDs()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

    Private Sub cbxTestigoPrimero_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxTestigoPrimero.SelectedIndexChanged
        Try
            If prestamoComenzado Then
                ' A witness is recorded only after the loan has started and while the combo is
                ' enabled and has items; both the employee row and its ID are stored.
                If cbxTestigoPrimero.Items.Count > 0 And cbxTestigoPrimero.Enabled Then
                    PTent.aContract.curPrimerTestigo = cbxTestigoPrimero.SelectedItem.EmpleadoRow
                    PTent.aContract.PrestamoRow.TestigoUnoID = cbxTestigoPrimero.SelectedItem.EmpleadoRow.EmpleadoID
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub cbxTestigoSegundo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxTestigoSegundo.SelectedIndexChanged
        Try
            If prestamoComenzado Then
                ' Same rule as the first witness, filling the second witness slot.
                If cbxTestigoSegundo.Items.Count > 0 And cbxTestigoSegundo.Enabled Then
                    PTent.aContract.curSegundoTestigo = cbxTestigoSegundo.SelectedItem.EmpleadoRow
                    PTent.aContract.PrestamoRow.TestigoDosID = cbxTestigoSegundo.SelectedItem.EmpleadoRow.EmpleadoID
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub garantiaList_ItemMouseHover(sender As Object, e As ListViewItemMouseHoverEventArgs) Handles garantiaList.ItemMouseHover
        Try
            garantiaList.Focus()
            ' The tooltip appears only when exactly one guarantee is selected; it is hidden first
            ' so the new title and text replace the old ones.
            If garantiaList.SelectedItems.Count = 1 Then
                PTent.descriptionTip.Hide(PTent)
                PTent.descriptionTip.ToolTipTitle = "Detalles de Garantia proporcionadas por Cliente"
                PTent.descriptionTip.Show(garantiaList.FocusedItem.ToolTipText, PTent, 15)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
End Class
