Imports System.IO
Imports System.Text
Imports CoreDB
Imports coreTypes

Namespace Global.ProBase

    ''' <summary>Los cobros de los préstamos: cuotas, moras, seguros, gastos, abonos y recibos.</summary>
    Partial Public Class loanDocuments

#Region "Estados de los cargos"
        ''' <summary>Estado de un cargo (spPagosView.Estado): pendiente (no pagado).</summary>
        Public Const cargoPendiente As Short = 0
        ''' <summary>Estado de un cargo saldado (el "Procesado" de la lista de cuotas).</summary>
        Public Const cargoSaldado As Short = 4
        ''' <summary>Estado de un cargo desactivado o anulado: sale de la lista de cuotas.</summary>
        Public Const cargoDesactivado As Short = 5
        ''' <summary>Estado de un cargo eliminado: sale de la lista de cuotas.</summary>
        Public Const cargoEliminado As Short = 8
        ''' <summary>Contador (spIndices) de los números de recibo; los contadores con nombre empiezan en 1001.</summary>
        Public Const indiceDeRecibos As Integer = 1005
#End Region

        Private cobrosMorasTA As New cobrosDSTableAdapters.spMorasTableAdapter
        Private cobrosImpuestosTA As New cobrosDSTableAdapters.spImpuestosTableAdapter
        Private cobrosOtrosCobrosTA As New cobrosDSTableAdapters.spOtrosCobrosTableAdapter

        ''' <summary>La ruta del último estado de préstamos que escribió procesarEstadoDePrestamos.</summary>
        Public rutaEstadoDePrestamos As String = Nothing
        ''' <summary>La ruta del último recibo que escribió imprimirRecibo.</summary>
        Public rutaDeRecibo As String = Nothing

        ''' <summary>Un cargo pendiente del préstamo con lo que un cobro le abona.</summary>
        Public Class cargoDeCobro
            Public PagoID As Long
            Public TipoDeCuota As Short
            Public Tipo As Short
            Public Numero As Integer
            Public Fecha As Date
            Public Monto As Decimal
            Public Descuento As Decimal
            Public Abonado As Decimal
            ''' <summary>Lo que el cobro abona a este cargo.</summary>
            Public AbonoPlaneado As Decimal
            ''' <summary>El descuento que el cobro le añade (sólo a las moras).</summary>
            Public DescuentoPlaneado As Decimal

            Public ReadOnly Property Pendiente As Decimal
                Get
                    Return Math.Max(0D, Monto - Descuento - Abonado)
                End Get
            End Property

            ''' <summary>Queda saldado si el abono y el descuento cubren lo pendiente.</summary>
            Public ReadOnly Property quedaSaldado As Boolean
                Get
                    Return AbonoPlaneado + DescuentoPlaneado >= Pendiente
                End Get
            End Property

            Public ReadOnly Property esMora As Boolean
                Get
                    Return TipoDeCuota = TipoDeCobro.Mora
                End Get
            End Property
        End Class

#Region "Cargos pendientes y distribución de un cobro"
        ''' <summary>
        ''' El orden en que un cobro paga los cargos vencidos (y los que vencen un mismo día): moras, seguros, gastos y costos, y después las
        ''' cuotas (con los impuestos y otros cobros de cada una), de la más vieja a la más nueva.
        ''' </summary>
        Public Shared Function grupoDeCobro(cargo As cargoDeCobro) As Integer
            Select Case cargo.TipoDeCuota
                Case TipoDeCobro.Mora
                    Return 0
                Case TipoDeCobro.Seguro
                    Return 1
                Case TipoDeCobro.Gasto
                    Return 2
                Case TipoDeCobro.Impuestos
                    If cargo.Tipo = tipoDeImpuesto.ImpuestoSobreMora Then Return 0
                    If cargo.Tipo = tipoDeImpuesto.ImpuestoSobreSeguro Then Return 1
                    If cargo.Numero = 0 Then Return 2
                    Return 3
                Case Else
                    Return 3
            End Select
        End Function

        ''' <summary>Dentro de una cuota: primero sus impuestos, luego otros cobros, luego la cuota.</summary>
        Private Shared Function ordenDentroDeCuota(cargo As cargoDeCobro) As Integer
            Select Case cargo.TipoDeCuota
                Case TipoDeCobro.Impuestos
                    Return 0
                Case TipoDeCobro.OtroCobro
                    Return 1
                Case Else
                    Return 2
            End Select
        End Function

        ''' <summary>Pone los cargos en el orden en que se cobran: primero lo vencido a esa fecha, después lo que vence más tarde, por su vencimiento.</summary>
        Public Shared Function ordenarCargos(cargos As IEnumerable(Of cargoDeCobro), hoy As Date) As List(Of cargoDeCobro)
            Return cargos.OrderBy(Function(c) If(c.Fecha.Date <= hoy.Date, Date.MinValue, c.Fecha.Date)) _
                         .ThenBy(Function(c) grupoDeCobro(c)) _
                         .ThenBy(Function(c) If(grupoDeCobro(c) = 3, c.Numero, 0)) _
                         .ThenBy(Function(c) If(grupoDeCobro(c) = 3, ordenDentroDeCuota(c), 0)) _
                         .ThenBy(Function(c) c.Fecha) _
                         .ThenBy(Function(c) c.Numero) _
                         .ThenBy(Function(c) c.PagoID).ToList()
        End Function

        ''' <summary>
        ''' Los cargos del préstamo que falta por pagar (ni saldados, ni desactivados, ni
        ''' eliminados), con lo ya abonado a cada uno, en el orden en que se cobran.
        ''' </summary>
        Public Function cargosPendientes(prestamoID As String) As List(Of cargoDeCobro)
            Dim oCargos As New List(Of cargoDeCobro)
            Dim oAbonado As New Dictionary(Of Long, Decimal)
            For Each oAbono As cobrosDS.spAbonosRow In spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoID)
                If oAbonado.ContainsKey(oAbono.CuotaID) Then
                    oAbonado(oAbono.CuotaID) += oAbono.Abono
                Else
                    oAbonado(oAbono.CuotaID) = oAbono.Abono
                End If
            Next
            For Each oPago As prestamosDS.spPagosViewRow In spPagosViewTA.spPagosViewPrestamoIDNotEstados(prestamoID, cargoDesactivado, cargoEliminado)
                If oPago.Estado = cargoSaldado Then Continue For
                Dim oCargo As New cargoDeCobro With {
                    .PagoID = oPago.PagoID, .TipoDeCuota = oPago.TipoDeCuota, .Tipo = oPago.Tipo, .Numero = oPago.Numero,
                    .Fecha = oPago.Fecha, .Monto = oPago.Monto, .Descuento = If(oPago.IsDescuentoNull, 0D, oPago.Descuento),
                    .Abonado = If(oAbonado.ContainsKey(oPago.PagoID), oAbonado(oPago.PagoID), 0D)}
                If oCargo.Pendiente > 0 Then oCargos.Add(oCargo)
            Next
            Return ordenarCargos(oCargos, currentDate)
        End Function

        ''' <summary>
        ''' Reparte un descuento entre las moras pendientes, de la más vieja a la más nueva.
        ''' Devuelve lo que sobra del descuento (más que las moras pendientes).
        ''' </summary>
        Public Shared Function distribuirDescuentoEnMoras(cargos As List(Of cargoDeCobro), descuento As Decimal) As Decimal
            Dim restante As Decimal = descuento
            For Each oCargo In cargos
                If restante <= 0 Then Exit For
                If Not oCargo.esMora Then Continue For
                oCargo.DescuentoPlaneado = Math.Min(restante, oCargo.Pendiente)
                restante -= oCargo.DescuentoPlaneado
            Next
            Return restante
        End Function

        ''' <summary>
        ''' Reparte el monto de un cobro entre los cargos en su orden (ordenarCargos): cada cargo
        ''' recibe lo que le falta hasta que el monto se acaba; el último puede quedar abonado en
        ''' parte. Devuelve el sobrante (lo que excede la deuda).
        ''' </summary>
        Public Shared Function distribuirCobro(cargos As List(Of cargoDeCobro), monto As Decimal) As Decimal
            Dim restante As Decimal = monto
            For Each oCargo In cargos
                If restante <= 0 Then Exit For
                Dim falta As Decimal = oCargo.Pendiente - oCargo.DescuentoPlaneado
                If falta <= 0 Then Continue For
                oCargo.AbonoPlaneado = Math.Min(restante, falta)
                restante -= oCargo.AbonoPlaneado
            Next
            Return restante
        End Function

        ''' <summary>El tipo de abono con que se anota lo abonado a un cargo (lo que consultan las listas de abonos).</summary>
        Public Shared Function tipoDeAbono(cargo As cargoDeCobro) As Short
            Select Case cargo.TipoDeCuota
                Case TipoDeCobro.Cuota
                    Return If(cargo.quedaSaldado, CShort(TipoDeCobro.Cuota), CShort(TipoDeCobro.abonoDeCuotas))
                Case Else
                    Return cargo.TipoDeCuota
            End Select
        End Function

        ''' <summary>
        ''' Registra un cobro: reparte el descuento entre las moras y el monto entre los cargos
        ''' pendientes, emite un recibo (spRecibos), anota un abono por cargo (spAbonos), salda los
        ''' cargos cubiertos y pone al día los balances del préstamo. Devuelve el número de recibo.
        ''' Rechaza un monto cero o negativo, un monto mayor que la deuda y un descuento mayor que
        ''' las moras pendientes.
        ''' </summary>
        Public Function registrarCobro(prestamoRow As prestamosDS.spPrestamosRow, monto As Decimal, descuentoEnMoras As Decimal,
                                       empleadoID As Integer, fecha As Date) As String
            If monto <= 0 Then Throw New ArgumentException("El monto a cobrar debe ser mayor que cero.")
            If descuentoEnMoras < 0 Then Throw New ArgumentException("El descuento no puede ser negativo.")
            Dim oCargos As List(Of cargoDeCobro) = cargosPendientes(prestamoRow.PrestamoID)
            If oCargos.Count = 0 Then Throw New InvalidOperationException("El préstamo " & prestamoRow.PrestamoID & " no tiene cargos pendientes.")
            If distribuirDescuentoEnMoras(oCargos, descuentoEnMoras) > 0 Then
                Throw New ArgumentException("El descuento excede las moras pendientes (" & FormatCurrency(oCargos.Where(Function(c) c.esMora).Sum(Function(c) c.Pendiente)) & ").")
            End If
            Dim sobrante As Decimal = distribuirCobro(oCargos, monto)
            If sobrante > 0 Then
                Throw New ArgumentException("El monto excede la deuda pendiente del préstamo (" & FormatCurrency(monto - sobrante) & ").")
            End If

            Dim reciboID As String = aplicarCargos(prestamoRow, oCargos, monto, empleadoID, fecha)
            ActualizarPrestamoBalances(prestamoRow, fecha, Nothing, True)
            Return reciboID
        End Function

        ''' <summary>El próximo número de recibo: la oficina y un contador de la empresa ("001-000000123").</summary>
        Public Function siguienteRecibo(oficinaID As Integer) As String
            Return Format(oficinaID, "000") & "-" & Format(spIndicesTA.spIndiceSiguiente(indiceDeRecibos), "000000000")
        End Function
