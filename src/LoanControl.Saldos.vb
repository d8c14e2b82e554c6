' Fills a loan's balance summary labels. clearSaldosFields puts the placeholder "..." in every
' label. saldos recalculates the current loan's balances into a new Saldos object, keeps a copy in
' PTent.oSaldos, and writes each figure to its label: amounts as currency, and counts as plain
' numbers. Both methods use the shared field procesando, PTent and curPrestamoRow. Any exception
' goes to debugg.debugLog with curConf.displayMessages, so labels already written keep their new
' text and the rest keep their old text.
Imports CoreDB
Imports Config
Imports loanBase
Imports Debug

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

    ''' <summary>
    ''' Holds the placeholder text. clearSaldosFields assigns it on every call before writing it to
    ''' the labels.
    ''' </summary>
    Dim procesando As String

    ''' <summary>
    ''' Covers the same labels that saldos writes, so no label keeps an earlier figure while new
    ''' ones are pending.
    ''' </summary>
    Private Sub clearSaldosFields()
        Try
            procesando = "..."
            lblMontoCobrado.Text = procesando
            lblCapitalCobrado.Text = procesando
            lblPagosAIntereses.Text = procesando
            lblCostosLegalesCobrados.Text = procesando
            lblSegurosTotalCobrado.Text = procesando
            lblMorasCobradas.Text = procesando
            lblCuotasCobradas.Text = procesando
            lblImpuestosCobrados.Text = procesando
            lblCuotasMoratoriasCobradas.Text = procesando
            lblCargosCobrados.Text = procesando
            lblSegurosCobrados.Text = procesando
            lblPagosImpuestosCobrados.Text = procesando

            lblAtrassadoCuotas.Text = procesando
            lblAtrassadoCapital.Text = procesando
            lblAtrassadoInterses.Text = procesando
            lblAtrassadoCargos.Text = procesando
            lblAtrassadoMoras.Text = procesando
            lblAtrassadoSeguros.Text = procesando
            lblAtrassadoImpuestos.Text = procesando
            lblAtrassadoCantidadCuotas.Text = procesando
            lblAtrassadoGastos.Text = procesando
            lblAtrassadoMorasAtr.Text = procesando
            lblAtrassadoSegurosA.Text = procesando

            lblCapitalPrestado.Text = procesando
            lblCapitalPagado.Text = procesando
            lblCapitalIncurridoTotal.Text = procesando
            lblCapitalNoIncurrido.Text = procesando
            lblCapitalPendiente.Text = procesando
            lblCapitalAtrasado.Text = procesando
            lblBalanceCorriente.Text = procesando
            lblPagosVencidos.Text = procesando
            lblElTotalAtrasado.Text = procesando
            lblTotalCobradoTop.Text = procesando
            lblBalanceAlTermino.Text = procesando

        Catch ex As Exception
            ' An exception here stops the clearing partway, and it is logged rather than rethrown.
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Computes the balances for curPrestamoRow as of PTent.oLoans.oLoans.currentDate and displays
    ''' them. It reads every figure from PTent.oLoans.oLoans.oSaldos after the call to
    ''' calcularSaldo.
    ''' </summary>
    Private Sub saldos()
        Try
            ' The new Saldos is the object handed to calcularSaldo as its fifth argument.
            ' Replacing it first means the labels below read only this calculation's results.
            PTent.oLoans.oLoans.oSaldos = New Saldos()
            PTent.oLoans.oLoans.calcularSaldo(curPrestamoRow, PTent.oLoans.oLoans.currentDate, False, True, PTent.oLoans.oLoans.oSaldos, True)
            ' The copy is taken after calcularSaldo, so PTent.oSaldos holds the figures calculated.
            PTent.oSaldos = PTent.oLoans.oLoans.oSaldos.copySaldos()

            ' Changes the culture of the whole thread, not only of this method. FormatCurrency
            ' then uses the currency symbol and separators of oConfig.curMoneda, and the change
            ' stays in effect after the method returns.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(oConfig.curMoneda)
            ' The total collected is interest plus capital. For example, 150 interest plus 1000
            ' capital with decimalPlaces 2 displays as 1,150.00 in that culture's format.
            lblMontoCobrado.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rInteresCobrado + PTent.oLoans.oLoans.oSaldos.rCapitalCobrado, oConfig.decimalPlaces)
            lblCapitalCobrado.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalCobrado, oConfig.decimalPlaces)
            lblPagosAIntereses.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rInteresCobrado, oConfig.decimalPlaces)
            lblCostosLegalesCobrados.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCargosCobrado, oConfig.decimalPlaces)
            lblSegurosTotalCobrado.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rSegurosCobrado, oConfig.decimalPlaces)
            lblMorasCobradas.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rMorasCobradas, oConfig.decimalPlaces)
            lblImpuestosCobrados.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rImpuestoSaldados, oConfig.decimalPlaces)
            ' Counts go through CInt, which rounds a fractional value with halves to even, and are
            ' then converted to text without currency formatting.
            lblCuotasCobradas.Text = CInt(PTent.oLoans.oLoans.oSaldos.cuotasSaldadas)
            ' These four counts come from per-loan database queries that all pass the same state
            ' argument 4. They do not come from the Saldos object.
            lblCuotasMoratoriasCobradas.Text = PTent.oLoans.oLoans.spMorasTA.spMorasCountPrestamoIDEstado(curPrestamoRow.PrestamoID, 4)
            lblCargosCobrados.Text = PTent.oLoans.oLoans.spCostosLegalesTA.spCostosPrestamoIDEstadoCount(curPrestamoRow.PrestamoID, 4)
            lblSegurosCobrados.Text = PTent.oLoans.oLoans.spSegurosPagosTA.spSegurosPagosPrestamoIDEstadoCount(curPrestamoRow.PrestamoID, 4)
            lblPagosImpuestosCobrados.Text = PTent.oLoans.oLoans.spImpuestosTA.spImpuestosPrestamoIDEstadoCount(curPrestamoRow.PrestamoID, 4)

            ' The overdue block shows amounts from the Saldos members and, further down, counts of
            ' overdue installments, costs, late fees and insurance.
            lblAtrassadoCuotas.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.montoEnPagosAtrasados, oConfig.decimalPlaces)
            lblAtrassadoCapital.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalAtrasado, oConfig.decimalPlaces)
            lblAtrassadoInterses.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.retInteresesAtrasados, oConfig.decimalPlaces)
            lblAtrassadoCargos.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.returnCostosVencidos, oConfig.decimalPlaces)
            lblAtrassadoMoras.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.returnMorasVencidas, oConfig.decimalPlaces)
            lblAtrassadoSeguros.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.montoSeguroVencidos, oConfig.decimalPlaces)
            lblAtrassadoImpuestos.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rImpuestosAtrasados, oConfig.decimalPlaces)
            lblAtrassadoCantidadCuotas.Text = CInt(PTent.oLoans.oLoans.oSaldos.cuotasAtrasadas)
            lblAtrassadoGastos.Text = CInt(PTent.oLoans.oLoans.oSaldos.cantidadDeCostosVencidos)
            lblAtrassadoMorasAtr.Text = CInt(PTent.oLoans.oLoans.oSaldos.cantidadDeMorasVencidas)
            lblAtrassadoSegurosA.Text = CInt(PTent.oLoans.oLoans.oSaldos.cantidadDeSegurosVencidos)


            ' Several labels here repeat values shown above. lblCapitalPagado uses the same
            ' rCapitalCobrado as lblCapitalCobrado, and lblCapitalAtrasado uses the same
            ' rCapitalAtrasado as lblAtrassadoCapital.
            lblCapitalPrestado.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalPrestado, oConfig.decimalPlaces)
            lblCapitalPagado.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalCobrado, oConfig.decimalPlaces)
            lblCapitalIncurridoTotal.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalIncurrido, oConfig.decimalPlaces)
            lblCapitalNoIncurrido.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalNoIncurrido, oConfig.decimalPlaces)
            lblCapitalPendiente.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalPendiente, oConfig.decimalPlaces)
            lblCapitalAtrasado.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rCapitalAtrasado, oConfig.decimalPlaces)
            lblBalanceCorriente.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.curBalance, oConfig.decimalPlaces)
            lblPagosVencidos.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rTotalVencido, oConfig.decimalPlaces)
            lblElTotalAtrasado.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.totalAtrasado, oConfig.decimalPlaces)
            lblTotalCobradoTop.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.rTotalCobrado, oConfig.decimalPlaces)
            lblBalanceAlTermino.Text = FormatCurrency(PTent.oLoans.oLoans.oSaldos.deudaAlTermino, oConfig.decimalPlaces)
        Catch ex As Exception
            ' A failure partway through leaves the labels after the failing line showing their
            ' previous text, such as the "..." placeholder.
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

End Class
