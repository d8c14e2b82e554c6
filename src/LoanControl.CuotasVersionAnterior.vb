' Rebuilds the ListCuotas grid for one loan and fills the cuotasView records and summary labels
' that go with it. After refreshing the loan with actualizarCuota and starting loadCurAbonosTable
' on a background thread, it walks the rows of spCuotasPrestamoIDListView in order and branches on
' each row's TipoDeCuota. Costo and Cuota rows append list rows, and a Seguro row with Numero 0
' builds a row that is inserted at the top. interesVencido, positive-Numero Seguro and OtroCobro
' rows add their amounts into the installment row their Numero points to. Running totals end in
' cuotasBox and lblstatus, and views go to the shared oCuotaViews and oMorasViews arrays.
Imports CoreDB.coreData
Imports CoreDB.prestamosDS
Imports System.Globalization
Imports System.Threading
Imports GarveLin.prestamos
Imports GarveLin.MovConfig
Imports Config.Configuracion
Imports CoreBase
Imports CoreBase.coreManager
Imports loanBase.loanManager
Imports CoreDB
Imports Config
Imports DocPortes.Comprobantes
Imports GarveLin.LoanPacker
Imports GarveLin.PagePacker
Imports GarveLin.LoanPacker.loanPacker
Imports ProBase.proBusiness
Imports Documentos
Imports coreTech
Imports coreTypes
Imports Debug

Partial Public Class LoanControl
    Inherits coreCredits