#End Region

#Region "Tablas de cargos"
        ''' <summary>Las seis tablas de cargos del préstamo (cuotas, moras, impuestos, costos, seguros y otros cobros).</summary>
        Private Function tablasDeCargos(prestamoID As String) As DataTable()
            Return New DataTable() {spCuotasTA.spCuotasPrestamoID(prestamoID), cobrosMorasTA.spMorasPrestamoID(prestamoID),
                                    cobrosImpuestosTA.spImpuestosPrestamoID(prestamoID), spCostosLegalesTA.spCostosLegalesPrestamoID(prestamoID),
                                    spSegurosPagosTA.spSegurosPagosPrestamoID(prestamoID), cobrosOtrosCobrosTA.spOtrosCobrosPrestamoID(prestamoID)}
        End Function

        ''' <summary>El cargo de ese ID en cualquiera de las tablas (los IDs salen de una misma secuencia).</summary>
        Private Function buscarCargo(tablas() As DataTable, pagoID As Long) As DataRow
            For Each oTabla In tablas
                Dim oFila As DataRow = oTabla.Rows.Find(pagoID)
                If oFila IsNot Nothing Then Return oFila
            Next
            Return Nothing
        End Function

        Private Sub guardarTablasDeCargos(tablas() As DataTable)
            spCuotasTA.Update(CType(tablas(0), prestamosDS.spCuotasDataTable))
            cobrosMorasTA.Update(CType(tablas(1), cobrosDS.spMorasDataTable))
            cobrosImpuestosTA.Update(CType(tablas(2), cobrosDS.spImpuestosDataTable))
            spCostosLegalesTA.Update(CType(tablas(3), cobrosDS.spCostosLegalesDataTable))
            spSegurosPagosTA.Update(CType(tablas(4), segurosDS.spSegurosPagosDataTable))
            cobrosOtrosCobrosTA.Update(CType(tablas(5), cobrosDS.spOtrosCobrosDataTable))
        End Sub

        ''' <summary>Pone un estado a un cargo (por su PagoID) y lo guarda; devuelve el préstamo del cargo.</summary>
        Private Function cambiarEstadoDeCargo(pagoID As Long, estado As Short) As String
            Dim prestamoID As String = spAbonosTA.spPagoIDPrestamoID(pagoID)
            If prestamoID Is Nothing Then Throw New ArgumentException("No existe el cargo " & pagoID & ".")
            Dim oTablas() As DataTable = tablasDeCargos(prestamoID)
            Dim oFila As DataRow = buscarCargo(oTablas, pagoID)
            oFila("Estado") = estado
            If estado <> cargoSaldado Then
                oFila("FechaSaldada") = DBNull.Value
                oFila("Recibo") = DBNull.Value
            End If
            guardarTablasDeCargos(oTablas)
            Return prestamoID
        End Function

        Private Function prestamoDe(prestamoID As String) As prestamosDS.spPrestamosRow
            Return spPrestamosTA.spPrestamoID(prestamoID).FirstOrDefault()
        End Function
#End Region

#Region "Anular, eliminar y rectificar cargos y pagos"
        ''' <summary>Anula los pagos de una cuota: reversa sus abonos y la deja pendiente otra vez.</summary>
        Public Sub eliminarPago(pagoID As String, empleadoID As Integer)
            Dim id As Long = CLng(pagoID)
            spAbonosTA.spAbonosUpdateEstadoCuotaID(estados.reversed, id, estados.vigente)
            Dim prestamoID As String = cambiarEstadoDeCargo(id, cargoPendiente)
            guardarAnotaciones("Se anularon los pagos del cargo " & pagoID & ".", prestamoID, 0, 0, currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, empleadoID, True)
            ActualizarPrestamoBalances(prestamoDe(prestamoID), currentTime, Nothing, False)
        End Sub

        ''' <summary>Elimina un gasto o cargo: reversa sus abonos y lo saca de las cuotas (estado eliminado).</summary>
        Public Sub eliminarCosto(pagoID As String, empleadoID As Integer)
            If Not CBool(downloadParametro(Parametros.permitirEliminarGastos, True)) Then
                Throw New InvalidOperationException("La empresa no permite eliminar gastos o cargos.")
            End If
            Dim id As Long = CLng(pagoID)
            spAbonosTA.spAbonosUpdateEstadoCuotaID(estados.reversed, id, estados.vigente)
            Dim prestamoID As String = cambiarEstadoDeCargo(id, cargoEliminado)
            guardarAnotaciones("Se eliminó el gasto/cargo " & pagoID & ".", prestamoID, 0, 0, currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, empleadoID, True)
            ActualizarPrestamoBalances(prestamoDe(prestamoID), currentTime, Nothing, False)
        End Sub

        ''' <summary>Desactiva un gasto o cargo: deja de cobrarse; lo abonado se conserva.</summary>
        Public Sub desactivarCosto(pagoID As String, empleadoID As Integer)
            Dim prestamoID As String = cambiarEstadoDeCargo(CLng(pagoID), cargoDesactivado)
            guardarAnotaciones("Se desactivó el gasto/cargo " & pagoID & ".", prestamoID, 0, 0, currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, empleadoID, True)
            ActualizarPrestamoBalances(prestamoDe(prestamoID), currentTime, Nothing, False)
        End Sub

        ''' <summary>
        ''' Pone el estado de un cargo de acuerdo con sus abonos vigentes: saldado si cubren el
        ''' monto (menos el descuento), pendiente si no.
        ''' </summary>
        Public Sub RectificarPago(pagoID As String)
            Dim id As Long = CLng(pagoID)
            Dim prestamoID As String = spAbonosTA.spPagoIDPrestamoID(id)
            If prestamoID Is Nothing Then Throw New ArgumentException("No existe el cargo " & pagoID & ".")
            Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosCuotaIDEstado(id, estados.vigente)
            Dim abonado As Decimal = oAbonos.Sum(Function(a) a.Abono)
            Dim oTablas() As DataTable = tablasDeCargos(prestamoID)
            Dim oFila As DataRow = buscarCargo(oTablas, id)
            Dim monto As Decimal = CDec(oFila(If(oFila.Table.Columns.Contains("Costo"), "Costo", "Monto")))
            Dim descuento As Decimal = If(IsDBNull(oFila("Descuento")), 0D, CDec(oFila("Descuento")))
            If abonado + descuento >= monto And monto > 0 Then
                oFila("Estado") = cargoSaldado
                oFila("FechaSaldada") = If(oAbonos.Count > 0, oAbonos(oAbonos.Count - 1).FechaTransaccion, currentTime)
                If oAbonos.Count > 0 Then oFila("Recibo") = oAbonos(oAbonos.Count - 1).Recibo
            ElseIf CShort(oFila("Estado")) = cargoSaldado Then
                oFila("Estado") = cargoPendiente
                oFila("FechaSaldada") = DBNull.Value
                oFila("Recibo") = DBNull.Value
            End If
            guardarTablasDeCargos(oTablas)
            ActualizarPrestamoBalances(prestamoDe(prestamoID), currentTime, Nothing, False)
        End Sub

        ''' <summary>
        ''' Reacredita lo pagado a una cuota: reversa sus abonos, la deja pendiente y aplica lo
        ''' que tenía abonado a los demás cargos pendientes del préstamo con un recibo nuevo.
        ''' </summary>
        Public Sub reacreditarCuota(pagoID As String, prestamoRow As prestamosDS.spPrestamosRow, empleadoID As Integer, estatus As String)
            Dim id As Long = CLng(pagoID)
            Dim abonado As Decimal = spAbonosTA.spAbonosCuotaIDEstado(id, estados.vigente).Sum(Function(a) a.Abono)
            If abonado <= 0 Then Throw New InvalidOperationException("La cuota " & pagoID & " no tiene pagos que reacreditar.")
            spAbonosTA.spAbonosUpdateEstadoCuotaID(estados.reversed, id, estados.vigente)
            cambiarEstadoDeCargo(id, cargoPendiente)
            ' Lo abonado va a los otros cargos: la cuota reacreditada se deja fuera del reparto.
            Dim oCargos As List(Of cargoDeCobro) = cargosPendientes(prestamoRow.PrestamoID).Where(Function(c) c.PagoID <> id).ToList()
            Dim aplicable As Decimal = Math.Min(abonado, oCargos.Sum(Function(c) c.Pendiente))
            Dim reciboID As String = Nothing
            If aplicable > 0 Then
                distribuirCobro(oCargos, aplicable)
                reciboID = aplicarCargos(prestamoRow, oCargos, aplicable, empleadoID, currentTime)
            End If
            guardarAnotaciones("Se reacreditaron " & FormatCurrency(abonado) & " de la cuota " & pagoID &
                               If(reciboID Is Nothing, ".", " con el recibo " & reciboID & ".") &
                               If(String.IsNullOrEmpty(estatus), "", " " & estatus), prestamoRow.PrestamoID, 0, prestamoRow.ClienteID,
                               currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, empleadoID, True)
            ActualizarPrestamoBalances(prestamoRow, currentTime, Nothing, False)
        End Sub

        ''' <summary>
        ''' Escribe un cobro ya repartido (AbonoPlaneado y DescuentoPlaneado de cada cargo): su
        ''' recibo, un abono por cargo, y el descuento y el estado de cada cargo. Devuelve el recibo.
        ''' </summary>
        Private Function aplicarCargos(prestamoRow As prestamosDS.spPrestamosRow, oCargos As List(Of cargoDeCobro), monto As Decimal,
                                       empleadoID As Integer, fecha As Date) As String
            Dim reciboID As String = siguienteRecibo(prestamoRow.OficinaID)
            Dim oRecibos As New cobrosDS.spRecibosDataTable
            Dim oRecibo As cobrosDS.spRecibosRow = oRecibos.NewspRecibosRow
            oRecibo.ReciboID = reciboID
            oRecibo.PrestamoID = prestamoRow.PrestamoID
            oRecibo.OficinaID = prestamoRow.OficinaID
            oRecibo.EmpleadoID = empleadoID
            oRecibo.Fecha = fecha
            oRecibo.Monto = monto
            oRecibo.Estado = 1
            oRecibos.AddspRecibosRow(oRecibo)
            spRecibosTA.Update(oRecibo)

            Dim oAbonos As New cobrosDS.spAbonosDataTable
            Dim oTablas() As DataTable = tablasDeCargos(prestamoRow.PrestamoID)
            For Each oCargo In oCargos.Where(Function(c) c.AbonoPlaneado > 0 Or c.DescuentoPlaneado > 0)
                If oCargo.AbonoPlaneado > 0 Then
                    Dim oAbono As cobrosDS.spAbonosRow = oAbonos.NewspAbonosRow
                    oAbono.CuotaID = oCargo.PagoID
                    oAbono.Abono = oCargo.AbonoPlaneado
                    oAbono.Estado = estados.vigente
                    oAbono.PrestamoID = prestamoRow.PrestamoID
                    oAbono.TipoDeAbono = tipoDeAbono(oCargo)
                    oAbono.TipoDeMovimiento = TipoDeMovimiento.tipoDeCuota
                    oAbono.FechaTransaccion = fecha
                    oAbono.Recibo = reciboID
                    oAbono.EmpleadoID = empleadoID
                    oAbonos.AddspAbonosRow(oAbono)
                End If
                Dim oFila As DataRow = buscarCargo(oTablas, oCargo.PagoID)
                If oFila Is Nothing Then Continue For
                If oCargo.DescuentoPlaneado > 0 Then oFila("Descuento") = oCargo.Descuento + oCargo.DescuentoPlaneado
                If oCargo.quedaSaldado Then
                    oFila("Estado") = cargoSaldado
                    oFila("FechaSaldada") = fecha
                    oFila("Recibo") = reciboID
                End If
            Next
            spAbonosTA.Update(oAbonos)
            guardarTablasDeCargos(oTablas)
            Return reciboID
        End Function

        ''' <summary>Anula la cuota de seguro (por su ID o, sin él, por el número de cuota) si no está pagada.</summary>
        Public Sub anularCuotaDeSeguro(prestamoID As String, cuotaNumero As Short, seguroPagoID As Long)
            Dim oPagos As segurosDS.spSegurosPagosDataTable = spSegurosPagosTA.spSegurosPagosPrestamoID(prestamoID)
            Dim oPago As segurosDS.spSegurosPagosRow = If(seguroPagoID > 0, oPagos.FindBySeguroPagoID(seguroPagoID),
                                                          oPagos.FirstOrDefault(Function(p) p.Numero = cuotaNumero And p.Estado = cargoPendiente))
            If oPago Is Nothing Then Throw New ArgumentException("El préstamo " & prestamoID & " no tiene la cuota de seguro " & cuotaNumero & ".")
            If oPago.Estado = cargoSaldado Then Throw New InvalidOperationException("La cuota de seguro " & oPago.Numero & " ya está pagada y no se puede anular.")
            oPago.Estado = cargoDesactivado
            spSegurosPagosTA.Update(oPago)
            ActualizarPrestamoBalances(prestamoDe(prestamoID), currentTime, Nothing, False)
        End Sub

        ''' <summary>Anula las cuotas de seguro no pagadas del préstamo y desactiva sus seguros.</summary>
        Public Sub eliminarSegurosActivos(prestamoID As String)
            Dim oPagos As segurosDS.spSegurosPagosDataTable = spSegurosPagosTA.spSegurosPagosPrestamoID(prestamoID)
            For Each oPago In oPagos
                If oPago.Estado = cargoPendiente Then oPago.Estado = cargoDesactivado
            Next
            spSegurosPagosTA.Update(oPagos)
            Dim oSeguros As segurosDS.spSegurosDataTable = spSegurosTA.spSegurosPrestamoID(prestamoID)
            For Each oSeguro In oSeguros
                oSeguro.Estado = 0
            Next
            spSegurosTA.Update(oSeguros)
            ActualizarPrestamoBalances(prestamoDe(prestamoID), currentTime, Nothing, False)
        End Sub

        ''' <summary>Desactiva todos los cargos pendientes del préstamo (al saldarlo, refinanciarlo o retirarlo).</summary>
        Public Sub desactivarPendientes(prestamoID As String)
            Dim oTablas() As DataTable = tablasDeCargos(prestamoID)
            For Each oTabla In oTablas
                For Each oFila As DataRow In oTabla.Rows
                    If CShort(oFila("Estado")) = cargoPendiente Then oFila("Estado") = cargoDesactivado
                Next
            Next
            guardarTablasDeCargos(oTablas)
        End Sub
#End Region

#Region "Gastos legales"
        ''' <summary>Carga un gasto legal al préstamo (spCostosLegales) con su fecha y tipo de gasto.</summary>
        Public Sub costosLegales(prestamoID As String, monto As Decimal, fecha As Date, tipoDeGasto As Byte)
            If monto <= 0 Then Throw New ArgumentException("El costo debe ser mayor que cero.")
            Dim oCostos As New cobrosDS.spCostosLegalesDataTable
            Dim oCosto As cobrosDS.spCostosLegalesRow = oCostos.NewspCostosLegalesRow
            oCosto.PrestamoID = prestamoID
            oCosto.TipoDeCosto = tipoDeGasto
            oCosto.Costo = monto
            oCosto.Numero = 0
            oCosto.TipoDeCuota = TipoDeCobro.Gasto
            oCosto.Fecha = If(fecha = Date.MinValue, currentDate, fecha)
            oCosto.Estado = cargoPendiente
            oCosto.EmpleadoID = Config.curConf.curEmpleadoID
            oCostos.AddspCostosLegalesRow(oCosto)
            spCostosLegalesTA.Update(oCosto)
            Dim oPrestamo As prestamosDS.spPrestamosRow = prestamoDe(prestamoID)
            If oPrestamo IsNot Nothing Then ActualizarPrestamoBalances(oPrestamo, currentTime, Nothing, False)
        End Sub

        ''' <summary>
        ''' Confirma el embargo del préstamo: carga su costo como gasto legal, pone el préstamo en
        ''' estado embargado y lo anota.
        ''' </summary>
        Public Sub confirmarEmbargo(prestamoRow As prestamosDS.spPrestamosRow, fecha As Date, costo As Decimal, empleadoID As Integer)
            If fecha = Date.MinValue Then fecha = currentDate
            If costo > 0 Then costosLegales(prestamoRow.PrestamoID, costo, fecha, 0)
            prestamoRow.Estado = estadoDePrestamo.embargado
            prestamoRow.EstadoModificado = fecha
            guardarPrestamoAlDia(prestamoRow)
            guardarAnotaciones("Embargo confirmado el " & fecha.ToShortDateString & " con un costo de " & FormatCurrency(costo) & ".",
                               prestamoRow.PrestamoID, 0, prestamoRow.ClienteID, currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, empleadoID, True)
        End Sub
