Imports CoreDB
Imports coreTypes

Namespace Global.loanBase

    ''' <summary>
    ''' El motor de los préstamos: la tabla de cuotas de cada fórmula (Incurrimiento), las fechas
    ''' por forma de pago, los impuestos de una cuota y los saldos de un préstamo.
    ''' </summary>
    Public Class loanManager

        ''' <summary>Lo más que se puede descontar en moras a un préstamo.</summary>
        Public Class DescuentosMoratorios
            Public morasPendientes As Decimal = 0D
            Public cantidadDeMoras As Integer = 0
            Public descuentoMoratorioMaximo As Decimal = 0D
        End Class

#Region "TableAdapters"
        Public spPagosViewTA As New prestamosDSTableAdapters.spPagosViewTableAdapter
        Public spAbonosTA As New cobrosDSTableAdapters.spAbonosTableAdapter
        Public spMorasTA As New cobrosDSTableAdapters.spMorasTableAdapter
        Public spImpuestosTA As New cobrosDSTableAdapters.spImpuestosTableAdapter
        Public spCostosLegalesTA As New cobrosDSTableAdapters.spCostosLegalesTableAdapter
        Public spSegurosPagosTA As New segurosDSTableAdapters.spSegurosPagosTableAdapter
#End Region

        ''' <summary>Los saldos del último préstamo calculado (LoanControl.Saldos lo lee).</summary>
        Public oSaldos As Saldos = Nothing
        ''' <summary>El tipo de préstamo elegido en frmTipoDePrestamos.</summary>
        Public spTiposDePrestamoRow As prestamosDS.spTiposDePrestamosRow = Nothing
        ''' <summary>
        ''' Los días festivos de la empresa (Empresa ▸ Días Festivos). Con excluirDiasFestivos las
        ''' cuotas que caen en uno de ellos, o en domingo, pasan al próximo día hábil.
        ''' </summary>
        Public diasFestivos As New List(Of Date)

        ' Estados de los cargos (spPagosView.Estado): 4 saldado; 5 y 8 no se cuentan.
        Private Const Saldado As Short = 4

        Public ReadOnly Property currentDate As Date
            Get
                Return Today
            End Get
        End Property

#Region "Fechas"
        ''' <summary>
        ''' Los días de una cuota en las formas de pago por días; 0 en las que van por meses.
        ''' </summary>
        ''' <remarks>
        ''' 8 Trimestral, 9 Semestral y 10 Anual siguen a Bimestral en el menú Forma De Pago
        ''' (LoanControl.ResumenDeSaldos.Designer); FrecuenciaDePagos no les da nombre todavía.
        ''' </remarks>
        Public Function diasPorCuota(frecuencia As Integer) As Integer
            Select Case frecuencia
                Case FrecuenciaDePagos.Diario : Return 1
                Case FrecuenciaDePagos.Interdiario : Return 2
                Case FrecuenciaDePagos.semanal : Return 7
                Case FrecuenciaDePagos.decenal : Return 10
                Case FrecuenciaDePagos.BiSemanal : Return 14
                Case FrecuenciaDePagos.quincenal : Return 15
                Case Else : Return 0
            End Select
        End Function

        ''' <summary>Los meses de una cuota en las formas de pago por meses; 0 en las que van por días.</summary>
        Public Function mesesPorCuota(frecuencia As Integer) As Integer
            Select Case frecuencia
                Case FrecuenciaDePagos.mensual : Return 1
                Case FrecuenciaDePagos.Bimestral : Return 2
                Case 8 : Return 3   ' Trimestral
                Case 9 : Return 6   ' Semestral
                Case 10 : Return 12 ' Anual
                Case Else : Return 0
            End Select
        End Function

        ''' <summary>
        ''' La parte de un mes que dura una cuota: la tasa mensual por esto es la tasa de la cuota,
        ''' y las cuotas por esto son los meses del término. Con redondearMesesA30Dias un mes
        ''' tiene 30 días; si no, un año tiene 365 días y 12 meses (la quincena es medio mes).
        ''' </summary>
        Public Function fraccionDeMes(frecuencia As Integer, redondearMesesA30Dias As Boolean) As Decimal
            Dim meses As Integer = mesesPorCuota(frecuencia)
            If meses > 0 Then Return meses
            Dim dias As Integer = diasPorCuota(frecuencia)
            If frecuencia = FrecuenciaDePagos.quincenal And Not redondearMesesA30Dias Then Return 0.5D
            If redondearMesesA30Dias Then Return dias / 30D
            Return dias * 12D / 365D
        End Function

        ''' <summary>
        ''' El vencimiento de la cuota número n contando desde fechaInicio (n = 0 es fechaInicio).
        ''' Las cuotas por meses se cuentan desde fechaInicio para no perder el día (31 ▸ 28 ▸ 31).
        ''' </summary>
        Public Function fechaDeCuota(frecuencia As Integer, fechaInicio As Date, numero As Integer, excluirDiasFestivos As Boolean) As Date
            Dim fecha As Date
            Dim meses As Integer = mesesPorCuota(frecuencia)
            If meses > 0 Then
                fecha = fechaInicio.Date.AddMonths(meses * numero)
            ElseIf frecuencia = FrecuenciaDePagos.quincenal Then
                ' Dos cuotas al mes: el mismo día de cada mes y 15 días después.
                fecha = fechaInicio.Date.AddMonths(numero \ 2).AddDays(15 * (numero Mod 2))
            Else
                fecha = fechaInicio.Date.AddDays(diasPorCuota(frecuencia) * numero)
            End If
            If excluirDiasFestivos And numero > 0 Then fecha = proximoDiaHabil(fecha)
            Return fecha
        End Function

        ''' <summary>La misma fecha, o el primer día después que no es domingo ni día festivo.</summary>
        Public Function proximoDiaHabil(fecha As Date) As Date
            While fecha.DayOfWeek = DayOfWeek.Sunday Or diasFestivos.Contains(fecha.Date)
                fecha = fecha.AddDays(1)
            End While
            Return fecha
        End Function
#End Region

#Region "Cuotas"
        ''' <summary>
        ''' Las cuotas de un préstamo según su fórmula (Incurrimiento), sin guardar: Numero,
        ''' FechaInicio, Fecha (vencimiento), Principal, Interes y Monto (los dos juntos).
        ''' </summary>
        ''' <remarks>
        ''' Lee de la fila MontoPrestamo (el capital del contrato), Interes (% al mes),
        ''' CantidadDeCuotas, FrecuenciaDePagos, Incurrimiento, FechaInicioDeIncurrimiento,
        ''' excluirDiasFestivos y, en Personalizado, MontoEstimadoAlTermino o MontoPorPagos. El
        ''' redondeo va a decimales lugares; la última cuota lleva lo que el redondeo deja de capital.
        ''' </remarks>
        Public Function calcularCuotas(prestamoRow As prestamosDS.spPrestamosRow, redondearMesesA30Dias As Boolean, decimales As Integer) As prestamosDS.spCuotasDataTable
            Dim oCuotas As New prestamosDS.spCuotasDataTable
            Dim capital As Decimal = prestamoRow.MontoPrestamo
            Dim n As Integer = prestamoRow.CantidadDeCuotas
            Dim tasa As Decimal = prestamoRow.Interes / 100D * fraccionDeMes(prestamoRow.FrecuenciaDePagos, redondearMesesA30Dias)
            Dim capitales(n) As Decimal
            Dim intereses(n) As Decimal
            Dim saldo As Decimal = capital
            Dim i As Integer

            If n < 1 Then Throw New ArgumentException("La cantidad de cuotas debe ser mayor que cero.")
            If capital <= 0 Then Throw New ArgumentException("El monto del préstamo debe ser mayor que cero.")

            Select Case CInt(prestamoRow.Incurrimiento)
                Case Incurrimiento.CapitalLineal
                    ' Capital igual en cada cuota; el interés, siempre sobre el capital prestado.
                    For i = 1 To n
                        capitales(i) = redondear(capital / n, decimales)
                        intereses(i) = redondear(capital * tasa, decimales)
                    Next

                Case Incurrimiento.CapitalAlTermino
                    ' Sólo intereses sobre el capital en cada cuota; el capital, en la última.
                    For i = 1 To n
                        intereses(i) = redondear(capital * tasa, decimales)
                    Next
                    capitales(n) = capital

                Case Incurrimiento.Amortisable
                    ' Amortización compuesta: el capital con interés compuesto por las n cuotas,
                    ' repartido en n cuotas iguales de capital igual.
                    Dim total As Decimal = CDec(capital * Math.Pow(1 + tasa, n))
                    For i = 1 To n
                        capitales(i) = redondear(capital / n, decimales)
                        intereses(i) = redondear((total - capital) / n, decimales)
                    Next

                Case Incurrimiento.SaldoInsoluto
                    ' Capital igual en cada cuota; el interés, sobre el saldo que queda (desciende).
                    For i = 1 To n
                        capitales(i) = redondear(capital / n, decimales)
                        intereses(i) = redondear(saldo * tasa, decimales)
                        saldo -= capitales(i)
                    Next

                Case Incurrimiento.Personalizado
                    ' El total a pagar escrito (o la cuota escrita por las cuotas); sin ninguno, el
                    ' interés lineal. El interés del total se reparte igual en las cuotas.
                    Dim total As Decimal = prestamoRow.MontoEstimadoAlTermino
                    If total <= capital And prestamoRow.MontoPorPagos > 0 Then total = prestamoRow.MontoPorPagos * n
                    If total <= capital Then total = capital + capital * tasa * n
                    For i = 1 To n
                        capitales(i) = redondear(capital / n, decimales)
                        intereses(i) = redondear((total - capital) / n, decimales)
                    Next

                Case Incurrimiento.CapitalSinTermino
                    ' Sin término: cada cuota es el interés del capital; el capital se paga cuando
                    ' el cliente quiera y no tiene vencimiento.
                    For i = 1 To n
                        intereses(i) = redondear(capital * tasa, decimales)
                    Next

                Case Incurrimiento.CapitalPendiente
                    ' Los intereses de todo el término en la primera cuota; el capital pendiente en
                    ' la última.
                    intereses(1) = redondear(capital * tasa * n, decimales)
                    capitales(n) = capital

                Case Incurrimiento.ChargeBacks, Incurrimiento.Subscripcion, Incurrimiento.Arrendamiento
                    ' Alquiler, subscripción y arrendamiento: sin interés, el monto en cuotas iguales.
                    For i = 1 To n
                        capitales(i) = redondear(capital / n, decimales)
                    Next

                Case Else
                    ' Amortizado (y las fórmulas de pago variable que no están en el menú): cuota
                    ' fija; el interés sobre el saldo y el resto de la cuota a capital.
                    Dim cuota As Decimal
                    If tasa = 0 Then
                        cuota = capital / n
                    Else
                        cuota = CDec(capital * tasa / (1 - Math.Pow(1 + tasa, -n)))
                    End If
                    cuota = redondear(cuota, decimales)
                    For i = 1 To n
                        intereses(i) = redondear(saldo * tasa, decimales)
                        capitales(i) = cuota - intereses(i)
                        saldo -= capitales(i)
                    Next
            End Select

            ' Lo que el redondeo deja de capital va en la última cuota que lleva capital.
            Dim suma As Decimal = 0
            For i = 1 To n
                suma += capitales(i)
            Next
            If suma <> 0 Then
                For i = n To 1 Step -1
                    If capitales(i) <> 0 Then
                        capitales(i) += capital - suma
                        Exit For
                    End If
                Next
            End If

            Dim fechaAnterior As Date = prestamoRow.FechaInicioDeIncurrimiento.Date
            For i = 1 To n
                Dim oCuota As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow
                oCuota.PrestamoID = prestamoRow.PrestamoID
                oCuota.Numero = i
                oCuota.TipoDeCuota = TipoDeCobro.Cuota
                oCuota.FechaInicio = fechaAnterior
                oCuota.Fecha = fechaDeCuota(prestamoRow.FrecuenciaDePagos, prestamoRow.FechaInicioDeIncurrimiento, i, prestamoRow.excluirDiasFestivos)
                oCuota.Principal = capitales(i)
                oCuota.Interes = intereses(i)
                oCuota.Monto = capitales(i) + intereses(i)
                oCuota.Estado = 0
                oCuotas.AddspCuotasRow(oCuota)
                fechaAnterior = oCuota.Fecha
            Next

            Return oCuotas
        End Function

        ''' <summary>
        ''' El impuesto de una cuota: porcentaje (una fracción; 18 se lee como 18 %) sobre la base,
        ''' y nunca menos que montoMinimo cuando hay base.
        ''' </summary>
        Public Function calcularImpuesto(base As Decimal, porcentaje As Decimal, montoMinimo As Decimal, decimales As Integer) As Decimal
            If base <= 0 Or porcentaje <= 0 Then Return 0D
            If porcentaje >= 1 Then porcentaje /= 100D
            Return redondear(Math.Max(base * porcentaje, montoMinimo), decimales)
        End Function

        ''' <summary>La base del impuesto de una cuota: el interés, o toda la cuota donde no hay interés o el impuesto es sobre el pago.</summary>
        Public Function baseDeImpuesto(tipo As tipoDeImpuesto, formula As Integer, capital As Decimal, interes As Decimal) As Decimal
            Select Case tipo
                Case tipoDeImpuesto.CuatroXMil, tipoDeImpuesto.Viaticos
                    Return capital + interes
            End Select
            Select Case formula
                Case Incurrimiento.ChargeBacks, Incurrimiento.Subscripcion, Incurrimiento.Arrendamiento
                    Return capital + interes
            End Select
            Return interes
        End Function

        Public Function redondear(valor As Decimal, decimales As Integer) As Decimal
            Return Math.Round(valor, decimales, MidpointRounding.AwayFromZero)
        End Function