#Region "Manejador de la tabla"
    ''' <summary>
    ''' The folding branches index ListCuotas by Numero - 1 + sumSeguros, so each late-charge,
    ''' insurance or other-charge row must arrive after the installment row it refers to. A row
    ''' whose installment row is not yet in the list raises an index error, which the outer Catch
    ''' logs and rethrows.
    ''' </summary>
    Public Sub distributeCuotasChanged20230123(ByVal curPrestamoCuotas As spPrestamosRow)
        ' cc is the index of the next row this method appends. Each branch that adds a row
        ' increments it, so after every step it equals ListCuotas.Items.Count, and Items(cc)
        ' addresses the row just added.
        Dim cc As Integer = 0
        ' cuotasPagadas collects everything counted as collected: the full Monto of Estado 4 rows
        ' plus any partial payment found for the others. It becomes the Pagado figure in
        ' cuotasBox.
        Dim cuotasPagadas As Decimal = 0
        Dim cuotasPendientes As Integer = 0
        ' cuotasPendientesMonto gains the Monto of each row not in Estado 4. It loses partial
        ' payments where a branch subtracts them, and it is shown as Pendiente.
        Dim cuotasPendientesMonto As Decimal = 0
        Dim pagosPendientes As Integer = 0
        ' montoMoras sums the Monto of every interesVencido row, and montoMorasPago sums what was
        ' collected on them. Their difference is the pending late-charge figure in both summary
        ' labels.
        Dim montoMoras As Decimal = 0
        Dim abonoACosto As Decimal = 0
        Dim moras As Integer = 0
        Dim montoDescuento As Decimal = 0
        Dim montoDescuentoTotal As Decimal = 0
        Dim descuentosMoratorios As Decimal = 0
        Dim montoMorasPago As Decimal = 0
        Dim pagosMora As Short = -1
        Dim descuentoMora As Decimal = 0
        Dim segurosIndex As Integer = 0
        Dim costosCount As Integer = 0
        Dim abonosACosto As Decimal = 0
        Dim morasMonto As Decimal = 0
        Dim montoCobradoTotal As Decimal = 0
        Dim lastPago As Long = -1
        Dim montoSaldado As Decimal = 0
        Dim interesSaldado As Decimal = 0
        ' cuotasViewsIndex starts at 1. It is the slot in oCuotaViews where the next installment
        ' or unsettled cost view goes, and the array is grown with ReDim Preserve to that bound
        ' before each store.
        Dim cuotasViewsIndex As Integer = 1
        Dim montoSeguroSingle As Decimal = 0
        Dim montoTotal As Decimal = 0
        Dim montoCosto As Decimal = 0
        Dim costosIndex As Integer = 0
        Dim pagoIndex As Integer = 0
        Dim impuestoMora As Decimal = 0
        Dim totalPagos As Integer = 0
        Dim curTipoCobro As TipoDeCobro = TipoDeCobro.Cuota
        Dim cantCuotas As Short = -1
        Dim cuotasCurIndex As Short = -1
        Dim costosCurIndex As Byte = 0
        Dim moraCurIndex As Byte = 0
        Dim segurosCurIndex As Byte = 0
        Dim impuestosCurIndex As Byte = 0
        ' lastCuota and lastSeguro start at -1 to mean nothing has been seen yet. lastCuota groups
        ' consecutive late-charge rows by installment number, and lastSeguro remembers the PagoID
        ' of the last insurance row handled.
        Dim lastCuota As Long = -1
        Dim lastSeguro As Long = -1
        Dim hayInteres As Boolean = False
        Dim hayAbonoSeguro As Boolean = False
        Dim totalCosto As Decimal = 0
        Dim totalSeguros As Decimal = 0
        Dim listviewSeguros As ListViewItem = Nothing
        ' sumSeguros is 0 until a Seguro row with Numero 0 inserts its row at the top of the list,
        ' and 1 after that. It is the offset added to Numero - 1 whenever a branch looks up an
        ' installment row.
        Dim sumSeguros As Short = 0
        Dim totalPagado As Decimal = 0

        Try
            PTent.oLoans.curPrestamoID = curPrestamoCuotas.PrestamoID

            PTent.descriptionTip.Hide(PTent)

            ' Si los decimales en Microsoft Windows están como coma, hay que cambiar los puntos en magnitudes por comas
            Thread.CurrentThread.CurrentCulture = New CultureInfo(curMoneda)

            ' From here on, FormatCurrency, CDec and toDecimal use the culture built from
            ' curMoneda, so cell text written in this method can be parsed back when a later row
            ' adds to the same cell. actualizarCuota receives oLoans.currentDate, the same date
            ' later compared with each row's Fecha to pick overdue colors.
            PTent.oLoans.actualizarCuota(curPrestamoCuotas, PTent.oLoans.currentDate)
            ' loadCurAbonosTable runs on its own thread alongside the rest of this method, and
            ' nothing here waits for it. IsBackground keeps that thread from holding the process
            ' open on exit.
            loadCurAbonosTableThread = New Thread(AddressOf loadCurAbonosTable)
            loadCurAbonosTableThread.IsBackground = True
            loadCurAbonosTableThread.Start()

            ' Zero width hides the ID, paid, loan-ID and charge-type columns. Every row still gets
            ' its subitems for them, so the fixed subitem positions used below stay the same.
            listCuotaID.Width = 0
            listCuotaPagada.Width = 0
            listCuotaPrestamoID.Width = 0
            listCuotaTipoDeCobro.Width = 0

            ' Clearing first lets cc, which starts at 0, line up with the row indexes that the
            ' appends create.
            ListCuotas.Items.Clear()

            PTent.cuotaPrestamoID = curPrestamoCuotas.PrestamoID

            ' Every charge row of this loan is loaded here, and the loop reads it by position, one
            ' row per pass. The order of this result decides which installment rows already exist
            ' when later rows refer back to them.
            PTent.oLoans.spCuotasListViewTAble = PTent.oLoans.spCuotasListViewTA.spCuotasPrestamoIDListView(curPrestamoCuotas.PrestamoID, TipoDeCobro.CuotaNumero)
            cantCuotas = 0

            Dim impuestos As Decimal = 0
            Dim curInteresEnCuota As Decimal = 0
            Dim totalImpuesto As Decimal = 0
            Dim montoImpuesto As Decimal = 0
            Dim montoPago As Decimal = 0
            Dim tipoOtroCobro As TipoDeCobro = TipoDeCobro.OtroCobro
            Dim cuotaAbonoTotal As Decimal = 0
            Dim curBalance As Decimal = 0
            Dim porcionPorcentajeImpuesto As Decimal = 0
            Dim curIncurrimiento As Incurrimiento = Incurrimiento.OpcionDesconocida
            Dim interesExtrasEnCuota As Decimal = 0
            Dim lastCosto As Short = -1
            Dim cuotasLVmorasDescuentos As String() = New String() {}
            Dim oSeguroIndex As Short = 1
            Dim cuotasMorasDescuentoIndex As Short = 0
            ' curBalance starts at the loan amount and is reduced by each installment's Principal
            ' for the variable-payment Incurrimiento values listed in the Cuota branch. In this
            ' method it feeds the debug message.
            curBalance = curPrestamoCuotas.MontoPrestamo
            curIncurrimiento = curPrestamoCuotas.Incurrimiento
            ' The loop runs while totalPagos is below the row count, visiting indexes 0 to Count -
            ' 1 once each. An empty result skips the loop, leaves every total at zero and clears
            ' lblstatus.
            Do Until PTent.oLoans.spCuotasListViewTAble.Count <= totalPagos
                ' The same row is held in both spCuotaListViewRow and spPagosViewRow, and all
                ' branch logic reads it through spPagosViewRow.
                PTent.oLoans.spCuotaListViewRow = PTent.oLoans.spCuotasListViewTAble.Item(totalPagos)
                PTent.oLoans.spPagosViewRow = PTent.oLoans.spCuotasListViewTAble.Item(totalPagos)

                curTipoCobro = PTent.oLoans.spPagosViewRow.TipoDeCuota
                If developingMachine Then
                    debugg.handleMessage(PTent.oLoans.spPagosViewRow.PagoID & " Tipo de Cobro " & [Enum].GetName(GetType(TipoDeCobro), PTent.oLoans.spPagosViewRow.TipoDeCuota) & " número " & PTent.oLoans.spPagosViewRow.Numero, "distributeCuotas")
                End If

                ' A row whose TipoDeCuota has no Case here still advances totalPagos and adds
                ' nothing to the list or the totals.
                Select Case curTipoCobro

                    Case TipoDeCobro.OtroCobro
                        ' For OtroCobro rows, Tipo gives the sub-kind. Only the Cuota sub-kind
                        ' changes the list; interesVencido, Seguro and Costo are matched and left
                        ' without effect.
                        tipoOtroCobro = PTent.oLoans.spPagosViewRow.Tipo
                        Select Case tipoOtroCobro
                            Case TipoDeCobro.Cuota
                                ' This edits the installment row at index Numero - 1 + sumSeguros.
                                ' The taxes, amount and total cells gain this row's Monto, and the
                                ' collected cell gains it only when Estado is 4.
                                totalImpuesto = toDecimal(ListCuotas.Items.Item(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaImpuesto.Index).Text)
                                ' Example: a taxes cell showing 10.00 and a row Monto of 5 becomes
                                ' 15.00, and the amount and total cells of the same installment
                                ' also gain 5.
                                montoImpuesto = totalImpuesto + PTent.oLoans.spPagosViewRow.Monto
                                ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaImpuesto.Index).Text = FormatCurrency(
                                    montoImpuesto, decimalPlaces)
                                totalPagado = CDec(ListCuotas.Items.Item(
                                        PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                        SubItems(listCuotaMonto.Index).Text)
                                totalPagado = totalPagado + PTent.oLoans.spPagosViewRow.Monto
                                ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaMonto.Index).Text = FormatCurrency(
                                    totalPagado, decimalPlaces)
                                ' Because only an Estado 4 extra charge raises the collected cell,
                                ' an unsettled one raises what is owed without raising what was
                                ' collected.
                                If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                    montoCobradoTotal = CDec(ListCuotas.Items.Item(
                                            PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                            SubItems(listCuotaCobrado.Index).Text)
                                    montoCobradoTotal = montoCobradoTotal + PTent.oLoans.spPagosViewRow.Monto
                                    ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(
                                        montoCobradoTotal, decimalPlaces)
                                End If

                                montoTotal = CDec(ListCuotas.Items.Item(
                                        PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                        SubItems(listCuotaTotal.Index).Text)
                                montoTotal = montoTotal + PTent.oLoans.spPagosViewRow.Monto
                                ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaTotal.Index).Text = FormatCurrency(
                                    montoTotal, decimalPlaces)
                            Case TipoDeCobro.interesVencido,
                                    TipoDeCobro.Seguro,
                                    TipoDeCobro.Costo
                        End Select

                    Case TipoDeCobro.Costo

                        ' Both amounts are reset so that values from the previous row cannot carry
                        ' into this cost.
                        abonoACosto = 0
                        montoDescuento = 0

                        If PTent.oLoans.spPagosViewRow.Estado <> 4 Then
                            ' Only the first two cost rows not in Estado 4 query spAbonadoCuotaID.
                            ' costosCurIndex goes from 0 to 1 and then from 1 to 2, and from the
                            ' third such row on abonoACosto stays 0. The counter stops at 2, so
                            ' the Byte cannot overflow.
                            If costosCurIndex < 2 Then

                                costosCurIndex += 1
                                abonoACosto = PTent.oLoans.spAbonosTA.spAbonadoCuotaID(
                                    PTent.oLoans.spPagosViewRow.PagoID, TipoDeMovimiento.tipoDeCuota,
                                    curCostosCuotaCobro, 251, 251)

                            End If
                        End If

                        ' A cost row's cells go in a fixed order: placeholder 0, loan ID,
                        ' curCostosCuotaCobro, the GC- number, amount, due date, status, taxes,
                        ' receipt, paid on debt, discount, three zero cells and total. That gives
                        ' sixteen cells, so the total sits at subitem 15, as on installment rows.
                        ListCuotas.Items.Add(PTent.oLoans.spPagosViewRow.PagoID)

                        ListCuotas.Items(cc).SubItems.Add(
                            0)
                        ' lastCosto keeps the list index of the first cost row met during the
                        ' walk.
                        If lastCosto = -1 Then lastCosto = cc

                        ListCuotas.Items(cc).SubItems.Add(PTent.oLoans.spPagosViewRow.PrestamoID)
                        ListCuotas.Items(cc).SubItems.Add(curCostosCuotaCobro)

                        ' Only unsettled cost rows get a cuotasView. The array is grown to
                        ' cuotasViewsIndex here, and the view is stored and the index advanced
                        ' further down under the same Estado test.
                        If PTent.oLoans.spPagosViewRow.Estado <> 4 Then
                            ReDim Preserve oCuotaViews(cuotasViewsIndex)
                            curCuotaView = New cuotasView
                            curCuotaView.costoCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curCuotaView.abonoACosto = abonoACosto
                            ' Gastos in cuotasBox is the sum of unsettled cost Monto minus their
                            ' partial payments. Example: Monto 100 with 30 already paid adds 70.
                            totalCosto = totalCosto + PTent.oLoans.spPagosViewRow.Monto
                            totalCosto = totalCosto - abonoACosto
                        End If

                        ListCuotas.Items(cc).SubItems.Add(
                            "GC-" & PTent.oLoans.spPagosViewRow.Numero)

                        ' A settled cost shows its full Monto, and any other shows what remains,
                        ' 100 - 30 = 70 in the example above.
                        If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            ListCuotas.Items(cc).SubItems.Add(
                            FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, decimalPlaces))
                        Else
                            ListCuotas.Items(cc).SubItems.Add(
                                FormatCurrency(PTent.oLoans.spPagosViewRow.Monto - abonoACosto, decimalPlaces))

                        End If

                        ' fechaDeVencimientoLarga chooses the long readDate form or the short
                        ' shortFecha form. It also rewrites the column header to match, padding it
                        ' with spaces in the long form, and the header is set again on every row.
                        If fechaDeVencimientoLarga Then
                            ListCuotas.Items(cc).SubItems.Add(readDate(PTent.oLoans.spPagosViewRow.Fecha))
                            listCuotaVence.Text = "                Vence El"
                        Else
                            ListCuotas.Items(cc).SubItems.Add(shortFecha((PTent.oLoans.spPagosViewRow.Fecha)))
                            listCuotaVence.Text = "Vence El"
                        End If

                        ' Without FechaSaldada, the status reads Ha abonado plus the amount in
                        ' Tomato when part is paid, otherwise No Saldada. With FechaSaldada, it
                        ' shows the date in green only for Estado 4, and No Saldada otherwise. The
                        ' final color step for this row can replace the color set here.
                        If PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                            If abonoACosto > 0 Then
                                ListCuotas.Items(cc).ForeColor = Drawing.Color.Tomato
                                ListCuotas.Items(cc).SubItems.Add("Ha abonado " & FormatCurrency(abonoACosto, decimalPlaces))
                                abonosACosto = abonosACosto + abonoACosto
                            Else
                                ListCuotas.Items(cc).SubItems.Add("No Saldada")
                            End If
                        Else
                            If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                ListCuotas.Items(cc).ForeColor = Color.Green
                                If fechaDeSaldoLarga Then
                                    ListCuotas.Items(cc).SubItems.Add(readDate(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    listCuotaSaldada.Text = "                Saldada El"
                                Else
                                    ListCuotas.Items(cc).SubItems.Add(shortFecha(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    listCuotaSaldada.Text = "Saldada El"

                                End If
                            Else
                                ListCuotas.Items(cc).SubItems.Add("No Saldada")
                            End If
                        End If

                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(0, decimalPlaces))  'total impuestos
                        ' Estado 4 adds the full Monto to cuotasPagadas and adds one to
                        ' pagosPendientes. Any other Estado adds the full Monto to
                        ' cuotasPendientesMonto, the partial payment to cuotasPagadas and one to
                        ' cuotasPendientes. The receipt cell shows Recibo, blank when it is null,
                        ' or Ninguno for unsettled rows.
                        If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            cuotasPagadas = cuotasPagadas + PTent.oLoans.spPagosViewRow.Monto
                            pagosPendientes = pagosPendientes + 1
                            If PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                ListCuotas.Items(cc).SubItems.Add("")
                            Else
                                ListCuotas.Items(cc).SubItems.Add(PTent.oLoans.spPagosViewRow.Recibo)
                            End If
                        Else
                            ListCuotas.Items(cc).SubItems.Add("Ninguno")
                            cuotasPendientesMonto = cuotasPendientesMonto + PTent.oLoans.spPagosViewRow.Monto
                            cuotasPagadas = cuotasPagadas + abonoACosto
                            cuotasPendientes = cuotasPendientes + 1
                        End If

                        If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            ListCuotas.Items(cc).SubItems.Add(
                                                          FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, decimalPlaces)) ' monto abonado de la deuda
                        Else
                            ListCuotas.Items(cc).SubItems.Add(FormatCurrency(abonoACosto, decimalPlaces)) ' abonado de la deuda
                        End If

                        ' Entries of cuotasLVmorasDescuentos are used in order, one per cost row,
                        ' through cuotasMorasDescuentoIndex. Once they run out, the cell shows 0.
                        If cuotasLVmorasDescuentos.Length > cuotasMorasDescuentoIndex Then
                            ListCuotas.Items(cc).SubItems.Add(FormatCurrency(cuotasLVmorasDescuentos.GetValue(cuotasMorasDescuentoIndex), decimalPlaces))
                            cuotasMorasDescuentoIndex = cuotasMorasDescuentoIndex + 1
                        Else

                            ListCuotas.Items(cc).SubItems.Add(FormatCurrency(0, decimalPlaces))
                        End If

                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(0, decimalPlaces))
                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(0, decimalPlaces))
                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(0, decimalPlaces))

                        ' The total is Monto minus the partial payment for every cost row. For a
                        ' settled row abonoACosto is still 0, because the query above runs only
                        ' for unsettled rows, so the total equals Monto.
                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Monto - abonoACosto, decimalPlaces)) 'total

                        ' The view built above is stored in the slot ReDim made for it, and then
                        ' the index moves to the next slot. Settled cost rows use no slot.
                        If Not PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            oCuotaViews.SetValue(curCuotaView, cuotasViewsIndex)
                            cuotasViewsIndex = cuotasViewsIndex + 1
                        End If

                        ' Final color: Estado 0 is dark gray and Estado 4 is green. Any other
                        ' Estado turns red once Fecha is on or before currentDate, and a row not
                        ' yet due keeps the Tomato set for a partial payment.
                        If PTent.oLoans.spPagosViewRow.Estado = 0 Then
                            ListCuotas.Items(cc).ForeColor = Drawing.Color.DarkGray

                        Else

                            If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                ListCuotas.Items(cc).ForeColor = Drawing.Color.Green
                            Else
                                If PTent.oLoans.spPagosViewRow.Fecha <= PTent.oLoans.currentDate Then
                                    ListCuotas.Items(cc).ForeColor = Drawing.Color.Red

                                End If
                            End If

                        End If
                        ' This keeps cc equal to the number of rows in the list.
                        cc += 1

                    Case TipoDeCobro.Cuota
                        ' cuotasCurIndex starts at -1, so the first installment makes it 0. It
                        ' appears in the debug messages of the Seguro branch.
                        cuotasCurIndex += 1
                        ' The per-installment values are reset so that amounts from a previous
                        ' installment, cost or late-charge row do not carry into this one.
                        ' montoImpuesto in particular stays 0 for the rest of this branch.
                        abonoACosto = 0
                        montoDescuento = 0
                        montoCobradoTotal = 0
                        abonosACosto = 0
                        descuentoMora = 0
                        montoImpuesto = 0

                        If Not PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            ' Partial payments are looked up only for installments not in Estado
                            ' 4. For Incurrimiento 2 or 9, the last installment (Numero equal to
                            ' CantidadDeCuotas) is always queried. Every other unsettled
                            ' installment shares the moraCurIndex limit, so only the first two are
                            ' queried. Example: a 12-installment loan with Incurrimiento 2 and
                            ' installments 5 to 12 unsettled queries 5, 6 and 12.
                            If curPrestamoCuotas.Incurrimiento = 2 Or curPrestamoCuotas.Incurrimiento = 9 Then
                                If curPrestamoCuotas.CantidadDeCuotas = PTent.oLoans.spPagosViewRow.Numero Then
                                    abonoACosto = PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(
                                        PTent.oLoans.spPagosViewRow.PagoID, TipoDeMovimiento.tipoDeCuota,
                                        12, TipoDeCuota.Cuota, TipoDeCuota.Abono + TipoDeCuota.interesVencido)
                                Else
                                    If moraCurIndex < 2 Then
                                        moraCurIndex += 1
                                        abonoACosto = PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(
                                            PTent.oLoans.spPagosViewRow.PagoID, TipoDeMovimiento.tipoDeCuota,
                                            12, TipoDeCuota.Cuota, TipoDeCuota.Abono + TipoDeCuota.interesVencido)

                                    End If
                                End If
                            Else
                                If moraCurIndex < 2 Then
                                    moraCurIndex += 1
                                    abonoACosto = PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(
                                        PTent.oLoans.spPagosViewRow.PagoID, TipoDeMovimiento.tipoDeCuota,
                                        12, TipoDeCuota.Cuota, TipoDeCuota.Abono + TipoDeCuota.interesVencido)

                                End If
                            End If
                        End If
                        ' Installment rows carry the installment number as subitem 4 and
                        ' TipoDeCuota.Cuota as the type. They use the same sixteen-cell layout as
                        ' cost rows, so the column indexes apply to both.
                        ListCuotas.Items.Add(PTent.oLoans.spPagosViewRow.PagoID)

                        ListCuotas.Items(cc).SubItems.Add(
                            0) 'abono a costo 1
                        ListCuotas.Items(cc).SubItems.Add(curPrestamoCuotas.PrestamoID) '2
                        ListCuotas.Items(cc).SubItems.Add(TipoDeCuota.Cuota) '3
                        ListCuotas.Items(cc).SubItems.Add(PTent.oLoans.spPagosViewRow.Numero) '4

                        ' Every installment, settled or not, gets a new cuotasView with its PagoID
                        ' and number. Its amount fields are filled only when the installment is
                        ' not in Estado 4.
                        curCuotaView = New cuotasView
                        ReDim Preserve oCuotaViews(cuotasViewsIndex)
                        curCuotaView.cuotaID = PTent.oLoans.spPagosViewRow.PagoID
                        curCuotaView.cuotaNumero = PTent.oLoans.spPagosViewRow.Numero

                        If Not PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            curCuotaView.cuotaAbono = abonoACosto
                            ' montoImpuesto is reset to 0 at the start of each installment row; an
                            ' OtroCobro row of type Cuota adds onto this installment's line later.
                            curCuotaView.montoPago = PTent.oLoans.spPagosViewRow.Monto + montoImpuesto
                            curCuotaView.showAbono = True
                        End If

                        If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            ListCuotas.Items(cc).SubItems.Add(
                                FormatCurrency(PTent.oLoans.spPagosViewRow.Monto + montoImpuesto, decimalPlaces)) ' monto 
                        Else
                            ' A non-null Descuento is subtracted from the amount shown and
                            ' recorded on the view.
                            If Not PTent.oLoans.spPagosViewRow.IsDescuentoNull Then
                                montoDescuento = PTent.oLoans.spPagosViewRow.Descuento
                                curCuotaView.cuotaDescuento = PTent.oLoans.spPagosViewRow.Descuento
                            End If

                            ' The amount shown is Monto minus the partial payment minus the
                            ' discount plus taxes, for example 1000 - 200 - 50 + 0 = 750.
                            ' montoDescuentoTotal adds the discount plus the partial payment, 250
                            ' here.
                            ListCuotas.Items(cc).SubItems.Add(
                                FormatCurrency(PTent.oLoans.spPagosViewRow.Monto - abonoACosto - montoDescuento + montoImpuesto, decimalPlaces)) ' monto 

                            montoDescuentoTotal = montoDescuentoTotal + (montoDescuento + abonoACosto)
                        End If

                        If fechaDeVencimientoLarga Then
                            ListCuotas.Items(cc).SubItems.Add(readDate(PTent.oLoans.spPagosViewRow.Fecha)) '5 vence el
                            listCuotaVence.Text = "                Vence El"
                        Else
                            ListCuotas.Items(cc).SubItems.Add(shortFecha((PTent.oLoans.spPagosViewRow.Fecha)))
                            listCuotaVence.Text = "Vence El"
                        End If

                        ' A partial payment wins the status cell, which then shows Ha abonado
                        ' whether or not FechaSaldada is set. Otherwise the rules are those of the
                        ' cost rows.
                        If abonoACosto > 0 Then
                            ListCuotas.Items(cc).SubItems.Add("Ha abonado " & FormatCurrency(abonoACosto, decimalPlaces))
                            abonosACosto = abonosACosto + abonoACosto
                        Else
                            abonoACosto = 0
                            If PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                ListCuotas.Items(cc).SubItems.Add("No Saldada")
                            Else
                                If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                    If fechaDeSaldoLarga Then
                                        ListCuotas.Items(cc).SubItems.Add(readDate(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                        listCuotaSaldada.Text = "                Saldada El"
                                    Else
                                        ListCuotas.Items(cc).SubItems.Add(shortFecha(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                        listCuotaSaldada.Text = "Saldada El"
                                    End If
                                Else
                                    ListCuotas.Items(cc).SubItems.Add("No Saldada")
                                End If
                            End If
                        End If

                        ' The taxes cell starts at 0, and later OtroCobro rows of type Cuota add
                        ' to it.
                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(0, decimalPlaces)) ' total impuestos 7

                        ' A settled installment shows its receipt and adds its full Monto to
                        ' Pagado. An unsettled one shows Ninguno and is counted as pending.
                        If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            If PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                ListCuotas.Items(cc).SubItems.Add("")
                            Else
                                ListCuotas.Items(cc).SubItems.Add(
                                    PTent.oLoans.spPagosViewRow.Recibo)
                            End If
                            cuotasPagadas = cuotasPagadas + PTent.oLoans.spPagosViewRow.Monto
                            pagosPendientes = pagosPendientes + 1
                        Else
                            ListCuotas.Items(cc).SubItems.Add("Ninguno")
                            ' For an unsettled installment, Pendiente gains Monto less the partial
                            ' payment and Pagado gains the payment. Example: Monto 1000 with 200
                            ' paid adds 800 to Pendiente and 200 to Pagado.
                            cuotasPendientesMonto = cuotasPendientesMonto + PTent.oLoans.spPagosViewRow.Monto
                            cuotasPendientes = cuotasPendientes + 1
                            cuotasPendientesMonto = cuotasPendientesMonto - abonoACosto
                            cuotasPagadas = cuotasPagadas + abonoACosto
                            If developingMachine Then debugg.handleMessage(cuotasPendientes & " cuotas pendientes.", "distributeCuotas", developingMachine, developingMachine)
                        End If

                        ' The collected cell holds the full Monto when the installment is settled,
                        ' otherwise the partial payment, which is also saved as pagoCobrado on the
                        ' view. Later late-charge, insurance and other-charge rows add to this
                        ' cell.
                        montoCobradoTotal = 0
                        If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            montoCobradoTotal = montoCobradoTotal + PTent.oLoans.spPagosViewRow.Monto
                        Else
                            montoCobradoTotal = montoCobradoTotal + abonoACosto
                            curCuotaView.pagoCobrado = montoCobradoTotal
                        End If
                        ListCuotas.Items(cc).SubItems.Add(
                             FormatCurrency(montoCobradoTotal, decimalPlaces))

                        ' Interest is Monto minus Principal. Example: Monto 1000 with Principal
                        ' 850 shows 850 as capital and 150 in the next column.
                        interesExtrasEnCuota = PTent.oLoans.spPagosViewRow.Monto - PTent.oLoans.spPagosViewRow.Principal
                        curInteresEnCuota = interesExtrasEnCuota
                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(montoImpuesto,
                                                                         decimalPlaces))

                        debugg.handleMessage("porcentajeImpuestos " & porcentajeImpuestos & vbNewLine & "interesExtrasEnCuota " & interesExtrasEnCuota & vbNewLine &
                                             "PTent.oLoans.spPagosViewRow.Principal " & PTent.oLoans.spPagosViewRow.Principal & vbNewLine &
                                             "PTent.oLoans.spPagosViewRow.Monto " & PTent.oLoans.spPagosViewRow.Monto & vbNewLine &
                                             "impuestos " & impuestos & vbNewLine &
                                             "(curPrestamoCuotas.Interes / 100)  " & (curPrestamoCuotas.Interes / 100) & vbNewLine &
                                             "montoImpuesto " & montoImpuesto & vbNewLine &
                                             "curInteresEnCuota " & curInteresEnCuota & vbNewLine &
                                             "porcionPorcentajeImpuesto " & porcionPorcentajeImpuesto & vbNewLine &
                                             "curPrestamoCuotas.Interes " & curPrestamoCuotas.Interes & vbNewLine &
                                             "curBalance " & curBalance, "distributeCuotasImpuestos", developingMachine, developingMachine)


                        ' For these Incurrimiento values, each installment's Principal is taken
                        ' off curBalance. Other values leave curBalance at the loan amount.
                        If curPrestamoCuotas.Incurrimiento = Incurrimiento.PagoVariable Or
                           curPrestamoCuotas.Incurrimiento = Incurrimiento.OpcionDesconocida Or
                           curPrestamoCuotas.Incurrimiento = Incurrimiento.pagoVariableSaBea Or
                           curPrestamoCuotas.Incurrimiento = Incurrimiento.LineaDeCredito Or
                           curPrestamoCuotas.Incurrimiento = Incurrimiento.SaltoDePago Or
                           curPrestamoCuotas.Incurrimiento = Incurrimiento.CasiVariable Or
                           curPrestamoCuotas.Incurrimiento = Incurrimiento.Variable Then
                            curBalance = curBalance - PTent.oLoans.spPagosViewRow.Principal

                        End If

                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Principal, decimalPlaces)) 'capital
                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(curInteresEnCuota, decimalPlaces)) 'gastosPagados
                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(0, decimalPlaces)) 'gastosPendientes

                        ' The total starts as Monto plus taxes, which are still 0 here. The
                        ' interesVencido, Seguro and OtroCobro branches later add to this cell,
                        ' and the insurance branch reads it back from subitem 15.
                        montoTotal = PTent.oLoans.spPagosViewRow.Monto + montoImpuesto

                        ListCuotas.Items(cc).SubItems.Add(FormatCurrency(montoTotal, decimalPlaces)) 'Total

                        ' totalCobrado on the view keeps the total as first written, before later
                        ' rows add to the cell.
                        If Not PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            curCuotaView.totalCobrado = montoTotal
                        End If

                        ' Estado 0 stays dark gray. Otherwise, when the total exceeds what was
                        ' collected and Fecha is on or before currentDate, the row turns Tomato if
                        ' part is paid or red if nothing is, and moras grows by one. A future
                        ' installment with a balance keeps the default color, and a fully covered
                        ' one turns green. Example: total 1000, 200 collected, due yesterday gives
                        ' Tomato.
                        If PTent.oLoans.spPagosViewRow.Estado = 0 Then
                            ListCuotas.Items(cc).ForeColor = Drawing.Color.DarkGray
                        Else
                            If montoTotal > montoCobradoTotal Then
                                If PTent.oLoans.spPagosViewRow.Fecha <= PTent.oLoans.currentDate Then
                                    If abonoACosto > 0 Then
                                        ListCuotas.Items(cc).ForeColor = Drawing.Color.Tomato
                                    Else
                                        ListCuotas.Items(cc).ForeColor = Drawing.Color.Red
                                    End If
                                    moras = moras + 1
                                End If
                                If Not PTent.oLoans.spPagosViewRow.Estado = 4 Then curCuotaView.showAbono = True
                            Else

                                ListCuotas.Items(cc).ForeColor = Drawing.Color.Green

                            End If
                        End If
                        ' The view is stored at cuotasViewsIndex. The insurance branch later reads
                        ' views from oCuotaViews using the same index it uses for the list row.
                        oCuotaViews.SetValue(curCuotaView, cuotasViewsIndex)
                        cuotasViewsIndex = cuotasViewsIndex + 1
                        cc += 1
                    Case TipoDeCobro.interesVencido
                        'ahora vamos a ver las moras
                        descuentoMora = 0
                        pagosMora = 0
                        lastPago = 0
                        abonoACosto = 0
                        ' A late-charge row is folded into installment Numero: its moras, taxes
                        ' and total cells are read from that row, updated and written back.
                        ' descuentoMora starts from the taxes cell's value and grows by this row's
                        ' Descuento.
                        morasMonto = toDecimal(ListCuotas.Items.Item(
                                PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                SubItems(listCuotaMoras.Index).Text)
                        descuentoMora = toDecimal(ListCuotas.Items.Item(
                                PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                SubItems(listCuotaImpuesto.Index).Text)
                        montoTotal = toDecimal(ListCuotas.Items.Item(
                                PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                SubItems(listCuotaTotal.Index).Text)
                        ' morasMonto is the running late-charge amount on this installment's row,
                        ' while montoMoras is the total across all installments.
                        morasMonto = morasMonto + PTent.oLoans.spPagosViewRow.Monto
                        montoMoras = montoMoras + PTent.oLoans.spPagosViewRow.Monto

                        ' Any Estado other than 0 or 4 marks the installment row red, without
                        ' checking the due date.
                        If PTent.oLoans.spPagosViewRow.Estado <> 0 And Not PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).ForeColor = Drawing.Color.Red
                        End If
                        If Not PTent.oLoans.spPagosViewRow.IsDescuentoNull Then
                            descuentoMora = descuentoMora + PTent.oLoans.spPagosViewRow.Descuento
                            descuentosMoratorios = descuentosMoratorios + PTent.oLoans.spPagosViewRow.Descuento
                        End If

                        ' Late-charge rows are grouped by installment number into curMorasView.
                        ' When Numero changes, the finished view is stored at
                        ' oMorasViews(lastCuota) and a new one is started, and the last group is
                        ' stored after the loop. Example: rows for installments 3, 3 and 5 build
                        ' one view, which is stored at index 3 when the first 5 arrives.
                        ' oMorasViews is indexed by installment number and is not resized here, so
                        ' it must already reach the highest Numero.
                        If lastCuota = -1 Then lastCuota = PTent.oLoans.spPagosViewRow.Numero 'primero que todo average si estamos en la misma cuota
                        If Not (lastCuota = PTent.oLoans.spPagosViewRow.Numero) Then
                            If Not IsNothing(curMorasView) Then
                                oMorasViews.SetValue(curMorasView, lastCuota)
                                curMorasView = New cuotasView
                            End If
                            lastCuota = PTent.oLoans.spPagosViewRow.Numero
                        End If
                        If IsNothing(curMorasView) Then
                            curMorasView = New cuotasView
                        End If

                        ' For a settled late charge, its Monto is added to the view's paid and
                        ' total fields, to Pagado, to montoMorasPago and to the installment's
                        ' collected cell. abonoACosto is 0 on this path, so the cuotaAbono
                        ' addition leaves that field unchanged.
                        If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                            montoCobradoTotal = toDecimal(ListCuotas.Items.Item(
                                PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                SubItems(listCuotaCobrado.Index).Text)
                            curMorasView.moraCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curMorasView.cuotaAbono = curMorasView.cuotaAbono + abonoACosto
                            curMorasView.cuotaNumero = PTent.oLoans.spPagosViewRow.Numero
                            curMorasView.montoPago += PTent.oLoans.spPagosViewRow.Monto
                            curMorasView.abonoMoratorio += PTent.oLoans.spPagosViewRow.Monto
                            curMorasView.abonosAMoras += PTent.oLoans.spPagosViewRow.Monto
                            If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                curMorasView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                            End If
                            If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                curMorasView.fechaSaldado = Date.Parse(CStr(PTent.oLoans.spPagosViewRow.FechaSaldada))
                            End If
                            curMorasView.montoMoratorio = morasMonto
                            curMorasView.DescuentosMoratorios = descuentoMora
                            curMorasView.totalCobrado += PTent.oLoans.spPagosViewRow.Monto

                            montoCobradoTotal = montoCobradoTotal + PTent.oLoans.spPagosViewRow.Monto
                            cuotasPagadas = cuotasPagadas + PTent.oLoans.spPagosViewRow.Monto
                            montoMorasPago = montoMorasPago + PTent.oLoans.spPagosViewRow.Monto
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(montoCobradoTotal, decimalPlaces)
                        Else

                            'suppose va hacer impuesto o interes vencido
                            cuotasPendientesMonto = cuotasPendientesMonto + PTent.oLoans.spPagosViewRow.Monto
                            ' For an unsettled late charge, Monto goes to Pendiente. Any partial
                            ' payment on it is fetched and added to the collected cell, the view,
                            ' Pagado and montoMorasPago.
                            abonoACosto = PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(PTent.oLoans.spPagosViewRow.PagoID, TipoDeMovimiento.tipoDeCuota,
                                    5, 251, 251)
                            montoCobradoTotal = toDecimal(ListCuotas.Items.Item(
                                PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).
                                SubItems(listCuotaCobrado.Index).Text)
                            ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaCobrado.Index).Text =
                           FormatCurrency(montoCobradoTotal + abonoACosto, decimalPlaces)

                            curMorasView.moraCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curMorasView.cuotaAbono = curMorasView.cuotaAbono + abonoACosto
                            curMorasView.cuotaNumero = PTent.oLoans.spPagosViewRow.Numero
                            curMorasView.abonoMoratorio = curMorasView.abonoMoratorio + abonoACosto
                            curMorasView.abonosAMoras = curMorasView.abonosAMoras + abonoACosto
                            curMorasView.montoMoratorio = curMorasView.montoMoratorio + abonoACosto
                            curMorasView.DescuentosMoratorios = descuentoMora
                            curMorasView.totalCobrado = curMorasView.totalCobrado + abonoACosto

                            montoCobradoTotal = montoCobradoTotal + abonoACosto
                            cuotasPagadas = cuotasPagadas + abonoACosto
                            montoMorasPago = montoMorasPago + abonoACosto

                        End If
                        ' The installment total gains the late charge plus its partial payment.
                        ' Example: a total of 1000 with a charge of 50 and 20 paid becomes 1070.
                        montoTotal = montoTotal + (PTent.oLoans.spPagosViewRow.Monto + abonoACosto)
                        abonosACosto = abonosACosto + abonoACosto

                        impuestoMora = 0

                        ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaMoras.Index).Text = FormatCurrency(morasMonto, decimalPlaces) ' monto moratorio de la deuda
                        ListCuotas.Items(PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros).SubItems(listCuotaTotal.Index).Text = FormatCurrency(montoTotal, decimalPlaces)

                    Case TipoDeCobro.Seguro

                        If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)

                        abonoACosto = 0
                        ' A positive Numero folds the insurance into installment row Numero - 1 +
                        ' sumSeguros. Numero 0 or below builds a separate insurance row instead.
                        If PTent.oLoans.spPagosViewRow.Numero > 0 Then
                            If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero > 0 " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)

                            segurosIndex = PTent.oLoans.spPagosViewRow.Numero - 1 + sumSeguros

                            montoTotal = 0
                            Try
                                ' Subitem 15 is read as the row's total because that is where the
                                ' Cuota and Costo branches add their total, so adding or removing
                                ' a column before it moves this value. If the read fails, the
                                ' error is logged and montoTotal starts from 0.
                                montoTotal = toDecimal(ListCuotas.Items(segurosIndex).SubItems(15).Text)
                            Catch exx As Exception
                                debugg.debugLog(exx, displayMessages)
                            End Try

                            ' Red here needs Fecha strictly before currentDate, while installment
                            ' rows turn red on the due date itself.
                            If Not PTent.oLoans.spPagosViewRow.Estado = 0 And Not PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                If PTent.oLoans.spPagosViewRow.Fecha < PTent.oLoans.currentDate Then
                                    ListCuotas.Items(segurosIndex).ForeColor = Drawing.Color.Red
                                End If
                            End If

                            ' For settled insurance, the installment's view is taken from
                            ' oCuotaViews at the row index and given the insurance PagoID, amount
                            ' and number (row index + 1), then written back. Its Monto is added to
                            ' the collected cell and to Pagado.
                            If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                montoCobradoTotal = toDecimal(ListCuotas.Items(
                                    segurosIndex).
                                    SubItems(listCuotaCobrado.Index).Text)
                                If lastSeguro <> PTent.oLoans.spPagosViewRow.PagoID Then
                                    lastSeguro = PTent.oLoans.spPagosViewRow.PagoID
                                    curSegurosView = New cuotasView
                                End If

                                curSegurosView = oCuotaViews.GetValue(segurosIndex)
                                curSegurosView.seguroCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                                curSegurosView.abonoASeguros = PTent.oLoans.spPagosViewRow.Monto
                                curSegurosView.seguroCuotaNumero = segurosIndex + 1

                                If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                    curSegurosView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                                End If

                                If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                    curSegurosView.fechaSaldado = Date.Parse(CStr(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                End If

                                curSegurosView.totalCobrado += PTent.oLoans.spPagosViewRow.Monto
                                montoCobradoTotal = montoCobradoTotal + PTent.oLoans.spPagosViewRow.Monto
                                cuotasPagadas = cuotasPagadas + PTent.oLoans.spPagosViewRow.Monto
                                ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(montoCobradoTotal, decimalPlaces)

                                oCuotaViews.SetValue(curSegurosView, segurosIndex)
                            Else

                                ' Unsettled insurance adds its Monto to both the Seguros figure
                                ' and Pendiente.
                                totalSeguros = totalSeguros + PTent.oLoans.spPagosViewRow.Monto
                                cuotasPendientesMonto = cuotasPendientesMonto + PTent.oLoans.spPagosViewRow.Monto

                                If lastSeguro > 0 Then
                                    If Not lastSeguro = PTent.oLoans.spPagosViewRow.PagoID Then
                                        lastSeguro = PTent.oLoans.spPagosViewRow.PagoID
                                        curSegurosView = Nothing
                                    Else
                                        lastSeguro = PTent.oLoans.spPagosViewRow.PagoID
                                    End If
                                End If
                                ' hayAbonoSeguro is set on the first unsettled insurance row with
                                ' a positive Numero and is not cleared in this method. So the
                                ' partial-payment query runs once per call, and later unsettled
                                ' insurance rows keep abonoACosto at 0.
                                If hayAbonoSeguro = False Then
                                    hayAbonoSeguro = True
                                    abonoACosto = PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(
                                        PTent.oLoans.spPagosViewRow.PagoID, TipoDeMovimiento.tipoDeCuota,
                                        13, 251, 251)

                                    ' A partial payment is added to the view, the total, the
                                    ' collected cell and Pagado, and taken back off Pendiente and
                                    ' Seguros, so those two count only what remains.
                                    If abonoACosto > 0 Then
                                        montoCobradoTotal = toDecimal(ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text)

                                        curSegurosView = oCuotaViews.GetValue(segurosIndex)

                                        curSegurosView.seguroCuotaID =
                                            PTent.oLoans.spPagosViewRow.PagoID

                                        curSegurosView.abonoASeguros += abonoACosto
                                        curSegurosView.seguroCuotaNumero = segurosIndex + 1

                                        If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                            curSegurosView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                                        End If

                                        If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                            curSegurosView.fechaSaldado = Date.Parse(CStr(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                        End If

                                        curSegurosView.montoPago += abonoACosto
                                        curSegurosView.totalCobrado += abonoACosto

                                        montoTotal = montoTotal + abonoACosto
                                        montoCobradoTotal = montoCobradoTotal + abonoACosto
                                        cuotasPagadas = cuotasPagadas + abonoACosto
                                        cuotasPendientesMonto = cuotasPendientesMonto - abonoACosto
                                        totalSeguros = totalSeguros - abonoACosto

                                        ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text = FormatCurrency(montoCobradoTotal, decimalPlaces)
                                        oCuotaViews.SetValue(curSegurosView, segurosIndex)
                                    End If
                                End If
                            End If

                            ' Example: a total cell of 1000, insurance of 25 and 10 already paid
                            ' gives 1035, with the payment added above and the Monto added here.
                            ' The insurance cell shows 25.
                            montoTotal = montoTotal + PTent.oLoans.spPagosViewRow.Monto
                            abonosACosto = abonosACosto + abonoACosto

                            ListCuotas.Items(segurosIndex).SubItems(listCuotaSeguro.Index).Text = FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, decimalPlaces)
                            ListCuotas.Items(segurosIndex).SubItems(listCuotaTotal.Index).Text = FormatCurrency(montoTotal, decimalPlaces)

                        Else

                            If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero = 0 " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)

                            ' For Numero 0 insurance, sumSeguros becomes 1 for the rest of the
                            ' walk. The view at oCuotaViews(0) is reused with cuotaID -1 and the
                            ' insurance PagoID.
                            segurosIndex = 0
                            sumSeguros = 1

                            curCuotaView = oCuotaViews.GetValue(0)
                            curCuotaView.abonoASeguros = PTent.oLoans.spPagosViewRow.Monto

                            curCuotaView.seguroCuotaID = PTent.oLoans.spPagosViewRow.PagoID
                            curCuotaView.seguroCuotaNumero = segurosIndex
                            curCuotaView.cuotaID = -1
                            ' The row is built apart from the list with the same leading cells as
                            ' an installment row, and it goes into the list only at the end of
                            ' this branch.
                            listviewSeguros = New ListViewItem
                            listviewSeguros.Text = PTent.oLoans.spPagosViewRow.PagoID
                            listviewSeguros.SubItems.Add(0)
                            listviewSeguros.SubItems.Add(curPrestamoCuotas.PrestamoID)
                            listviewSeguros.SubItems.Add(TipoDeCuota.Cuota)
                            listviewSeguros.SubItems.Add(PTent.oLoans.spPagosViewRow.Numero)

                            ' Unlike the positive-Numero path, the partial-payment query runs for
                            ' every Numero 0 insurance row, settled or not.
                            abonoACosto = PTent.oLoans.spAbonosTA.spAbonosCuotaIDMonto(
                                PTent.oLoans.spPagosViewRow.PagoID, TipoDeMovimiento.tipoDeCuota,
                                        13, 251, 251)
                            listviewSeguros.SubItems.Add(FormatCurrency(0, decimalPlaces))
                            If fechaDeVencimientoLarga Then
                                listviewSeguros.SubItems.Add(readDate(PTent.oLoans.spPagosViewRow.Fecha)) '5 vence el
                            Else
                                listviewSeguros.SubItems.Add(shortFecha((PTent.oLoans.spPagosViewRow.Fecha)))
                            End If

                            ' The status follows the installment rules, except that a partial
                            ' payment colors the row LightGreen.
                            If PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                If abonoACosto > 0 Then
                                    listviewSeguros.ForeColor = Color.LightGreen
                                    listviewSeguros.SubItems.Add("Ha abonado " & FormatCurrency(abonoACosto, decimalPlaces))
                                    abonosACosto = abonosACosto + abonoACosto
                                Else
                                    listviewSeguros.SubItems.Add("No Saldada")
                                End If
                            Else
                                If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                    listviewSeguros.ForeColor = Color.Green
                                    If fechaDeSaldoLarga Then
                                        listviewSeguros.SubItems.Add(readDate(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    Else
                                        listviewSeguros.SubItems.Add(shortFecha(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    End If
                                Else
                                    listviewSeguros.SubItems.Add("No Saldada")
                                End If
                            End If

                            ' This test reads as Fecha on or before currentDate. An unsettled
                            ' insurance row whose Estado is not 0 turns red on its due date,
                            ' replacing the LightGreen set for a partial payment.
                            If Not PTent.oLoans.currentDate < PTent.oLoans.spPagosViewRow.Fecha Then
                                If Not PTent.oLoans.spPagosViewRow.Estado = 0 And Not PTent.oLoans.spPagosViewRow.Estado = 4 Then

                                    listviewSeguros.ForeColor = Drawing.Color.Red

                                End If
                            End If

                            listviewSeguros.SubItems.Add(FormatCurrency(0, decimalPlaces))

                            montoCobradoTotal = 0
                            listviewSeguros.SubItems.Add(FormatCurrency(montoCobradoTotal, decimalPlaces))


                            listviewSeguros.SubItems.Add(FormatCurrency(0, decimalPlaces))
                            listviewSeguros.SubItems.Add(FormatCurrency(0, decimalPlaces))
                            listviewSeguros.SubItems.Add(FormatCurrency(0, decimalPlaces))
                            listviewSeguros.SubItems.Add(FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, decimalPlaces))
                            oCuotaViews.SetValue(curCuotaView, segurosIndex)
                            ' For settled insurance, collected becomes the full Monto, the view at
                            ' index 0 is refreshed with the insurance fields, and Pagado grows.
                            ' The collected cell is set by column index, so listviewSeguros must
                            ' already hold that many subitems.
                            If PTent.oLoans.spPagosViewRow.Estado = 4 Then
                                If PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                    listviewSeguros.SubItems.Add("")
                                Else
                                    listviewSeguros.SubItems.Add(PTent.oLoans.spPagosViewRow.Recibo)
                                End If

                                montoCobradoTotal = toDecimal(PTent.oLoans.spPagosViewRow.Monto)
                                If lastSeguro <> PTent.oLoans.spPagosViewRow.PagoID Then
                                    lastSeguro = PTent.oLoans.spPagosViewRow.PagoID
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
                                    curCuotaView.fechaSaldado = Date.Parse(CStr(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                End If

                                curCuotaView.totalCobrado += PTent.oLoans.spPagosViewRow.Monto
                                cuotasPagadas = cuotasPagadas + PTent.oLoans.spPagosViewRow.Monto

                                listviewSeguros.SubItems(listCuotaCobrado.Index).Text = FormatCurrency(montoCobradoTotal, decimalPlaces)

                                oCuotaViews.SetValue(curCuotaView, segurosIndex)

                            Else
                                ' Unsettled insurance adds its Monto to Seguros and Pendiente, and
                                ' its receipt cell shows Ninguno.
                                listviewSeguros.SubItems.Add("Ninguno")
                                totalSeguros = totalSeguros + PTent.oLoans.spPagosViewRow.Monto
                                cuotasPendientesMonto = cuotasPendientesMonto + PTent.oLoans.spPagosViewRow.Monto

                                If lastSeguro > 0 Then
                                    If Not lastSeguro = PTent.oLoans.spPagosViewRow.PagoID Then
                                        lastSeguro = PTent.oLoans.spPagosViewRow.PagoID
                                    Else
                                        lastSeguro = PTent.oLoans.spPagosViewRow.PagoID
                                    End If
                                End If
                                ' A partial payment updates the view at segurosIndex, which is 0
                                ' here, and the collected cell, and it is taken off Pendiente and
                                ' Seguros.
                                If abonoACosto > 0 Then
                                    montoCobradoTotal = toDecimal(ListCuotas.Items(segurosIndex).SubItems(listCuotaCobrado.Index).Text)

                                    curSegurosView = oCuotaViews.GetValue(segurosIndex)

                                    curSegurosView.cuotaAbono += abonoACosto

                                    curSegurosView.seguroCuotaID =
                                        PTent.oLoans.spPagosViewRow.PagoID
                                    curSegurosView.seguroCuotaNumero = segurosIndex
                                    curSegurosView.cuotaNumero = segurosIndex

                                    If Not PTent.oLoans.spPagosViewRow.IsReciboNull Then
                                        curSegurosView.recibo = PTent.oLoans.spPagosViewRow.Recibo
                                    End If

                                    If Not PTent.oLoans.spPagosViewRow.IsFechaSaldadaNull Then
                                        curSegurosView.fechaSaldado = Date.Parse(CStr(PTent.oLoans.spPagosViewRow.FechaSaldada))
                                    End If

                                    curSegurosView.montoPago += abonoACosto
                                    curSegurosView.totalCobrado += abonoACosto

                                    montoTotal = montoTotal + abonoACosto
                                    montoCobradoTotal = montoCobradoTotal + abonoACosto
                                    cuotasPagadas = cuotasPagadas + abonoACosto
                                    cuotasPendientesMonto = cuotasPendientesMonto - abonoACosto
                                    totalSeguros = totalSeguros - abonoACosto

                                    listviewSeguros.SubItems(listCuotaCobrado.Index).Text = FormatCurrency(montoCobradoTotal, decimalPlaces)
                                    oCuotaViews.SetValue(curSegurosView, segurosIndex)
                                End If
                            End If
                            ' cuotasViewsIndex advances here, although this branch stores its view
                            ' at index 0.
                            cuotasViewsIndex = cuotasViewsIndex + 1

                            montoSeguroSingle = PTent.oLoans.spPagosViewRow.Monto

                            montoTotal = montoTotal + PTent.oLoans.spPagosViewRow.Monto
                            abonosACosto = abonosACosto + abonoACosto

                            listviewSeguros.SubItems(listCuotaSeguro.Index).Text = FormatCurrency(montoSeguroSingle, decimalPlaces)

                            listviewSeguros.SubItems(listCuotaTotal.Index).Text = FormatCurrency(PTent.oLoans.spPagosViewRow.Monto, decimalPlaces)
                            ' The Numero-0 insurance row is built in full and only then inserted
                            ' at index 0. This moves every row already in the list down by one, so
                            ' from here on an installment's row index is Numero rather than Numero
                            ' - 1. The insurance, late-charge and other-charge branches add
                            ' sumSeguros.
                            ListCuotas.Items.Insert(segurosIndex, listviewSeguros)
                            ' The inserted row counts toward the list size, so cc still equals
                            ' ListCuotas.Items.Count.
                            cc += 1
                            If developingMachine Then debugg.handleMessage("PTent.oLoans.spPagosViewRow.Numero " & PTent.oLoans.spPagosViewRow.Numero & "   segurosIndex " & segurosIndex & "  cuotasCurIndex  " & cuotasCurIndex, "distributeCuotas", developingMachine, developingMachine)
                        End If
                End Select

                ' totalPagos advances once per row whatever its type, and that is what ends the
                ' loop.
                totalPagos += 1
            Loop

            ' This stores the last late-charge group, since the loop stores a group only when a
            ' later row has a different Numero.
            If Not IsNothing(curMorasView) Then
                oMorasViews.SetValue(curMorasView, lastCuota)
            End If
            lblstatus.Text = ""

            ' Example: 800 pending, 1200 paid, 120 of late charges with 50 paid, 70 of costs and
            ' 25 of insurance show Pendiente 800, Pagado 1200, Moras 70, Gastos 70 and Seguros 25,
            ' each in currency format after the loan ID.
            cuotasBox.Text = curPrestamoCuotas.PrestamoID & " --> Pendiente = " &
                FormatCurrency(
                    cuotasPendientesMonto,
                    decimalPlaces) & "  Pagado = " & FormatCurrency(cuotasPagadas, decimalPlaces) & "  Moras= " &
                    FormatCurrency(
                        montoMoras - montoMorasPago,
                        decimalPlaces) & "  |  Gastos= " & FormatCurrency(totalCosto, decimalPlaces) & ", Seguros= " & FormatCurrency(totalSeguros, decimalPlaces)

            ' When discounts were given, the label starts with their total and then adds the
            ' pending and the paid late-charge amounts when each is positive. Without discounts it
            ' shows nothing unless montoMoras is positive. Example: 120 charged and 50 paid gives
            ' pending 70 followed by paid 50, and 120 fully paid gives only the paid figure.
            If descuentosMoratorios > 0 Then
                lblstatus.Text = "Descuentos moratorios otorgados = " & FormatCurrency(descuentosMoratorios, decimalPlaces)

                If montoMoras - montoMorasPago > 0 Then
                    lblstatus.Text &= ".  Monto moratorio pendiente " &
                                      FormatCurrency(
                                          montoMoras - montoMorasPago,
                                          decimalPlaces)
                End If
                If montoMorasPago > 0 Then
                    lblstatus.Text &= ".  Monto moratorio pago " & FormatCurrency(montoMorasPago, decimalPlaces)
                End If
            Else
                If montoMoras > 0 Then
                    If montoMoras - montoMorasPago > 0 Then
                        lblstatus.Text = "Monto moratorio pendiente " &
                                         FormatCurrency(
                                             montoMoras - montoMorasPago,
                                             decimalPlaces)
                        If montoMorasPago > 0 Then
                            lblstatus.Text &= ".  Monto moratorio pago " & FormatCurrency(montoMorasPago, decimalPlaces)
                        End If
                    Else
                        If montoMorasPago > 0 Then
                            lblstatus.Text = "Monto moratorio pago " & FormatCurrency(montoMorasPago, decimalPlaces)
                        End If
                    End If
                Else
                    lblstatus.Text = ""
                End If
            End If

        Catch ex As Exception
            ' Any failure is logged through debugg with displayMessages and thrown again, and
            ' ListCuotas keeps whatever rows were built before it.
            debugg.debugLog(ex, displayMessages)
            Throw ex
        End Try
    End Sub


#End Region



End Class
