Imports coreTypes
Imports Debug
Imports System.Threading

''' <summary>Los listados de préstamos de la pestaña: qué préstamos trae cada filtro.</summary>
Partial Public Class LoanControl

    ''' <summary>Etapas de un préstamo vigente: las que la lista conserva (ver updatePrestamoList).</summary>
    Private Shared ReadOnly etapasVigentes() As Short = {etapaDePrestamo.Activo, etapaDePrestamo.Legal, etapaDePrestamo.ventanillaDeCobranza, etapaDePrestamo.Por_Legalizar, etapaDePrestamo.DemandaPorlegalizar}
    ''' <summary>"Acto En Proceso": un acto de cobro emitido que todavía no se cumple.</summary>
    Friend Shared ReadOnly actoEnProceso() As Short = {estadoDePrestamo.enNotificacion, estadoDePrestamo.enAdvertencia, estadoDePrestamo.enDemanda, estadoDePrestamo.enIntimacion, estadoDePrestamo.embargando}
    ''' <summary>"Saldados Colectando": saldados estando en cobranza (ver loanDocuments.saldarPrestamoEstado).</summary>
    Friend Shared ReadOnly saldadosColectando() As Short = {estadoDePrestamo.saldadoAtrasado, estadoDePrestamo.SaldadoNotificado, estadoDePrestamo.SaldadoAdvertido, estadoDePrestamo.SaldadoDemandado, estadoDePrestamo.SaldadoIntimado, estadoDePrestamo.SaldadoEmbargado}
    ''' <summary>Con True, el próximo listado se aparta sólo de los contratos cargados (Reapartar).</summary>
    Private reapartarEntreCargados As Boolean

    ''' <summary>
    ''' La condición SQL (sobre spPrestamos p) y sus valores para un filtro de downloadPrestamos:
    ''' filtro y filtroDos son los valores que pasó quien llamó; cargados, los préstamos de la lista.
    ''' </summary>
    Friend Function condicionDeListado(tipo As apartaciones, filtro As Object, filtroDos As Object, cargados() As String) As Tuple(Of String, Object())
        Const vigentes As String = "p.Etapa = ANY(@p0)"
        Const conCobros As String = "EXISTS (SELECT 1 FROM spAbonos a JOIN spPagosView v ON v.PagoID = a.CuotaID WHERE v.PrestamoID = p.PrestamoID AND a.Estado <> 0 AND a.FechaTransaccion "
        Const entreCargados As String = "p.PrestamoID = ANY(@p0) AND "
        ' Lo vencido sin cobrar de cada préstamo: sus cargos sin saldar (Estado 4) ya vencidos, menos sus abonos vigentes.
        Const montoVencido As String = "(SELECT coalesce(sum(v.Monto - coalesce(v.Descuento, 0) - coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.CuotaID = v.PagoID AND a.Estado <> 0), 0)), 0) " &
                                       "FROM spPagosView v WHERE v.PrestamoID = p.PrestamoID AND v.Estado <> 4 AND v.Fecha < current_date)"
        Const cuotasAtrasadas As String = "(SELECT count(*) FROM spCuotas c WHERE c.PrestamoID = p.PrestamoID AND c.Estado <> 4 AND c.Fecha < current_date)"
        Const ultimaCuota As String = "(SELECT max(c.Fecha) FROM spCuotas c WHERE c.PrestamoID = p.PrestamoID)"
        Dim c As Func(Of String, Object(), Tuple(Of String, Object())) = Function(sql, valores) Tuple.Create(sql, valores)
        Select Case tipo
            Case apartaciones.Nothing
                ' "Mostrar todos los contratos": todos, en cualquier etapa.
                Return c("TRUE", {})
            Case apartaciones.Todas
                Return c("p.PrestamoID IN (SELECT PrestamoID FROM spGruposPrestamos WHERE GrupoID = @p0)", {CInt(filtro)})
            Case apartaciones.frmMuestraPrestamo
                ' Sin cliente muestra los préstamos que la búsqueda acaba de poner en la lista.
                If filtro Is Nothing Then Return c("p.PrestamoID = ANY(@p0)", {cargados})
                Return c("p.ClienteID = @p0", {CInt(filtro)})
            Case apartaciones.Cliente, apartaciones.buscarPorCliente, apartaciones.clienteID, apartaciones.currentClientes,
                 apartaciones.frmCuotas, apartaciones.frmEstadoDeCuenta
                If filtro Is Nothing Then Return c(vigentes, {etapasVigentes})
                Return c("p.ClienteID = @p0", {CInt(filtro)})
            Case apartaciones.pasadas
                Return c("(p.GaranteID = @p0 OR p.PrestamoGID = @p1)", {CInt(filtro), CStr(filtro)})
            Case apartaciones.buscarPorEstatus, apartaciones.APARTADO_POR_ESTADO, apartaciones.currentEstadosDePrestamos, apartaciones.PrestamosEstadoDePrestamo
                If TypeOf filtro Is Short() Then Return c("p.Estado = ANY(@p0)", {filtro})
                Return c("p.Estado = @p0", {CShort(filtro)})
            Case apartaciones.Declinados
                Return c("p.Estado = @p0", {CShort(estadoDePrestamo.Declinado)})
            Case apartaciones.pendiente
                Return c("p.Estado = @p0", {CShort(estadoDePrestamo.Sometido)})
            Case apartaciones.confirmada
                Return c("p.Estado = @p0", {CShort(estadoDePrestamo.notificado)})
            Case apartaciones.anulada
                Return c("p.Estado = @p0", {CShort(estadoDePrestamo.notificacionAnulada)})
            Case apartaciones.currentEstadosDeCobros
                ' El botón "En Legal" (EnColeciconToolStripButton): los préstamos en cobro legal.
                Return c("p.Etapa IN (@p0, @p1, @p2)", {CShort(etapaDePrestamo.Legal), CShort(etapaDePrestamo.Por_Legalizar), CShort(etapaDePrestamo.DemandaPorlegalizar)})
            Case apartaciones.enTermino
                ' Término vigente: la última cuota todavía no vence.
                Return c(vigentes & " AND " & ultimaCuota & " >= current_date", {etapasVigentes})
            Case apartaciones.Incobrables
                Return c("p.Estado IN (@p0, @p1)", {CShort(estadoDePrestamo.Perdido), CShort(estadoDePrestamo.quebrado)})
            Case apartaciones.GarantiasEjecutadas
                Return c("p.Estado IN (@p0, @p1, @p2)", {CShort(estadoDePrestamo.embargado), CShort(estadoDePrestamo.EnSubasta), CShort(estadoDePrestamo.retiradoPorDacionEnPago)})
            Case apartaciones.ETAPA
                Return c("p.Etapa = @p0", {CShort(filtro)})
            Case apartaciones.VIGENTESCOBRADO, apartaciones.rangoDeFecha
                ' Reapartar > Etapa: Activos, Inactivos o Saldados de los contratos cargados.
                Return c(entreCargados & "p.Etapa = @p1", {cargados, CShort(filtro)})
            Case apartaciones.enlegal
                Return c("p.Etapa = @p0", {CShort(etapaDePrestamo.Legal)})
            Case apartaciones.PRESTAMOS
                ' Reapartar > Etapa > Pendientes: los cargados que siguen vigentes.
                Return c(entreCargados & "p.Etapa = ANY(@p1)", {cargados, etapasVigentes})
            Case apartaciones.TIPODEPRESTAMO
                Return c("p.TipoDePrestamo = @p0", {CShort(filtro)})
            Case apartaciones.Desarrollos
                Return c(vigentes & " AND p.Incurrimiento = @p1", {etapasVigentes, CShort(filtro)})
            Case apartaciones.Todos
                Return c("p.Incurrimiento = @p0", {CShort(filtro)})
            Case apartaciones.PrestamoEmpleado
                Return c(vigentes & " AND p.EmpleadoID = @p1", {etapasVigentes, CInt(filtro)})
            Case apartaciones.PrestamosSucursal
                Return c(vigentes & " AND p.OficinaID = @p1", {etapasVigentes, CInt(filtro)})
            Case apartaciones.sucursal
                Return c(entreCargados & "p.OficinaID = @p1", {cargados, CInt(filtro)})
            Case apartaciones.PrestamosFrecuenciaDePagos, apartaciones.CurrentFrecuenciasDePagos
                Return c(vigentes & " AND p.FrecuenciaDePagos = @p1", {etapasVigentes, CInt(filtro)})
            Case apartaciones.cuotas, apartaciones.currentcantidadesDeCuotas
                Return c(vigentes & " AND p.CantidadDeCuotas = @p1", {etapasVigentes, CInt(filtro)})
            Case apartaciones.pagos, apartaciones.currentPagos
                Return c(vigentes & " AND p.MontoPorPagos = @p1", {etapasVigentes, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.montoDePrimeraCuota
                Return c(entreCargados & "p.MontoPorPagos = @p1", {cargados, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.prestado, apartaciones.currentMontosAprobado
                Return c(vigentes & " AND p.MontoAprobado = @p1", {etapasVigentes, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.termino, apartaciones.currentTerminos
                Return c(vigentes & " AND p.Termino = @p1", {etapasVigentes, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.fecha
                Return c(entreCargados & "p.Fecha::date BETWEEN @p1 AND @p2", {cargados, CDate(filtro).Date, CDate(filtroDos).Date})
            Case apartaciones.fechaActivados
                Return c("p.FechaInicioDeIncurrimiento::date BETWEEN @p0 AND @p1", {CDate(filtro).Date, CDate(filtroDos).Date})
            Case apartaciones.filtroPorMes
                Return c("date_trunc('month', p.Fecha) = date_trunc('month', @p0::timestamp)", {CDate(filtro)})
            Case apartaciones.preDesemMensual
                Return c(entreCargados & "date_trunc('month', p.Fecha) = date_trunc('month', @p1::timestamp)", {cargados, CDate(filtro)})
            Case apartaciones.preDesemAnual
                Return c(entreCargados & "extract(year FROM p.Fecha) = @p1", {cargados, CInt(filtro)})
            Case apartaciones.cobros
                ' "En Fecha Saldados": los saldados entre esas fechas.
                Return c("p.Etapa = @p0 AND p.FechaSaldado::date BETWEEN @p1 AND @p2", {CShort(etapaDePrestamo.Saldado), CDate(filtro).Date, CDate(filtroDos).Date})
            Case apartaciones.pagosMensual
                Return c(conCobros & ">= date_trunc('month', @p0::timestamp) AND a.FechaTransaccion < date_trunc('month', @p0::timestamp) + interval '1 month')", {CDate(filtro)})
            Case apartaciones.pagosAnual
                Return c(conCobros & "IS NOT NULL AND extract(year FROM a.FechaTransaccion) = @p0)", {CInt(filtro)})
            Case apartaciones.PrestamosVencidos
                ' Término vencido: la última cuota ya venció y el préstamo sigue vigente.
                Return c(vigentes & " AND " & ultimaCuota & " < current_date", {etapasVigentes})
            Case apartaciones.Mayor
                ' Reapartar > Cuotas Atrasadas > Mayor De... / Menor De...
                Return c(entreCargados & cuotasAtrasadas & " > @p1", {cargados, CInt(filtro)})
            Case apartaciones.Menor
                Return c(entreCargados & cuotasAtrasadas & " < @p1", {cargados, CInt(filtro)})
            Case apartaciones.APARTADO_POR_GARANTE
                Return c("p.PrestamoID = ANY(@p0) AND p.GaranteID IS NOT NULL", {cargados})
            Case apartaciones.APARTADO_SIN_PAGO
                Return c("p.PrestamoID = ANY(@p0) AND p.MontoCobrado = 0", {cargados})
            Case apartaciones.APARTADO_POR_MAYOR_DE
                Return c("p.PrestamoID = ANY(@p0) AND p.MontoAprobado > @p1", {cargados, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.APARTADO_POR_MENOR_DE
                Return c("p.PrestamoID = ANY(@p0) AND p.MontoAprobado < @p1", {cargados, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.APARTADO_POR_MAYOR_DE_CUOTA
                ' Los _CUOTA los pide Reapartar > Balances Corriente: lo que falta por cobrar.
                Return c("p.PrestamoID = ANY(@p0) AND p.MontoEstimadoAlTermino - p.MontoCobrado > @p1", {cargados, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.APARTADO_POR_MENOR_DE_CUOTA
                Return c("p.PrestamoID = ANY(@p0) AND p.MontoEstimadoAlTermino - p.MontoCobrado < @p1", {cargados, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.APARTADO_POR_MAYOR_DE_BALANCE
                ' Los _BALANCE los pide Reapartar > Monto Vencido: lo vencido sin cobrar.
                Return c(entreCargados & montoVencido & " > @p1", {cargados, Config.curConf.toDecimal(CStr(filtro))})
            Case apartaciones.APARTADO_POR_MENOR_DE_BALANCE
                Return c(entreCargados & montoVencido & " < @p1", {cargados, Config.curConf.toDecimal(CStr(filtro))})
            Case Else
                Return c(vigentes, {etapasVigentes})
        End Select
    End Function

    ''' <summary>
    ''' Trae los préstamos del filtro corriente (varfilterType, varfilter, varfilterTwo) en su
    ''' propio hilo y los pone en ListPrestamos por Invoke.
    ''' </summary>
    Private Sub fillPrestamos()
        ' La condición se arma aquí, en el hilo de la ventana, con la lista tal como está.
        Dim cargados() As String = curPrestamosTable.Select(Function(fila) fila.PrestamoID).ToArray()
        Dim oCondicion As Tuple(Of String, Object()) = condicionDeListado(varfilterType, varfilter, varfilterTwo, cargados)
        If reapartarEntreCargados Then oCondicion = Tuple.Create("p.PrestamoID = ANY(@p" & oCondicion.Item2.Length & ") AND (" & oCondicion.Item1 & ")", oCondicion.Item2.Concat(New Object() {cargados}).ToArray())
        Dim oHilo As Thread = Nothing
        oHilo = New Thread(Sub() cargarListado(oCondicion, oHilo))
        oHilo.IsBackground = True
        fillPrestamosThread = oHilo
        oHilo.Start()
    End Sub

    Private Sub cargarListado(oCondicion As Tuple(Of String, Object()), oHilo As Thread)
        Try
            Dim oTabla As CoreDB.prestamosDS.spPrestamosDataTable = PTent.oLoans.spPrestamosTA.spPrestamosDonde(oCondicion.Item1, oCondicion.Item2)
            Invoke(New Action(Of CoreDB.prestamosDS.spPrestamosDataTable, Thread)(AddressOf mostrarListadoDe), oTabla, oHilo)
        Catch ex As ThreadAbortException
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages)
        End Try
    End Sub

    ''' <summary>Pone en la lista lo que trajo un hilo sólo si es el del último filtro pedido.</summary>
    Private Sub mostrarListadoDe(oTabla As CoreDB.prestamosDS.spPrestamosDataTable, oHilo As Thread)
        If oHilo Is fillPrestamosThread Then mostrarListado(oTabla)
    End Sub

    Private Sub mostrarListado(oTabla As CoreDB.prestamosDS.spPrestamosDataTable)
        fillingLoanList = True
        If Not refilterTable Then storedPrestamoTable = CType(curPrestamosTable.Copy(), CoreDB.prestamosDS.spPrestamosDataTable)
        curPrestamosTable.Clear()
        curPrestamosTable.Merge(oTabla)
        curPrestamosTable.AcceptChanges()
        ListPrestamos.BeginUpdate()
        ListPrestamos.Items.Clear()
        For Each fila As CoreDB.prestamosDS.spPrestamosRow In curPrestamosTable
            ListPrestamos.Items.Add(fila.PrestamoID, 0)
        Next
        ListPrestamos.EndUpdate()
        ListCuotas.Items.Clear()
        ' La búsqueda por fecha de nacimiento (LoanControl.Desgloses) muestra las cuotas del cliente de un solo préstamo cuando llega su lista.
        If varfilterType = apartaciones.buscarPorCliente AndAlso curPrestamosTable.Count = 1 Then distributeCuotas(curPrestamosTable(0))
        If showPrestamosTotals Then
            PTent.statusText.Text = curPrestamosTable.Count & " préstamos; aprobado " & FormatCurrency(curPrestamosTable.Sum(Function(fila) fila.MontoAprobado)) & "; cobrado " & FormatCurrency(curPrestamosTable.Sum(Function(fila) fila.MontoCobrado))
        Else
            PTent.statusText.Text = curPrestamosTable.Count & " préstamos."
        End If
        fillingLoanList = False
    End Sub

    ''' <summary>
    ''' Trae de nuevo los datos de los préstamos que la lista muestra (ldrTimer): la lista, el
    ''' préstamo elegido y sus cuotas quedan como están.
    ''' </summary>
    Public Sub recargarListado()
        Dim cargados() As String = curPrestamosTable.Select(Function(fila) fila.PrestamoID).ToArray()
        curPrestamosTable.Merge(PTent.oLoans.spPrestamosTA.spPrestamosDonde("p.PrestamoID = ANY(@p0)", {cargados}))
        curPrestamosTable.AcceptChanges()
    End Sub

    ''' <summary>Los préstamos en ese estado.</summary>
    Public Sub prestamosEstatus(estado As estadoDePrestamo, tipo As apartaciones)
        downloadPrestamos(estado, tipo, 0, True)
    End Sub

    ''' <summary>Los préstamos saldados.</summary>
    Public Sub prestamosSaldados(filtro As Object, modo As Integer)
        downloadPrestamos(etapaDePrestamo.Saldados, apartaciones.ETAPA, 0, True)
    End Sub

End Class