#End Region

#Region "Moras"
        ''' <summary>Los días de gracia del préstamo antes de cobrar mora (FrecuenciaMoratoria).</summary>
        Private Function diasDeGracia(prestamoRow As prestamosDS.spPrestamosRow) As Integer
            Return Math.Max(0, prestamoRow.FrecuenciaMoratoria)
        End Function

        ''' <summary>El por ciento mensual de mora del préstamo; sin él, el parámetro cargoPorMora.</summary>
        Public Function porcentajeDeMora(prestamoRow As prestamosDS.spPrestamosRow) As Decimal
            If prestamoRow.PorcentajeMoratorio > 0 Then Return prestamoRow.PorcentajeMoratorio
            Return CDec(downloadParametro(Parametros.cargoPorMora, 10D))
        End Function

        ''' <summary>
        ''' La mora de una cuota atrasada: el por ciento mensual (porcentajeDeMora) de lo que falta
        ''' por pagar de la cuota, por cada mes (30 días) de atraso pasados los días de gracia; o
        ''' PorcionMoratoriaPorCuota por mes cuando el préstamo la fija.
        ''' </summary>
        Public Function calcularMoraDeCuota(prestamoRow As prestamosDS.spPrestamosRow, pendienteDeCuota As Decimal, vencimiento As Date, fecha As Date) As Decimal
            Dim diasDeAtraso As Integer = CInt((fecha.Date - vencimiento.Date).TotalDays) - diasDeGracia(prestamoRow)
            If diasDeAtraso <= 0 Or pendienteDeCuota <= 0 Then Return 0D
            Dim porMes As Decimal
            If prestamoRow.PorcionMoratoriaPorCuota > 0 Then
                porMes = prestamoRow.PorcionMoratoriaPorCuota
            Else
                porMes = pendienteDeCuota * porcentajeDeMora(prestamoRow) / 100D
            End If
            Return Math.Round(porMes * diasDeAtraso / 30D, Config.curConf.decimalPlaces)
        End Function

        ''' <summary>Calcula de nuevo, a la fecha de hoy, las moras de las cuotas atrasadas del préstamo.</summary>
        Public Sub recalcularMora(prestamoRow As prestamosDS.spPrestamosRow)
            recalcularMora(prestamoRow, currentDate)
        End Sub

        ''' <summary>
        ''' Calcula las moras a esa fecha: una mora por cuota atrasada (spMoras, CuotaID = la
        ''' cuota), que crece mientras la cuota siga sin pagar; la mora de una cuota ya pagada o
        ''' de una mora ya saldada no cambia.
        ''' </summary>
        Public Sub recalcularMora(prestamoRow As prestamosDS.spPrestamosRow, fecha As Date)
            Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            Dim oMoras As cobrosDS.spMorasDataTable = cobrosMorasTA.spMorasPrestamoID(prestamoRow.PrestamoID)
            Dim oAbonado As New Dictionary(Of Long, Decimal)
            For Each oAbono In spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
                oAbonado(oAbono.CuotaID) = If(oAbonado.ContainsKey(oAbono.CuotaID), oAbonado(oAbono.CuotaID), 0D) + oAbono.Abono
            Next
            For Each oCuota In oCuotas
                If oCuota.Estado <> cargoPendiente Then Continue For
                Dim pendiente As Decimal = oCuota.Monto - If(oCuota.IsDescuentoNull, 0D, oCuota.Descuento) -
                                           If(oAbonado.ContainsKey(oCuota.CuotaID), oAbonado(oCuota.CuotaID), 0D)
                Dim mora As Decimal = calcularMoraDeCuota(prestamoRow, pendiente, oCuota.Fecha, fecha)
                Dim oMora As cobrosDS.spMorasRow = oMoras.FirstOrDefault(Function(m) m.CuotaID = oCuota.CuotaID And m.Estado <> cargoEliminado And m.Estado <> cargoDesactivado)
                If oMora Is Nothing Then
                    If mora <= 0 Then Continue For
                    oMora = oMoras.NewspMorasRow
                    oMora.PrestamoID = prestamoRow.PrestamoID
                    oMora.CuotaID = oCuota.CuotaID
                    oMora.Numero = oCuota.Numero
                    oMora.TipoDeCuota = TipoDeCobro.Mora
                    oMora.Estado = cargoPendiente
                    oMora.Monto = mora
                    oMora.Fecha = fecha
                    oMoras.AddspMorasRow(oMora)
                ElseIf oMora.Estado = cargoPendiente And mora > oMora.Monto Then
                    oMora.Monto = mora
                    oMora.Fecha = fecha
                End If
            Next
            cobrosMorasTA.Update(oMoras)
        End Sub

        ''' <summary>
        ''' El descuento moratorio que ese cargo puede dar en el préstamo: todas las moras
        ''' pendientes si tiene la función de descuentos, ninguno si no.
        ''' </summary>
        Public Function descuentosEnMoras(prestamoRow As prestamosDS.spPrestamosRow, cargo As Integer) As loanBase.loanManager.DescuentosMoratorios
            Dim oDescuento As New loanBase.loanManager.DescuentosMoratorios
            For Each oCargo In cargosPendientes(prestamoRow.PrestamoID).Where(Function(c) c.esMora)
                oDescuento.morasPendientes += oCargo.Pendiente
                oDescuento.cantidadDeMoras += 1
            Next
            If estaAutorizado(Funciones.Asignar_Descuentos_a_Cuotas, cargo) Then oDescuento.descuentoMoratorioMaximo = oDescuento.morasPendientes
            Return oDescuento
        End Function
#End Region

        ''' <summary>Descuenta ese monto de las moras pendientes del préstamo, en su orden de cobro, y lo guarda.</summary>
        Public Sub aplicarDescuentoEnMoras(prestamoRow As prestamosDS.spPrestamosRow, descuento As Decimal)
            Dim oCargos As List(Of cargoDeCobro) = cargosPendientes(prestamoRow.PrestamoID)
            If descuento <= 0 Then Throw New ArgumentException("El descuento debe ser mayor que cero.")
            If distribuirDescuentoEnMoras(oCargos, descuento) > 0 Then Throw New ArgumentException("El descuento excede las moras pendientes.")
            Dim oMoras As cobrosDS.spMorasDataTable = cobrosMorasTA.spMorasPrestamoID(prestamoRow.PrestamoID)
            For Each oCargo In oCargos.Where(Function(c) c.DescuentoPlaneado > 0)
                Dim oFila As cobrosDS.spMorasRow = oMoras.FindByMoraID(oCargo.PagoID)
                oFila.Descuento += oCargo.DescuentoPlaneado
                If oCargo.quedaSaldado Then
                    oFila.Estado = cargoSaldado
                    oFila.FechaSaldada = Now
                End If
            Next
            cobrosMorasTA.Update(oMoras)
        End Sub

#Region "Cuotas del préstamo"
        ''' <summary>El vencimiento de la cuota número numero contando desde inicio con esa frecuencia (loanManager.fechaDeCuota).</summary>
        Public Function fechaDeVencimientoCuota(inicio As Date, frecuencia As Integer, numero As Integer) As Date
            Return oLoans.fechaDeCuota(frecuencia, inicio, numero, False)
        End Function

        ''' <summary>Un día en que no se cobra: domingo o día festivo de la empresa (loanManager.diasFestivos).</summary>
        Public Function esDiaFestivo(fecha As Date) As Boolean
            Return oLoans.proximoDiaHabil(fecha.Date) <> fecha.Date
        End Function

        Public Function proximoDiaHabil(fecha As Date) As Date
            Return oLoans.proximoDiaHabil(fecha)
        End Function

        ''' <summary>Las cuotas calculadas del préstamo con su fórmula (loanManager.calcularCuotas), sin guardar.</summary>
        Public Function calcularCuotas(prestamoRow As prestamosDS.spPrestamosRow) As prestamosDS.spCuotasDataTable
            Return oLoans.calcularCuotas(prestamoRow, CBool(downloadParametro(Parametros.roundMesesA30Dias, False)), Config.curConf.decimalPlaces)
        End Function

        ''' <summary>
        ''' Escribe en spCuotas las cuotas calculadas del préstamo (calcularCuotas) y los impuestos
        ''' de cada una (spImpuestoPrestamos). Si el préstamo ya tiene cuotas, sólo las reemplaza
        ''' cuando reemplazar es True y ninguna tiene abonos.
        ''' </summary>
        Public Sub createCuotas(prestamoRow As prestamosDS.spPrestamosRow, reemplazar As Boolean)
            Dim oExistentes As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            If oExistentes.Count > 0 Then
                If Not reemplazar Then Exit Sub
                If spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID).Count > 0 Then
                    Throw New InvalidOperationException("El préstamo " & prestamoRow.PrestamoID & " ya tiene pagos: sus cuotas no se pueden crear de nuevo.")
                End If
                For Each oCuota In oExistentes.ToList()
                    oCuota.Delete()
                Next
                spCuotasTA.Update(oExistentes)
                Dim oViejos As cobrosDS.spImpuestosDataTable = cobrosImpuestosTA.spImpuestosPrestamoID(prestamoRow.PrestamoID)
                For Each oImpuesto In oViejos.ToList()
                    If oImpuesto.TipoDeCuota = TipoDeCobro.Impuestos And oImpuesto.Numero > 0 Then oImpuesto.Delete()
                Next
                cobrosImpuestosTA.Update(oViejos)
            End If
            spCuotasTA.Update(calcularCuotas(prestamoRow))

            ' Los impuestos sobre los intereses necesitan el ID de cada cuota, que da la base de datos.
            Dim oImpuestoPrestamo As prestamosDS.spImpuestoPrestamosRow = spImpuestoPrestamosTA.spImpuestoPID(prestamoRow.PrestamoID).FirstOrDefault()
            If oImpuestoPrestamo Is Nothing OrElse oImpuestoPrestamo.ImpuestoPorcentaje <= 0 Then Exit Sub
            Dim oImpuestos As New cobrosDS.spImpuestosDataTable
            For Each oCuota In spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
                Dim monto As Decimal = oLoans.calcularImpuesto(oLoans.baseDeImpuesto(CType(oImpuestoPrestamo.TipoDeImpuesto, tipoDeImpuesto), prestamoRow.Incurrimiento, oCuota.Principal, oCuota.Interes),
                                                               oImpuestoPrestamo.ImpuestoPorcentaje, oImpuestoPrestamo.MontoMinimo, Config.curConf.decimalPlaces)
                If monto <= 0 Then Continue For
                Dim oImpuesto As cobrosDS.spImpuestosRow = oImpuestos.NewspImpuestosRow
                oImpuesto.PrestamoID = prestamoRow.PrestamoID
                oImpuesto.CuotaID = oCuota.CuotaID
                oImpuesto.Numero = oCuota.Numero
                oImpuesto.TipoDeCuota = TipoDeCobro.Impuestos
                oImpuesto.Tipo = oImpuestoPrestamo.TipoDeImpuesto
                oImpuesto.Fecha = oCuota.Fecha
                oImpuesto.Monto = monto
                oImpuesto.Estado = cargoPendiente
                oImpuestos.AddspImpuestosRow(oImpuesto)
            Next
            cobrosImpuestosTA.Update(oImpuestos)
        End Sub

        ''' <summary>
        ''' Crea las cuotas del seguro (spSegurosPagos): su costo repartido en sus cuotas (o en las
        ''' del préstamo), que vencen con las cuotas del préstamo desde la cuota desdeCuota. Con
        ''' reemplazar, antes quita las cuotas de ese seguro que no tengan abonos.
        ''' </summary>
        Public Sub ProcesarCuotasDeSeguros(seguroRow As segurosDS.spSegurosRow, fechaInicio As Date, reemplazar As Boolean,
                                           desdeCuota As Integer, excluirFestivos As Boolean)
            Dim oPrestamo As prestamosDS.spPrestamosRow = prestamoDe(seguroRow.PrestamoID)
            Dim oPagos As segurosDS.spSegurosPagosDataTable = spSegurosPagosTA.spSegurosPagosPrestamoID(seguroRow.PrestamoID)
            Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, seguroRow.PrestamoID)
            If reemplazar Then
                For Each oPago In oPagos.ToList()
                    If oPago.SeguroID = seguroRow.SeguroID And oPago.Estado = cargoPendiente And Not oAbonos.Any(Function(a) a.CuotaID = oPago.SeguroPagoID) Then oPago.Delete()
                Next
            ElseIf oPagos.Any(Function(p) p.SeguroID = seguroRow.SeguroID) Then
                Exit Sub
            End If
            Dim n As Integer = If(seguroRow.CantidadDeCuotas > 0, seguroRow.CantidadDeCuotas, Math.Max(1, oPrestamo.CantidadDeCuotas))
            Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(seguroRow.PrestamoID)
            Dim porCuota As Decimal = Math.Round(seguroRow.MontoCosto / n, Config.curConf.decimalPlaces)
            Dim acumulado As Decimal = 0
            For k As Integer = 0 To n - 1
                Dim numero As Integer = Math.Max(1, desdeCuota) + k
                Dim oCuota As prestamosDS.spCuotasRow = cuotasVigentes(oCuotas).FirstOrDefault(Function(c) c.Numero = numero)
                Dim vence As Date = If(oCuota IsNot Nothing, oCuota.Fecha, fechaDeVencimientoCuota(fechaInicio, oPrestamo.FrecuenciaDePagos, numero))
                If excluirFestivos Then vence = proximoDiaHabil(vence)
                Dim oPago As segurosDS.spSegurosPagosRow = oPagos.NewspSegurosPagosRow
                oPago.PrestamoID = seguroRow.PrestamoID
                oPago.SeguroID = seguroRow.SeguroID
                oPago.Numero = numero
                oPago.TipoDeCuota = TipoDeCobro.Seguro
                oPago.Fecha = vence
                oPago.Monto = If(k = n - 1, seguroRow.MontoCosto - acumulado, porCuota)
                oPago.Estado = cargoPendiente
                acumulado += oPago.Monto
                oPagos.AddspSegurosPagosRow(oPago)
            Next
            spSegurosPagosTA.Update(oPagos)
        End Sub

        ''' <summary>
        ''' Recalcula las moras del préstamo a esa fecha antes de mostrar sus cuotas, y pone al
        ''' día sus balances.
        ''' </summary>
        Public Sub actualizarCuota(prestamoRow As prestamosDS.spPrestamosRow, fecha As Date)
            recalcularMora(prestamoRow, fecha)
            ActualizarPrestamoBalances(prestamoRow, fecha, Nothing, False)
        End Sub

        ''' <summary>
        ''' Calcula de nuevo los montos de las cuotas pendientes sin abonos (desde la cuota
        ''' desdeCuota) con la fórmula del préstamo, y con actualizarBalances sus balances.
        ''' </summary>
        Public Sub calcularInteres(prestamoRow As prestamosDS.spPrestamosRow, fecha As Date, guardar As Boolean, desdeCuota As Integer,
                                   soloAtrasadas As Boolean, actualizarBalances As Boolean)
            Dim oCalculo As prestamosDS.spCuotasDataTable = calcularCuotas(prestamoRow)
            Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
            For Each oCuota In oCuotas
                If oCuota.Estado <> cargoPendiente Or oCuota.Numero < desdeCuota Then Continue For
                If soloAtrasadas And oCuota.Fecha.Date >= fecha.Date Then Continue For
                If oAbonos.Any(Function(a) a.CuotaID = oCuota.CuotaID) Then Continue For
                Dim oNueva As prestamosDS.spCuotasRow = oCalculo.FirstOrDefault(Function(c) c.Numero = oCuota.Numero)
                If oNueva Is Nothing Then Continue For
                oCuota.Principal = oNueva.Principal
                oCuota.Interes = oNueva.Interes
                oCuota.Monto = oNueva.Monto
            Next
            If guardar Then spCuotasTA.Update(oCuotas)
            If actualizarBalances Then ActualizarPrestamoBalances(prestamoRow, fecha, Nothing, False)
        End Sub

        ''' <summary>
        ''' Cambia las fechas de las cuotas pendientes: la primera pendiente (o la desdeCuota) vence
        ''' en fechaInicial y las siguientes, una por período. Devuelve True si cambió alguna.
        ''' </summary>
        Public Function refecharCuotas(prestamoRow As prestamosDS.spPrestamosRow, fechaInicial As Date, soloAtrasadas As Boolean,
                                       incluirParciales As Boolean, guardar As Boolean, desdeCuota As Integer, hasta As Date,
                                       excluirFestivos As Boolean, oCuotas As prestamosDS.spCuotasDataTable) As Boolean
            If oCuotas Is Nothing Then oCuotas = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
            Dim k As Integer = 0, anterior As Date = Date.MinValue, cambio As Boolean = False
            For Each oCuota In oCuotas.OrderBy(Function(c) c.Numero)
                If oCuota.Estado <> cargoPendiente Or oCuota.Numero < desdeCuota Then
                    anterior = oCuota.Fecha
                    Continue For
                End If
                If Not incluirParciales AndAlso oAbonos.Any(Function(a) a.CuotaID = oCuota.CuotaID) Then Continue For
                If soloAtrasadas And oCuota.Fecha.Date >= currentDate Then Continue For
                If hasta <> Date.MinValue And oCuota.Fecha.Date > hasta.Date Then Exit For
                Dim vence As Date = fechaDeVencimientoCuota(fechaInicial.Date, prestamoRow.FrecuenciaDePagos, k)
                If excluirFestivos Or prestamoRow.excluirDiasFestivos Then vence = proximoDiaHabil(vence)
                If anterior <> Date.MinValue Then oCuota.FechaInicio = anterior
                If oCuota.Fecha <> vence Then cambio = True
                oCuota.Fecha = vence
                anterior = vence
                k += 1
            Next
            If cambio And guardar Then spCuotasTA.Update(oCuotas)
            Return cambio
        End Function

        ''' <summary>
        ''' Salta una fecha de cobro en cada préstamo: la primera cuota pendiente que vence desde
        ''' esa fecha y las siguientes pasan un período más adelante. Devuelve cuántos préstamos cambiaron.
        ''' </summary>
        Public Function saltarFecha(prestamos() As String, prestamosTable As prestamosDS.spPrestamosDataTable, fecha As Date) As Integer
            Dim cambiados As Integer = 0
            For Each prestamoID In prestamos
                Dim oPrestamo As prestamosDS.spPrestamosRow = If(prestamosTable.FindByPrestamoID(prestamoID), prestamoDe(prestamoID))
                If oPrestamo Is Nothing Then Continue For
                Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoID)
                Dim oSaltar = oCuotas.Where(Function(c) c.Estado = cargoPendiente And c.Fecha.Date >= fecha.Date).OrderBy(Function(c) c.Numero).ToList()
                If oSaltar.Count = 0 Then Continue For
                For Each oCuota In oSaltar
                    Dim vence As Date = fechaDeVencimientoCuota(oCuota.Fecha.Date, oPrestamo.FrecuenciaDePagos, 1)
                    If oPrestamo.excluirDiasFestivos Then vence = proximoDiaHabil(vence)
                    oCuota.FechaInicio = If(oCuota Is oSaltar(0), oCuota.FechaInicio, oSaltar(oSaltar.IndexOf(oCuota) - 1).Fecha)
                    oCuota.Fecha = vence
                Next
                spCuotasTA.Update(oCuotas)
                cambiados += 1
            Next
            Return cambiados
        End Function

        ''' <summary>
        ''' Pasa las cuotas pendientes que vencen en día festivo al próximo día hábil y marca el
        ''' préstamo para que sus fechas excluyan los festivos. Devuelve cuántos préstamos procesó.
        ''' </summary>
        Public Function excluirDiasFestivos(prestamos() As String, prestamosTable As prestamosDS.spPrestamosDataTable) As Integer
            Dim procesados As Integer = 0
            For Each prestamoID In prestamos
                Dim oPrestamo As prestamosDS.spPrestamosRow = If(prestamosTable.FindByPrestamoID(prestamoID), prestamoDe(prestamoID))
                If oPrestamo Is Nothing Then Continue For
                Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoID)
                For Each oCuota In oCuotas.Where(Function(c) c.Estado = cargoPendiente)
                    If esDiaFestivo(oCuota.Fecha) Then oCuota.Fecha = proximoDiaHabil(oCuota.Fecha)
                Next
                spCuotasTA.Update(oCuotas)
                oPrestamo.excluirDiasFestivos = True
                guardarPrestamoAlDia(oPrestamo)
                procesados += 1
            Next
            Return procesados
        End Function

        ''' <summary>
        ''' Pone al día los balances del préstamo: lo cobrado (abonos vigentes) y lo estimado al
        ''' término (todos sus cargos menos descuentos). Con saldarSiPagado, un préstamo sin
        ''' cargos pendientes pasa a la etapa Saldado.
        ''' </summary>
        Public Sub ActualizarPrestamoBalances(prestamoRow As prestamosDS.spPrestamosRow, fecha As Date, oAbonos As cobrosDS.spAbonosDataTable,
                                              saldarSiPagado As Boolean)
            If prestamoRow Is Nothing Then Exit Sub
            If oAbonos Is Nothing Then oAbonos = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
            Dim oPagos As prestamosDS.spPagosViewDataTable = spPagosViewTA.spPagosViewPrestamoIDNotEstados(prestamoRow.PrestamoID, cargoDesactivado, cargoEliminado)
            prestamoRow.MontoCobrado = oAbonos.Sum(Function(a) a.Abono)
            prestamoRow.MontoEstimadoAlTermino = oPagos.Sum(Function(p) p.Monto - If(p.IsDescuentoNull, 0D, p.Descuento))
            If saldarSiPagado AndAlso oPagos.Count > 0 AndAlso oPagos.All(Function(p) p.Estado = cargoSaldado) AndAlso prestamoRow.Etapa <> etapaDePrestamo.Saldado Then
                prestamoRow.Etapa = etapaDePrestamo.Saldado
                prestamoRow.FechaSaldado = fecha
            End If
            guardarPrestamoAlDia(prestamoRow)
        End Sub

        ''' <summary>
        ''' Guarda la fila del préstamo aunque otra copia de la misma fila (la de la lista de
        ''' préstamos, la que lee prestamoDe) lo haya guardado antes: las columnas que esta fila
        ''' cambió se escriben sobre lo que tiene la base de datos, y las demás toman su valor de ella.
        ''' </summary>
        Private Sub guardarPrestamoAlDia(prestamoRow As prestamosDS.spPrestamosRow)
            If prestamoRow.RowState = DataRowState.Added Or prestamoRow.RowState = DataRowState.Detached Then
                spPrestamosTA.Update(prestamoRow)
                Exit Sub
            End If
            Dim oActual As prestamosDS.spPrestamosRow = prestamoDe(prestamoRow.PrestamoID)
            If oActual Is Nothing Then Exit Sub
            Dim valores(prestamoRow.Table.Columns.Count - 1) As Object
            For Each oColumna As DataColumn In prestamoRow.Table.Columns
                Dim cambiada As Boolean = prestamoRow.RowState = DataRowState.Modified AndAlso
                                          Not Object.Equals(prestamoRow(oColumna, DataRowVersion.Original), prestamoRow(oColumna, DataRowVersion.Current))
                valores(oColumna.Ordinal) = If(cambiada, prestamoRow(oColumna), oActual(oColumna.ColumnName))
            Next
            prestamoRow.ItemArray = oActual.ItemArray
            prestamoRow.AcceptChanges()
            prestamoRow.ItemArray = valores
            spPrestamosTA.Update(prestamoRow)
        End Sub

        ''' <summary>
        ''' Reestructura un préstamo (renegociar o reacreditar): el capital pendiente de sus cuotas
        ''' no saldadas (con los intereses, las moras y los impuestos de las ya vencidas) más el monto
        ''' adicional se reparte en cuotas nuevas con la tasa, la cantidad, la frecuencia y la fecha
        ''' dadas, numeradas tras las vigentes; las cuotas viejas pendientes quedan desactivadas con
        ''' sus moras e impuestos pendientes. Devuelve el capital nuevo.
        ''' </summary>
        Public Function reestructurarPrestamo(prestamoRow As prestamosDS.spPrestamosRow, tipo As tipoDeRestructuracion, montoAdicional As Decimal,
                                              interes As Decimal, cantidadDeCuotas As Integer, frecuencia As Integer, fechaInicio As Date,
                                              empleadoID As Integer) As Decimal
            If cantidadDeCuotas <= 0 Then Throw New ArgumentException("La cantidad de cuotas debe ser mayor que cero.")
            Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            Dim oAbonado As New Dictionary(Of Long, Decimal)
            For Each oAbono In spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
                oAbonado(oAbono.CuotaID) = If(oAbonado.ContainsKey(oAbono.CuotaID), oAbonado(oAbono.CuotaID), 0D) + oAbono.Abono
            Next
            Dim capital As Decimal = montoAdicional
            Dim oVencidas As New Dictionary(Of Long, Boolean)
            For Each oCuota In oCuotas.Where(Function(c) c.Estado = cargoPendiente)
                ' Lo abonado a una cuota cubre primero sus intereses y después su capital.
                Dim abonado As Decimal = If(oAbonado.ContainsKey(oCuota.CuotaID), oAbonado(oCuota.CuotaID), 0D)
                Dim interesPendiente As Decimal = Math.Max(0D, oCuota.Interes - abonado)
                Dim capitalPendiente As Decimal = oCuota.Principal - Math.Max(0D, abonado - oCuota.Interes)
                capital += Math.Max(0D, capitalPendiente)
                If oCuota.Fecha.Date <= currentDate Then capital += interesPendiente
                oVencidas(oCuota.CuotaID) = oCuota.Fecha.Date <= currentDate
                oCuota.Estado = cargoDesactivado
            Next
            ' Lo pendiente de las moras y los impuestos de las cuotas vencidas pasa al capital nuevo.
            Dim oMoras As cobrosDS.spMorasDataTable = cobrosMorasTA.spMorasPrestamoID(prestamoRow.PrestamoID)
            Dim oImpuestos As cobrosDS.spImpuestosDataTable = cobrosImpuestosTA.spImpuestosPrestamoID(prestamoRow.PrestamoID)
            Dim pendienteDe = Function(cargoID As Long, monto As Decimal, descuento As Decimal) monto - descuento - If(oAbonado.ContainsKey(cargoID), oAbonado(cargoID), 0D)
            For Each oMora In oMoras.Where(Function(c) c.Estado = cargoPendiente AndAlso oVencidas.ContainsKey(c.CuotaID))
                capital += pendienteDe(oMora.MoraID, oMora.Monto, oMora.Descuento)
                oMora.Estado = cargoDesactivado
            Next
            For Each oImpuesto In oImpuestos.Where(Function(c) c.Estado = cargoPendiente AndAlso oVencidas.ContainsKey(c.CuotaID))
                If oVencidas(oImpuesto.CuotaID) Then capital += pendienteDe(oImpuesto.ImpuestoID, oImpuesto.Monto, oImpuesto.Descuento)
                oImpuesto.Estado = cargoDesactivado
            Next
            If capital <= 0 Then Throw New InvalidOperationException("El préstamo " & prestamoRow.PrestamoID & " no tiene capital que reestructurar.")

            ' Las cuotas nuevas se calculan sobre una copia de la fila con los términos nuevos.
            Dim oCopia As prestamosDS.spPrestamosRow = New prestamosDS.spPrestamosDataTable().NewspPrestamosRow
            oCopia.ItemArray = prestamoRow.ItemArray
            oCopia.MontoPrestamo = capital
            oCopia.MontoAprobado = capital
            oCopia.Interes = interes
            oCopia.CantidadDeCuotas = cantidadDeCuotas
            oCopia.FrecuenciaDePagos = frecuencia
            oCopia.FechaInicioDeIncurrimiento = fechaInicio
            Dim ultimo As Integer = cuotasVigentes(oCuotas).Select(Function(c) c.Numero).DefaultIfEmpty(0).Max()
            Dim oNuevas As prestamosDS.spCuotasDataTable = calcularCuotas(oCopia)
            For Each oNueva In oNuevas
                Dim oCuota As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow
                oCuota.ItemArray = oNueva.ItemArray
                oCuota.CuotaID = -oNueva.Numero
                oCuota.Numero = ultimo + oNueva.Numero
                oCuotas.AddspCuotasRow(oCuota)
            Next
            spCuotasTA.Update(oCuotas)
            cobrosMorasTA.Update(oMoras)
            cobrosImpuestosTA.Update(oImpuestos)

            prestamoRow.MontoAprobado += montoAdicional
            prestamoRow.Interes = interes
            prestamoRow.CantidadDeCuotas = cuotasVigentes(oCuotas).Count
            If oNuevas.Count > 0 Then prestamoRow.MontoPorPagos = oNuevas(0).Monto
            prestamoRow.FrecuenciaDePagos = frecuencia
            prestamoRow.Estado = If(tipo = tipoDeRestructuracion.Renegociar, estadoDePrestamo.Renegociado, estadoDePrestamo.Refinanciado)
            prestamoRow.EstadoModificado = currentTime
            ActualizarPrestamoBalances(prestamoRow, currentTime, Nothing, False)
            guardarAnotaciones("Préstamo " & If(tipo = tipoDeRestructuracion.Renegociar, "renegociado", "reacreditado") & ": " &
                               FormatCurrency(capital) & " en " & cantidadDeCuotas & " cuotas al " & interes & "% mensual desde el " &
                               fechaInicio.ToShortDateString & If(montoAdicional > 0, ", con " & FormatCurrency(montoAdicional) & " adicionales", "") & ".",
                               prestamoRow.PrestamoID, 0, prestamoRow.ClienteID, currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, empleadoID, True)
            Return capital
        End Function

        #End Region

#Region "Cambios al préstamo"
        ''' <summary>Anota un cambio al préstamo en sus anotaciones, con el empleado que lo hizo.</summary>
        Private Sub anotarCambio(prestamoRow As prestamosDS.spPrestamosRow, texto As String, empleadoID As Integer)
            guardarAnotaciones(texto, prestamoRow.PrestamoID, 0, prestamoRow.ClienteID, currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, empleadoID, True)
        End Sub

        ''' <summary>Las cuotas vigentes (ni desactivadas ni eliminadas) del préstamo, por número.</summary>
        Private Function cuotasVigentes(oCuotas As prestamosDS.spCuotasDataTable) As List(Of prestamosDS.spCuotasRow)
            Return oCuotas.Where(Function(c) c.RowState <> DataRowState.Deleted AndAlso c.Estado <> cargoDesactivado AndAlso c.Estado <> cargoEliminado).OrderBy(Function(c) c.Numero).ToList()
        End Function

        ''' <summary>
        ''' Agrega cantidad cuotas al final del préstamo, iguales a su última cuota, una por período
        ''' después de ella. Devuelve el número de la última cuota nueva.
        ''' </summary>
        Public Function agregarCuotas(prestamoRow As prestamosDS.spPrestamosRow, cantidad As Integer, empleadoID As Integer) As Integer
            If cantidad <= 0 Then Throw New ArgumentException("La cantidad de cuotas debe ser mayor que cero.")
            Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            Dim oVigentes = cuotasVigentes(oCuotas)
            If oVigentes.Count = 0 Then Throw New InvalidOperationException("El préstamo " & prestamoRow.PrestamoID & " no tiene cuotas a las que agregar.")
            Dim oUltima As prestamosDS.spCuotasRow = oVigentes.Last()
            Dim ultimo As Integer = oUltima.Numero
            Dim anterior As Date = oUltima.Fecha
            For k As Integer = 1 To cantidad
                Dim oCuota As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow
                oCuota.PrestamoID = prestamoRow.PrestamoID
                oCuota.Numero = ultimo + k
                oCuota.TipoDeCuota = TipoDeCobro.Cuota
                oCuota.FechaInicio = anterior
                oCuota.Fecha = fechaDeVencimientoCuota(oUltima.Fecha.Date, prestamoRow.FrecuenciaDePagos, k)
                If prestamoRow.excluirDiasFestivos Then oCuota.Fecha = proximoDiaHabil(oCuota.Fecha)
                oCuota.Monto = oUltima.Monto
                oCuota.Principal = oUltima.Principal
                oCuota.Interes = oUltima.Interes
                oCuota.Estado = cargoPendiente
                anterior = oCuota.Fecha
                oCuotas.AddspCuotasRow(oCuota)
            Next
            spCuotasTA.Update(oCuotas)
            prestamoRow.CantidadDeCuotas = oVigentes.Count + cantidad
            ActualizarPrestamoBalances(prestamoRow, currentTime, Nothing, False)
            anotarCambio(prestamoRow, "Se agregaron " & cantidad & " cuota(s) de " & FormatCurrency(oUltima.Monto) & " al préstamo (ahora " & prestamoRow.CantidadDeCuotas & " cuotas).", empleadoID)
            Return ultimo + cantidad
        End Function

        ''' <summary>
        ''' Cambia la fecha de inicio del préstamo (FechaInicioDeIncurrimiento) y vuelve a fechar
        ''' sus cuotas pendientes desde ella: la primera pendiente vence un período después.
        ''' </summary>
        Public Sub cambiarFechaDePrestamo(prestamoRow As prestamosDS.spPrestamosRow, fecha As Date, empleadoID As Integer)
            Dim anterior As Date = prestamoRow.FechaInicioDeIncurrimiento
            prestamoRow.FechaInicioDeIncurrimiento = fecha.Date
            refecharCuotas(prestamoRow, fechaDeVencimientoCuota(fecha.Date, prestamoRow.FrecuenciaDePagos, 1), False, True, True, 0, Date.MinValue, False, Nothing)
            guardarPrestamoAlDia(prestamoRow)
            anotarCambio(prestamoRow, "La fecha de inicio del préstamo se cambió del " & anterior.ToShortDateString & " al " & fecha.ToShortDateString & ".", empleadoID)
        End Sub

        ''' <summary>
        ''' Pone un monto nuevo a las cuotas pendientes sin abonos: el interés de cada una se
        ''' conserva y el capital es lo que queda. Devuelve cuántas cuotas cambiaron.
        ''' </summary>
        Public Function modificarPagos(prestamoRow As prestamosDS.spPrestamosRow, monto As Decimal, empleadoID As Integer) As Integer
            If monto <= 0 Then Throw New ArgumentException("El monto de los pagos debe ser mayor que cero.")
            Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
            Dim cambiadas As Integer = 0
            For Each oCuota In oCuotas.Where(Function(c) c.Estado = cargoPendiente)
                If oAbonos.Any(Function(a) a.CuotaID = oCuota.CuotaID) Then Continue For
                oCuota.Monto = monto
                oCuota.Interes = Math.Min(oCuota.Interes, monto)
                oCuota.Principal = monto - oCuota.Interes
                cambiadas += 1
            Next
            If cambiadas = 0 Then Throw New InvalidOperationException("El préstamo " & prestamoRow.PrestamoID & " no tiene cuotas pendientes sin abonos.")
            spCuotasTA.Update(oCuotas)
            Dim anterior As Decimal = prestamoRow.MontoPorPagos
            prestamoRow.MontoPorPagos = monto
            ActualizarPrestamoBalances(prestamoRow, currentTime, Nothing, False)
            anotarCambio(prestamoRow, "Los pagos pendientes se cambiaron de " & FormatCurrency(anterior) & " a " & FormatCurrency(monto) & " (" & cambiadas & " cuotas).", empleadoID)
            Return cambiadas
        End Function

        ''' <summary>
        ''' Cambia el término del préstamo a cantidad cuotas: el capital que falta de las cuotas
        ''' pendientes sin abonos se calcula de nuevo con la fórmula del préstamo en las cuotas que
        ''' quedan, desde la última cuota que se conserva.
        ''' </summary>
        Public Sub modificarTermino(prestamoRow As prestamosDS.spPrestamosRow, cantidad As Integer, empleadoID As Integer)
            Dim oCuotas As prestamosDS.spCuotasDataTable = spCuotasTA.spCuotasPrestamoID(prestamoRow.PrestamoID)
            Dim oAbonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID)
            Dim oVigentes = cuotasVigentes(oCuotas)
            ' Se conservan las cuotas hasta la última saldada o con abonos.
            Dim conservadas As Integer = 0
            For i As Integer = 0 To oVigentes.Count - 1
                If oVigentes(i).Estado <> cargoPendiente OrElse oAbonos.Any(Function(a) a.CuotaID = oVigentes(i).CuotaID) Then conservadas = i + 1
            Next
            If cantidad <= conservadas Then Throw New ArgumentException("El término debe ser mayor que las " & conservadas & " cuotas ya pagadas o abonadas.")
            Dim capital As Decimal = oVigentes.Skip(conservadas).Sum(Function(c) c.Principal)
            Dim oCopia As prestamosDS.spPrestamosRow = New prestamosDS.spPrestamosDataTable().NewspPrestamosRow
            oCopia.ItemArray = prestamoRow.ItemArray
            oCopia.MontoPrestamo = capital
            oCopia.CantidadDeCuotas = cantidad - conservadas
            If conservadas > 0 Then oCopia.FechaInicioDeIncurrimiento = oVigentes(conservadas - 1).Fecha
            Dim oNuevas As prestamosDS.spCuotasDataTable = calcularCuotas(oCopia)
            For Each oVieja In oVigentes.Skip(conservadas)
                oVieja.Delete()
            Next
            Dim primerNumero As Integer = If(conservadas > 0, oVigentes(conservadas - 1).Numero, 0)
            For Each oNueva In oNuevas
                Dim oCuota As prestamosDS.spCuotasRow = oCuotas.NewspCuotasRow
                oCuota.ItemArray = oNueva.ItemArray
                oCuota.CuotaID = -oNueva.Numero
                oCuota.PrestamoID = prestamoRow.PrestamoID
                oCuota.Numero = primerNumero + oNueva.Numero
                oCuota.Estado = cargoPendiente
                oCuotas.AddspCuotasRow(oCuota)
            Next
            spCuotasTA.Update(oCuotas)
            Dim anterior As Integer = prestamoRow.CantidadDeCuotas
            prestamoRow.CantidadDeCuotas = cantidad
            If oNuevas.Count > 0 Then prestamoRow.MontoPorPagos = oNuevas(0).Monto
            ActualizarPrestamoBalances(prestamoRow, currentTime, Nothing, False)
            anotarCambio(prestamoRow, "El término del préstamo se cambió de " & anterior & " a " & cantidad & " cuotas.", empleadoID)
        End Sub

        ''' <summary>
        ''' Cambia el monto de un cargo pendiente (una cuota: su capital cambia y su interés se
        ''' conserva). El monto nuevo no puede ser menor que lo ya abonado al cargo.
        ''' </summary>
        Public Sub modificarMontoDeCargo(pagoID As Long, monto As Decimal, empleadoID As Integer)
            If monto <= 0 Then Throw New ArgumentException("El monto debe ser mayor que cero.")
            Dim prestamoID As String = spAbonosTA.spPagoIDPrestamoID(pagoID)
            If prestamoID Is Nothing Then Throw New ArgumentException("No existe el cargo " & pagoID & ".")
            Dim abonado As Decimal = spAbonosTA.spAbonosCuotaIDEstado(pagoID, estados.vigente).Sum(Function(a) a.Abono)
            If monto < abonado Then Throw New ArgumentException("El monto no puede ser menor que lo abonado (" & FormatCurrency(abonado) & ").")
            Dim oTablas() As DataTable = tablasDeCargos(prestamoID)
            Dim oFila As DataRow = buscarCargo(oTablas, pagoID)
            If CShort(oFila("Estado")) <> cargoPendiente Then Throw New InvalidOperationException("El cargo " & pagoID & " no está pendiente.")
            Dim columna As String = If(oFila.Table.Columns.Contains("Costo"), "Costo", "Monto")
            Dim anterior As Decimal = CDec(oFila(columna))
            oFila(columna) = monto
            If oFila.Table.Columns.Contains("Principal") Then
                oFila("Interes") = Math.Min(CDec(oFila("Interes")), monto)
                oFila("Principal") = monto - CDec(oFila("Interes"))
            End If
            guardarTablasDeCargos(oTablas)
            Dim oPrestamo As prestamosDS.spPrestamosRow = prestamoDe(prestamoID)
            ActualizarPrestamoBalances(oPrestamo, currentTime, Nothing, False)
            anotarCambio(oPrestamo, "El monto del cargo " & pagoID & If(oFila.Table.Columns.Contains("Numero"), " (cuota " & CStr(oFila("Numero")) & ")", "") &
                         " se cambió de " & FormatCurrency(anterior) & " a " & FormatCurrency(monto) & ".", empleadoID)
        End Sub

        ''' <summary>
        ''' Elimina las moras pendientes de la cuota número numero (con numero 0, todas las del
        ''' préstamo): sus abonos se reversan y salen de las cuotas. Devuelve el monto eliminado.
        ''' </summary>
        Public Function eliminarMoras(prestamoRow As prestamosDS.spPrestamosRow, numero As Integer, empleadoID As Integer) As Decimal
            Dim oMoras As cobrosDS.spMorasDataTable = cobrosMorasTA.spMorasPrestamoID(prestamoRow.PrestamoID)
            Dim eliminado As Decimal = 0
            For Each oMora In oMoras.Where(Function(m) m.Estado = cargoPendiente And (numero = 0 Or m.Numero = numero))
                spAbonosTA.spAbonosUpdateEstadoCuotaID(estados.reversed, oMora.MoraID, estados.vigente)
                oMora.Estado = cargoEliminado
                eliminado += oMora.Monto
            Next
            If eliminado = 0 Then Throw New InvalidOperationException("No hay moras pendientes que eliminar" & If(numero = 0, ".", " en la cuota " & numero & "."))
            cobrosMorasTA.Update(oMoras)
            ActualizarPrestamoBalances(prestamoRow, currentTime, Nothing, False)
            anotarCambio(prestamoRow, "Se eliminaron " & FormatCurrency(eliminado) & " de moras" & If(numero = 0, ".", " de la cuota " & numero & "."), empleadoID)
            Return eliminado
        End Function
#End Region

#Region "Anotaciones y contabilidad"
        ''' <summary>La carpeta de datos de la empresa donde se guardan anotaciones, diario, recibos y estados.</summary>
        Private Function carpetaDeDatos(nombre As String) As String
            Dim carpeta As String = Path.Combine(Config.curConf.dataDir, nombre)
            Directory.CreateDirectory(carpeta)
            Return carpeta
        End Function

        ''' <summary>
        ''' Guarda una anotación (seguimiento) del préstamo. La base de datos no tiene tabla de
        ''' anotaciones: cada préstamo tiene un archivo en la carpeta Anotaciones de los datos, una
        ''' línea por nota (fecha, empleado, cliente, tipo, recordatorio, texto).
        ''' </summary>
        Public Sub guardarAnotaciones(anotacion As String, prestamoID As String, Optional cuentaNumero As Integer = 0, Optional clienteID As Long = 0,
                                      Optional fecha As Date = Nothing, Optional recordatorio As Boolean = False,
                                      Optional tipo As tipoDeSeguimientos = tipoDeSeguimientos.Normal, Optional privada As Boolean = False,
                                      Optional fechaRecordatorio As Object = Nothing, Optional empleadoID As Object = Nothing,
                                      Optional visible As Boolean = True)
            If fecha = Date.MinValue Then fecha = currentTime
            Dim empleado As Integer = If(empleadoID Is Nothing, Config.curConf.curEmpleadoID, CInt(empleadoID))
            Dim linea As String = String.Join(vbTab, fecha.ToString("yyyy-MM-dd HH:mm:ss"), empleado, clienteID, CInt(tipo), cuentaNumero,
                                              If(recordatorio And fechaRecordatorio IsNot Nothing, CDate(fechaRecordatorio).ToString("yyyy-MM-dd"), ""),
                                              If(privada, "privada", ""), If(visible, "", "oculta"),
                                              anotacion.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " "))
            File.AppendAllText(Path.Combine(carpetaDeDatos("Anotaciones"), prestamoID & ".txt"), linea & Environment.NewLine, Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' Anota un movimiento en el diario de contabilidad. La base de datos no tiene tabla de
        ''' diario: las entradas van al archivo Contabilidad\diario.csv de los datos (fecha, cuenta,
        ''' débito, crédito, moneda, empleado, concepto).
        ''' </summary>
        Public Sub cargarTransaccion(cuenta As Integer, monto As Decimal, empleadoID As Integer, fecha As Date, moneda As String,
                                     Optional concepto As String = "Desembolso", Optional esCredito As Boolean = True)
            Dim linea As String = String.Join(";", fecha.ToString("yyyy-MM-dd"), cuenta,
                                              If(esCredito, "0", monto.ToString(Globalization.CultureInfo.InvariantCulture)),
                                              If(esCredito, monto.ToString(Globalization.CultureInfo.InvariantCulture), "0"),
                                              moneda, empleadoID, concepto.Replace(";", ","))
            File.AppendAllText(Path.Combine(carpetaDeDatos("Contabilidad"), "diario.csv"), linea & Environment.NewLine, Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' Asienta en el diario (spEntradasDeDiario) el desembolso de un préstamo: carga la cuenta del
        ''' préstamo por cobrar ("Préstamo " &amp; PrestamoID) y abona Caja por el monto aprobado. Con
        ''' reversar asienta la entrada contraria (anulación), con la fecha de ahora.
        ''' </summary>
        Public Sub RegistrarEntradaDeDiarioDeDesembolsoDePRestamo(prestamoRow As prestamosDS.spPrestamosRow, reversar As Boolean)
            Dim cuentaPrestamo As String = "Préstamo " & prestamoRow.PrestamoID
            Dim cuentaDebito As String = If(reversar, "Caja", cuentaPrestamo)
            Dim cuentaCredito As String = If(reversar, cuentaPrestamo, "Caja")
            Dim fecha As Date = If(reversar, currentTime, prestamoRow.Fecha)
            Dim concepto As String = If(reversar, "Anulación del desembolso", "Desembolso") & " del Préstamo " & prestamoRow.PrestamoID
            Using oConexion As New Npgsql.NpgsqlConnection(CoreDB.DataBase.cadenaDeConexion())
                oConexion.Open()
                Dim oComando As New Npgsql.NpgsqlCommand(
                    "INSERT INTO spEntradasDeDiario (Fecha, CuentaContable, Debito, Credito, Moneda, Origen, Referencia, Concepto, EmpleadoID, Anulacion) " &
                    "VALUES (@p0, @p1, @p3, 0, @p4, 'spPrestamos', @p5, @p6, @p7, @p8), (@p0, @p2, 0, @p3, @p4, 'spPrestamos', @p5, @p6, @p7, @p8)", oConexion)
                Dim valores() As Object = {fecha, cuentaDebito, cuentaCredito, prestamoRow.MontoAprobado, prestamoRow.Moneda, prestamoRow.PrestamoID, concepto, Config.curConf.curEmpleadoID, reversar}
                For i As Integer = 0 To valores.Length - 1
                    oComando.Parameters.AddWithValue("p" & i, valores(i))
                Next
                oComando.ExecuteNonQuery()
            End Using
        End Sub
#End Region

#Region "Recibos, estados y perfiles"
        ''' <summary>
        ''' Escribe el recibo como texto en la carpeta Recibos de los datos y lo imprime con Word
        ''' (PrintOut deja la copia en la carpeta de impresión). Devuelve la ruta del archivo.
        ''' </summary>
        Public Function imprimirRecibo(reciboID As String, Optional imprimir As Boolean = True,
                                       Optional clase As claseDeRecibo = claseDeRecibo.COB_INMEDIATOS) As String
            Dim oRecibo As cobrosDS.spRecibosRow = spRecibosTA.spReciboID(reciboID).FirstOrDefault()
            If oRecibo Is Nothing Then Throw New ArgumentException("No existe el recibo " & reciboID & ".")
            Dim texto As New StringBuilder
            texto.AppendLine(CStr(downloadParametro(Parametros.NombreDeEmpresa, "")))
            texto.AppendLine("RECIBO DE COBRO No. " & oRecibo.ReciboID & If(clase = claseDeRecibo.EXTADM, " (EXTRA ADMINISTRATIVO)", ""))
            texto.AppendLine("Fecha: " & oRecibo.Fecha.ToString("dd/MM/yyyy HH:mm"))
            texto.AppendLine("Préstamo: " & oRecibo.PrestamoID)
            texto.AppendLine(Config.curConf.curConsumidor & ": " & spClientesTA.spClienteNombreCompletoPrestamoID(oRecibo.PrestamoID))
            texto.AppendLine("Cobrado por: " & spEmpleadosTA.spEmpleadoNombre(oRecibo.EmpleadoID))
            texto.AppendLine(New String("-"c, 48))
            Dim oPagos As prestamosDS.spPagosViewDataTable = spPagosViewTA.spPagosViewPrestamoIDNotEstados(oRecibo.PrestamoID, -1, -1)
            For Each oAbono In spAbonosTA.spAbonosRecibo(reciboID)
                Dim oPago As prestamosDS.spPagosViewRow = oPagos.FindByPagoID(oAbono.CuotaID)
                Dim concepto As String = nombreDeCargo(If(oPago Is Nothing, oAbono.TipoDeAbono, oPago.TipoDeCuota)) &
                                         If(oPago IsNot Nothing AndAlso oPago.Numero > 0, " " & oPago.Numero, "") &
                                         If(oAbono.Estado = estados.reversed, " (reversado)", "")
                texto.AppendLine(concepto.PadRight(32) & FormatCurrency(oAbono.Abono).PadLeft(16))
            Next
            texto.AppendLine(New String("-"c, 48))
            texto.AppendLine("TOTAL".PadRight(32) & FormatCurrency(oRecibo.Monto).PadLeft(16))
            rutaDeRecibo = Path.Combine(carpetaDeDatos("Recibos"), "Recibo " & reciboID & ".txt")
            File.WriteAllText(rutaDeRecibo, texto.ToString(), Encoding.UTF8)
            If imprimir Then imprimirArchivo(rutaDeRecibo)
            Return rutaDeRecibo
        End Function

        ''' <summary>Imprime un archivo de texto con Word: lo abre y llama PrintOut.</summary>
        Private Sub imprimirArchivo(ruta As String)
            Dim oWordApp As Object = CreateObject("Word.Application")
            Try
                Dim oDocumento As Object = oWordApp.Documents.Open(ruta)
                oDocumento.PrintOut()
                oDocumento.Close(False)
            Finally
                oWordApp.Quit(False)
            End Try
        End Sub

        ''' <summary>El nombre de un tipo de cargo (TipoDeCobro repite valores: Moras = Cuota, interesVencido = Mora).</summary>
        Public Shared Function nombreDeCargo(tipo As Short) As String
            Select Case tipo
                Case TipoDeCobro.Cuota, TipoDeCobro.abonoDeCuotas : Return "Cuota"
                Case TipoDeCobro.Mora : Return "Mora"
                Case TipoDeCobro.Gasto : Return "Gasto/Cargo"
                Case TipoDeCobro.Impuestos : Return "Impuesto"
                Case TipoDeCobro.OtroCobro : Return "Otro cobro"
                Case TipoDeCobro.Seguro : Return "Seguro"
                Case Else : Return "Cargo"
            End Select
        End Function

        ''' <summary>El estado de un préstamo a una fecha, en líneas de texto (cobrado, pendiente, atrasado y su desglose).</summary>
        Private Function textoDeEstado(prestamoRow As prestamosDS.spPrestamosRow, fecha As Date, desglose As Boolean) As String
            Dim texto As New StringBuilder
            Dim oCargos As List(Of cargoDeCobro) = cargosPendientes(prestamoRow.PrestamoID)
            Dim atrasados = oCargos.Where(Function(c) c.Fecha.Date <= fecha.Date).ToList()
            texto.AppendLine("Préstamo " & prestamoRow.PrestamoID & " - " & spClientesTA.spClienteNombreCompletoPrestamoID(prestamoRow.PrestamoID))
            texto.AppendLine("  Prestado: " & FormatCurrency(prestamoRow.MontoAprobado) & "   Cuotas: " & prestamoRow.CantidadDeCuotas &
                             "   Interés: " & prestamoRow.Interes & "% mensual")
            texto.AppendLine("  Cobrado: " & FormatCurrency(spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, prestamoRow.PrestamoID).Sum(Function(a) a.Abono)))
            texto.AppendLine("  Pendiente: " & FormatCurrency(oCargos.Sum(Function(c) c.Pendiente)) &
                             "   Atrasado al " & fecha.ToString("dd/MM/yyyy") & ": " & FormatCurrency(atrasados.Sum(Function(c) c.Pendiente)) &
                             " (" & atrasados.Where(Function(c) c.TipoDeCuota = TipoDeCobro.Cuota).Count & " cuotas)")
            If desglose Then
                For Each oCargo In oCargos
                    texto.AppendLine("    " & oCargo.Fecha.ToString("dd/MM/yyyy") & "  " & (nombreDeCargo(oCargo.TipoDeCuota) & " " & oCargo.Numero).PadRight(20) &
                                     FormatCurrency(oCargo.Pendiente).PadLeft(16))
                Next
            End If
            Return texto.ToString()
        End Function

        ''' <summary>
        ''' Escribe el estado de los préstamos a esa fecha en la carpeta Estados de los datos
        ''' (rutaEstadoDePrestamos) y lo imprime, salvo cuando es para enviar (porEmail o porWhatsApp).
        ''' </summary>
        Public Sub procesarEstadoDePrestamos(prestamos As prestamosDS.spPrestamosDataTable, frmPresTent As Object, mostrarProgreso As Boolean,
                                             plantilla As templateFiles, fecha As Date, porEmail As Boolean)
            procesarEstadoDePrestamos(prestamos.Cast(Of prestamosDS.spPrestamosRow).ToList(), plantilla, fecha, porEmail)
            If porEmail Then enviarDocumentoPorCorreo(prestamos.Cast(Of prestamosDS.spPrestamosRow), "Estado de Préstamos", rutaEstadoDePrestamos)
        End Sub

        Public Sub procesarEstadoDePrestamos(prestamoRow As prestamosDS.spPrestamosRow, frmPresTent As Object, mostrarProgreso As Boolean,
                                             plantilla As templateFiles, fecha As Date, porEmail As Boolean, porWhatsApp As Boolean)
            procesarEstadoDePrestamos(New List(Of prestamosDS.spPrestamosRow) From {prestamoRow}, plantilla, fecha, porEmail Or porWhatsApp)
            If porEmail Then enviarDocumentoPorCorreo({prestamoRow}, "Estado de Préstamos", rutaEstadoDePrestamos)
        End Sub

        Private Sub procesarEstadoDePrestamos(prestamos As List(Of prestamosDS.spPrestamosRow), plantilla As templateFiles, fecha As Date, paraEnviar As Boolean)
            Dim nombre As String = [Enum].GetName(GetType(templateFiles), plantilla).Replace("__", " ").Replace("_", " ")
            Dim desglose As Boolean = nombre.ToLower.Contains("desglose") Or nombre.ToLower.Contains("completa")
            Dim texto As New StringBuilder
            texto.AppendLine(CStr(downloadParametro(Parametros.NombreDeEmpresa, "")))
            texto.AppendLine(nombre & " al " & fecha.ToString("dd/MM/yyyy"))
            texto.AppendLine()
            For Each oPrestamo In prestamos
                texto.AppendLine(textoDeEstado(oPrestamo, fecha, desglose))
            Next
            rutaEstadoDePrestamos = Path.Combine(carpetaDeDatos("Estados"), nombre & " " & If(prestamos.Count = 1, prestamos(0).PrestamoID & " ", "") &
                                                 fecha.ToString("yyyy-MM-dd") & ".txt")
            File.WriteAllText(rutaEstadoDePrestamos, texto.ToString(), Encoding.UTF8)
            oReportes.rutaDocDeEstado = rutaEstadoDePrestamos
            If Not paraEnviar Then imprimirArchivo(rutaEstadoDePrestamos)
        End Sub

        ''' <summary>
        ''' El perfil de los préstamos: sus términos, su cliente y su estado de cobros, en la
        ''' carpeta Perfiles de los datos; impreso, o listo para enviar con porEmail.
        ''' </summary>
        Public Sub procesarPerfilDePrestamos(prestamos As prestamosDS.spPrestamosDataTable, porEmail As Boolean)
            Dim texto As New StringBuilder
            texto.AppendLine(CStr(downloadParametro(Parametros.NombreDeEmpresa, "")))
            texto.AppendLine("Perfil de Préstamos al " & currentDate.ToString("dd/MM/yyyy"))
            texto.AppendLine()
            For Each oPrestamo As prestamosDS.spPrestamosRow In prestamos
                texto.AppendLine(textoDeEstado(oPrestamo, currentDate, False))
                texto.AppendLine("  Fórmula: " & [Enum].GetName(GetType(Incurrimiento), CInt(oPrestamo.Incurrimiento)) &
                                 "   Frecuencia: " & [Enum].GetName(GetType(FrecuenciaDePagos), oPrestamo.FrecuenciaDePagos) &
                                 "   Desde: " & oPrestamo.Fecha.ToString("dd/MM/yyyy") &
                                 "   Etapa: " & [Enum].GetName(GetType(etapaDePrestamo), CInt(oPrestamo.Etapa)) &
                                 "   Estado: " & [Enum].GetName(GetType(estadoDePrestamo), CInt(oPrestamo.Estado)))
                texto.AppendLine("  Representante: " & spEmpleadosTA.spEmpleadoNombre(oPrestamo.EmpleadoID))
                texto.AppendLine()
            Next
            rutaEstadoDePrestamos = Path.Combine(carpetaDeDatos("Perfiles"), "Perfil de Préstamos " & currentTime.ToString("yyyy-MM-dd HHmmss") & ".txt")
            File.WriteAllText(rutaEstadoDePrestamos, texto.ToString(), Encoding.UTF8)
            If porEmail Then enviarDocumentoPorCorreo(prestamos.Cast(Of prestamosDS.spPrestamosRow), "Perfil de Préstamos", rutaEstadoDePrestamos) Else imprimirArchivo(rutaEstadoDePrestamos)
        End Sub
#End Region

    End Class

End Namespace
