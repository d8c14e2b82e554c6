' Rebuilds the installment list of one loan in the ListCuotas list view and works out the loan's
' paid, pending, mora, gasto and seguro totals. It reads every payment row of the loan once, in
' table order. Gastos and installments each get a list row of their own. Tax, mora and seguro rows
' are added onto an installment row already in the list, found by its number, so those rows must
' come after the row they target. Along the way it fills cuotasView objects in oCuotaViews and
' oMorasViews, then calls saldos and writes the summary into cuotasBox and lblstatus.
Imports Config
Imports coreTypes
Imports CoreBase
Imports Debug

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits


    ''' <summary>
    ''' Fills ListCuotas and the view arrays for the given loan row and keeps the running totals in
    ''' locals, so each call starts from zero. Many locals are reused from one payment row to the
    ''' next. curGastosAbono holds the abono looked up for the current row, whatever its kind, and
    ''' curTotal, curAbonoCuota and curImpuestoCuota are overwritten or added to per row. Any
    ''' exception is passed to debugg.debugLog, and the list may then be left partly filled.
    ''' </summary>
    Sub distributeCuotas(ByVal curPrestamoCuotas As CoreDB.prestamosDS.spPrestamosRow)


        ' List index of the next row that Items.Add will append. Gasto and installment rows use it
        ' to reach the row they just added, and inserting a seguro row also advances it.
        Dim ListViewCounting As Integer = 0
        ' Running amount collected: full amounts of processed rows plus the abonos found on unpaid
        ' ones.
        Dim curPagado As Decimal = 0
        ' Count of unpaid gasto and installment rows.
        Dim curPendienteCuota As Integer = 0
        ' Running amount still owed: unpaid amounts less the abonos found, plus unpaid seguros.
        Dim curPendiente As Decimal = 0
        ' Count of processed gasto and installment rows.
        Dim curPagadoCuotas As Integer = 0
        ' Sum of all mora amounts, paid or not. The summary shows curMoras minus curMorasCuotas as
        ' the mora still pending.
        Dim curMoras As Decimal = 0
        ' Abono found for the current payment row. It is reset or overwritten in each case branch
        ' before it is used.
        Dim curGastosAbono As Decimal = 0
        ' Counts installments that are due on or before the current date and whose collected
        ' amount is below their total.
        Dim cuotasCuentaMora As Integer = 0
        ' Discount of the current unpaid installment, taken from its Descuento when that is not
        ' null.
        Dim curGastosDescuentos As Decimal = 0
        ' Adds up discount plus abono for each unpaid installment.
        Dim curSaldoPendiente As Decimal = 0
        ' Sum of the Descuento values on mora rows. A value above zero switches the status line to
        ' the discount wording.
        Dim curDescuentosMoras As Decimal = 0
        ' Amount of moras counted as collected: processed moras less their discount, plus abonos
        ' on unpaid moras.
        Dim curMorasCuotas As Decimal = 0
        Dim moraActual As Int16 = -1
        Dim curImpuesto As Decimal = 0
        ' List row that a seguro row writes into. It is also used to read and store the matching
        ' slot of oCuotaViews.
        Dim segurosIndex As Integer = 0
        Dim seguroCuenta As Integer = 0
        ' Adds up the abonos shown across gasto, installment, mora and seguro rows.
        Dim curTotalAbonos As Decimal = 0
        Dim curAbonosTotal As Decimal = 0
        Dim curAbonoCuota As Decimal = 0
        Dim curMoraIDActual As Long = -1
        Dim curSegurosAbono As Decimal = 0
        Dim curMoraAgregada As Decimal = 0
        ' Next free slot in oCuotaViews. It starts at 1 because slot 0 holds the placeholder view
        ' created during the reset below.
        Dim curCuotasView As Integer = 1
        Dim contadorPostSeguro As Decimal = 0
        Dim curTotal As Decimal = 0
        Dim curGastosAbonado As Decimal = 0
        Dim cuotasCuenta As Integer = 0
        Dim gastosIndex As Integer = 0
        Dim curMoraCuotasTotal As Decimal = 0
        Dim cuotasCuenta1 As Integer = 0
        Dim curTipoDeCobro As TipoDeCobro = TipoDeCobro.Cuota
        Dim impuestoIndice As Int16 = -1
        ' Zero-based count of installment rows seen so far, starting from -1. It appears only in
        ' the debug messages of the seguro branch.
        Dim cuotasCurIndex As Int16 = -1
        ' Caps abono lookups for unpaid gastos at two: only the first two unpaid gasto rows in
        ' table order trigger a query.
        Dim curGastosAbonosCuenta As Byte = 0
        ' Same cap of two lookups for unpaid installments. The last installment of loans with
        ' Incurrimiento 2 or 9 is not counted against it.
        Dim curCuotasAbonosCuenta As Byte = 0
        Dim curSaldoPendienteCuenta As Byte = 0
        Dim curMorasAbonosCuentas As Byte = 0
        Dim moraIsAdded As Boolean = False
        ' Installment number of the mora group being built in curMorasView. It stays -1 until the
        ' first mora row arrives.
        Dim curMoraCuotaIDActual As Long = -1
        ' PagoID of the seguro row handled most recently.
        Dim curSeguroCuotaIDActual As Long = -1
        Dim curMoraAgregadaActual As Boolean = False
        ' Set by the first unpaid numbered seguro. Nothing here clears it, so later unpaid
        ' numbered seguros in the same run get no abono lookup.
        Dim curSeguroAgregadoActual As Boolean = False
        ' Pending gasto amount: each unpaid gasto's Monto less its abono.
        Dim curGastosPendientes As Decimal = 0
        ' Pending seguro amount: each unpaid seguro's Monto less any abono found for it.
        Dim curPendienteSeguro As Decimal = 0
        ' Holds the row built for a seguro with Numero 0, which is inserted at the top of the list
        ' rather than appended.
        Dim curItem As System.Windows.Forms.ListViewItem = Nothing
        ' Becomes 1 once a Numero 0 seguro row has been inserted at index 0. Later numbered
        ' seguros add it to their row index to skip past that inserted row.
        Dim contadorLForSeguro As Int16 = 0
        Dim curMontoOtrosImpuestos As Decimal = 0

        Try
            ' Auto-reload lets every call through. Otherwise the method runs only after
            ' clickedToDistribuirCuotas has been set, and the flag is cleared right away, so each
            ' click allows exactly one run.
            If autoRecargarCuotas Then
            Else
                If Not clickedToDistribuirCuotas Then Exit Sub
            End If
            clickedToDistribuirCuotas = False
            clearSaldosFields()
            ' The loan being shown is recorded on this control and on PTent.oLoans before any of
            ' its rows are read.
            curPrestamoRow = curPrestamoCuotas
            PTent.oLoans.curPrestamoID = curPrestamoCuotas.PrestamoID
            PTent.descriptionTip.Hide(PTent)
            ' Sets the thread culture from the configured currency. FormatCurrency writes the list
            ' text in this culture and CDec/toDecimal read it back below, so both sides must share
            ' one culture.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(oConfig.curMoneda)
            ' Called with the loan row and the current date before the payment rows are queried.
            PTent.oLoans.actualizarCuota(curPrestamoCuotas, PTent.oLoans.currentDate)

            ' The abonos table is loaded on a background thread, so it cannot keep the process
            ' alive. Nothing in this method waits for that thread to finish.
            loadCurAbonosTableThread = New Threading.Thread(AddressOf loadCurAbonosTable)
            loadCurAbonosTableThread.IsBackground = True
            loadCurAbonosTableThread.Start()

            ' Each row keeps its PagoID, a "0" flag, the loan ID and a charge-type code as its
            ' first subitems. These zero-width columns keep those values in the row but hidden
            ' from view.
            listCuotaID.Width = 0
            listCuotaPagada.Width = 0
            listCuotaPrestamoID.Width = 0
            listCuotaTipoDeCobro.Width = 0

            ' Clearing the list lines up ListViewCounting, which starts at 0, with the real item
            ' indexes.
            ListCuotas.Items.Clear()
            PTent.cuotaPrestamoID = curPrestamoCuotas.PrestamoID
            Try
            Catch
            End Try

            If curMoraIDActual > 0 Then
            End If

            'ahora toca reiniciar todos los objetos
            ReDim oCuotaViews(-1)
            ' Resets oCuotaViews to one slot holding a view with cuotaID 0. A seguro with Numero 0
            ' later takes over this slot.
            oCuotaViews = Array.CreateInstance(GetType(cuotasView), 1)
            curCuotaView = New cuotasView
            curCuotaView.cuotaID = 0
            oCuotaViews.SetValue(curCuotaView, 0)
            curMorasView = Nothing
            curSegurosView = Nothing
            ' oMorasViews is indexed by installment number, which starts at 1, so it needs
            ' CantidadDeCuotas + 1 slots at least. For 12 installments it gets 17 slots, indexes 0
            ' to 16.
            oMorasViews = Array.CreateInstance(GetType(cuotasView), curPrestamoCuotas.CantidadDeCuotas + 5)

            ' Loads the loan's payment rows into the shared table. They are walked by index in the
            ' order returned, and that order matters: tax, mora and seguro rows write into list
            ' rows made by earlier gasto and installment rows.
            PTent.oLoans.spPagosViewTable = PTent.oLoans.spPagosViewTA.spPagosViewPrestamoIDNotEstados(curPrestamoCuotas.PrestamoID, 5, 8)

            ' Deferred LINQ query over the rows whose TipoDeCuota is Impuestos. It is enumerated
            ' once, by the loop below.
            Dim curImpuestosAll = From x In PTent.oLoans.spPagosViewTable Where x.TipoDeCuota = TipoDeCobro.Impuestos

            impuestoIndice = 0
            Dim curImpuestosAbonos As Decimal = 0
            Dim curInteresInCuota As Decimal = 0
            Dim curMontoAbonadoDeImpuesto As Decimal = 0
            Dim curInteresOR As Decimal = 0
            Dim curImpuestoCuota As Decimal = 0
            Dim curPagoCobrar As Decimal = 0
            Dim curTipoDeImpuesto As coreTypes.tipoDeImpuesto = 255
            Dim curRateImpuesto As Decimal = 0
            Dim curTotalBalance As Decimal = 0
            Dim porcionPorcentajeImpuesto As Decimal = 0
            Dim curIncurrimiento As coreTypes.Incurrimiento = 250
            Dim interesExtrasEnCuota As Decimal = 0
            Dim gastosTestFirstCuota As Int16 = -1
            Dim impuestosGastosCobrado As Decimal = 0
            Dim morasIndex As Int16 = 0
            ' Three parallel arrays, one entry per tax row in table order: its amount, its Tipo,
            ' and its paid amount (Monto when processed, otherwise 0).
            Dim montosDeImpuestos() As Decimal = {}
            Dim PCImpuestoIDlist() As Integer = {}
            Dim PCRecibolist() As String = {}
            Dim indiceDeImpuesto As Int16 = 0
            Dim cuotasCount As Int16 = 0
            Dim curTipoImpuesto As Integer = 0 'Para saber que tipo de impuesto es y asignarlo a su respectivo punto
            Dim PCPagadolist() As Decimal = {}

            ' curTotalBalance starts at the loan amount and drops by each installment's principal
            ' for certain Incurrimiento values. It appears only in debug messages.
            curTotalBalance = curPrestamoCuotas.MontoPrestamo
            curIncurrimiento = curPrestamoCuotas.Incurrimiento

            ' Builds the parallel tax arrays before the main loop, so gasto, mora and seguro rows
            ' can look up taxes by position. For example, taxes of 5 (processed) and 3 (unpaid)
            ' give amounts {5,3} and paid {5,0}.
            For Each curImpuestoRow In curImpuestosAll
                PTent.oLoans.spPagosViewRow = curImpuestoRow
                Array.Resize(montosDeImpuestos, indiceDeImpuesto + 1)
                montosDeImpuestos.SetValue(PTent.oLoans.spPagosViewRow.Monto, indiceDeImpuesto)
                Array.Resize(PCImpuestoIDlist, indiceDeImpuesto + 1)
                PCImpuestoIDlist.SetValue(PTent.oLoans.spPagosViewRow.Tipo, indiceDeImpuesto)
                If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                    Array.Resize(PCPagadolist, indiceDeImpuesto + 1)
                    PCPagadolist.SetValue(PTent.oLoans.spPagosViewRow.Monto, indiceDeImpuesto)
                Else
                    Array.Resize(PCPagadolist, indiceDeImpuesto + 1)
                    PCPagadolist.SetValue(Decimal.Parse(CStr(0)), indiceDeImpuesto)
                End If
                indiceDeImpuesto += 1
                ' The tax column is shown only when the loan has at least one tax row.
                listCuotaImpuesto.Width = 70
            Next

            ' Main pass over every payment row, using cuotasCuenta1 as the row index.
            While PTent.oLoans.spPagosViewTable.Count > cuotasCuenta1
                PTent.oLoans.spPagosViewRow = PTent.oLoans.spPagosViewTable(cuotasCuenta1)

                ' Reads the tax type at the position of the overall row index, not of the tax row.
                ' Past the end of the tax list the previous value stays. The mora and seguro
                ' branches test this value.
                If montosDeImpuestos.Length > cuotasCuenta1 Then curTipoImpuesto = Integer.Parse(CStr(PCImpuestoIDlist.GetValue(cuotasCuenta1)))

                curTipoDeCobro = PTent.oLoans.spPagosViewRow.TipoDeCuota

                If developingMachine Then debugg.handleMessage(PTent.oLoans.spPagosViewRow.PagoID & " Tipo de Cobro " & System.Enum.GetName(GetType(TipoDeCobro), PTent.oLoans.spPagosViewRow.TipoDeCuota) & " Tipo de impuesto " & System.Enum.GetName(GetType(coreTypes.tipoDeImpuesto), PTent.oLoans.spPagosViewRow.Tipo) & " número " & PTent.oLoans.spPagosViewRow.Numero & " Monto " & PTent.oLoans.spPagosViewRow.Monto, "distributeCuotasspPagosViewRow", True, True)

                Select Case curTipoDeCobro
                    Case TipoDeCobro.Impuestos

                        ' A tax row's Numero picks its installment's list row at Numero - 1, so
                        ' that installment must already be in the list.
                        curTipoDeImpuesto = PTent.oLoans.spPagosViewRow.Tipo

                        If curTipoDeImpuesto = tipoDeImpuesto.ITBMS Then
                            ' ITBMS is carved out of the interest shown rather than added on top,
                            ' so the row total does not change. For example, interest 10.00 with
                            ' an ITBMS of 0.70 becomes interest 9.30 and tax 0.70.
                            curInteresOR = oConfig.toDecimal(ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaIntereses.Index).Text, False, False)
                            curInteresOR = curInteresOR - PTent.oLoans.spPagosViewRow.Monto
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaIntereses.Index).Text = FormatCurrency(curInteresOR, oConfig.decimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaImpuesto.Index).Text = FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, oConfig.decimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                        ElseIf curTipoDeImpuesto = tipoDeImpuesto.CuatroXMil Or curTipoDeImpuesto = tipoDeImpuesto.Viaticos Or curTipoDeImpuesto = tipoDeImpuesto.InteresIGV Then
                            ' These tax types are added on top of the installment: the tax, amount
                            ' and total columns each grow by the tax Monto, and so does the
                            ' collected column when the tax is processed. For example, tax 0,
                            ' amount 100, total 100 and a tax of 4 give 4, 104 and 104.
                            curMontoAbonadoDeImpuesto = oConfig.toDecimal(ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaImpuesto.Index).Text, False, False)
                            curImpuestoCuota = curMontoAbonadoDeImpuesto + PTent.oLoans.spPagosViewRow.Monto
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaImpuesto.Index).Text = FormatCurrency(curImpuestoCuota, oConfig.decimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                            curMontoOtrosImpuestos = CDec(ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaMonto.Index).Text)
                            curMontoOtrosImpuestos = curMontoOtrosImpuestos + PTent.oLoans.spPagosViewRow.Monto
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaMonto.Index).Text = FormatCurrency(curMontoOtrosImpuestos, oConfig.decimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                            If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                                curAbonoCuota = CDec(ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaCobrado.Index).Text)
                                curAbonoCuota = curAbonoCuota + PTent.oLoans.spPagosViewRow.Monto
                                ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(curAbonoCuota, oConfig.decimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                            End If

                            curTotal = CDec(ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaTotal.Index).Text)
                            curTotal = curTotal + PTent.oLoans.spPagosViewRow.Monto
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaTotal.Index).Text = FormatCurrency(curTotal, oConfig.decimalPlaces, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                        End If

                        Exit Select


                    ' Each gasto gets a list row of its own, labelled "GC-" plus its number. Its
                    ' abono is read only while it is unpaid.
                    Case TipoDeCobro.Gasto

                        curGastosAbono = 0
                        curGastosDescuentos = 0

                        ' Looks up the abono only for the first two unpaid gastos. Any others keep
                        ' an abono of 0.
                        If PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                            If curGastosAbonosCuenta < 2 Then
                                curGastosAbonosCuenta += 1
                                curGastosAbono = CDec(PTent.oLoans.spAbonosTA.spAbonadoCuotaID(PTent.oLoans.spPagosViewRow.PagoID, 1, 6, 251, 251))
                            End If
                        End If

                        ' Subitems are appended in a fixed order that must match the column order:
                        ' PagoID, "0", loan ID, type code 6, label, amount, due date, paid status,
                        ' moras 0, receipt, collected, tax, three zeros, total.
                        ListCuotas.Items.Add(CStr(PTent.oLoans.spPagosViewRow.PagoID))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(CStr(0))
                        If gastosTestFirstCuota = -1 Then gastosTestFirstCuota = ListViewCounting
                        ListCuotas.Items(ListViewCounting).SubItems.Add(PTent.oLoans.spPagosViewRow.PrestamoID)
                        ListCuotas.Items(ListViewCounting).SubItems.Add(CStr(CByte(6)))

                        ' An unpaid gasto gets a cuotasView carrying its PagoID and abono, which
                        ' is stored after the row is complete. Pending gastos grow by amount less
                        ' abono; for example, a gasto of 50 with an abono of 20 adds 30.
                        If PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                            Array.Resize(oCuotaViews, curCuotasView + 1)
                            curCuotaView = New cuotasView
                            curCuotaView.costoCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curCuotaView.abonoACosto = curGastosAbono
                            curGastosPendientes += PTent.oLoans.spPagosViewRow.Monto
                            curGastosPendientes -= curGastosAbono
                        End If

                        ListCuotas.Items(ListViewCounting).SubItems.Add("GC-" & CStr(PTent.oLoans.spPagosViewRow.Numero))

                        If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, oConfig.decimalPlaces))
                        Else
                            ' An unpaid gasto shows only what is still owed. With the same 50 and
                            ' 20 abono, the amount column reads 30.
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Monto - curGastosAbono, oConfig.decimalPlaces))
                        End If

                        ' The date format follows the fechaDeVencimientoLarga setting. The header
                        ' text is padded to fit the longer date.
                        If fechaDeVencimientoLarga Then
                            ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.readDate(PTent.oLoans.spPagosViewRow.Fecha))
                            listCuotaVence.Text = "                Vence El"
                        Else
                            ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.shortFecha(PTent.oLoans.spPagosViewRow.Fecha))
                            listCuotaVence.Text = "Vence El"
                        End If

                        ' A row with no FechaSaldada shows either the abono so far, coloured
                        ' tomato, or "No Saldada". A row with FechaSaldada shows the paid date
                        ' only when it is processed.
                        If PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                            If curGastosAbono > 0 Then
                                ListCuotas.Items(ListViewCounting).ForeColor = Color.Tomato
                                ListCuotas.Items(ListViewCounting).SubItems.Add("Ha abonado " & FormatCurrency(curGastosAbono, oConfig.decimalPlaces))
                                curTotalAbonos += curGastosAbono
                            Else
                                ListCuotas.Items(ListViewCounting).SubItems.Add("No Saldada")
                            End If
                        Else
                            If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                                ListCuotas.Items(ListViewCounting).ForeColor = Color.Green
                                If fechaDeSaldoLarga Then
                                    ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.readDate(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    listCuotaSaldada.Text = "                Saldada El"
                                Else
                                    ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.shortFecha(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    listCuotaSaldada.Text = "Saldada El"
                                End If
                            Else
                                ListCuotas.Items(ListViewCounting).SubItems.Add("No Saldada")
                            End If
                        End If

                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))

                        ' A processed gasto adds its whole amount to paid. An unpaid one adds
                        ' amount less abono to pending and the abono to paid; for example, 50 with
                        ' 20 gives pending +30 and paid +20.
                        If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                            curPagado += PTent.oLoans.spPagosViewRow.Monto
                            curPagadoCuotas += 1
                            If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                ListCuotas.Items(ListViewCounting).SubItems.Add(PTent.oLoans.spPagosViewRow.Recibo)
                            Else
                                ListCuotas.Items(ListViewCounting).SubItems.Add("")
                            End If
                        Else
                            ListCuotas.Items(ListViewCounting).SubItems.Add("Ninguno")
                            curPendiente += PTent.oLoans.spPagosViewRow.Monto
                            curPendiente -= curGastosAbono
                            curPagado += curGastosAbono
                            curPendienteCuota += 1
                        End If

                        ' Cleared before the pairing below, so a gasto with no tax entry left
                        ' shows and totals a tax of 0.
                        impuestosGastosCobrado = 0
                        curImpuestoCuota = 0

                        ' Gastos take tax entries from montosDeImpuestos in order, so the Nth gasto row pairs
                        ' with the Nth tax row of the table, whatever its Tipo. A processed tax
                        ' also counts in impuestosGastosCobrado; an unprocessed one adds 0.
                        If Not montosDeImpuestos.Length < cuotasCount + 1 Then
                            curImpuestoCuota = Decimal.Parse(CStr(montosDeImpuestos.GetValue(cuotasCount)))
                            impuestosGastosCobrado = Decimal.Parse(CStr(PCPagadolist.GetValue(cuotasCount)))
                            cuotasCount += 1
                        End If

                        ' The collected column of a processed gasto includes its paired tax if
                        ' that tax was processed. An unpaid gasto shows only its abono here.
                        If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Monto + impuestosGastosCobrado, oConfig.decimalPlaces))
                        Else
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(curGastosAbono, oConfig.decimalPlaces))   'Here goes the current abono of the gasto
                        End If

                        ' Shows the paired tax amount. When no tax entry was left for this gasto,
                        ' curImpuestoCuota is still 0, so the column reads 0.
                        If Not montosDeImpuestos.Length < cuotasCount Then
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(curImpuestoCuota, oConfig.decimalPlaces))
                        Else
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                        End If

                        ' The gasto total is its amount plus the paired tax, whether or not either
                        ' is paid.
                        curTotal = PTent.oLoans.spPagosViewRow.Monto + curImpuestoCuota

                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(curTotal, oConfig.decimalPlaces))

                        debugg.handleMessage("porcentajeImpuestos " & porcentajeImpuestos & vbCrLf & "interesExtrasEnCuota " & interesExtrasEnCuota & vbCrLf & "PTent.oLoans.spPagosViewRow.Principal " & PTent.oLoans.spPagosViewRow.Principal & vbCrLf & "PTent.oLoans.spPagosViewRow.Monto " & PTent.oLoans.spPagosViewRow.Monto & vbCrLf & "impuestos " & curImpuestosAbonos & vbCrLf & "(curPrestamoCuotas.Interes / 100)  " & curPrestamoCuotas.Interes / 100 & vbCrLf & "montoImpuesto " & curImpuestoCuota & vbCrLf & "impuestosAGastosCobrado " & impuestosGastosCobrado & vbCrLf & "curInteresEnCuota " & curInteresInCuota & vbCrLf & "porcionPorcentajeImpuesto " & porcionPorcentajeImpuesto & vbCrLf & "curPrestamoCuotas.Interes " & curPrestamoCuotas.Interes & vbCrLf & "curBalance " & curTotalBalance, "distributeGastosImpuestos", developingMachine, developingMachine)

                        ' Only unpaid gastos take a slot in oCuotaViews, and each advances the
                        ' slot counter.
                        If PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                            oCuotaViews.SetValue(curCuotaView, curCuotasView)
                            curCuotasView += 1
                        End If

                        ' NoPagado rows are grey and processed rows green. Other rows turn red
                        ' once their due date is on or before the current date.
                        If PTent.oLoans.spPagosViewRow.Estado = NoPagado Then
                            ListCuotas.Items(ListViewCounting).ForeColor = Color.DarkGray
                        Else
                            If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                                ListCuotas.Items(ListViewCounting).ForeColor = Color.Green
                            Else
                                If PTent.oLoans.spPagosViewRow.Fecha <= PTent.oLoans.currentDate Then
                                    ListCuotas.Items(ListViewCounting).ForeColor = Color.Red
                                End If
                            End If
                        End If

                        ListViewCounting += 1


                    ' Each installment appends one list row and one cuotasView. Per-row values are
                    ' cleared first so nothing carries over from the previous row.
                    Case TipoDeCobro.Cuota
                        cuotasCurIndex += 1
                        curGastosAbono = 0
                        curGastosDescuentos = 0
                        curAbonoCuota = 0
                        curTotalAbonos = 0
                        curImpuesto = 0
                        curImpuestoCuota = 0
                        impuestosGastosCobrado = 0

                        ' Abono lookups for unpaid installments. With Incurrimiento 2 or 9 the
                        ' last installment is always looked up; otherwise only the first two
                        ' unpaid installments are. For example, with 12 installments,
                        ' Incurrimiento 2 and numbers 5 to 12 unpaid, lookups run for 5, 6 and 12.
                        If PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                            If curPrestamoCuotas.Incurrimiento = 2 Or curPrestamoCuotas.Incurrimiento = 9 Then
                                If curPrestamoCuotas.CantidadDeCuotas = PTent.oLoans.spPagosViewRow.Numero Then
                                    curGastosAbono = CDec(PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(PTent.oLoans.spPagosViewRow.PagoID, 1, 12, 4, 16))
                                Else
                                    If curCuotasAbonosCuenta < 2 Then
                                        curCuotasAbonosCuenta += 1
                                        curGastosAbono = CDec(PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(PTent.oLoans.spPagosViewRow.PagoID, 1, 12, 4, 16))
                                    End If
                                End If
                            Else
                                If curCuotasAbonosCuenta < 2 Then
                                    curCuotasAbonosCuenta += 1
                                    curGastosAbono = CDec(PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(PTent.oLoans.spPagosViewRow.PagoID, 1, 12, 4, 16))
                                    If developingMachine Then
                                    End If
                                End If
                            End If
                        End If

                        ' Installment rows carry type code 4 and their plain number as the label.
                        ' The subitem order matches the gasto rows, with principal and interest in
                        ' two of the slots that gasto rows fill with zeros.
                        ListCuotas.Items.Add(CStr(PTent.oLoans.spPagosViewRow.PagoID))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(CStr(0))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(curPrestamoCuotas.PrestamoID)
                        ListCuotas.Items(ListViewCounting).SubItems.Add(CStr(CByte(4)))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(CStr(PTent.oLoans.spPagosViewRow.Numero))

                        ' Every installment gets a view, paid or not. Abono, amount and show flag
                        ' are filled only while it is unpaid.
                        curCuotaView = New cuotasView
                        Array.Resize(oCuotaViews, curCuotasView + 1)
                        curCuotaView.cuotaID = PTent.oLoans.spPagosViewRow.PagoID
                        curCuotaView.cuotaNumero = PTent.oLoans.spPagosViewRow.Numero
                        If PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                            curCuotaView.cuotaAbono = curGastosAbono
                            ' curImpuestoCuota is reset to 0 at the start of each installment row;
                            ' tax rows add onto this installment's line later.
                            curCuotaView.montoPago = PTent.oLoans.spPagosViewRow.Monto + curImpuestoCuota
                            curCuotaView.showAbono = True
                        End If

                        If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Monto + curImpuestoCuota, oConfig.decimalPlaces))
                        Else
                            ' Descuento is read only when it is not null. It lowers the amount
                            ' shown and is recorded on the view.
                            If Not PTent.oLoans.spPagosViewRow.IsDescuentoNull Then
                                curGastosDescuentos = PTent.oLoans.spPagosViewRow.Descuento
                                curCuotaView.cuotaDescuento = PTent.oLoans.spPagosViewRow.Descuento
                            End If

                            ' Amount owed shown for an unpaid installment is Monto less abono less
                            ' discount. For example, 100 with an abono of 30 and a discount of 5
                            ' shows 65, and curSaldoPendiente grows by 35.
                            ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency((PTent.oLoans.spPagosViewRow.Monto - curGastosAbono) - curGastosDescuentos + curImpuestoCuota, oConfig.decimalPlaces))
                            curSaldoPendiente += curGastosDescuentos + curGastosAbono
                        End If

                        If fechaDeVencimientoLarga Then
                            ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.readDate(PTent.oLoans.spPagosViewRow.Fecha))
                            listCuotaVence.Text = "                Vence El"
                        Else
                            ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.shortFecha(PTent.oLoans.spPagosViewRow.Fecha))
                            listCuotaVence.Text = "Vence El"
                        End If

                        ' Any abono found replaces the paid date with "Ha abonado" and the amount.
                        ' Otherwise the paid date appears only for processed rows.
                        If curGastosAbono > 0 Then
                            ListCuotas.Items(ListViewCounting).SubItems.Add("Ha abonado " & FormatCurrency(curGastosAbono, oConfig.decimalPlaces))
                            curTotalAbonos += curGastosAbono
                        Else
                            curGastosAbono = 0
                            If PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                ListCuotas.Items(ListViewCounting).SubItems.Add("No Saldada")
                            Else
                                If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                                    If fechaDeSaldoLarga Then
                                        ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.readDate(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                        listCuotaSaldada.Text = "                Saldada El"
                                    Else
                                        ListCuotas.Items(ListViewCounting).SubItems.Add(oConfig.shortFecha(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                        listCuotaSaldada.Text = "Saldada El"
                                    End If
                                Else
                                    ListCuotas.Items(ListViewCounting).SubItems.Add("No Saldada")
                                End If
                            End If
                        End If

                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))

                        ' Processed installments add their full Monto to paid. Unpaid ones move
                        ' Monto less abono into pending and the abono into paid.
                        If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                            If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                ListCuotas.Items(ListViewCounting).SubItems.Add(PTent.oLoans.spPagosViewRow.Recibo)
                            Else
                                ListCuotas.Items(ListViewCounting).SubItems.Add("")
                            End If
                            curPagado += PTent.oLoans.spPagosViewRow.Monto
                            curPagadoCuotas += 1
                        Else
                            ListCuotas.Items(ListViewCounting).SubItems.Add("Ninguno")
                            curPendiente += PTent.oLoans.spPagosViewRow.Monto
                            curPendienteCuota += 1
                            curPendiente -= curGastosAbono
                            curPagado += curGastosAbono
                            If developingMachine Then
                                debugg.handleMessage(curPendienteCuota & " cuotas pendientes.", "distributeCuotas", developingMachine, developingMachine)
                            End If
                        End If

                        ' Starts from impuestosGastosCobrado, which is reset to 0 at the start of
                        ' each installment row; a gasto's paid tax stays on the gasto's own line.
                        curAbonoCuota = impuestosGastosCobrado

                        ' Collected is the whole Monto when processed, or the abono when unpaid.
                        ' The unpaid value is also kept on the view as pagoCobrado.
                        If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                            curAbonoCuota = curAbonoCuota + PTent.oLoans.spPagosViewRow.Monto
                        Else
                            curAbonoCuota += curGastosAbono
                            curCuotaView.pagoCobrado = curAbonoCuota
                        End If

                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(curAbonoCuota, oConfig.decimalPlaces))

                        ' Interest is what the installment charges beyond its principal. For
                        ' example, Monto 110 with principal 100 gives 10; a later ITBMS row moves
                        ' its share out of this figure.
                        interesExtrasEnCuota = PTent.oLoans.spPagosViewRow.Monto - PTent.oLoans.spPagosViewRow.Principal
                        curInteresInCuota = interesExtrasEnCuota

                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(curImpuestoCuota, oConfig.decimalPlaces))

                        debugg.handleMessage("porcentajeImpuestos " & porcentajeImpuestos & vbCrLf & "interesExtrasEnCuota " & interesExtrasEnCuota & vbCrLf & "PTent.oLoans.spPagosViewRow.Principal " & PTent.oLoans.spPagosViewRow.Principal & vbCrLf & "PTent.oLoans.spPagosViewRow.Monto " & PTent.oLoans.spPagosViewRow.Monto & vbCrLf & "impuestos " & curImpuestosAbonos & vbCrLf & "(curPrestamoCuotas.Interes / 100)  " & curPrestamoCuotas.Interes / 100 & vbCrLf & "montoImpuesto " & curImpuestoCuota & vbCrLf & "curInteresEnCuota " & curInteresInCuota & vbCrLf & "porcionPorcentajeImpuesto " & porcionPorcentajeImpuesto & vbCrLf & "curPrestamoCuotas.Interes " & curPrestamoCuotas.Interes & vbCrLf & "curBalance " & curTotalBalance, "distributeCuotasImpuestos", developingMachine, developingMachine)

                        ' Principal is taken off the running balance only for these Incurrimiento
                        ' values.
                        If curPrestamoCuotas.Incurrimiento = 1 Or curPrestamoCuotas.Incurrimiento = 0 Or curPrestamoCuotas.Incurrimiento = 8 Or curPrestamoCuotas.Incurrimiento = 11 Or curPrestamoCuotas.Incurrimiento = 10 Or curPrestamoCuotas.Incurrimiento = 4 Or curPrestamoCuotas.Incurrimiento = 3 Then
                            curTotalBalance -= PTent.oLoans.spPagosViewRow.Principal
                        End If

                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Principal, oConfig.decimalPlaces))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(curInteresInCuota, oConfig.decimalPlaces))
                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                        ' The installment total starts as Monto plus curImpuestoCuota. Later tax,
                        ' mora and seguro rows for the same number add onto it in the list.
                        curTotal = PTent.oLoans.spPagosViewRow.Monto + curImpuestoCuota
                        ListCuotas.Items(ListViewCounting).SubItems.Add(FormatCurrency(curTotal, oConfig.decimalPlaces))

                        ' Only unpaid installments keep the total on their view.
                        If PTent.oLoans.spPagosViewRow.Estado <> Procesado Then curCuotaView.totalCobrado = curTotal

                        ' NoPagado rows are grey. A row whose total exceeds what was collected
                        ' turns tomato (partly paid) or red once due, and is counted as overdue.
                        ' Otherwise the row is green.
                        If PTent.oLoans.spPagosViewRow.Estado = NoPagado Then
                            ListCuotas.Items(ListViewCounting).ForeColor = Color.DarkGray
                        Else
                            If curTotal > curAbonoCuota Then
                                If PTent.oLoans.spPagosViewRow.Fecha <= PTent.oLoans.currentDate Then
                                    If curGastosAbono > 0 Then
                                        ListCuotas.Items(ListViewCounting).ForeColor = Color.Tomato
                                    Else
                                        ListCuotas.Items(ListViewCounting).ForeColor = Color.Red
                                    End If
                                    cuotasCuentaMora += 1
                                End If

                                If PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                                    curCuotaView.showAbono = True
                                End If
                            Else
                                ListCuotas.Items(ListViewCounting).ForeColor = Color.Green
                            End If
                        End If

                        ' The view goes into the slot reserved when the array was resized above.
                        ' The counter then advances for the next gasto or installment.
                        oCuotaViews.SetValue(curCuotaView, curCuotasView)
                        curCuotasView += 1
                        ListViewCounting += 1

                    ' Mora rows add no list row. They add onto the row of installment Numero, or
                    ' onto the last installment when Numero is 9999.
                    Case TipoDeCobro.Mora

                        ' For tax type 18, the tax amount found at position Numero - 1 replaces
                        ' the tax column of that installment.
                        If montosDeImpuestos.Length > PTent.oLoans.spPagosViewRow.Numero - 1 Then
                            If curTipoImpuesto = 18 Then
                                curImpuestoCuota = Decimal.Parse(CStr(montosDeImpuestos.GetValue(PTent.oLoans.spPagosViewRow.Numero - 1)))
                                ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1).SubItems(listCuotaImpuesto.Index).Text = FormatCurrency(curImpuestoCuota, oConfig.decimalPlaces)
                            End If
                        End If

                        curImpuesto = 0
                        moraActual = 0
                        curMoraIDActual = 0
                        curGastosAbono = 0

                        ' Numero 9999 points to the last installment's row. Any other number
                        ' points to row Numero - 1.
                        If PTent.oLoans.spPagosViewRow.Numero = 9999 Then
                            morasIndex = curPrestamoCuotas.CantidadDeCuotas - 1
                        Else
                            morasIndex = PTent.oLoans.spPagosViewRow.Numero - 1
                        End If

                        ' Starts from the target row's current mora, tax and total text.
                        ' curImpuesto here holds the tax column value plus this mora's discount,
                        ' and is later stored as DescuentosMoratorios.
                        curAbonosTotal = oConfig.toDecimal(ListCuotas.Items(morasIndex).SubItems(listCuotaMoras.Index).Text, False, False)
                        curImpuesto = oConfig.toDecimal(ListCuotas.Items(morasIndex).SubItems(listCuotaImpuesto.Index).Text, False, False)
                        curTotal = oConfig.toDecimal(ListCuotas.Items(morasIndex).SubItems(listCuotaTotal.Index).Text, False, False)
                        ' The mora column accumulates every mora for the installment. For example,
                        ' moras of 3 and 2 on an empty column leave 5.
                        curAbonosTotal += PTent.oLoans.spPagosViewRow.Monto
                        curMoras += PTent.oLoans.spPagosViewRow.Monto
                        ' A mora that is neither NoPagado nor processed turns its installment row
                        ' red.
                        If PTent.oLoans.spPagosViewRow.Estado <> NoPagado And PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                            ListCuotas.Items(morasIndex).ForeColor = Color.Red
                        End If

                        If Not PTent.oLoans.spPagosViewRow.IsDescuentoNull Then
                            curImpuesto += PTent.oLoans.spPagosViewRow.Descuento
                            curDescuentosMoras += PTent.oLoans.spPagosViewRow.Descuento
                        End If

                        ' Mora rows are grouped by installment number into curMorasView. When the
                        ' number changes, the finished view is stored in oMorasViews at the
                        ' previous number (9999 at the last installment's) and a new one begins.
                        ' Mora rows for one installment must therefore be consecutive, or a later
                        ' group replaces the earlier one in the same slot.
                        If curMoraCuotaIDActual = -1 Then
                            curMoraCuotaIDActual = PTent.oLoans.spPagosViewRow.Numero
                        End If

                        If curMoraCuotaIDActual <> PTent.oLoans.spPagosViewRow.Numero Then
                            If Not IsNothing(curMorasView) Then
                                oMorasViews.SetValue(curMorasView, If(curMoraCuotaIDActual = 9999, curPrestamoCuotas.CantidadDeCuotas, curMoraCuotaIDActual))
                                curMorasView = New cuotasView
                            End If
                            curMoraCuotaIDActual = PTent.oLoans.spPagosViewRow.Numero
                        End If

                        ' The first mora row of the run, and the first of each new group, gets a
                        ' fresh view here.
                        If IsNothing(curMorasView) Then
                            curMorasView = New cuotasView
                        End If

                        ' A processed mora counts as collected less its discount. An unpaid one counts only
                        ' its looked-up abono as collected, and the rest of its amount goes to pending.
                        If PTent.oLoans.spPagosViewRow.Estado = Procesado Then

                            ' A processed mora adds Monto less its discount to the installment's
                            ' collected column and to the paid totals. For example, a mora of 10
                            ' with a discount of 2 adds 8.
                            curAbonoCuota = oConfig.toDecimal(ListCuotas.Items(morasIndex).SubItems(listCuotaCobrado.Index).Text, False, False)
                            Dim moraCobrada As Decimal = PTent.oLoans.spPagosViewRow.Monto - PTent.oLoans.spPagosViewRow.Descuento

                            curMorasView.moraCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curMorasView.cuotaAbono += curGastosAbono
                            curMorasView.cuotaNumero = PTent.oLoans.spPagosViewRow.Numero
                            curMorasView.montoPago += PTent.oLoans.spPagosViewRow.Monto
                            curMorasView.abonoMoratorio += moraCobrada
                            curMorasView.abonosAMoras += moraCobrada
                            If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                curMorasView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                            End If
                            If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                curMorasView.fechaSaldado = DateTime.Parse(PTent.oLoans.spPagosViewRow.FechaSaldada)
                            End If

                            ' montoMoratorio is set to the running mora column of the installment,
                            ' not only this row's amount.
                            curMorasView.montoMoratorio = curAbonosTotal
                            curMorasView.DescuentosMoratorios = curImpuesto
                            curMorasView.totalCobrado += moraCobrada

                            curAbonoCuota += moraCobrada
                            curPagado += moraCobrada
                            curMorasCuotas += moraCobrada

                            ListCuotas.Items(morasIndex).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(curAbonoCuota, oConfig.decimalPlaces)

                        Else
                            ' An unpaid mora adds its Monto less any abono to pending. The abono
                            ' is added to the row's collected column and to the view.
                            curPendiente += PTent.oLoans.spPagosViewRow.Monto
                            curGastosAbono = CDec(PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(PTent.oLoans.spPagosViewRow.PagoID, 1, 5, 251, 251))
                            curPendiente -= curGastosAbono

                            curAbonoCuota = oConfig.toDecimal(ListCuotas.Items(morasIndex).SubItems(listCuotaCobrado.Index).Text, False, False)
                            ListCuotas.Items(morasIndex).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(curAbonoCuota + curGastosAbono, oConfig.decimalPlaces)

                            curMorasView.moraCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curMorasView.cuotaAbono += curGastosAbono
                            curMorasView.cuotaNumero = PTent.oLoans.spPagosViewRow.Numero
                            curMorasView.abonoMoratorio += curGastosAbono
                            curMorasView.abonosAMoras += curGastosAbono
                            curMorasView.montoMoratorio += curGastosAbono
                            curMorasView.DescuentosMoratorios = curImpuesto

                            curMorasView.totalCobrado += curGastosAbono
                            curAbonoCuota += curGastosAbono
                            curPagado += curGastosAbono
                            curMorasCuotas += curGastosAbono

                        End If

                        ' The installment total grows by this mora's Monto plus its abono. For
                        ' example, a total of 100 and a mora of 10 with an abono of 4 gives 114.
                        curTotal += PTent.oLoans.spPagosViewRow.Monto + curGastosAbono
                        curTotalAbonos += curGastosAbono
                        curMoraCuotasTotal = 0

                        ' The mora and total columns are written back, so the next mora row for
                        ' the same installment reads the updated values.
                        ListCuotas.Items(morasIndex).SubItems(listCuotaMoras.Index).Text = FormatCurrency(curAbonosTotal, oConfig.decimalPlaces)
                        ListCuotas.Items(morasIndex).SubItems(listCuotaTotal.Index).Text = FormatCurrency(curTotal, oConfig.decimalPlaces)

                    ' A numbered seguro is folded onto its installment's row. A seguro with Numero
                    ' 0 gets its own row inserted at the top of the list.
                    Case TipoDeCobro.Seguro

                        If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)

                        curGastosAbono = 0

                        If PTent.oLoans.spPagosViewRow.Numero > 0 Then
                            If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero > 0 " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)

                            ' Numero 9999 means the last installment. contadorLForSeguro skips the
                            ' inserted top row; for example, a seguro for installment 3 after a
                            ' Numero 0 seguro lands on row 3 (3 - 1 + 1).
                            If PTent.oLoans.spPagosViewRow.Numero = 9999 Then
                                segurosIndex = curPrestamoCuotas.CantidadDeCuotas - 1 + contadorLForSeguro
                            Else
                                segurosIndex = PTent.oLoans.spPagosViewRow.Numero - 1 + contadorLForSeguro
                            End If

                            ' For tax type 19, the tax amount at position segurosIndex replaces
                            ' that row's tax column.
                            If montosDeImpuestos.Length > segurosIndex Then
                                If curTipoImpuesto = 19 Then
                                    curImpuestoCuota = Decimal.Parse(CStr(montosDeImpuestos.GetValue(segurosIndex)))
                                    ListCuotas.Items(segurosIndex).SubItems(listCuotaImpuesto.Index).Text = FormatCurrency(curImpuestoCuota, oConfig.decimalPlaces)
                                End If
                            End If

                            curTotal = 0
                            Try
                                ' Column 15 is read by fixed position rather than through
                                ' listCuotaTotal.Index. If the read fails, the error is logged and
                                ' curTotal starts from 0.
                                curTotal = oConfig.toDecimal(ListCuotas.Items(segurosIndex).SubItems(15).Text, False, False)
                            Catch ex As Exception
                                debugg.debugLog(ex, displayMessages, Nothing)
                            End Try

                            ' A seguro that is neither NoPagado nor processed and is already past
                            ' due turns its row red.
                            If PTent.oLoans.spPagosViewRow.Estado <> NoPagado And PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                                If PTent.oLoans.spPagosViewRow.Fecha < PTent.oLoans.currentDate Then
                                    ListCuotas.Items(segurosIndex).ForeColor = Color.Red
                                End If
                            End If

                            ' A processed seguro adds its Monto to the row's collected column and
                            ' to paid. The view at the same index in oCuotaViews takes the seguro
                            ' ID, amount, receipt and date, and is stored back.
                            If PTent.oLoans.spPagosViewRow.Estado = Procesado Then

                                curAbonoCuota = oConfig.toDecimal(ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text, False, False)

                                If Not curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID Then
                                    curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID
                                    curSegurosView = New cuotasView
                                End If

                                curSegurosView = oCuotaViews.GetValue(segurosIndex)

                                curSegurosView.seguroCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                                ' abonoASeguros is set to this seguro's Monto, replacing any
                                ' earlier value, while totalCobrado adds to what it already holds.
                                curSegurosView.abonoASeguros = PTent.oLoans.spPagosViewRow.Monto
                                curSegurosView.seguroCuotaNumero = segurosIndex + 1
                                If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                    curSegurosView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                                End If
                                If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                    curSegurosView.fechaSaldado = DateTime.Parse(PTent.oLoans.spPagosViewRow.FechaSaldada)
                                End If
                                curSegurosView.totalCobrado += PTent.oLoans.spPagosViewRow.Monto

                                curAbonoCuota += PTent.oLoans.spPagosViewRow.Monto
                                curPagado += PTent.oLoans.spPagosViewRow.Monto

                                ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(curAbonoCuota, oConfig.decimalPlaces)

                                oCuotaViews.SetValue(curSegurosView, segurosIndex)
                            Else

                                ' An unpaid seguro adds its whole Monto to both pending seguros
                                ' and pending. An abono found below is then taken back off both.
                                curPendienteSeguro += PTent.oLoans.spPagosViewRow.Monto
                                curPendiente += PTent.oLoans.spPagosViewRow.Monto     'This goes here because seguro is added to principal

                                If curSeguroCuotaIDActual > 0 Then
                                    If Not curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID Then
                                        curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID
                                        curSegurosView = Nothing
                                    Else
                                        curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID
                                    End If
                                End If

                                ' Only the first unpaid numbered seguro of the run gets its abono
                                ' looked up, because the flag is not cleared here.
                                If Not curSeguroAgregadoActual Then

                                    curSeguroAgregadoActual = True

                                    curGastosAbono = CDec(PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(PTent.oLoans.spPagosViewRow.PagoID, 1, 13, 251, 251))
                                    ' With an abono, the view's amount and totals, the row's
                                    ' collected column and total, and paid all rise by it, while
                                    ' pending falls by it. For example, a seguro of 15 with an
                                    ' abono of 5 leaves 10 pending.
                                    If curGastosAbono > 0 Then

                                        curAbonoCuota = oConfig.toDecimal(ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text, False, False)

                                        curSegurosView = oCuotaViews.GetValue(segurosIndex)

                                        curSegurosView.seguroCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                                        curSegurosView.abonoASeguros += curGastosAbono
                                        curSegurosView.seguroCuotaNumero = segurosIndex + 1
                                        If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                            curSegurosView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                                        End If
                                        If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                            curSegurosView.fechaSaldado = DateTime.Parse(PTent.oLoans.spPagosViewRow.FechaSaldada)
                                        End If

                                        curSegurosView.montoPago += curGastosAbono

                                        curSegurosView.totalCobrado += curGastosAbono

                                        curTotal += curGastosAbono
                                        curAbonoCuota += curGastosAbono

                                        curPagado += curGastosAbono
                                        curPendiente -= curGastosAbono
                                        curPendienteSeguro -= curGastosAbono

                                        ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(curAbonoCuota, oConfig.decimalPlaces)

                                        oCuotaViews.SetValue(curSegurosView, segurosIndex)

                                    End If

                                End If

                            End If

                            ' The total grows by this seguro; an abono found was added above. The
                            ' seguro column shows only this row's amount, replacing, not adding.
                            curTotal += PTent.oLoans.spPagosViewRow.Monto
                            curTotalAbonos += curGastosAbono

                            ' The total column takes curTotal, which was read from column 15 and
                            ' then increased above.
                            ListCuotas.Items(segurosIndex).SubItems(listCuotaSeguro.Index).Text = FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, oConfig.decimalPlaces)
                            ListCuotas.Items(segurosIndex).SubItems(listCuotaTotal.Index).Text = FormatCurrency(curTotal, oConfig.decimalPlaces)

                        Else
                            ' A Numero 0 seguro becomes a new list row at index 0. It takes over
                            ' the placeholder view in slot 0, marked with cuotaID -1, and sets the
                            ' offset used by later numbered seguros.
                            If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero = 0 " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)
                            segurosIndex = 0
                            contadorLForSeguro = 1
                            curCuotaView = oCuotaViews.GetValue(0)
                            curCuotaView.abonoASeguros = PTent.oLoans.spPagosViewRow.Monto
                            curCuotaView.seguroCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curCuotaView.seguroCuotaNumero = segurosIndex

                            curCuotaView.cuotaID = -1

                            curItem = New ListViewItem
                            curItem.Text = CStr(PTent.oLoans.spPagosViewRow.PagoID)
                            curItem.SubItems.Add(CStr(0))
                            curItem.SubItems.Add(curPrestamoCuotas.PrestamoID)
                            curItem.SubItems.Add(CStr(CByte(4)))

                            curItem.SubItems.Add(CStr(PTent.oLoans.spPagosViewRow.Numero))
                            ' For a Numero 0 seguro the abono is always looked up, whether the
                            ' seguro is processed or not.
                            curGastosAbono = CDec(PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(PTent.oLoans.spPagosViewRow.PagoID, 1, 13, 251, 251))

                            ' This row's subitems follow a shorter order than the gasto and
                            ' installment rows: amount 0, due date, paid status, 0, abono 0, three
                            ' zeros, Monto, then the receipt or "Ninguno".
                            curItem.SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))

                            If fechaDeVencimientoLarga Then
                                curItem.SubItems.Add(oConfig.readDate(PTent.oLoans.spPagosViewRow.Fecha))
                            Else
                                curItem.SubItems.Add(oConfig.shortFecha(PTent.oLoans.spPagosViewRow.Fecha))
                            End If

                            ' With no FechaSaldada, an abono above zero shows in light green as
                            ' "Ha abonado". Otherwise the row shows the paid date when processed,
                            ' or "No Saldada".
                            If PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                If curGastosAbono > 0 Then
                                    curItem.ForeColor = Color.LightGreen
                                    curItem.SubItems.Add("Ha abonado " & FormatCurrency(curGastosAbono, oConfig.decimalPlaces))
                                    curTotalAbonos += curGastosAbono
                                Else
                                    curItem.SubItems.Add("No Saldada")
                                End If
                            Else
                                If PTent.oLoans.spPagosViewRow.Estado = Procesado Then
                                    curItem.ForeColor = Color.Green
                                    If fechaDeSaldoLarga Then
                                        curItem.SubItems.Add(oConfig.readDate(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    Else
                                        curItem.SubItems.Add(oConfig.shortFecha(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    End If
                                Else
                                    curItem.SubItems.Add("No Saldada")
                                End If
                            End If

                            ' Once due, a seguro that is neither NoPagado nor processed turns red,
                            ' overriding the colours set above.
                            If PTent.oLoans.currentDate >= PTent.oLoans.spPagosViewRow.Fecha Then
                                If PTent.oLoans.spPagosViewRow.Estado <> NoPagado And PTent.oLoans.spPagosViewRow.Estado <> Procesado Then
                                    curItem.ForeColor = Color.Red
                                End If
                            End If
                            curItem.SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))

                            curAbonoCuota = 0
                            curItem.SubItems.Add(FormatCurrency(curAbonoCuota, oConfig.decimalPlaces))

                            curItem.SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                            curItem.SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                            curItem.SubItems.Add(FormatCurrency(0, oConfig.decimalPlaces))
                            curItem.SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, oConfig.decimalPlaces))

                            ' The view is stored in slot 0 here. The branches below fetch it again
                            ' and add to it.
                            oCuotaViews.SetValue(curCuotaView, segurosIndex)

                            ' A processed top seguro counts its whole Monto as collected and paid.
                            ' The receipt and paid date are copied onto the slot 0 view.
                            If PTent.oLoans.spPagosViewRow.Estado = Procesado Then

                                If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                    curItem.SubItems.Add(PTent.oLoans.spPagosViewRow.Recibo)
                                Else
                                    curItem.SubItems.Add("")
                                End If

                                curAbonoCuota = oConfig.toDecimal(PTent.oLoans.spPagosViewRow.Monto, False, False)

                                If Not curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID Then
                                    curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID
                                End If

                                curCuotaView = oCuotaViews.GetValue(0)
                                curCuotaView.abonoASeguros = PTent.oLoans.spPagosViewRow.Monto
                                curCuotaView.seguroCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                                curCuotaView.seguroCuotaNumero = segurosIndex
                                curCuotaView.cuotaID = -1

                                If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                    curCuotaView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                                End If

                                If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                    curCuotaView.fechaSaldado = DateTime.Parse(PTent.oLoans.spPagosViewRow.FechaSaldada)
                                End If
                                curCuotaView.totalCobrado += PTent.oLoans.spPagosViewRow.Monto

                                curPagado += PTent.oLoans.spPagosViewRow.Monto
                                curItem.SubItems(listCuotaCobrado.Index).Text = FormatCurrency(curAbonoCuota, oConfig.decimalPlaces)
                                oCuotaViews.SetValue(curCuotaView, segurosIndex)
                            Else

                                ' An unpaid top seguro adds its whole Monto to pending and to
                                ' pending seguros. An abono above zero is then moved from pending
                                ' to paid and recorded on the view.
                                curItem.SubItems.Add("Ninguno")

                                curPendienteSeguro += PTent.oLoans.spPagosViewRow.Monto
                                curPendiente += PTent.oLoans.spPagosViewRow.Monto

                                If curSeguroCuotaIDActual > 0 Then
                                    If Not curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID Then
                                        curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID
                                    Else
                                        curSeguroCuotaIDActual = PTent.oLoans.spPagosViewRow.PagoID
                                    End If
                                End If

                                If curGastosAbono > 0 Then
                                    ' The collected amount is read from the list row currently at
                                    ' segurosIndex, which is 0 here. The new item is not inserted
                                    ' until the end of this branch.
                                    curAbonoCuota = oConfig.toDecimal(ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text, False, False)
                                    curSegurosView = oCuotaViews.GetValue(segurosIndex)
                                    curSegurosView.cuotaAbono += curGastosAbono

                                    curSegurosView.seguroCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                                    curSegurosView.seguroCuotaNumero = segurosIndex
                                    curSegurosView.cuotaNumero = segurosIndex
                                    If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                        curSegurosView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                                    End If
                                    If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                        curSegurosView.fechaSaldado = DateTime.Parse(PTent.oLoans.spPagosViewRow.FechaSaldada)
                                    End If
                                    curSegurosView.montoPago += curGastosAbono
                                    curSegurosView.totalCobrado += curGastosAbono

                                    curTotal += curGastosAbono
                                    curAbonoCuota += curGastosAbono

                                    curPagado += curGastosAbono
                                    curPendiente -= curGastosAbono
                                    curPendienteSeguro -= curGastosAbono

                                    curItem.SubItems(listCuotaCobrado.Index).Text = FormatCurrency(curAbonoCuota, oConfig.decimalPlaces)

                                    oCuotaViews.SetValue(curSegurosView, segurosIndex)
                                End If
                            End If
                            ' Advances the view slot counter even though no slot was appended
                            ' here. The next gasto or installment view is therefore written one
                            ' slot further on.
                            curCuotasView += 1
                            contadorPostSeguro = PTent.oLoans.spPagosViewRow.Monto
                            curTotal += PTent.oLoans.spPagosViewRow.Monto
                            curTotalAbonos += curGastosAbono
                            ' The new row's seguro column shows the seguro's Monto, and its total
                            ' column shows the same amount.
                            curItem.SubItems(listCuotaSeguro.Index).Text = FormatCurrency(contadorPostSeguro, oConfig.decimalPlaces)
                            curItem.SubItems(listCuotaTotal.Index).Text = FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, oConfig.decimalPlaces)
                            ' Inserting at index 0 moves every row already in the list down by
                            ' one. ListViewCounting is advanced so the next Items.Add index still
                            ' matches its row.
                            ListCuotas.Items.Insert(segurosIndex, curItem)
                            ListViewCounting += 1
                            If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)

                        End If

                End Select

                ' Moves to the next payment row. Every case branch falls through to this
                ' increment.
                cuotasCuenta1 += 1
            End While

            ' The last mora group never meets a change of number inside the loop, so it is stored
            ' here, at its installment number or at CantidadDeCuotas for 9999. An error is logged
            ' and the summary is still written.
            Try
                If Not IsNothing(curMorasView) Then
                    oMorasViews.SetValue(curMorasView, If(curMoraCuotaIDActual = 9999, curPrestamoCuotas.CantidadDeCuotas, curMoraCuotaIDActual))
                End If
            Catch ex As Exception
                debugg.debugLog(ex, displayMessages, Nothing)
            End Try


            Try
                ' saldos runs after the views and totals are built. If it fails, the error is
                ' logged and the summary below still appears.
                saldos()
            Catch ex As Exception
                debugg.debugLog(ex, displayMessages, Nothing)
            End Try

            lblstatus.Text = ""
            ' Summary line for the loan: pending, paid, mora still owed (all moras less those
            ' collected), pending gastos and pending seguros. For example, moras of 15 with 5
            ' collected show "Moras= 10".
            cuotasBox.Text = curPrestamoCuotas.PrestamoID & " --> " & "Pendiente = " & FormatCurrency(curPendiente, oConfig.decimalPlaces) & "  Pagado = " & FormatCurrency(curPagado, oConfig.decimalPlaces) & "  Moras= " & FormatCurrency(curMoras - curMorasCuotas, oConfig.decimalPlaces) & "  |  Gastos= " & FormatCurrency(curGastosPendientes, oConfig.decimalPlaces) & ", Seguros= " & FormatCurrency(curPendienteSeguro, oConfig.decimalPlaces)
            ' When mora discounts were given, the status line names them first and then adds the
            ' pending and paid mora parts that are above zero. Otherwise it shows those mora parts
            ' only when there is any mora at all.
            If curDescuentosMoras > 0 Then
                lblstatus.Text = "Descuentos moratorios otorgados = " & FormatCurrency(curDescuentosMoras, oConfig.decimalPlaces)
                If curMoras - curMorasCuotas > 0 Then
                    lblstatus.Text &= ".  Monto moratorio pendiente " & FormatCurrency(curMoras - curMorasCuotas, oConfig.decimalPlaces)
                End If
                If curMorasCuotas > 0 Then
                    lblstatus.Text &= ".  Monto moratorio pago " & FormatCurrency(curMorasCuotas, oConfig.decimalPlaces)
                End If
            Else
                ' No discounts: the pending mora comes first, with the paid part added after it
                ' when there is one. When nothing is pending, only the paid part is shown.
                If curMoras > 0 Then
                    If curMoras - curMorasCuotas > 0 Then
                        lblstatus.Text = "Monto moratorio pendiente " & FormatCurrency(curMoras - curMorasCuotas, oConfig.decimalPlaces)
                        If curMorasCuotas > 0 Then
                            lblstatus.Text &= ".  Monto moratorio pago " & FormatCurrency(curMorasCuotas, oConfig.decimalPlaces)
                        End If
                    Else
                        If curMorasCuotas > 0 Then
                            lblstatus.Text = "Monto moratorio pago " & FormatCurrency(curMorasCuotas, oConfig.decimalPlaces)
                        End If
                    End If
                Else
                    lblstatus.Text = ""
                End If
            End If


        Catch ex As Exception
            ' Any error not caught by an inner handler ends the method here. It is logged, and
            ' whatever the list already holds stays on screen.
            debugg.debugLog(ex, displayMessages, Nothing)
        End Try

    End Sub


End Class