#End Region

#Region "Saldos"
        ''' <summary>
        ''' Los saldos de un préstamo a la fechaDeCorte, de sus cargos (spPagosView) y abonos.
        ''' </summary>
        ''' <param name="hoyEsVencido">True: lo que vence en fechaDeCorte ya está atrasado.</param>
        ''' <param name="incluirCargos">True: moras, gastos, seguros e impuestos entran en los balances.</param>
        ''' <param name="actualizarMontoCobrado">True: pone el total cobrado en MontoCobrado de la fila.</param>
        Public Sub calcularSaldo(prestamoRow As prestamosDS.spPrestamosRow, fechaDeCorte As Date, hoyEsVencido As Boolean, incluirCargos As Boolean, saldosDelPrestamo As Saldos, actualizarMontoCobrado As Boolean)
            Dim oPagos As prestamosDS.spPagosViewDataTable = Nothing
            Dim oAbonos As cobrosDS.spAbonosDataTable = Nothing
            Dim abonado As New Dictionary(Of Long, Decimal)
            Dim capitalCuotas As Decimal = 0, capitalCobrado As Decimal = 0, interesCobrado As Decimal = 0
            Dim capitalIncurrido As Decimal = 0, capitalAtrasado As Decimal = 0, interesAtrasado As Decimal = 0
            Dim cuotasAtrasadasMonto As Decimal = 0, cuotasSaldadas As Integer = 0, cuotasAtrasadas As Integer = 0
            Dim morasCobradas As Decimal = 0, morasVencidas As Decimal = 0, cantidadMoras As Integer = 0
            Dim costosCobrados As Decimal = 0, costosVencidos As Decimal = 0, cantidadCostos As Integer = 0
            Dim segurosCobrados As Decimal = 0, segurosVencidos As Decimal = 0, cantidadSeguros As Integer = 0
            Dim impuestosCobrados As Decimal = 0, impuestosAtrasados As Decimal = 0
            Dim otrosCobrados As Decimal = 0, otrosVencidos As Decimal = 0
            Dim pendienteTotal As Decimal = 0
            Try
                If saldosDelPrestamo Is Nothing Then saldosDelPrestamo = New Saldos()
                oSaldos = saldosDelPrestamo

                oPagos = spPagosViewTA.spPagosViewPrestamoIDNotEstados(prestamoRow.PrestamoID, ProBase.loanDocuments.cargoDesactivado, ProBase.loanDocuments.cargoEliminado)
                oAbonos = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
                For Each oAbono As cobrosDS.spAbonosRow In oAbonos
                    If oAbono.TipoDeMovimiento = TipoDeMovimiento.tipoDeCuota Then
                        If abonado.ContainsKey(oAbono.CuotaID) Then
                            abonado(oAbono.CuotaID) += oAbono.Abono
                        Else
                            abonado(oAbono.CuotaID) = oAbono.Abono
                        End If
                    End If
                Next

                For Each oPago As prestamosDS.spPagosViewRow In oPagos
                    Dim monto As Decimal = oPago.Monto
                    If Not oPago.IsDescuentoNull Then monto -= oPago.Descuento
                    Dim cobrado As Decimal
                    If oPago.Estado = Saldado Then
                        cobrado = monto
                    ElseIf abonado.ContainsKey(oPago.PagoID) Then
                        cobrado = Math.Min(abonado(oPago.PagoID), monto)
                    Else
                        cobrado = 0
                    End If
                    Dim pendiente As Decimal = monto - cobrado
                    Dim vencido As Boolean = oPago.Fecha.Date < fechaDeCorte.Date Or (hoyEsVencido And oPago.Fecha.Date = fechaDeCorte.Date)

                    Select Case oPago.TipoDeCuota
                        Case TipoDeCobro.Cuota
                            ' Un abono paga primero el interés y después el capital.
                            Dim interes As Decimal = monto - oPago.Principal
                            Dim interesPagado As Decimal = Math.Min(cobrado, Math.Max(interes, 0))
                            Dim capitalPagado As Decimal = cobrado - interesPagado
                            capitalCuotas += oPago.Principal
                            capitalCobrado += capitalPagado
                            interesCobrado += interesPagado
                            If oPago.Fecha.Date <= fechaDeCorte.Date Then capitalIncurrido += oPago.Principal
                            If pendiente <= 0 Then
                                cuotasSaldadas += 1
                            ElseIf vencido Then
                                cuotasAtrasadas += 1
                                cuotasAtrasadasMonto += pendiente
                                capitalAtrasado += oPago.Principal - capitalPagado
                                interesAtrasado += interes - interesPagado
                            End If
                        Case TipoDeCobro.Mora
                            morasCobradas += cobrado
                            ' Una mora se debe desde el día en que se carga.
                            If pendiente > 0 And oPago.Fecha.Date <= fechaDeCorte.Date Then
                                morasVencidas += pendiente
                                cantidadMoras += 1
                            End If
                        Case TipoDeCobro.Gasto
                            costosCobrados += cobrado
                            If pendiente > 0 And vencido Then
                                costosVencidos += pendiente
                                cantidadCostos += 1
                            End If
                        Case TipoDeCobro.Seguro
                            segurosCobrados += cobrado
                            If pendiente > 0 And vencido Then
                                segurosVencidos += pendiente
                                cantidadSeguros += 1
                            End If
                        Case TipoDeCobro.Impuestos
                            impuestosCobrados += cobrado
                            If pendiente > 0 And vencido Then impuestosAtrasados += pendiente
                        Case Else
                            otrosCobrados += cobrado
                            If pendiente > 0 And vencido Then otrosVencidos += pendiente
                    End Select

                    If oPago.TipoDeCuota = TipoDeCobro.Cuota Or incluirCargos Then pendienteTotal += pendiente
                Next

                If Not incluirCargos Then
                    morasVencidas = 0 : costosVencidos = 0 : segurosVencidos = 0 : impuestosAtrasados = 0 : otrosVencidos = 0
                End If

                With saldosDelPrestamo
                    .curPrestamoRow = prestamoRow
                    .rCapitalPrestado = If(capitalCuotas > 0, capitalCuotas, prestamoRow.MontoPrestamo)
                    .rCapitalCobrado = capitalCobrado
                    .rInteresCobrado = interesCobrado
                    .rCargosCobrado = costosCobrados + otrosCobrados
                    .rSegurosCobrado = segurosCobrados
                    .rMorasCobradas = morasCobradas
                    .rImpuestoSaldados = impuestosCobrados
                    .cuotasSaldadas = cuotasSaldadas
                    .montoEnPagosAtrasados = cuotasAtrasadasMonto
                    .rCapitalAtrasado = capitalAtrasado
                    .retInteresesAtrasados = interesAtrasado
                    .returnCostosVencidos = costosVencidos + otrosVencidos
                    .returnMorasVencidas = morasVencidas
                    .montoSeguroVencidos = segurosVencidos
                    .rImpuestosAtrasados = impuestosAtrasados
                    .cuotasAtrasadas = cuotasAtrasadas
                    .cantidadDeCostosVencidos = cantidadCostos
                    .cantidadDeMorasVencidas = cantidadMoras
                    .cantidadDeSegurosVencidos = cantidadSeguros
                    .rCapitalIncurrido = capitalIncurrido
                    .rCapitalNoIncurrido = .rCapitalPrestado - capitalIncurrido
                    .rCapitalPendiente = .rCapitalPrestado - capitalCobrado
                    ' Vencido: las cuotas atrasadas y su impuesto; atrasado: además los cargos.
                    .rTotalVencido = cuotasAtrasadasMonto + impuestosAtrasados
                    .totalAtrasado = .rTotalVencido + morasVencidas + costosVencidos + otrosVencidos + segurosVencidos
                    ' Corriente: lo que salda el préstamo hoy, el capital pendiente y lo atrasado que no es capital.
                    .curBalance = .rCapitalPendiente + interesAtrasado + impuestosAtrasados + morasVencidas + costosVencidos + otrosVencidos + segurosVencidos
                    .rTotalCobrado = capitalCobrado + interesCobrado + costosCobrados + otrosCobrados + segurosCobrados + morasCobradas + impuestosCobrados
                    .deudaAlTermino = pendienteTotal
                End With

                If actualizarMontoCobrado AndAlso prestamoRow.MontoCobrado <> saldosDelPrestamo.rTotalCobrado Then
                    prestamoRow.MontoCobrado = saldosDelPrestamo.rTotalCobrado
                End If
            Catch ex As Exception
                Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
                Throw
            End Try
        End Sub
#End Region

    End Class

End Namespace
