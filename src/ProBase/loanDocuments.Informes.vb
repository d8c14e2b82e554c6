Imports System.IO
Imports System.Text
Imports CoreDB
Imports coreTypes
Imports Config
Imports Debug

Namespace Global.ProBase

    ''' <summary>Los informes y desgloses de cobros, préstamos y cuentas, guardados como texto (o CSV) en la carpeta Informes.</summary>
    Partial Public Class loanDocuments

        ''' <summary>
        ''' Adapter for the cobros queries used in this class: pending charges by employee, by
        ''' office or by list of loans, and the per-abono detail rows read through spCobrosDetalle.
        ''' The report methods hold no query result between calls; each call runs its own queries
        ''' and turns the returned DataTable into rows for guardarInforme.
        ''' </summary>
        Public spCobrosInformesTA As New informesTableAdapters.spCobrosInformesTableAdapter
        ''' <summary>
        ''' Adapter for the loan queries: loans made, loans settled, loans at a cutoff, a client's
        ''' loans and history, costs and expenses, client profiles, installments of live loans and
        ''' guarantees. Most of these take a cutoff date as their first argument, passed here as
        ''' midnight of the day after the date the report is about.
        ''' </summary>
        Public spPrestamosInformesTA As New informesTableAdapters.spPrestamosInformesTableAdapter
        ''' <summary>
        ''' Adapter for the account queries: transactions in a period, account balances at a date,
        ''' journal lines and the chart of accounting accounts with its totals.
        ''' </summary>
        Public spCuentasInformesTA As New informesTableAdapters.spCuentasInformesTableAdapter

#Region "Informes de cobros pendientes"

        ''' <summary>
        ''' Informe para cobros vencidos: los cargos sin saldar vencidos hasta hoy de los préstamos
        ''' vivos del empleado (de todos si su cargo es gerente).
        ''' </summary>
        Public Function InformeDeCobros(nombre As String, cargo As Integer, empleadoID As Integer) As String
            ' Any exception from the query or from writing the file lands in the Catch below.
            ' There it is logged under the public method's name and turned into "". Callers
            ' therefore never see an exception from this report, only an empty path.
            Try
                ' currentDate is passed as the upper bound, and informeDeCargosPendientes turns it
                ' into the next midnight. That way charges due at any hour of today count as
                ' overdue, together with every earlier unpaid one.
                Return informeDeCargosPendientes("Informe_De_Cobros_Vencidos", "Informe para cobros vencidos",
                                                 currentDate, nombre, cargo, empleadoID)
            Catch ex As Exception
                ' debugLog receives curConf.displayMessages, so whether the user sees the error is
                ' decided by configuration and not by this method.
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCobros")
                ' An empty string is the failure signal shared by every public report in this
                ' class. A successful run returns the full path of the file that guardarInforme
                ' wrote.
                Return ""
            End Try
        End Function

        ''' <summary>Los cargos sin saldar vencidos hasta hoy de los préstamos de una cartera (grupo o ruta).</summary>
        Public Function InformeDeCobros(prestamosTable As prestamosDS.spPrestamosDataTable, tipoDeInforme As tipoDeInformes, titulo As String) As String
            Try
                ' The cartera variant takes its loans from an already loaded spPrestamosDataTable,
                ' not from an employee. No role check happens here: whoever built that table
                ' decided which loans it holds.
                Return informeDeCobrosEnCartera("Informe_De_Cobros_Cartera", "Informe de cobros en cartera", prestamosTable, tipoDeInforme, titulo, currentDate)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCobros")
                Return ""
            End Try
        End Function

        ''' <summary>Como InformeDeCobros, con los cargos que vencen hasta la fecha dada.</summary>
        Public Function InformeDeCobrosHasta(nombre As String, cargo As Integer, empleadoID As Integer, fecha As Date) As String
            Try
                ' The date goes into the title as well as the cutoff. The text header then repeats
                ' it, and the "Vencidos hasta" filter line shows it again.
                Return informeDeCargosPendientes("Informe_De_Cobros_Hasta", "Informe para cobros hasta el " & curConf.shortFecha(fecha),
                                                 fecha, nombre, cargo, empleadoID)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCobrosHasta")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Shared body of the employee-scoped pending reports. It resolves the employee scope,
        ''' writes the two filter lines and queries the unpaid charges due up to and including
        ''' hasta. The rows then go to informeDePendientes, which removes fully paid charges and
        ''' computes days late.
        ''' </summary>
        Private Function informeDeCargosPendientes(archivo As String, titulo As String, hasta As Date, nombre As String, cargo As Integer, empleadoID As Integer) As String
            Dim filtros As New List(Of String)
            ' A manager gets 0 here, and the query and the filter line read 0 as "no employee
            ' filter". Any other role gets its own empleadoID, whatever nombre says.
            Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
            filtros.Add("Vencidos hasta: " & curConf.shortFecha(hasta))
            ' The label is chosen from empleadoFiltro, not from nombre. A manager's report
            ' therefore says it covers all employees even though nombre names the manager.
            filtros.Add("Empleado: " & nombre & If(empleadoFiltro = 0, " (gerente: préstamos de todos los empleados)", " (sus préstamos)"))
            ' hasta.Date.AddDays(1) passes midnight of the next day as the cutoff. For example,
            ' hasta = 15 March 17:30 becomes 16 March 00:00, so every charge dated 15 March falls
            ' before the cutoff whatever its time part.
            Return informeDePendientes(archivo, titulo, filtros, spCobrosInformesTA.spCargosPendientesEmpleado(hasta.Date.AddDays(1), empleadoFiltro))
        End Function

        ''' <summary>Los cargos sin saldar que vencen hasta la fecha de los préstamos de una cartera (con tipoDeInforme porGrupo, un grupo; si no, una ruta).</summary>
        Private Function informeDeCobrosEnCartera(archivo As String, titulo As String, prestamosTable As prestamosDS.spPrestamosDataTable,
                                                  tipoDeInforme As tipoDeInformes, cartera As String, fecha As Date) As String
            ' The loan IDs are copied out of the typed table into a plain array for the query. An
            ' empty table gives an empty array, and the filter line then reads "Préstamos en la
            ' cartera: 0".
            Dim prestamos() As String = prestamosTable.Select(Function(fila) fila.PrestamoID).ToArray()
            ' Only porGrupo prefixes the name with "Cartera: ". For any other tipoDeInforme the
            ' caller's title is used as the whole filter line, so it should already read as a
            ' label.
            Dim filtros As New List(Of String) From {If(tipoDeInforme = tipoDeInformes.porGrupo, "Cartera: " & cartera, cartera),
                                                     "Préstamos en la cartera: " & prestamos.Length,
                                                     "Vencidos hasta: " & curConf.shortFecha(fecha)}
            ' This uses the same next-midnight cutoff as the employee version, so the loan-list
            ' query and the employee query cover the same days.
            Return informeDePendientes(archivo, titulo, filtros, spCobrosInformesTA.spCargosPendientesPrestamos(fecha.Date.AddDays(1), prestamos))
        End Function

        ''' <summary>Una fila por cargo con algo pendiente (monto menos descuento menos lo abonado).</summary>
        Private Function informeDePendientes(archivo As String, titulo As String, filtros As List(Of String), datos As DataTable) As String
            ' One Object() per unpaid charge, in query order. Column positions must match the nine
            ' header names passed to guardarInforme below.
            Dim filas As New List(Of Object())
            Dim totalMonto As Decimal = 0, totalAbonado As Decimal = 0, totalPendiente As Decimal = 0
            ' A HashSet counts each loan once, however many of its charges are unpaid, for the
            ' "Préstamos" summary line.
            Dim prestamos As New HashSet(Of String)
            For Each fila As DataRow In datos.Rows
                ' The charge amount is taken net of its discount before anything is compared.
                ' Example: Monto 1,000, Descuento 100 and Abonado 600 give monto 900 and pendiente
                ' 300, so the row is shown. With Abonado 900 pendiente is 0 and the charge is left
                ' out.
                Dim monto As Decimal = CDec(fila("Monto")) - CDec(fila("Descuento"))
                Dim abonado As Decimal = CDec(fila("Abonado"))
                Dim pendiente As Decimal = monto - abonado
                ' Rows whose net pending is zero or negative are skipped, so overpaid or settled
                ' charges returned by the query never reach the file or the totals.
                If pendiente > 0 Then
                    ' vence keeps its time part for the Vence cell. Only vence.Date is used for
                    ' the day count, so a time of day never shifts the days late by one.
                    Dim vence As Date = CDate(fila("Fecha"))
                    ' The days-late cell is today minus the due date, floored at 0. A charge due
                    ' on the 10th seen on the 15th shows 5. A charge due later than today, which
                    ' the ranged reports can include, shows 0 instead of a negative number.
                    filas.Add(New Object() {fila("Cliente"), fila("PrestamoID"), CInt(fila("Numero")), nombreDeCargo(CInt(fila("TipoDeCargo"))),
                                            vence, Math.Max(0, (currentDate - vence.Date).Days), monto, abonado, pendiente})
                    ' Totals add up only the rows actually listed, so the footer always matches
                    ' the visible lines.
                    totalMonto += monto
                    totalAbonado += abonado
                    totalPendiente += pendiente
                    prestamos.Add(CStr(fila("PrestamoID")))
                End If
            Next
            ' The totals row has Nothing in the five text columns so its three sums fall under
            ' Monto, Abonado and Pendiente. Its length must stay equal to the header count for the
            ' text layout to line up.
            Return guardarInforme(archivo, titulo, filtros,
                                  {"Cliente", "Préstamo", "Cuota", "Cargo", "Vence", "Días de atraso", "Monto", "Abonado", "Pendiente"},
                                  filas, {"Totales", Nothing, Nothing, Nothing, Nothing, Nothing, totalMonto, totalAbonado, totalPendiente},
                                  {"Cargos pendientes: " & filas.Count, "Préstamos: " & prestamos.Count,
                                   "Total pendiente: " & FormatNumber(totalPendiente, curConf.decimalPlaces)})
        End Function

#End Region

#Region "Desgloses de cobros"

        ''' <summary>Desglose de cobros por recibos de todas las sucursales (un no gerente, sólo lo que cobró él).</summary>
        Public Function DesgloseDeCobros(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' cobrables with sucursal Nothing makes ambitoDelInforme leave oficinaID at 0, meaning
            ' all branches. The employee filter still comes from empleadoEnAlcance, so a
            ' non-manager sees only what they collected.
            Return desgloseDeCobrosDelAmbito("DesgloseDeCobros", "Desglose_De_Cobros", "Desglose de cobros por recibos", agrupacionDeCobros.porRecibo,
                                             desde, hasta, reportesDeCobros.cobrables, Nothing, Nothing, cargo, empleadoID)
        End Function

        ''' <summary>Desglose de cobros por recibos de una sucursal (código numérico, como "007").</summary>
        Public Function DesgloseDeCobros(desde As Date, hasta As Date, sucursal As String, cargo As Integer, empleadoID As Integer) As String
            ' The branch code goes through oficinaDeCodigo, which throws on a blank, non-numeric
            ' or non-positive code. desgloseDeCobrosDeSucursal catches that, logs it under
            ' "DesgloseDeCobros" and returns "".
            Return desgloseDeCobrosDeSucursal("DesgloseDeCobros", "Desglose_De_Cobros_Sucursal", "Desglose de cobros por recibos de la sucursal",
                                              agrupacionDeCobros.porRecibo, desde, hasta, sucursal, cargo, empleadoID)
        End Function

        ''' <summary>Desglose de cobros por recibos de lo que cobró un empleado.</summary>
        Public Function DesgloseDeCobrosporEmpleado(desde As Date, hasta As Date, nombre As String, cargo As Integer, empleadoID As Integer) As String
            ' reportesDeCobros.individual makes ambitoDelInforme check puedeVerEmpleado and then
            ' filter on empleadoID. A non-manager asking for someone else therefore gets a message
            ' and "", and nombre only labels the filter line.
            Return desgloseDeCobrosDelAmbito("DesgloseDeCobrosporEmpleado", "Desglose_De_Cobros_Empleado", "Desglose de cobros por recibos del empleado",
                                             agrupacionDeCobros.porRecibo, desde, hasta, reportesDeCobros.individual, Nothing, nombre, cargo, empleadoID)
        End Function

        ''' <summary>Desglose de cobros por préstamos de todas las sucursales (un no gerente, sólo lo que cobró él).</summary>
        Public Function DesgloseDeCobrosenPrestamos(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' The same scope as DesgloseDeCobros, grouped by loan: one line per loan with the
            ' count of distinct receipts and the summed parts.
            Return desgloseDeCobrosDelAmbito("DesgloseDeCobrosenPrestamos", "Desglose_De_Cobros_En_Prestamos", "Desglose de cobros por préstamos",
                                             agrupacionDeCobros.porPrestamo, desde, hasta, reportesDeCobros.cobrables, Nothing, Nothing, cargo, empleadoID)
        End Function

        ''' <summary>Desglose de cobros por préstamos de una sucursal.</summary>
        Public Function DesgloseDeCobrosPorPrestamos(desde As Date, hasta As Date, sucursal As String, cargo As Integer, empleadoID As Integer) As String
            ' Branch version of the per-loan breakdown. Both the branch filter and the employee
            ' filter apply at once, so a non-manager sees only their own collections inside that
            ' branch.
            Return desgloseDeCobrosDeSucursal("DesgloseDeCobrosPorPrestamos", "Desglose_De_Cobros_Por_Prestamos_Sucursal", "Desglose de cobros por préstamos de la sucursal",
                                              agrupacionDeCobros.porPrestamo, desde, hasta, sucursal, cargo, empleadoID)
        End Function

        ''' <summary>Desglose de cobros por préstamos de lo que cobró un empleado.</summary>
        Public Function DesgloseDeCobrosporEmpleadoPorPrestamos(desde As Date, hasta As Date, nombre As String, cargo As Integer, empleadoID As Integer) As String
            ' Per-loan breakdown for one employee. The permission rule is the same as
            ' DesgloseDeCobrosporEmpleado, and nombre is shown only in the filter line.
            Return desgloseDeCobrosDelAmbito("DesgloseDeCobrosporEmpleadoPorPrestamos", "Desglose_De_Cobros_Empleado_Por_Prestamos", "Desglose de cobros por préstamos del empleado",
                                             agrupacionDeCobros.porPrestamo, desde, hasta, reportesDeCobros.individual, Nothing, nombre, cargo, empleadoID)
        End Function

        ''' <summary>
        ''' Desglose de ingresos al corte: lo cobrado en el período, día por día, separado en
        ''' capital, interés, moras, gastos, impuestos, seguros y otros.
        ''' </summary>
        Public Function reporteDesgloseIngresosAlCorte(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer,
                                                       tipoDeReporte As reportesDeCobros, tipoDeCuenta As TipoDeCuenta) As String
            ' porDia gives one line per calendar day, with the day's receipt count and the seven
            ' parts plus total. tipoDeReporte picks the scope through ambitoDelInforme.
            Return desgloseDeCobrosDelAmbito("reporteDesgloseIngresosAlCorte", "Desglose_De_Ingresos_Al_Corte", "Desglose de ingresos al corte",
                                             agrupacionDeCobros.porDia, desde, hasta, tipoDeReporte, Nothing, Nothing, cargo, empleadoID)
        End Function

        ''' <summary>
        ''' Un desglose de cobros de la empresa, de una sucursal o de un empleado según el ámbito
        ''' (véase ambitoDelInforme). Si falla, anota el error con el nombre del informe y devuelve "".
        ''' </summary>
        Private Function desgloseDeCobrosDelAmbito(informe As String, archivo As String, titulo As String, agrupacion As agrupacionDeCobros,
                                                   desde As Date, hasta As Date, tipoDeReporte As reportesDeCobros, sucursal As String, nombre As String,
                                                   cargo As Integer, empleadoID As Integer, Optional anulados As Boolean = False) As String
            ' Both the scope resolution (which can throw from oficinaDeCodigo) and the query sit
            ' inside this Try, so a bad branch code ends as a logged error and "".
            Try
                Dim oficinaID As Integer = 0, empleadoFiltro As Integer = 0
                ' When ambitoDelInforme refuses, puedeVerEmpleado has already shown the user a
                ' message. The method returns "" here without logging anything.
                If Not ambitoDelInforme(tipoDeReporte, cargo, empleadoID, sucursal, oficinaID, empleadoFiltro) Then Return ""
                ' anulados passes through unchanged. Only DesgloseDeCobrosAnulados sets it to
                ' True; every other caller leaves the False default.
                Return desgloseDeCobrosAgrupados(archivo, titulo, desde, hasta, empleadoFiltro, oficinaID, nombre, agrupacion, anulados)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, informe)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Un desglose de cobros de la sucursal del código dado (un no gerente, sólo lo que cobró
        ''' él). Si falla, anota el error con el nombre del informe y devuelve "".
        ''' </summary>
        Private Function desgloseDeCobrosDeSucursal(informe As String, archivo As String, titulo As String, agrupacion As agrupacionDeCobros,
                                                    desde As Date, hasta As Date, sucursal As String, cargo As Integer, empleadoID As Integer) As String
            Try
                ' Unlike desgloseDeCobrosDelAmbito this path has no reportesDeCobros: the branch
                ' always comes from the code, and the employee filter from the role. The anulados
                ' argument keeps its default, so only current abonos are read.
                Return desgloseDeCobrosAgrupados(archivo, titulo, desde, hasta, empleadoEnAlcance(cargo, empleadoID), oficinaDeCodigo(sucursal),
                                                 Nothing, agrupacion)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, informe)
                Return ""
            End Try
        End Function

        ''' <summary>Todos los abonos vigentes del período, uno por línea, en un archivo CSV (un no gerente, sólo lo que cobró él).</summary>
        Public Function DesgloseDeCobrosExcel(desde As Date, hasta As Date) As String
            Try
                ' This export takes the role and employee from the session in curConf, not from
                ' parameters. A non-manager's file therefore holds only the abonos they collected.
                ' The trailing 0 is the office filter, meaning all branches.
                Dim datos As DataTable = spCobrosInformesTA.spCobrosDetalle(desde.Date, hasta.Date.AddDays(1),
                                                                            empleadoEnAlcance(curConf.curEmpleadoCargo, curConf.curEmpleadoID), 0)
                Dim filas As New List(Of Object())
                For Each fila As DataRow In datos.Rows
                    ' montosDeCobro returns seven parts in the order Capital, Interés, Moras,
                    ' Gastos, Impuestos, Seguros, Otros. Indexes 0 to 6 below must stay in that
                    ' order to match the header.
                    Dim montos() As Decimal = montosDeCobro(fila)
                    filas.Add(New Object() {fila("Recibo"), CDate(fila("FechaTransaccion")), fila("PrestamoID"), fila("ClienteID"), fila("Cliente"),
                                            fila("OficinaID"), fila("EmpleadoID"), fila("Empleado"), nombreDeCargo(CInt(fila("TipoDeCargo"))),
                                            fila("Numero"), montos(0), montos(1), montos(2), montos(3), montos(4), montos(5), montos(6), CDec(fila("Abono"))})
                Next
                ' In CSV mode guardarInforme writes only the header line and the data rows. The
                ' Desde/Hasta strings passed here are not written to the file, and totals and
                ' summary are passed as Nothing.
                Return guardarInforme("Desglose_De_Cobros", "Desglose de cobros (CSV)",
                                      {"Desde: " & curConf.shortFecha(desde), "Hasta: " & curConf.shortFecha(hasta)},
                                      {"Recibo", "Fecha", "Prestamo", "ClienteID", "Cliente", "Sucursal", "EmpleadoID", "Empleado", "Cargo", "Cuota",
                                       "Capital", "Interes", "Moras", "Gastos", "Impuestos", "Seguros", "Otros", "Abono"},
                                      filas, Nothing, Nothing, True)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "DesgloseDeCobrosExcel")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Selects both the leading columns and the grouping key in desgloseDeCobrosAgrupados.
        ''' porDia is reached through Case Else in both Select blocks, so any value not listed there
        ''' is also grouped per day.
        ''' </summary>
        Private Enum agrupacionDeCobros
            porRecibo = 0
            porPrestamo = 1
            porDia = 2
            porEmpleado = 3
            porMoneda = 4
        End Enum

        ''' <summary>
        ''' Los abonos vigentes (con anulados, los reversados) del período, del cobrador
        ''' empleadoFiltro y de la sucursal oficinaID (0 = todos), sumados por recibo, por préstamo,
        ''' por día, por cobrador o por moneda.
        ''' </summary>
        Private Function desgloseDeCobrosAgrupados(archivo As String, titulo As String, desde As Date, hasta As Date, empleadoFiltro As Integer,
                                                   oficinaID As Integer, nombreEmpleado As String, agrupacion As agrupacionDeCobros,
                                                   Optional anulados As Boolean = False) As String
            ' anulados is the fifth argument of spCobrosDetalle. With True the rows are the
            ' reversed abonos instead of the current ones; the rest of the method treats both sets
            ' the same way.
            Dim datos As DataTable = spCobrosInformesTA.spCobrosDetalle(desde.Date, hasta.Date.AddDays(1), empleadoFiltro, oficinaID, anulados)
            ' The three filter lines read 0 as "all": all branches when oficinaID is 0, all
            ' employees when empleadoFiltro is 0.
            Dim filtros As New List(Of String) From {lineaDePeriodo(desde, hasta),
                                                     lineaDeSucursal(oficinaID),
                                                     lineaDeEmpleado(empleadoFiltro, nombreEmpleado)}
            If anulados Then filtros.Add("Sólo los abonos anulados (reversados)")
            ' Eight amount columns. The first seven are filled from montosDeCobro's parts and the
            ' last, Total, from the Abono field. The code below relies on Total being the last
            ' index and Capital index 0.
            Dim montos() As String = {"Capital", "Interés", "Moras", "Gastos", "Impuestos", "Seguros", "Otros", "Total"}
            Dim columnas As New List(Of String)
            ' The leading columns per grouping: five for porRecibo, three for porPrestamo and two
            ' for the others. The cabeza arrays built further down must have the same count in the
            ' same order, or the sums shift under the wrong headers.
            Select Case agrupacion
                Case agrupacionDeCobros.porRecibo
                    columnas.AddRange({"Recibo", "Fecha", "Préstamo", "Cliente", "Cobrado por"})
                Case agrupacionDeCobros.porPrestamo
                    columnas.AddRange({"Préstamo", "Cliente", "Recibos"})
                Case agrupacionDeCobros.porEmpleado
                    columnas.AddRange({"Cobrado por", "Recibos"})
                Case agrupacionDeCobros.porMoneda
                    columnas.AddRange({"Moneda", "Recibos"})
                Case Else
                    columnas.AddRange({"Fecha", "Recibos"})
            End Select
            columnas.AddRange(montos)

            ' The key decides what becomes one line. porRecibo uses receipt plus loan, so a
            ' receipt that paid two loans yields two lines. The day key is formatted yyyy-MM-dd,
            ' dropping the time, so every abono of one calendar day merges into one line.
            Dim grupos = datos.Rows.Cast(Of DataRow).GroupBy(Function(fila)
                                                                   Select Case agrupacion
                                                                       Case agrupacionDeCobros.porRecibo
                                                                           Return CStr(fila("Recibo")) & "|" & CStr(fila("PrestamoID"))
                                                                       Case agrupacionDeCobros.porPrestamo
                                                                           Return CStr(fila("PrestamoID"))
                                                                       Case agrupacionDeCobros.porEmpleado
                                                                           Return CStr(fila("EmpleadoID"))
                                                                       Case agrupacionDeCobros.porMoneda
                                                                           Return CStr(fila("Moneda"))
                                                                       Case Else
                                                                           Return CDate(fila("FechaTransaccion")).ToString("yyyy-MM-dd")
                                                                   End Select
                                                               End Function)
            Dim filas As New List(Of Object())
            ' Report-wide sums per amount column, filled group by group and written in the totals
            ' row and the summary.
            Dim totales(montos.Length - 1) As Decimal
            ' Distinct receipt numbers across the whole report, for the "Recibos" summary line. A
            ' receipt spread over several groups is still counted once.
            Dim recibos As New HashSet(Of String)
            For Each grupo In grupos
                ' The first row of a group supplies the descriptive cells. With porRecibo every
                ' row shares the receipt and loan; for the other groupings fields such as Cliente
                ' come from whichever row the query returned first.
                Dim primera As DataRow = grupo.First()
                ' Fresh eight-slot sums for this group only; they are added into totales once the
                ' group is done.
                Dim sumas(montos.Length - 1) As Decimal
                For Each fila As DataRow In grupo
                    Dim partes() As Decimal = montosDeCobro(fila)
                    ' partes has seven entries and sumas eight, so this loop fills slots 0 to 6.
                    ' Slot 7 is filled separately from Abono.
                    For i As Integer = 0 To partes.Length - 1
                        sumas(i) += partes(i)
                    Next
                    ' Total is the raw abono, not the sum of the parts. When the parts add up to
                    ' the abono, as montosDeCobro builds them, the two agree.
                    sumas(montos.Length - 1) += CDec(fila("Abono"))
                    recibos.Add(CStr(fila("Recibo")))
                Next
                ' Group sums are added into the report totals after the group is finished, so
                ' totales equals the sum of the printed lines.
                For i As Integer = 0 To sumas.Length - 1
                    totales(i) += sumas(i)
                Next
                ' Receipts within one group. Example: three abono rows from receipts R1, R1 and R2
                ' give 2.
                Dim cantidadDeRecibos As Integer = grupo.Select(Function(fila) CStr(fila("Recibo"))).Distinct().Count()
                Dim cabeza As Object()
                Select Case agrupacion
                    Case agrupacionDeCobros.porRecibo
                        ' The porRecibo head holds five cells matching Recibo, Fecha, Préstamo,
                        ' Cliente and Cobrado por. Fecha keeps the time, which the text layout
                        ' prints as HH:mm when it is not midnight.
                        cabeza = {primera("Recibo"), CDate(primera("FechaTransaccion")), primera("PrestamoID"), primera("Cliente"), primera("Empleado")}
                    Case agrupacionDeCobros.porPrestamo
                        cabeza = {primera("PrestamoID"), primera("Cliente"), cantidadDeRecibos}
                    Case agrupacionDeCobros.porEmpleado
                        ' The collector is shown as "name (ID)", since grouping is by EmpleadoID
                        ' and two employees could share a name.
                        cabeza = {primera("Empleado") & " (" & CStr(primera("EmpleadoID")) & ")", cantidadDeRecibos}
                    Case agrupacionDeCobros.porMoneda
                        cabeza = {primera("Moneda"), cantidadDeRecibos}
                    Case Else
                        ' The per-day head keeps only the date part, so the text cell shows a
                        ' plain short date.
                        cabeza = {CDate(primera("FechaTransaccion")).Date, cantidadDeRecibos}
                End Select
                ' Head cells followed by the eight sums give one line whose length equals
                ' columnas.Count.
                filas.Add(cabeza.Concat(sumas.Cast(Of Object)).ToArray())
            Next

            ' The totals row starts with "Totales", then blanks for the remaining leading columns,
            ' then the eight totals. For porRecibo that is 13 columns minus 8 minus 1 = 4 blanks,
            ' giving 13 cells.
            Dim filaDeTotales As New List(Of Object) From {"Totales"}
            filaDeTotales.AddRange(Enumerable.Repeat(Of Object)(Nothing, columnas.Count - montos.Length - 1))
            filaDeTotales.AddRange(totales.Cast(Of Object))
            ' "Abonos" counts every detail row and "Recibos" distinct receipts, so one receipt
            ' paying a cuota and a mora counts as 1 receipt and 2 abonos. Income is total minus
            ' capital: 1,500 collected with 1,000 capital gives 500.
            Dim resumen As New List(Of String) From {"Recibos: " & recibos.Count, "Abonos: " & datos.Rows.Count,
                                                     "Total cobrado: " & FormatNumber(totales(montos.Length - 1), curConf.decimalPlaces),
                                                     "Ingresos (total menos capital): " & FormatNumber(totales(montos.Length - 1) - totales(0), curConf.decimalPlaces)}
            Return guardarInforme(archivo, titulo, filtros, columnas.ToArray(), filas, filaDeTotales.ToArray(), resumen)
        End Function

        ''' <summary>
        ''' Un abono repartido en capital, interés, moras, gastos, impuestos, seguros y otros según
        ''' el cargo abonado (los abonos a cuotas, en capital e interés).
        ''' </summary>
        Private Function montosDeCobro(fila As DataRow) As Decimal()
            ' Seven zeroed slots. Each abono fills either Capital and Interés or exactly one other
            ' slot, so the parts add up to the abono.
            Dim partes(6) As Decimal
            Dim abono As Decimal = CDec(fila("Abono"))
            ' For installment payments the row's Capital is taken as the principal share and the
            ' rest of the abono is interest. Example: Abono 500 with Capital 420 gives 420 and 80.
            If CBool(fila("EsCuota")) Then
                partes(0) = CDec(fila("Capital"))
                partes(1) = abono - partes(0)
            Else
                ' The category comes from the TipoDeCargo value alone. Only the exact Mora, Gasto,
                ' Impuestos and Seguro values get their own slot; any other value, including ones
                ' nombreDeCargo groups under "Mora" or "Cuota", goes to Otros when EsCuota is
                ' false.
                Select Case CInt(fila("TipoDeCargo"))
                    Case TipoDeCobro.Mora
                        partes(2) = abono
                    Case TipoDeCobro.Gasto
                        partes(3) = abono
                    Case TipoDeCobro.Impuestos
                        partes(4) = abono
                    Case TipoDeCobro.Seguro
                        partes(5) = abono
                    Case Else
                        partes(6) = abono
                End Select
            End If
            Return partes
        End Function

#End Region

#Region "Desgloses de préstamos"

        ''' <summary>Los préstamos hechos en el período en la sucursal dada (un no gerente, sólo los suyos).</summary>
        Public Function DesgloseDePrestamosGestionados(desde As Date, hasta As Date, oficinaID As Integer, cargo As Integer, empleadoID As Integer) As String
            ' saldados False selects spPrestamosGestionados, so the period applies to the date the
            ' loan was made. oficinaID 0 means all branches.
            Return desgloseDePrestamosEnAlcance("DesgloseDePrestamosGestionados", "Desglose_De_Prestamos_Gestionados", "Desglose de préstamos gestionados",
                                                False, desde, hasta, oficinaID, cargo, empleadoID)
        End Function

        ''' <summary>Los préstamos saldados en el período en la sucursal dada (un no gerente, sólo los suyos).</summary>
        Public Function DesgloseDePrestamosSaldados(desde As Date, hasta As Date, oficinaID As Integer, cargo As Integer, empleadoID As Integer) As String
            ' saldados True selects spPrestamosSaldados, so the period applies to the settlement
            ' date and the date column shows FechaSaldado.
            Return desgloseDePrestamosEnAlcance("DesgloseDePrestamosSaldados", "Desglose_De_Prestamos_Saldados", "Desglose de préstamos saldados",
                                                True, desde, hasta, oficinaID, cargo, empleadoID)
        End Function

        ''' <summary>Los préstamos hechos en el período en la sucursal del código dado.</summary>
        Public Function DesgloseDePrestamosSucursal(desde As Date, hasta As Date, sucursal As String, cargo As Integer, empleadoID As Integer) As String
            ' A branch code that is blank, zero or not a number makes oficinaDeCodigo throw.
            ' desgloseDePrestamosDeSucursal logs it and returns "".
            Return desgloseDePrestamosDeSucursal("DesgloseDePrestamosSucursal", "Desglose_De_Prestamos_Sucursal", "Desglose de préstamos gestionados de la sucursal",
                                                 False, desde, hasta, sucursal, cargo, empleadoID)
        End Function

        ''' <summary>Los préstamos saldados en el período en la sucursal del código dado.</summary>
        Public Function DesgloseDePrestamosSaldadosSucursal(desde As Date, hasta As Date, sucursal As String, cargo As Integer, empleadoID As Integer) As String
            ' Settled-loans version for one branch code, with the same code rules as
            ' DesgloseDePrestamosSucursal.
            Return desgloseDePrestamosDeSucursal("DesgloseDePrestamosSaldadosSucursal", "Desglose_De_Prestamos_Saldados_Sucursal", "Desglose de préstamos saldados de la sucursal",
                                                 True, desde, hasta, sucursal, cargo, empleadoID)
        End Function

        ''' <summary>
        ''' Un desglose de préstamos de la sucursal dada (0, todas; un no gerente, sólo los suyos).
        ''' Si falla, anota el error con el nombre del informe y devuelve "".
        ''' </summary>
        Private Function desgloseDePrestamosEnAlcance(informe As String, archivo As String, titulo As String, saldados As Boolean, desde As Date, hasta As Date,
                                                      oficinaID As Integer, cargo As Integer, empleadoID As Integer, Optional soloActivos As Boolean = False) As String
            Try
                ' The role is turned into an employee filter here, and soloActivos passes through
                ' so the active-only filter runs in desgloseDePrestamos.
                Return desgloseDePrestamos(archivo, titulo, saldados, desde, hasta, oficinaID, empleadoEnAlcance(cargo, empleadoID), soloActivos)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, informe)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Un desglose de préstamos de la sucursal del código dado (un no gerente, sólo los suyos).
        ''' Si falla, anota el error con el nombre del informe y devuelve "".
        ''' </summary>
        Private Function desgloseDePrestamosDeSucursal(informe As String, archivo As String, titulo As String, saldados As Boolean, desde As Date, hasta As Date,
                                                       sucursal As String, cargo As Integer, empleadoID As Integer) As String
            Try
                ' soloActivos and nombreEmpleado keep their defaults, so every stage is listed and
                ' the filter line looks up the employee's name when it needs one.
                Return desgloseDePrestamos(archivo, titulo, saldados, desde, hasta, oficinaDeCodigo(sucursal), empleadoEnAlcance(cargo, empleadoID))
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, informe)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Shared body of the loan breakdowns. It queries loans made or settled in the period,
        ''' optionally keeps only live stages, and writes one line per loan with amounts as of
        ''' today. Both branch and employee filters use 0 for "all".
        ''' </summary>
        Private Function desgloseDePrestamos(archivo As String, titulo As String, saldados As Boolean, desde As Date, hasta As Date,
                                             oficinaID As Integer, empleadoFiltro As Integer, Optional soloActivos As Boolean = False,
                                             Optional nombreEmpleado As String = Nothing) As String
            ' Balances and overdue amounts are computed at midnight after today, whatever the
            ' period is. A report for last year still shows today's balance.
            Dim corte As Date = currentDate.AddDays(1)
            Dim datos As DataTable
            ' The same arguments go to either query; only which date the period is matched against
            ' differs.
            If saldados Then
                datos = spPrestamosInformesTA.spPrestamosSaldados(corte, desde.Date, hasta.Date.AddDays(1), oficinaID, empleadoFiltro)
            Else
                datos = spPrestamosInformesTA.spPrestamosGestionados(corte, desde.Date, hasta.Date.AddDays(1), oficinaID, empleadoFiltro)
            End If
            ' The period label says whether the dates are settlement or creation dates. The last
            ' filter line states that balances are as of today.
            Dim filtros As New List(Of String) From {lineaDePeriodo(desde, hasta, If(saldados, "Saldados desde: ", "Hechos desde: ")),
                                                     lineaDeSucursal(oficinaID),
                                                     lineaDeEmpleado(empleadoFiltro, nombreEmpleado, "Encargado: "),
                                                     "Balance y vencido a hoy, " & curConf.shortFecha(currentDate)}
            If soloActivos Then filtros.Add("Sólo los préstamos activos")
            Dim filas As New List(Of Object())
            Dim tMonto As Decimal = 0, tCargos As Decimal = 0, tCobrado As Decimal = 0, tVencido As Decimal = 0
            For Each fila As DataRow In datos.Rows
                ' The stage filter runs here, not in the query. A loan counts as live when its
                ' Etapa is in etapasActivas, and skipped loans are left out of the rows, totals
                ' and the "Préstamos" count.
                If soloActivos AndAlso Not etapasActivas.Contains(CInt(fila("Etapa"))) Then Continue For
                Dim monto As Decimal = CDec(fila("MontoPrestamo")), cargos As Decimal = CDec(fila("Cargos"))
                Dim cobrado As Decimal = CDec(fila("Cobrado")), vencido As Decimal = CDec(fila("Vencido"))
                ' Balance is computed as cargos minus cobrado, not read from the query. Example:
                ' Cargos 12,000 and Cobrado 7,500 give 4,500. The date cell uses FechaSaldado or
                ' Fecha to match the header chosen below.
                filas.Add(New Object() {fila("PrestamoID"), CDate(fila(If(saldados, "FechaSaldado", "Fecha"))).Date, fila("Cliente"), fila("Empleado"),
                                        CInt(fila("OficinaID")), nombreDeEtapa(CInt(fila("Etapa"))), monto, cargos, cobrado, cargos - cobrado, vencido})
                ' The balance total is not accumulated; it is derived as tCargos minus tCobrado
                ' when the totals row is built.
                tMonto += monto : tCargos += cargos : tCobrado += cobrado : tVencido += vencido
            Next
            ' The second header is "Saldado" or "Fecha" to match the date cell chosen above. The
            ' totals row keeps six blanks so its sums line up under the five amount columns.
            Return guardarInforme(archivo, titulo, filtros,
                                  {"Préstamo", If(saldados, "Saldado", "Fecha"), "Cliente", "Encargado", "Sucursal", "Etapa", "Prestado", "Cargos", "Cobrado", "Balance", "Vencido"},
                                  filas, {"Totales", Nothing, Nothing, Nothing, Nothing, Nothing, tMonto, tCargos, tCobrado, tCargos - tCobrado, tVencido},
                                  {"Préstamos: " & filas.Count, "Total prestado: " & FormatNumber(tMonto, curConf.decimalPlaces),
                                   "Total cobrado: " & FormatNumber(tCobrado, curConf.decimalPlaces)})
        End Function

        ''' <summary>
        ''' Los préstamos vivos al corte (hasta): prestado, cargos, cobrado en el período y hasta el
        ''' corte, saldo y vencido al corte.
        ''' </summary>
        Public Function reporteDesglosePrestamosAlCorte(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer,
                                                        tipoDeReporte As reportesDeCobros, tipoDeCuenta As TipoDeCuenta,
                                                        Optional sucursal As String = Nothing, Optional nombre As String = Nothing) As String
            Try
                ' Both values are overwritten by ambitoDelInforme; the zeros only satisfy definite
                ' assignment.
                Dim oficinaID As Integer = 0, empleadoFiltro As Integer = 0
                ' A refused individual report returns "" after puedeVerEmpleado has shown its
                ' message.
                If Not ambitoDelInforme(tipoDeReporte, cargo, empleadoID, sucursal, oficinaID, empleadoFiltro) Then Return ""
                ' The cutoff comes first and desde second. Everything "al corte" is measured up to
                ' midnight after hasta, while CobradoPeriodo uses desde as the start of the
                ' period.
                Dim datos As DataTable = spPrestamosInformesTA.spPrestamosAlCorte(hasta.Date.AddDays(1), desde.Date, oficinaID, empleadoFiltro)
                ' The period line ends in "(corte)" to mark hasta as the cutoff date, not just the
                ' end of a range.
                Dim filtros As New List(Of String) From {"Período: " & curConf.shortFecha(desde) & " al " & curConf.shortFecha(hasta) & " (corte)",
                                                         lineaDeSucursal(oficinaID),
                                                         lineaDeEmpleado(empleadoFiltro, nombre, "Encargado: ")}
                Dim filas As New List(Of Object())
                Dim tMonto As Decimal = 0, tCargos As Decimal = 0, tPeriodo As Decimal = 0, tCobrado As Decimal = 0, tVencido As Decimal = 0
                ' The overdue installment count is totalled as an integer, so it prints without
                ' decimals in the totals row.
                Dim tCuotas As Integer = 0
                For Each fila As DataRow In datos.Rows
                    Dim monto As Decimal = CDec(fila("MontoPrestamo")), cargos As Decimal = CDec(fila("Cargos"))
                    Dim periodo As Decimal = CDec(fila("CobradoPeriodo")), cobrado As Decimal = CDec(fila("Cobrado"))
                    Dim vencido As Decimal = CDec(fila("Vencido")), cuotas As Integer = CInt(fila("CuotasVencidas"))
                    ' The balance cell is cargos minus cobrado at the cutoff. CobradoPeriodo is a
                    ' separate column and is not subtracted.
                    filas.Add(New Object() {fila("PrestamoID"), CDate(fila("Fecha")).Date, fila("Cliente"), nombreDeEtapa(CInt(fila("Etapa"))),
                                            monto, cargos, periodo, cobrado, cargos - cobrado, vencido, cuotas})
                    tMonto += monto : tCargos += cargos : tPeriodo += periodo : tCobrado += cobrado : tVencido += vencido : tCuotas += cuotas
                Next
                ' The totals row has three blanks after "Totales" so the seven sums fall under
                ' Prestado through Cuotas vencidas. The summary repeats the cutoff balance and
                ' overdue amount.
                Return guardarInforme("Desglose_De_Prestamos_Al_Corte", "Desglose de préstamos al corte", filtros,
                                      {"Préstamo", "Fecha", "Cliente", "Etapa", "Prestado", "Cargos", "Cobrado período", "Cobrado al corte",
                                       "Saldo al corte", "Vencido al corte", "Cuotas vencidas"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, tMonto, tCargos, tPeriodo, tCobrado, tCargos - tCobrado, tVencido, tCuotas},
                                      {"Préstamos: " & filas.Count, "Saldo al corte: " & FormatNumber(tCargos - tCobrado, curConf.decimalPlaces),
                                       "Vencido al corte: " & FormatNumber(tVencido, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteDesglosePrestamosAlCorte")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Los préstamos en que el cliente es deudor, codeudor o segundo codeudor (con soloActivos,
        ''' sólo los vivos), con lo cobrado, el balance y lo vencido a hoy.
        ''' </summary>
        Public Function DesgloseDeCobrosPorCliente(clienteID As Integer, soloActivos As Boolean, Optional enCSV As Boolean = False) As String
            Try
                ' The cutoff is midnight after today, so balances and overdue amounts include
                ' everything dated today. soloActivos is filtered in the query here, not in code.
                Dim datos As DataTable = spPrestamosInformesTA.spPrestamosCliente(currentDate.AddDays(1), clienteID, soloActivos)
                ' The client's name is looked up by ID only for the filter line; the rows
                ' themselves carry no name.
                Dim filtros As New List(Of String) From {"Cliente: " & spClientesTA.spClienteRetrieveNombre(clienteID) & " (" & clienteID & ")",
                                                         If(soloActivos, "Sólo préstamos activos", "Todos los préstamos"),
                                                         "Al día " & curConf.shortFecha(currentDate)}
                Dim filas As New List(Of Object())
                Dim tMonto As Decimal = 0, tCargos As Decimal = 0, tCobrado As Decimal = 0, tVencido As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    Dim monto As Decimal = CDec(fila("MontoPrestamo")), cargos As Decimal = CDec(fila("Cargos"))
                    Dim cobrado As Decimal = CDec(fila("Cobrado")), vencido As Decimal = CDec(fila("Vencido"))
                    ' Rol is the client's role on that loan as the query returns it, written into
                    ' the "Papel" column without translation.
                    filas.Add(New Object() {fila("PrestamoID"), fila("Rol"), CDate(fila("Fecha")).Date, nombreDeEtapa(CInt(fila("Etapa"))),
                                            monto, cargos, cobrado, cargos - cobrado, vencido, CInt(fila("CuotasVencidas"))})
                    tMonto += monto : tCargos += cargos : tCobrado += cobrado : tVencido += vencido
                Next
                ' The client ID is part of the file name, so reports for different clients run in
                ' the same second do not share a base name. With enCSV the filters, totals and
                ' summary are dropped, as in every CSV output.
                Return guardarInforme("Desglose_De_Cobros_Por_Cliente_" & clienteID, "Reporte de préstamos activos del cliente", filtros,
                                      {"Préstamo", "Papel", "Fecha", "Etapa", "Prestado", "Cargos", "Cobrado", "Balance", "Vencido", "Cuotas vencidas"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, tMonto, tCargos, tCobrado, tCargos - tCobrado, tVencido, Nothing},
                                      {"Préstamos: " & filas.Count, "Balance: " & FormatNumber(tCargos - tCobrado, curConf.decimalPlaces),
                                       "Vencido: " & FormatNumber(tVencido, curConf.decimalPlaces)}, enCSV)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "DesgloseDeCobrosPorCliente")
                Return ""
            End Try
        End Function

#End Region

#Region "Informes de cuentas"

        ''' <summary>
        ''' Las transacciones del período, una por línea: de la empresa (cobrables), de una
        ''' sucursal (sucursal) o de un cajero (individual), del tipo de cuenta dado (General =
        ''' todas) y en el estado dado.
        ''' </summary>
        Public Function reporteTransacciones(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer,
                                             tipoDeReporte As reportesDeCobros, tipoDeCuenta As TipoDeCuenta,
                                             Optional sucursal As String = "",
                                             Optional estado As TransaccionesEstado = TransaccionesEstado.Vigente,
                                             Optional nombre As String = "") As String
            ' Scope, query and filter lines come from transaccionesDelInforme; this method only
            ' lays out the rows and the deposit and withdrawal totals.
            Try
                Dim datos As DataTable = Nothing
                Dim filtros As List(Of String) = Nothing
                ' datos and filtros are filled through ByRef. When the method returns False both
                ' stay Nothing, which is why the early Return comes before any use.
                If Not transaccionesDelInforme(desde, hasta, cargo, empleadoID, tipoDeReporte, tipoDeCuenta, sucursal, estado, nombre, datos, filtros) Then Return ""
                Dim filas As New List(Of Object())
                Dim tDepositos As Decimal = 0, tRetiros As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    Dim monto As Decimal = CDec(fila("Monto"))
                    Dim esRetiro As Boolean = CBool(fila("EsRetiro"))
                    ' Each amount lands in either Depósito or Retiro and the other cell stays
                    ' empty. CObj makes If typed as Object; without it, If(esRetiro, Nothing,
                    ' monto) would be typed Decimal and the empty cell would print as 0.
                    filas.Add(New Object() {CDate(fila("FechaIniciada")), fila("CuentaID"), fila("Cliente"), nombreDeTipoDeCuenta(CInt(fila("TipoDeCuenta"))),
                                            fila("Numero"), fila("Concepto"), If(esRetiro, Nothing, CObj(monto)), If(esRetiro, CObj(monto), Nothing),
                                            CDec(fila("Balance")), fila("Recibo"), fila("Empleado")})
                    ' Totals split by the same EsRetiro flag as the cells, so the footer matches
                    ' the two columns.
                    If esRetiro Then tRetiros += monto Else tDepositos += monto
                Next
                ' The totals row leaves Balance blank, since adding per-transaction balances would
                ' not give a meaningful figure. Net is deposits minus withdrawals.
                Return guardarInforme("Reporte_De_Transacciones", "Reporte de transacciones", filtros,
                                      {"Fecha", "Cuenta", "Titular", "Tipo de cuenta", "Núm.", "Concepto", "Depósito", "Retiro", "Balance", "Recibo", "Empleado"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, Nothing, Nothing, tDepositos, tRetiros, Nothing, Nothing, Nothing},
                                      {"Transacciones: " & filas.Count, "Depósitos: " & FormatNumber(tDepositos, curConf.decimalPlaces),
                                       "Retiros: " & FormatNumber(tRetiros, curConf.decimalPlaces),
                                       "Neto: " & FormatNumber(tDepositos - tRetiros, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteTransacciones")
                Return ""
            End Try
        End Function

        ''' <summary>Las transacciones del período sumadas por tipo de cuenta, concepto y forma.</summary>
        Public Function reporteDesglosadoDeTransacciones(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer,
                                                         tipoDeReporte As reportesDeCobros, tipoDeCuenta As TipoDeCuenta) As String
            Try
                Dim datos As DataTable = Nothing
                Dim filtros As List(Of String) = Nothing
                ' This breakdown always reads current transactions with no branch code and no
                ' employee name, so those lines in the filter block come from the scope alone.
                If Not transaccionesDelInforme(desde, hasta, cargo, empleadoID, tipoDeReporte, tipoDeCuenta, Nothing, TransaccionesEstado.Vigente, Nothing, datos, filtros) Then Return ""
                Dim filas As New List(Of Object())
                Dim tCantidad As Integer = 0, tDepositos As Decimal = 0, tRetiros As Decimal = 0
                ' Grouping uses an anonymous type whose three members are all Key, so two
                ' transactions fall in one group only when account type, concept and form are all
                ' equal. Groups are sorted by the numeric type, then concept, then form.
                For Each grupo In datos.Rows.Cast(Of DataRow).GroupBy(Function(fila) New With {Key .Tipo = CInt(fila("TipoDeCuenta")), Key .Concepto = CStr(fila("Concepto")), Key .Forma = CStr(fila("Forma"))}) _
                                                              .OrderBy(Function(g) g.Key.Tipo).ThenBy(Function(g) g.Key.Concepto).ThenBy(Function(g) g.Key.Forma)
                    ' Deposits and withdrawals are summed separately over the same group, and net
                    ' is their difference.
                    Dim depositos As Decimal = sumaDeMontos(grupo, False), retiros As Decimal = sumaDeMontos(grupo, True)
                    filas.Add(New Object() {nombreDeTipoDeCuenta(grupo.Key.Tipo), grupo.Key.Concepto, grupo.Key.Forma, grupo.Count(), depositos, retiros, depositos - retiros})
                    ' tCantidad adds group sizes, so it equals the number of transaction rows
                    ' read.
                    tCantidad += grupo.Count() : tDepositos += depositos : tRetiros += retiros
                Next
                Return guardarInforme("Reporte_Desglosado_De_Transacciones", "Reporte desglosado de transacciones", filtros,
                                      {"Tipo de cuenta", "Concepto", "Forma", "Transacciones", "Depósitos", "Retiros", "Neto"},
                                      filas, {"Totales", Nothing, Nothing, tCantidad, tDepositos, tRetiros, tDepositos - tRetiros},
                                      {"Transacciones: " & tCantidad, "Neto: " & FormatNumber(tDepositos - tRetiros, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteDesglosadoDeTransacciones")
                Return ""
            End Try
        End Function

        ''' <summary>Las cuentas con transacciones en el período: cantidad, depósitos, retiros y el balance tras la última.</summary>
        Public Function reporteDeTransaccionesPorCuentas(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer,
                                                         tipoDeReporte As reportesDeCobros, tipoDeCuenta As TipoDeCuenta) As String
            Try
                Dim datos As DataTable = Nothing
                Dim filtros As List(Of String) = Nothing
                If Not transaccionesDelInforme(desde, hasta, cargo, empleadoID, tipoDeReporte, tipoDeCuenta, Nothing, TransaccionesEstado.Vigente, Nothing, datos, filtros) Then Return ""
                Dim filas As New List(Of Object())
                Dim tCantidad As Integer = 0, tDepositos As Decimal = 0, tRetiros As Decimal = 0, tBalance As Decimal = 0
                ' The account ID is grouped and sorted as a string, so ordering is textual: "10"
                ' comes before "9".
                For Each grupo In datos.Rows.Cast(Of DataRow).GroupBy(Function(fila) CStr(fila("CuentaID"))).OrderBy(Function(g) g.Key)
                    ' The last transaction is found by date, then Numero, then TransaccionID as
                    ' tie-breakers. Its Balance is taken as the account's balance at the end of
                    ' the period, whatever order the query returned.
                    Dim ultima As DataRow = grupo.OrderBy(Function(fila) CDate(fila("FechaIniciada"))).ThenBy(Function(fila) CInt(fila("Numero"))) _
                                                 .ThenBy(Function(fila) CLng(fila("TransaccionID"))).Last()
                    Dim depositos As Decimal = sumaDeMontos(grupo, False), retiros As Decimal = sumaDeMontos(grupo, True)
                    ' Name, account type and branch also come from that last row, so they reflect
                    ' the account at its latest transaction in the period.
                    Dim balance As Decimal = CDec(ultima("Balance"))
                    filas.Add(New Object() {grupo.Key, ultima("Cliente"), nombreDeTipoDeCuenta(CInt(ultima("TipoDeCuenta"))), ultima("SucursalID"),
                                            grupo.Count(), depositos, retiros, balance})
                    ' tBalance adds the final balance of every listed account, giving the combined
                    ' closing balance of those accounts.
                    tCantidad += grupo.Count() : tDepositos += depositos : tRetiros += retiros : tBalance += balance
                Next
                Return guardarInforme("Reporte_De_Transacciones_Por_Cuentas", "Reporte de transacciones por cuentas", filtros,
                                      {"Cuenta", "Titular", "Tipo de cuenta", "Sucursal", "Transacciones", "Depósitos", "Retiros", "Balance final"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, tCantidad, tDepositos, tRetiros, tBalance},
                                      {"Cuentas: " & filas.Count, "Transacciones: " & tCantidad})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteDeTransaccionesPorCuentas")
                Return ""
            End Try
        End Function

        ''' <summary>Lee las transacciones del informe y escribe sus filtros; False si el empleado no puede verlo.</summary>
        Private Function transaccionesDelInforme(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer, tipoDeReporte As reportesDeCobros,
                                                 tipoDeCuenta As TipoDeCuenta, sucursal As String, estado As TransaccionesEstado, nombre As String,
                                                 ByRef datos As DataTable, ByRef filtros As List(Of String)) As Boolean
            ' Shared scope step of the three transaction reports. It returns False only when the
            ' individual scope is refused, and the caller then returns "" without writing a file.
            Dim oficinaID As Integer = 0, empleadoFiltro As Integer = 0
            If Not ambitoDelInforme(tipoDeReporte, cargo, empleadoID, sucursal, oficinaID, empleadoFiltro) Then Return False
            ' The period is passed as desde at midnight and the next midnight after hasta. estado
            ' and tipoDeCuenta go to the query as plain numbers, and TipoDeCuenta.General is left
            ' to the query.
            datos = spCuentasInformesTA.spTransaccionesInforme(desde.Date, hasta.Date.AddDays(1), CShort(estado), CInt(tipoDeCuenta), oficinaID, empleadoFiltro)
            filtros = New List(Of String) From {lineaDePeriodo(desde, hasta),
                                                "Tipo de cuenta: " & nombreDeTipoDeCuenta(CInt(tipoDeCuenta)),
                                                lineaDeSucursal(oficinaID),
                                                lineaDeEmpleado(empleadoFiltro, nombre),
                                                "Transacciones " & If(estado = TransaccionesEstado.Vigente, "vigentes", "anuladas")}
            Return True
        End Function

        ''' <summary>La suma de los montos de los retiros (con retiros) o de los depósitos de las transacciones.</summary>
        Private Function sumaDeMontos(transacciones As IEnumerable(Of DataRow), retiros As Boolean) As Decimal
            ' Sum over no matching rows gives 0, so a group with only deposits shows 0 withdrawals
            ' and not an empty cell.
            Return transacciones.Where(Function(fila) CBool(fila("EsRetiro")) = retiros).Sum(Function(fila) CDec(fila("Monto")))
        End Function

#End Region

#Region "Más informes de cobros pendientes"

        ''' <summary>Las etapas de un préstamo vivo: activo, legal, ventanilla de cobranza, por legalizar y demanda por legalizar.</summary>
        Private Shared ReadOnly etapasActivas As New HashSet(Of Integer) From {1, 4, 5, 8, 9}

        ''' <summary>Las filas de datos que cumplen la condición, en una tabla de las mismas columnas.</summary>
        Private Function filasDe(datos As DataTable, condicion As Func(Of DataRow, Boolean)) As DataTable
            ' Clone copies only the columns, and ImportRow copies each matching row. The source
            ' table is left as it was and the result can be handed to informeDePendientes or
            ' tablaEnCSV like a query result.
            Dim tabla As DataTable = datos.Clone()
            For Each fila As DataRow In datos.Rows
                If condicion(fila) Then tabla.ImportRow(fila)
            Next
            Return tabla
        End Function

        ''' <summary>Cobrable en cartera: los cargos sin saldar de los préstamos de una cartera que vencen hasta la fecha.</summary>
        Public Function InformeDeCobrosHasta(prestamosTable As prestamosDS.spPrestamosDataTable, tipoDeInforme As tipoDeInformes, titulo As String, fecha As Date) As String
            ' Same cartera path as InformeDeCobros with a loan table, but with the cutoff at fecha
            ' instead of today and a different file name and title.
            Try
                Return informeDeCobrosEnCartera("Informe_De_Cobros_Hasta_Cartera", "Cobrable en cartera hasta el " & curConf.shortFecha(fecha),
                                                prestamosTable, tipoDeInforme, titulo, fecha)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCobrosHasta")
                Return ""
            End Try
        End Function

        ''' <summary>Los cargos sin saldar que vencen hasta la fecha de los préstamos de la sucursal del código dado (un no gerente, los suyos).</summary>
        Public Function InformeDeCobrosHastaSucursal(sucursal As String, fecha As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                ' The code is required here: a blank or "000" code throws inside oficinaOfCodigo's
                ' check and the Catch returns "".
                Dim oficinaID As Integer = oficinaDeCodigo(sucursal)
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                Dim filtros As New List(Of String) From {"Vencidos hasta: " & curConf.shortFecha(fecha), "Sucursal: " & oficinaID,
                                                         lineaDeEmpleado(empleadoFiltro, Nothing)}
                ' spCargosPendientesOficina receives the cutoff, then the employee filter, then
                ' the office. The rows go through the same unpaid-only filter and day count as the
                ' other pending reports.
                Return informeDePendientes("Informe_De_Cobros_Hasta_Sucursal", "Informe de cobros hasta el " & curConf.shortFecha(fecha) & " por sucursal",
                                           filtros, spCobrosInformesTA.spCargosPendientesOficina(fecha.Date.AddDays(1), empleadoFiltro, oficinaID))
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCobrosHastaSucursal")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Informe de cobros por opciones: los cargos sin saldar que vencen entre desde y hasta, de
        ''' la sucursal (vacía o "000", todas) y de los préstamos del empleado elegido (de todos si
        ''' su cargo es gerente).
        ''' </summary>
        Public Function InformeDeCobrosPorOpciones(desde As Date, hasta As Date, sucursal As String, nombre As String, cargo As Integer, empleadoID As Integer) As String
            Try
                Dim oficinaID As Integer = 0
                ' A blank code or one whose Val is 0, such as "000", means all branches. Val also
                ' gives 0 for text that does not start with digits, so such text selects all
                ' branches too. Any other code goes through oficinaDeCodigo and must parse as a
                ' positive integer.
                If sucursal IsNot Nothing AndAlso sucursal.Trim <> "" AndAlso Val(sucursal) <> 0 Then oficinaID = oficinaDeCodigo(sucursal)
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                Dim filtros As New List(Of String) From {lineaDePeriodo(desde, hasta, "Vencen desde: "),
                                                         lineaDeSucursal(oficinaID),
                                                         "Empleado: " & nombre & If(empleadoFiltro = 0, " (gerente: préstamos de todos los empleados)", " (sus préstamos)")}
                ' The query only bounds the due date from above, at midnight after hasta. The
                ' lower bound is applied in memory with filasDe, keeping charges due on or after
                ' desde at midnight.
                Dim datos As DataTable = filasDe(spCobrosInformesTA.spCargosPendientesOficina(hasta.Date.AddDays(1), empleadoFiltro, oficinaID),
                                                 Function(fila) CDate(fila("Fecha")) >= desde.Date)
                Return informeDePendientes("Informe_De_Cobros_Por_Opciones", "Informe de cobros por opciones", filtros, datos)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCobrosPorOpciones")
                Return ""
            End Try
        End Function

        ''' <summary>Cobros potenciales: lo que se puede cobrar en el período, los cargos sin saldar que vencen entre desde y hasta (un no gerente, los suyos).</summary>
        Public Function InformeDeCobrosPotenciales(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                ' Same pattern as InformeDeCobrosPorOpciones without a branch: the cutoff bounds
                ' the query from above and filasDe drops charges due before desde.
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                Dim filtros As New List(Of String) From {lineaDePeriodo(desde, hasta, "Vencen desde: "),
                                                         lineaDeEmpleado(empleadoFiltro, Nothing)}
                ' Charges due before desde are dropped even when still unpaid, so this report
                ' shows only what falls due within the period.
                Dim datos As DataTable = filasDe(spCobrosInformesTA.spCargosPendientesEmpleado(hasta.Date.AddDays(1), empleadoFiltro),
                                                 Function(fila) CDate(fila("Fecha")) >= desde.Date)
                Return informeDePendientes("Informe_De_Cobros_Potenciales", "Informe de cobros potenciales", filtros, datos)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCobrosPotenciales")
                Return ""
            End Try
        End Function

        ''' <summary>Las cuotas (sin moras ni otros cargos) vencidas antes de hoy y sin saldar (un no gerente, las de sus préstamos).</summary>
        Public Function InformeDeCuotasVencidas(cargo As Integer, empleadoID As Integer) As String
            Try
                ' The role decides the scope: a manager sees all loans, any other user only their
                ' own.
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                Dim filtros As New List(Of String) From {"Cuotas vencidas antes del " & curConf.shortFecha(currentDate), lineaDeEmpleado(empleadoFiltro, Nothing)}
                ' The cutoff here is currentDate itself, not the next midnight, which is how the
                ' title can say "antes del" today. filasDe keeps rows whose Orden is 0, the same
                ' rows reporteIngresosCobrables treats as installments with a principal share.
                Dim datos As DataTable = filasDe(spCobrosInformesTA.spCargosPendientesEmpleado(currentDate, empleadoFiltro),
                                                 Function(fila) CInt(fila("Orden")) = 0)
                Return informeDePendientes("Informe_De_Cuotas_Vencidas", "Informe de cuotas vencidas", filtros, datos)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeCuotasVencidas")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Informe de nóminas: lo pendiente que vence hasta la fecha, por préstamo, agrupado por la
        ''' empresa donde trabaja el cliente (la nómina que lo descuenta), con el total de cada
        ''' nómina. Sin prestamosTable, los préstamos del empleado (todos si es gerente); con ella,
        ''' los de esa cartera.
        ''' </summary>
        Public Function InformeDeNominasHasta(fecha As Date, prestamosTable As prestamosDS.spPrestamosDataTable, titulo As String,
                                              cargo As Integer, empleadoID As Integer) As String
            Try
                Dim datos As DataTable
                Dim filtros As New List(Of String) From {"Vencidos hasta: " & curConf.shortFecha(fecha)}
                ' Without a loan table the employee's scope is used; with one, the given loans are
                ' queried and titulo labels the cartera line.
                If prestamosTable Is Nothing Then
                    Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                    datos = spCobrosInformesTA.spCargosPendientesEmpleado(fecha.Date.AddDays(1), empleadoFiltro)
                    filtros.Add(lineaDeEmpleado(empleadoFiltro, Nothing))
                Else
                    ' The loan IDs are copied from the typed table into an array, the same way
                    ' informeDeCobrosEnCartera does.
                    datos = spCobrosInformesTA.spCargosPendientesPrestamos(fecha.Date.AddDays(1), prestamosTable.Select(Function(fila) fila.PrestamoID).ToArray())
                    filtros.Add("Cartera: " & titulo)
                End If
                Dim filas As New List(Of Object())
                ' tCargos counts charges, not money: it adds how many unpaid charges each loan
                ' has.
                Dim tCargos As Integer = 0, tPendiente As Decimal = 0, nominas As Integer = 0
                ' Each row is paired with its net pending amount, Monto minus Descuento minus
                ' Abonado, and pairs at or below zero are dropped before grouping. Settled charges
                ' therefore never create a company or loan line.
                Dim pendientes = datos.Rows.Cast(Of DataRow).Select(Function(fila) New With {.Fila = fila,
                                     .Pendiente = CDec(fila("Monto")) - CDec(fila("Descuento")) - CDec(fila("Abonado"))}).Where(Function(p) p.Pendiente > 0)
                ' Companies are grouped by trimmed Empresa and sorted by that key. An empty key
                ' sorts first and is shown with the "(sin empleo anotado)" label.
                For Each nomina In pendientes.GroupBy(Function(p) CStr(p.Fila("Empresa")).Trim).OrderBy(Function(g) g.Key)
                    nominas += 1
                    Dim empresa As String = If(nomina.Key = "", "(sin empleo anotado)", nomina.Key)
                    Dim sCargos As Integer = 0, sPendiente As Decimal = 0
                    ' Within a company, one line per loan sorted by loan ID as text. Cliente comes
                    ' from the loan's first pending charge.
                    For Each prestamo In nomina.GroupBy(Function(p) CStr(p.Fila("PrestamoID"))).OrderBy(Function(g) g.Key)
                        Dim pendiente As Decimal = prestamo.Sum(Function(p) p.Pendiente)
                        ' Example: a loan with pending charges of 150 and 200 shows 2 in Cargos
                        ' and 350 in Pendiente.
                        filas.Add(New Object() {empresa, prestamo.First().Fila("Cliente"), prestamo.Key, prestamo.Count(), pendiente})
                        sCargos += prestamo.Count() : sPendiente += pendiente
                    Next
                    ' The subtotal line is indented with two spaces and reuses the company label.
                    ' It is an ordinary data row, so the file's totals row, built from tCargos and
                    ' tPendiente, does not count it twice.
                    filas.Add(New Object() {"  Total de " & empresa, Nothing, Nothing, sCargos, sPendiente})
                    tCargos += sCargos : tPendiente += sPendiente
                Next
                ' The summary gives the number of companies; the totals row gives charges and
                ' pending for the whole file.
                Return guardarInforme("Informe_De_Nominas_Hasta", "Informe de nóminas hasta el " & curConf.shortFecha(fecha), filtros,
                                      {"Nómina (empresa)", "Cliente", "Préstamo", "Cargos", "Pendiente"},
                                      filas, {"Totales", Nothing, Nothing, tCargos, tPendiente},
                                      {"Nóminas: " & nominas, "Total pendiente: " & FormatNumber(tPendiente, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeDeNominasHasta")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Ingresos cobrables: lo pendiente que vence en el período separado en capital e ingreso
        ''' (de una cuota, la parte de interés según Principal / Monto; de los demás cargos, todo).
        ''' </summary>
        Public Function reporteIngresosCobrables(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                ' Like the other ranged pending reports, the query uses the next midnight after
                ' hasta as the cutoff and the lower bound is applied in the loop below.
                Dim datos As DataTable = spCobrosInformesTA.spCargosPendientesEmpleado(hasta.Date.AddDays(1), empleadoFiltro)
                Dim filas As New List(Of Object())
                Dim tPendiente As Decimal = 0, tCapital As Decimal = 0, tIngreso As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    ' Charges due before desde are skipped in code, so overdue charges from before
                    ' the period are not income for this period.
                    If CDate(fila("Fecha")) < desde.Date Then Continue For
                    Dim monto As Decimal = CDec(fila("Monto")) - CDec(fila("Descuento"))
                    Dim pendiente As Decimal = monto - CDec(fila("Abonado"))
                    ' Nothing fully paid or overpaid is split; such charges are not listed.
                    If pendiente <= 0 Then Continue For
                    Dim capital As Decimal = 0
                    ' For installment rows with a positive gross Monto, capital is the pending
                    ' amount times Principal over Monto, rounded to 2 decimals. Example: pending
                    ' 300, Principal 800 and Monto 1,000 give capital 240 and income 60. Any other
                    ' charge keeps capital 0, so all of it counts as income.
                    If CInt(fila("Orden")) = 0 AndAlso CDec(fila("Monto")) > 0 Then capital = Math.Round(pendiente * CDec(fila("Principal")) / CDec(fila("Monto")), 2)
                    filas.Add(New Object() {fila("Cliente"), fila("PrestamoID"), CInt(fila("Numero")), nombreDeCargo(CInt(fila("TipoDeCargo"))),
                                            CDate(fila("Fecha")), pendiente, capital, pendiente - capital})
                    ' Income is accumulated as pending minus capital per row, so rounding in
                    ' capital moves the cent into income and the two totals still add up to
                    ' tPendiente.
                    tPendiente += pendiente : tCapital += capital : tIngreso += pendiente - capital
                Next
                ' Only the income total is repeated in the summary; the totals row carries
                ' pending, capital and income.
                Return guardarInforme("Ingresos_Cobrables", "Ingresos cobrables",
                                      {lineaDePeriodo(desde, hasta, "Vencen desde: "), lineaDeEmpleado(empleadoFiltro, Nothing)},
                                      {"Cliente", "Préstamo", "Cuota", "Cargo", "Vence", "Pendiente", "Capital", "Ingreso"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, Nothing, tPendiente, tCapital, tIngreso},
                                      {"Cargos: " & filas.Count, "Ingresos cobrables: " & FormatNumber(tIngreso, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteIngresosCobrables")
                Return ""
            End Try
        End Function

#End Region

#Region "Más desgloses de cobros"

        ''' <summary>Lo cobrado en el período sumado por cobrador (un no gerente, sólo lo suyo).</summary>
        Public Function DesgloseDeCobrosPorEmpleados(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' porEmpleado groups by EmpleadoID. A non-manager's report has a single line, because
            ' the employee filter already limits the rows to them.
            Return desgloseDeCobrosDelAmbito("DesgloseDeCobrosPorEmpleados", "Cobrados_Por_Empleado", "Cobrados por empleado",
                                             agrupacionDeCobros.porEmpleado, desde, hasta, reportesDeCobros.cobrables, Nothing, Nothing, cargo, empleadoID)
        End Function

        ''' <summary>Los abonos anulados (reversados) del período, por recibo (un no gerente, sólo los suyos).</summary>
        Public Function DesgloseDeCobrosAnulados(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' The last argument is anulados = True, so this reads the reversed abonos, adds a
            ' filter line saying so, and otherwise lays them out like the per-receipt breakdown.
            Return desgloseDeCobrosDelAmbito("DesgloseDeCobrosAnulados", "Desglose_De_Cobros_Anulados", "Desglose de cobros anulados",
                                             agrupacionDeCobros.porRecibo, desde, hasta, reportesDeCobros.cobrables, Nothing, Nothing, cargo, empleadoID, True)
        End Function

        ''' <summary>Lo cobrado en el período sumado por la moneda del préstamo: de la empresa, de una sucursal o de un empleado.</summary>
        Public Function DesgloseDeCobrosPorMoneda(desde As Date, hasta As Date, tipoDeReporte As reportesDeCobros, sucursal As String, nombre As String,
                                                  cargo As Integer, empleadoID As Integer) As String
            ' The caller chooses the scope through tipoDeReporte and sucursal. porMoneda groups by
            ' the Moneda field as text, one line per currency.
            Return desgloseDeCobrosDelAmbito("DesgloseDeCobrosPorMoneda", "Desglose_Cambio_De_Moneda", "Desglose de cobros por moneda",
                                             agrupacionDeCobros.porMoneda, desde, hasta, tipoDeReporte, sucursal, nombre, cargo, empleadoID)
        End Function

        ''' <summary>Reporte SAR: lo cobrado en el período por recibo, con los intereses, moras e impuestos cobrados.</summary>
        Public Function ReporteSAR(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' A per-receipt breakdown over the whole company scope. Interest, moras and taxes are
            ' the Interés, Moras and Impuestos columns of the shared layout, with no further
            ' processing here.
            Return desgloseDeCobrosDelAmbito("ReporteSAR", "Reporte_SAR", "Reporte SAR: ingresos e impuestos cobrados",
                                             agrupacionDeCobros.porRecibo, desde, hasta, reportesDeCobros.cobrables, Nothing, Nothing, cargo, empleadoID)
        End Function

        ''' <summary>
        ''' Por mes del período: préstamos hechos y lo prestado, y lo cobrado separado en capital,
        ''' interés, moras, gastos, impuestos, seguros y otros.
        ''' </summary>
        Private Function resumenPorMes(desde As Date, hasta As Date, empleadoFiltro As Integer) As List(Of Object())
            ' Loans made and abonos collected in the period are read once for every branch, then
            ' split by month in memory. The loan query's cutoff is midnight after today, as in
            ' desgloseDePrestamos.
            Dim prestamos As DataTable = spPrestamosInformesTA.spPrestamosGestionados(currentDate.AddDays(1), desde.Date, hasta.Date.AddDays(1), 0, empleadoFiltro)
            Dim cobros As DataTable = spCobrosInformesTA.spCobrosDetalle(desde.Date, hasta.Date.AddDays(1), empleadoFiltro, 0)
            Dim filas As New List(Of Object())
            ' Months are walked from the first day of desde's month, so a period starting on the
            ' 15th still covers that whole month's rows returned by the queries.
            Dim mes As New Date(desde.Year, desde.Month, 1)
            ' The loop runs while the month start is not after hasta. Example: desde 15 January
            ' and hasta 10 March give the rows for January, February and March; months with no
            ' activity still produce a row of zeros.
            While mes <= hasta.Date
                Dim inicio As Date = mes
                ' Loans are matched to the month by the year and month of Fecha; the captured
                ' inicio is a per-iteration copy.
                Dim hechos = prestamos.Rows.Cast(Of DataRow).Where(Function(fila) CDate(fila("Fecha")).Year = inicio.Year AndAlso CDate(fila("Fecha")).Month = inicio.Month).ToList()
                Dim sumas(7) As Decimal
                ' Every abono row is scanned for every month, and those outside the month are
                ' skipped, so each abono ends up in exactly one month.
                For Each fila As DataRow In cobros.Rows
                    Dim fecha As Date = CDate(fila("FechaTransaccion"))
                    If fecha.Year <> inicio.Year OrElse fecha.Month <> inicio.Month Then Continue For
                    Dim partes() As Decimal = montosDeCobro(fila)
                    ' The seven parts from montosDeCobro go into slots 0 to 6; slot 7 takes the
                    ' full abono as the month's total collected.
                    For i As Integer = 0 To 6
                        sumas(i) += partes(i)
                    Next
                    sumas(7) += CDec(fila("Abono"))
                Next
                ' Month label as yyyy-MM, the loan count, the amount lent and the eight sums make
                ' 11 cells, in the order of columnasPorMes.
                filas.Add(New Object() {inicio.ToString("yyyy-MM"), hechos.Count, hechos.Sum(Function(fila) CDec(fila("MontoPrestamo")))}.Concat(sumas.Cast(Of Object)).ToArray())
                mes = mes.AddMonths(1)
            End While
            Return filas
        End Function

        ''' <summary>
        ''' Eleven headers shared by both quarterly reports. ReporteTrimestralSAR reads totals by
        ''' these positions: 3 is Capital, 7 Impuestos and 10 Total cobrado.
        ''' </summary>
        Private ReadOnly columnasPorMes() As String = {"Mes", "Préstamos", "Prestado", "Capital", "Interés", "Moras", "Gastos", "Impuestos", "Seguros", "Otros", "Total cobrado"}

        ''' <summary>
        ''' Returns the first day of the calendar quarter holding fecha, dropping the time.
        ''' </summary>
        Private Function inicioDeTrimestre(fecha As Date) As Date
            ' Integer division finds the quarter. Example: August is month 8, (8 - 1) \ 3 = 2, 2 *
            ' 3 + 1 = 7, giving 1 July.
            Return New Date(fecha.Year, ((fecha.Month - 1) \ 3) * 3 + 1, 1)
        End Function

        ''' <summary>Informe trimestral (CSV): el resumen por mes del trimestre de la fecha dada.</summary>
        Public Function InformeTrimestralPR(fecha As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                ' The quarter ends one day before the next quarter starts: 1 July plus three
                ' months minus one day is 30 September.
                Dim inicio As Date = inicioDeTrimestre(fecha)
                ' The monthly rows go out as CSV, so the trimester line and any totals are not in
                ' the file; only the header and the three month rows are.
                Return guardarInforme("Informe_Trimestral_PR", "Informe trimestral", {"Trimestre: " & curConf.shortFecha(inicio)},
                                      columnasPorMes, resumenPorMes(inicio, inicio.AddMonths(3).AddDays(-1), empleadoEnAlcance(cargo, empleadoID)), Nothing, Nothing, True)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "InformeTrimestralPR")
                Return ""
            End Try
        End Function

        ''' <summary>Reporte trimestral SAR: el resumen por mes del trimestre de la fecha dada, con sus totales.</summary>
        Public Function ReporteTrimestralSAR(fecha As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                Dim inicio As Date = inicioDeTrimestre(fecha)
                Dim fin As Date = inicio.AddMonths(3).AddDays(-1)
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                ' resumenPorMes returns one row per month of the quarter, so filas holds three
                ' rows here.
                Dim filas As List(Of Object()) = resumenPorMes(inicio, fin, empleadoFiltro)
                Dim totales As New List(Of Object) From {"Totales"}
                ' Column 0 is the month label and is skipped. Column 1 is the integer loan count
                ' and is summed as Integer; columns 2 to 10 are Decimal sums. columna is a
                ' per-iteration copy read by the lambda.
                For i As Integer = 1 To columnasPorMes.Length - 1
                    Dim columna As Integer = i
                    If i = 1 Then
                        totales.Add(filas.Sum(Function(fila) CInt(fila(columna))))
                    Else
                        totales.Add(filas.Sum(Function(fila) CDec(fila(columna))))
                    End If
                Next
                Return guardarInforme("Reporte_Trimestral_SAR", "Reporte trimestral SAR",
                                      {"Trimestre: " & curConf.shortFecha(inicio) & " al " & curConf.shortFecha(fin), lineaDeEmpleado(empleadoFiltro, Nothing)},
                                      columnasPorMes, filas, totales.ToArray(),
                                      {"Ingresos (total menos capital): " & FormatNumber(CDec(totales(10)) - CDec(totales(3)), curConf.decimalPlaces),
                                       "Impuestos cobrados: " & FormatNumber(CDec(totales(7)), curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "ReporteTrimestralSAR")
                Return ""
            End Try
        End Function

        ''' <summary>Los gastos, costos legales y otros cobros cargados en el período, con lo abonado y lo pendiente (un no gerente, los de sus préstamos).</summary>
        Public Function DesgloseDeCostosYGastos(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                ' The costs query takes the period with the usual next-midnight end, 0 for all
                ' branches and the role-based employee filter.
                Dim datos As DataTable = spPrestamosInformesTA.spCostosYGastos(desde.Date, hasta.Date.AddDays(1), 0, empleadoFiltro)
                Dim filas As New List(Of Object())
                Dim tMonto As Decimal = 0, tAbonado As Decimal = 0, tPendiente As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    Dim monto As Decimal = CDec(fila("Monto")) - CDec(fila("Descuento")), abonado As Decimal = CDec(fila("Abonado"))
                    ' A charge whose Estado equals cargoSaldado shows 0 pending whatever its
                    ' amounts. Otherwise pending is floored at 0, so 500 charged with 550 paid
                    ' shows 0, not -50.
                    Dim pendiente As Decimal = If(CInt(fila("Estado")) = cargoSaldado, 0D, Math.Max(0D, monto - abonado))
                    filas.Add(New Object() {CDate(fila("Fecha")), fila("PrestamoID"), fila("Cliente"), nombreDeCargo(CInt(fila("TipoDeCargo"))),
                                            fila("TipoDeCosto"), monto, abonado, pendiente})
                    ' The summary reports only the total charged; abonado and pendiente totals
                    ' appear in the totals row.
                    tMonto += monto : tAbonado += abonado : tPendiente += pendiente
                Next
                Return guardarInforme("Desglose_De_Costos_Y_Gastos", "Desglose de costos y gastos",
                                      {lineaDePeriodo(desde, hasta), lineaDeEmpleado(empleadoFiltro, Nothing, "Encargado: ")},
                                      {"Fecha", "Préstamo", "Cliente", "Cargo", "Tipo de costo", "Monto", "Abonado", "Pendiente"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, Nothing, tMonto, tAbonado, tPendiente},
                                      {"Cargos: " & filas.Count, "Total cargado: " & FormatNumber(tMonto, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "DesgloseDeCostosYGastos")
                Return ""
            End Try
        End Function

#End Region

#Region "Más desgloses de préstamos"

        ''' <summary>Los préstamos hechos en el período sumados por mes (un no gerente, sólo los suyos).</summary>
        Public Function reportePrestamosPorMes(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                ' Same loans-made query as resumenPorMes, but only months with at least one loan
                ' get a line here, since rows come from grouping.
                Dim datos As DataTable = spPrestamosInformesTA.spPrestamosGestionados(currentDate.AddDays(1), desde.Date, hasta.Date.AddDays(1), 0, empleadoFiltro)
                Dim filas As New List(Of Object())
                Dim tCantidad As Integer = 0, tMonto As Decimal = 0, tCargos As Decimal = 0, tCobrado As Decimal = 0
                ' Grouping on the yyyy-MM text also sorts chronologically, because that format
                ' orders by year then month.
                For Each mes In datos.Rows.Cast(Of DataRow).GroupBy(Function(fila) CDate(fila("Fecha")).ToString("yyyy-MM")).OrderBy(Function(g) g.Key)
                    Dim monto As Decimal = mes.Sum(Function(fila) CDec(fila("MontoPrestamo")))
                    Dim cargos As Decimal = mes.Sum(Function(fila) CDec(fila("Cargos")))
                    Dim cobrado As Decimal = mes.Sum(Function(fila) CDec(fila("Cobrado")))
                    ' Each month line shows its loan count, amount lent, charges, collected and
                    ' the balance as charges minus collected.
                    filas.Add(New Object() {mes.Key, mes.Count(), monto, cargos, cobrado, cargos - cobrado})
                    tCantidad += mes.Count() : tMonto += monto : tCargos += cargos : tCobrado += cobrado
                Next
                Return guardarInforme("Prestamos_Por_Mes", "Préstamos por mes",
                                      {lineaDePeriodo(desde, hasta, "Hechos desde: "), lineaDeEmpleado(empleadoFiltro, Nothing, "Encargado: ")},
                                      {"Mes", "Préstamos", "Prestado", "Cargos", "Cobrado", "Balance"},
                                      filas, {"Totales", tCantidad, tMonto, tCargos, tCobrado, tCargos - tCobrado},
                                      {"Préstamos: " & tCantidad, "Total prestado: " & FormatNumber(tMonto, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reportePrestamosPorMes")
                Return ""
            End Try
        End Function

        ''' <summary>Los préstamos hechos en el período que siguen activos, de todas las sucursales (un no gerente, los suyos).</summary>
        Public Function DesgloseDePrestamosActivos(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' oficinaID 0 and soloActivos True: loans made in the period in any branch whose stage
            ' is in etapasActivas.
            Return desgloseDePrestamosEnAlcance("DesgloseDePrestamosActivos", "Desglose_De_Prestamos_Activos", "Desglose de préstamos gestionados activos",
                                                False, desde, hasta, 0, cargo, empleadoID, True)
        End Function

        ''' <summary>Los préstamos hechos en el período en todas las sucursales, cada uno con la suya (un no gerente, los suyos).</summary>
        Public Function DesgloseDePrestamosPorSucursales(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' The same query as DesgloseDePrestamosGestionados with every branch. The Sucursal
            ' column shows each loan's own OficinaID.
            Return desgloseDePrestamosEnAlcance("DesgloseDePrestamosPorSucursales", "Desglose_De_Prestamos_Por_Sucursales", "Desglose de préstamos gestionados por sucursales",
                                                False, desde, hasta, 0, cargo, empleadoID)
        End Function

        ''' <summary>Los préstamos hechos (o saldados) en el período que gestiona el encargado dado; sólo un gerente ve los de otro.</summary>
        Public Function DesgloseDePrestamosPorEncargado(desde As Date, hasta As Date, nombre As String, cargo As Integer, empleadoID As Integer,
                                                        saldados As Boolean) As String
            Try
                ' Only a manager or the session's own employee gets past this check. A refusal has
                ' already shown a message and ends in "".
                If Not puedeVerEmpleado(cargo, empleadoID) Then Return ""
                ' empleadoID goes straight in as the employee filter instead of through
                ' empleadoEnAlcance, so a manager asking for employee X sees only X's loans.
                ' nombre fills the "Encargado" line.
                Return desgloseDePrestamos(If(saldados, "Desglose_De_Prestamos_Saldados_Encargado", "Desglose_De_Prestamos_Encargado"),
                                           If(saldados, "Desglose de préstamos saldados del encargado", "Desglose de préstamos gestionados del encargado"),
                                           saldados, desde, hasta, 0, empleadoID, False, nombre)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "DesgloseDePrestamosPorEncargado")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Escribe las filas de datos en un archivo CSV con las columnas dadas; además de las de
        ''' datos: Saldo (Cargos menos Cobrado), SaldoAcumulado, Pendiente (Monto menos Descuento
        ''' menos Abonado) y EtapaNombre.
        ''' </summary>
        Private Function tablaEnCSV(archivo As String, titulo As String, filtros As IEnumerable(Of String), datos As DataTable, columnas() As String) As String
            ' Shared CSV writer for the query-driven exports. It copies the requested columns by
            ' name and adds computed ones, keeping a running balance across rows in query order.
            Dim filas As New List(Of Object())
            Dim acumulado As Decimal = 0
            For Each fila As DataRow In datos.Rows
                Dim saldo As Decimal = 0
                ' Tables without a Cargos column leave saldo at 0, so Saldo and SaldoAcumulado
                ' print 0 for exports built on them.
                If datos.Columns.Contains("Cargos") Then saldo = CDec(fila("Cargos")) - CDec(fila("Cobrado"))
                ' The running sum adds saldo in row order. Example: balances 100, 250 and 50 give
                ' SaldoAcumulado 100, 350 and 400.
                acumulado += saldo
                Dim valores As New List(Of Object)
                For Each columna As String In columnas
                    ' Four names are computed. Any other name is read straight from the row, so a
                    ' name missing from the query's table makes the DataRow indexer throw and the
                    ' caller's Catch return "".
                    Select Case columna
                        Case "Saldo" : valores.Add(saldo)
                        Case "SaldoAcumulado" : valores.Add(acumulado)
                        ' Pendiente is not floored at 0 here, so an overpaid charge shows a
                        ' negative value.
                        Case "Pendiente" : valores.Add(CDec(fila("Monto")) - CDec(fila("Descuento")) - CDec(fila("Abonado")))
                        Case "EtapaNombre" : valores.Add(nombreDeEtapa(CInt(fila("Etapa"))))
                        Case Else : valores.Add(fila(columna))
                    End Select
                Next
                filas.Add(valores.ToArray())
            Next
            ' No totals or summary are written; guardarInforme's CSV mode writes only the header
            ' and the rows.
            Return guardarInforme(archivo, titulo, filtros, columnas, filas, Nothing, Nothing, True)
        End Function

        Private Function prestamosAlCorte(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As DataTable
            ' Every branch, with the role-based employee filter. The cutoff is midnight after
            ' hasta, and desde starts the period for CobradoPeriodo.
            Return spPrestamosInformesTA.spPrestamosAlCorte(hasta.Date.AddDays(1), desde.Date, 0, empleadoEnAlcance(cargo, empleadoID))
        End Function

        ''' <summary>
        ''' Los préstamos al corte (prestamosAlCorte) con las columnas dadas en un archivo CSV. Si
        ''' falla, anota el error con el nombre del informe y devuelve "".
        ''' </summary>
        Private Function prestamosAlCorteEnCSV(informe As String, archivo As String, titulo As String, desde As Date, hasta As Date,
                                               cargo As Integer, empleadoID As Integer, columnas() As String) As String
            Try
                ' Filters are Nothing because CSV output writes none. Any error from the query or
                ' an unknown column is logged under the report's name.
                Return tablaEnCSV(archivo, titulo, Nothing, prestamosAlCorte(desde, hasta, cargo, empleadoID), columnas)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, informe)
                Return ""
            End Try
        End Function

        ''' <summary>Saldos corrientes (CSV): los préstamos vivos a la fecha con su saldo y lo vencido.</summary>
        Public Function SaldosCorrientesExcel(hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' desde and hasta are both the given date, so the period columns cover that single
            ' day, while balances run up to midnight after it.
            Return prestamosAlCorteEnCSV("SaldosCorrientesExcel", "Saldos_Corrientes", "Saldos corrientes", hasta, hasta, cargo, empleadoID,
                                         {"PrestamoID", "Cliente", "Cedula", "EtapaNombre", "MontoPrestamo", "Cargos", "Cobrado", "Saldo", "Vencido"})
        End Function

        ''' <summary>Estados al corte (CSV): la etapa, las cuotas vencidas y lo vencido de cada préstamo al corte.</summary>
        Public Function EstadosAlCorteExcel(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' FechaSaldado is read as returned; a DBNull value becomes an empty cell in the CSV
            ' writer.
            Return prestamosAlCorteEnCSV("EstadosAlCorteExcel", "Estados_Al_Corte", "Estados al corte", desde, hasta, cargo, empleadoID,
                                         {"PrestamoID", "Fecha", "Cliente", "EtapaNombre", "FechaSaldado", "CuotasVencidas", "Vencido", "Saldo"})
        End Function

        ''' <summary>Montos al corte (CSV): prestado, cargos, cobrado en el período y hasta el corte, saldo y vencido.</summary>
        Public Function MontosAlCorteExcel(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' CobradoPeriodo covers desde to the cutoff and Cobrado everything up to the cutoff;
            ' Saldo is Cargos minus Cobrado computed in tablaEnCSV.
            Return prestamosAlCorteEnCSV("MontosAlCorteExcel", "Montos_Al_Corte", "Montos al corte", desde, hasta, cargo, empleadoID,
                                         {"PrestamoID", "Fecha", "Cliente", "MontoPrestamo", "Cargos", "CobradoPeriodo", "Cobrado", "Saldo", "Vencido"})
        End Function

        ''' <summary>Saldos acumulados al corte (CSV): el saldo de cada préstamo y la suma de los saldos hasta él.</summary>
        Public Function SaldosAcumuladosAlCorteExcel(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            ' SaldoAcumulado is the running sum of Saldo in the order the query returns the loans.
            Return prestamosAlCorteEnCSV("SaldosAcumuladosAlCorteExcel", "Saldos_Acumulados_Al_Corte", "Saldos acumulados al corte", desde, hasta, cargo, empleadoID,
                                         {"PrestamoID", "Fecha", "Cliente", "MontoPrestamo", "Saldo", "SaldoAcumulado"})
        End Function

        ''' <summary>Recapitulación de contratos (CSV): los préstamos hechos en el período con sus condiciones.</summary>
        Public Function RecapitulacionDeContratosExcel(desde As Date, hasta As Date, cargo As Integer, empleadoID As Integer) As String
            Try
                ' The query's cutoff is midnight after today; the period selects loans by the date
                ' they were made, across every branch.
                Return tablaEnCSV("Recapitulacion_De_Contratos", "Recapitulación de contratos", Nothing,
                                  spPrestamosInformesTA.spPrestamosGestionados(currentDate.AddDays(1), desde.Date, hasta.Date.AddDays(1), 0, empleadoEnAlcance(cargo, empleadoID)),
                                  {"PrestamoID", "Fecha", "ClienteID", "Cliente", "Cedula", "GaranteID", "Empleado", "OficinaID", "Moneda", "MontoPrestamo",
                                   "Interes", "CantidadDeCuotas", "FrecuenciaDePagos", "EtapaNombre"})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "RecapitulacionDeContratosExcel")
                Return ""
            End Try
        End Function

        ''' <summary>El archivo para DataCrédito (CSV): cada préstamo vivo con la cédula del cliente, su saldo y su atraso a hoy.</summary>
        Public Function reporteDataCredito(cargo As Integer, empleadoID As Integer) As String
            Try
                ' Loans at a cutoff of midnight after today, kept by filasDe only when their stage
                ' is in etapasActivas; the rows that remain are written with the listed columns.
                Return tablaEnCSV("Reporte_DataCredito", "Reporte para DataCrédito", Nothing,
                                  filasDe(prestamosAlCorte(currentDate, currentDate, cargo, empleadoID), Function(fila) etapasActivas.Contains(CInt(fila("Etapa")))),
                                  {"Cedula", "Cliente", "PrestamoID", "Fecha", "Moneda", "MontoPrestamo", "Saldo", "Vencido", "CuotasVencidas", "EtapaNombre"})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteDataCredito")
                Return ""
            End Try
        End Function

        ''' <summary>Relación de perfiles (CSV): los clientes con préstamos vivos, su identificación, teléfono y empleo; con capital, lo prestado y lo cobrado.</summary>
        Public Function RelacionDePerfilesExcel(conCapital As Boolean, cargo As Integer, empleadoID As Integer) As String
            Try
                ' The capital columns are appended only when asked for, and the file name changes
                ' with them, so the two variants never share a base name.
                Dim columnas As New List(Of String) From {"ClienteID", "Cliente", "Cedula", "Telefono", "Profesion", "Empresa", "Ingreso", "Prestamos"}
                If conCapital Then columnas.AddRange({"Prestado", "Cobrado"})
                Return tablaEnCSV(If(conCapital, "Relacion_De_Perfiles_Y_Capital", "Relacion_De_Perfiles"), "Relación de perfiles", Nothing,
                                  spPrestamosInformesTA.spPerfilesDeClientes(0, empleadoEnAlcance(cargo, empleadoID), True), columnas.ToArray())
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "RelacionDePerfilesExcel")
                Return ""
            End Try
        End Function

        ''' <summary>Relación de valores de cuotas (CSV): las cuotas de los préstamos vivos con su capital, interés, lo abonado y lo pendiente.</summary>
        Public Function RelacionDeValoresDeCuotasExcel(cargo As Integer, empleadoID As Integer) As String
            Try
                ' The installments come from spCuotasDeVivos for the role-based employee filter;
                ' Pendiente is computed per row by tablaEnCSV.
                Return tablaEnCSV("Relacion_De_Valores_De_Cuotas", "Relación de valores de cuotas", Nothing,
                                  spPrestamosInformesTA.spCuotasDeVivos(empleadoEnAlcance(cargo, empleadoID)),
                                  {"PrestamoID", "Cliente", "Numero", "Fecha", "Monto", "Principal", "Interes", "Descuento", "Abonado", "Pendiente"})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "RelacionDeValoresDeCuotasExcel")
                Return ""
            End Try
        End Function

        ''' <summary>Saldos proyectados por pagos (CSV): por cada cuota pendiente de un préstamo vivo, lo que el préstamo deberá en cuotas después de pagarla.</summary>
        Public Function SaldosProyectadosPorPagosExcel(cargo As Integer, empleadoID As Integer) As String
            Try
                ' Installments of live loans, grouped by loan ID as text. GroupBy keeps the rows
                ' of a group in the order the query returned them, and that order sets the
                ' projection.
                Dim datos As DataTable = spPrestamosInformesTA.spCuotasDeVivos(empleadoEnAlcance(cargo, empleadoID))
                Dim filas As New List(Of Object())
                For Each prestamo In datos.Rows.Cast(Of DataRow).GroupBy(Function(fila) CStr(fila("PrestamoID")))
                    ' Settled installments and those with nothing pending are dropped before
                    ' projecting.
                    Dim pendientes = prestamo.Where(Function(fila) CInt(fila("Estado")) <> cargoSaldado) _
                                             .Select(Function(fila) New With {.Fila = fila, .Pendiente = CDec(fila("Monto")) - CDec(fila("Descuento")) - CDec(fila("Abonado"))}) _
                                             .Where(Function(p) p.Pendiente > 0).ToList()
                    ' Starting balance is the loan's total pending. Each row subtracts its own
                    ' payment. Example: pending 100, 100 and 50 start at 250 and show 150, 50 and
                    ' 0.
                    Dim saldo As Decimal = pendientes.Sum(Function(p) p.Pendiente)
                    For Each cuota In pendientes
                        saldo -= cuota.Pendiente
                        filas.Add(New Object() {prestamo.Key, cuota.Fila("Cliente"), cuota.Fila("Numero"), CDate(cuota.Fila("Fecha")), cuota.Pendiente, saldo})
                    Next
                Next
                ' Filters are Nothing and the file is CSV, so only the header and the projected
                ' rows are written.
                Return guardarInforme("Saldos_Proyectados_Por_Pagos", "Saldos proyectados por pagos", Nothing,
                                      {"PrestamoID", "Cliente", "Numero", "Fecha", "Pago", "SaldoDespues"}, filas, Nothing, Nothing, True)
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "SaldosProyectadosPorPagosExcel")
                Return ""
            End Try
        End Function

#End Region

#Region "Clientes y garantías"

        ''' <summary>La lista de clientes con sus préstamos activos y lo prestado en ellos (un no gerente, contando sólo sus préstamos).</summary>
        Public Function ListaDeClientes(cargo As Integer, empleadoID As Integer) As String
            Try
                Dim empleadoFiltro As Integer = empleadoEnAlcance(cargo, empleadoID)
                ' Profiles for every branch with the role-based employee filter. The rows' loan
                ' counts and amounts lent are taken as the query returns them.
                Dim datos As DataTable = spPrestamosInformesTA.spPerfilesDeClientes(0, empleadoFiltro, False)
                Dim filas As New List(Of Object())
                Dim tPrestamos As Integer = 0, tPrestado As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    filas.Add(New Object() {fila("ClienteID"), fila("Cliente"), fila("Cedula"), fila("Telefono"), CInt(fila("Prestamos")), CDec(fila("Prestado"))})
                    ' The totals add loan counts and amounts lent across the listed clients.
                    tPrestamos += CInt(fila("Prestamos")) : tPrestado += CDec(fila("Prestado"))
                Next
                Return guardarInforme("Lista_De_Clientes", "Lista de clientes", {lineaDeEmpleado(empleadoFiltro, Nothing, "Préstamos de: ")},
                                      {"Cliente", "Nombre", "Cédula", "Teléfono", "Préstamos activos", "Prestado"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, tPrestamos, tPrestado}, {"Clientes: " & filas.Count})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "ListaDeClientes")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Historial de crédito corto del cliente: sus préstamos con las cuotas pagadas a tiempo y
        ''' tarde, las vencidas, el mayor atraso en días, el balance y lo vencido a hoy.
        ''' </summary>
        Public Function HistorialDeCreditoCorto(clienteID As Integer) As String
            Try
                ' The history query uses midnight after today as its cutoff, so overdue counts and
                ' amounts are as of the end of today.
                Dim datos As DataTable = spPrestamosInformesTA.spHistorialCliente(currentDate.AddDays(1), clienteID)
                Dim filas As New List(Of Object())
                Dim tATiempo As Integer = 0, tTarde As Integer = 0, tVencidas As Integer = 0, mayor As Integer = 0
                For Each fila As DataRow In datos.Rows
                    ' Counts of installments paid on time, paid late and overdue are read per
                    ' loan; the longest delay is kept as a maximum, not a sum.
                    Dim aTiempo As Integer = CInt(fila("ATiempo")), tarde As Integer = CInt(fila("Tarde")), vencidas As Integer = CInt(fila("CuotasVencidas"))
                    Dim atraso As Integer = CInt(fila("MaxAtraso"))
                    filas.Add(New Object() {fila("PrestamoID"), CDate(fila("Fecha")).Date, nombreDeEtapa(CInt(fila("Etapa"))), CDec(fila("MontoPrestamo")),
                                            aTiempo, tarde, vencidas, atraso, CDec(fila("Cargos")) - CDec(fila("Cobrado")), CDec(fila("Vencido"))})
                    tATiempo += aTiempo : tTarde += tarde : tVencidas += vencidas : mayor = Math.Max(mayor, atraso)
                Next
                ' totales is Nothing, so no totals row is printed; the summary lines carry the
                ' counts and the longest delay instead.
                Return guardarInforme("Historial_De_Credito_" & clienteID, "Historial de crédito corto",
                                      {"Cliente: " & spClientesTA.spClienteRetrieveNombre(clienteID) & " (" & clienteID & ")", "Al día " & curConf.shortFecha(currentDate)},
                                      {"Préstamo", "Fecha", "Etapa", "Prestado", "Cuotas a tiempo", "Cuotas tarde", "Cuotas vencidas", "Mayor atraso (días)", "Balance", "Vencido"},
                                      filas, Nothing,
                                      {"Préstamos: " & filas.Count, "Cuotas pagadas a tiempo: " & tATiempo, "Cuotas pagadas tarde: " & tTarde,
                                       "Cuotas vencidas sin pagar: " & tVencidas, "Mayor atraso: " & mayor & " días"})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "HistorialDeCreditoCorto")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Las garantías de los clientes de la sucursal (vacía, todas). Con perfiles, una línea
        ''' por cliente con garantías o préstamos activos: su identificación, empleo, lo prestado
        ''' y el valor de sus garantías.
        ''' </summary>
        Public Function ReporteDeGarantias(sucursal As String, conPerfiles As Boolean) As String
            Try
                Dim oficinaID As Integer = 0
                ' Only a blank code means all branches here. A code such as "000" still goes
                ' through oficinaDeCodigo, which throws for a value of 0, and the Catch returns
                ' "".
                If sucursal IsNot Nothing AndAlso sucursal.Trim <> "" Then oficinaID = oficinaDeCodigo(sucursal)
                Dim garantias As DataTable = spPrestamosInformesTA.spGarantiasInforme(oficinaID)
                Dim filtros As New List(Of String) From {lineaDeSucursal(oficinaID)}
                Dim filas As New List(Of Object())
                Dim tValor As Decimal = 0
                ' Without profiles each guarantee is one line, and the method returns from inside
                ' this block.
                If Not conPerfiles Then
                    For Each fila As DataRow In garantias.Rows
                        filas.Add(New Object() {fila("Cliente"), fila("Articulo"), fila("Tipo"), fila("Detalle"), CInt(fila("Cantidad")), CDec(fila("ValorUnidad")), CDec(fila("Valor"))})
                        tValor += CDec(fila("Valor"))
                    Next
                    ' The file name tells a company-wide list from a single-branch one.
                    Return guardarInforme(If(oficinaID = 0, "Garantias", "Garantias_Sucursal"), "Reporte de garantías", filtros,
                                          {"Cliente", "Artículo", "Tipo", "Detalle", "Cantidad", "Valor unidad", "Valor"},
                                          filas, {"Totales", Nothing, Nothing, Nothing, Nothing, Nothing, tValor},
                                          {"Garantías: " & filas.Count, "Valor total: " & FormatNumber(tValor, curConf.decimalPlaces)})
                End If
                Dim tPrestado As Decimal = 0
                ' With profiles, the client list of the branch drives the lines and the guarantees
                ' are matched to each client by ClienteID.
                For Each fila As DataRow In spPrestamosInformesTA.spPerfilesDeClientes(oficinaID, 0, False).Rows
                    Dim clienteID As Integer = CInt(fila("ClienteID"))
                    ' Guarantees are scanned again for each client, so the work grows with clients
                    ' times guarantees.
                    Dim suyas = garantias.Rows.Cast(Of DataRow).Where(Function(g) CInt(g("ClienteID")) = clienteID).ToList()
                    ' A client with neither a guarantee nor an active loan is left out, so listed
                    ' clients have at least one of the two.
                    If suyas.Count = 0 AndAlso CInt(fila("Prestamos")) = 0 Then Continue For
                    Dim valor As Decimal = suyas.Sum(Function(g) CDec(g("Valor")))
                    Dim prestado As Decimal = CDec(fila("Prestado"))
                    filas.Add(New Object() {fila("Cliente"), fila("Cedula"), fila("Telefono"), fila("Empresa"), CInt(fila("Prestamos")), prestado,
                                            suyas.Count, valor, If(prestado > 0, CObj(Math.Round(valor / prestado * 100, 2)), Nothing)})
                    tValor += valor : tPrestado += prestado
                Next
                Return guardarInforme("Perfiles_Y_Garantias", "Perfiles y garantías", filtros,
                                      {"Cliente", "Cédula", "Teléfono", "Empresa", "Préstamos activos", "Prestado", "Garantías", "Valor de garantías", "Cobertura %"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, Nothing, tPrestado, Nothing, tValor, Nothing},
                                      {"Clientes: " & filas.Count, "Valor de garantías: " & FormatNumber(tValor, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "ReporteDeGarantias")
                Return ""
            End Try
        End Function

#End Region

#Region "Balances de cuentas y contabilidad"

        ''' <summary>
        ''' Los balances de las cuentas a la fecha (depósitos menos retiros vigentes hasta ese día):
        ''' de la empresa (cobrables), de una sucursal o de las cuentas que gestiona un empleado.
        ''' </summary>
        Public Function reporteBalancesDeCuentas(fecha As Date, cargo As Integer, empleadoID As Integer, tipoDeReporte As reportesDeCobros,
                                                 tipoDeCuenta As TipoDeCuenta, Optional sucursal As String = Nothing) As String
            Try
                Dim oficinaID As Integer = 0, empleadoFiltro As Integer = 0
                ' A refused individual scope ends here with "" after the message from
                ' puedeVerEmpleado.
                If Not ambitoDelInforme(tipoDeReporte, cargo, empleadoID, sucursal, oficinaID, empleadoFiltro) Then Return ""
                ' The balance date becomes midnight after fecha, so transactions dated any time on
                ' fecha count toward the balance.
                Dim datos As DataTable = spCuentasInformesTA.spBalancesDeCuentas(fecha.Date.AddDays(1), CInt(tipoDeCuenta), oficinaID, empleadoFiltro)
                Dim filas As New List(Of Object())
                Dim tTransacciones As Integer = 0, tBalance As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    ' An account with no transaction has a DBNull Ultima and gets an empty cell;
                    ' CObj keeps the If typed as Object so the cell is not a default date.
                    filas.Add(New Object() {fila("CuentaID"), fila("Cliente"), nombreDeTipoDeCuenta(CInt(fila("TipoDeCuenta"))), CInt(fila("SucursalID")),
                                            CInt(fila("Transacciones")), If(IsDBNull(fila("Ultima")), Nothing, CObj(CDate(fila("Ultima")))), CDec(fila("Balance"))})
                    ' The totals add transaction counts and balances of the listed accounts.
                    tTransacciones += CInt(fila("Transacciones")) : tBalance += CDec(fila("Balance"))
                Next
                Return guardarInforme("Balances_De_Cuentas", "Balances de cuentas al " & curConf.shortFecha(fecha),
                                      {"Tipo de cuenta: " & nombreDeTipoDeCuenta(CInt(tipoDeCuenta)), lineaDeSucursal(oficinaID),
                                       lineaDeEmpleado(empleadoFiltro, Nothing, "Gestionadas por: ")},
                                      {"Cuenta", "Titular", "Tipo de cuenta", "Sucursal", "Transacciones", "Última", "Balance"},
                                      filas, {"Totales", Nothing, Nothing, Nothing, tTransacciones, Nothing, tBalance},
                                      {"Cuentas: " & filas.Count, "Balance total: " & FormatNumber(tBalance, curConf.decimalPlaces)})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteBalancesDeCuentas")
                Return ""
            End Try
        End Function

        ''' <summary>Las entradas del diario del período, línea por línea, con los débitos y créditos y si cuadran.</summary>
        Public Function reporteEntradasDeDiario(desde As Date, hasta As Date) As String
            Try
                ' The journal is read for the period with the usual next-midnight end, with no
                ' branch or employee filter.
                Dim datos As DataTable = spCuentasInformesTA.spEntradasDeDiario(desde.Date, hasta.Date.AddDays(1))
                Dim filas As New List(Of Object())
                Dim tDebito As Decimal = 0, tCredito As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    filas.Add(New Object() {CDate(fila("Fecha")), fila("CuentaContable"), CDec(fila("Debito")), CDec(fila("Credito")),
                                            fila("Concepto"), fila("Referencia"), If(CBool(fila("Anulacion")), "Anulación", "")})
                    tDebito += CDec(fila("Debito")) : tCredito += CDec(fila("Credito"))
                Next
                Return guardarInforme("Entradas_Desglosadas", "Entradas de diario desglosadas",
                                      {lineaDePeriodo(desde, hasta)},
                                      {"Fecha", "Cuenta contable", "Débito", "Crédito", "Concepto", "Referencia", ""},
                                      filas, {"Totales", Nothing, tDebito, tCredito, Nothing, Nothing, Nothing},
                                      {"Líneas: " & filas.Count, If(tDebito = tCredito, "Los débitos y los créditos cuadran.", "Diferencia: " & FormatNumber(tDebito - tCredito, curConf.decimalPlaces))})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteEntradasDeDiario")
                Return ""
            End Try
        End Function

        ''' <summary>El catálogo de cuentas contables del diario con sus débitos, créditos y saldo a la fecha.</summary>
        Public Function reporteCatalogoDeCuentas(hasta As Date) As String
            Try
                ' Accounting accounts are summed up to midnight after hasta.
                Dim datos As DataTable = spCuentasInformesTA.spCatalogoDeCuentas(hasta.Date.AddDays(1))
                Dim filas As New List(Of Object())
                Dim tDebito As Decimal = 0, tCredito As Decimal = 0
                For Each fila As DataRow In datos.Rows
                    Dim debito As Decimal = CDec(fila("Debitos")), credito As Decimal = CDec(fila("Creditos"))
                    ' Saldo is debits minus credits for every account, whatever kind of account it
                    ' is.
                    filas.Add(New Object() {fila("CuentaContable"), CInt(fila("Lineas")), debito, credito, debito - credito})
                    tDebito += debito : tCredito += credito
                Next
                ' Totals repeat the same debit-minus-credit rule over the whole catalogue.
                Return guardarInforme("Catalogo_De_Cuentas", "Catálogo de cuentas al " & curConf.shortFecha(hasta), Nothing,
                                      {"Cuenta contable", "Líneas", "Débitos", "Créditos", "Saldo"},
                                      filas, {"Totales", Nothing, tDebito, tCredito, tDebito - tCredito}, {"Cuentas contables: " & filas.Count})
            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, "reporteCatalogoDeCuentas")
                Return ""
            End Try
        End Function

#End Region

#Region "Ayudantes de los informes"

        ''' <summary>El gerente ve a todos (0); los demás, sólo lo suyo.</summary>
        Private Function empleadoEnAlcance(cargo As Integer, empleadoID As Integer) As Integer
            ' 0 stands for "no employee filter" in every query and filter line of this class, so a
            ' manager's reports cover everyone.
            If cargo = RecursoRol.Gerente Then Return 0
            Return empleadoID
        End Function

        ''' <summary>Sólo el gerente ve los informes de otro empleado.</summary>
        Private Function puedeVerEmpleado(cargo As Integer, empleadoID As Integer) As Boolean
            ' A non-manager may ask only for the employee of the current session. The refusal
            ' message goes through handleMessage, and the caller returns "".
            If cargo = RecursoRol.Gerente OrElse empleadoID = curConf.curEmpleadoID Then Return True
            debugg.handleMessage("Sólo un gerente puede ver los informes de otro empleado.")
            Return False
        End Function

        ''' <summary>
        ''' La sucursal y el empleado que filtran un informe: cobrables, toda la empresa; sucursal,
        ''' la sucursal dada (o la del empleado de la sesión); individual, el empleado dado. Fuera
        ''' del gerente, cada quien ve sólo lo suyo.
        ''' </summary>
        Private Function ambitoDelInforme(tipoDeReporte As reportesDeCobros, cargo As Integer, empleadoID As Integer, sucursal As String,
                                          ByRef oficinaID As Integer, ByRef empleadoFiltro As Integer) As Boolean
            ' Defaults: every branch and the role-based employee filter. cobrables keeps both as
            ' set here.
            oficinaID = 0
            empleadoFiltro = empleadoEnAlcance(cargo, empleadoID)
            Select Case tipoDeReporte
                Case reportesDeCobros.sucursal
                    ' With the sucursal scope a blank code falls back to the session employee's
                    ' office; any other code must pass oficinaDeCodigo.
                    If sucursal Is Nothing OrElse sucursal.Trim = "" Then
                        oficinaID = curConf.curEmpleadoOficinaID
                    Else
                        oficinaID = oficinaDeCodigo(sucursal)
                    End If
                Case reportesDeCobros.individual
                    ' The individual scope is the only one that can refuse; the permission check
                    ' runs before the filter is set.
                    If Not puedeVerEmpleado(cargo, empleadoID) Then Return False
                    ' Even for a manager the individual scope filters on the given empleadoID,
                    ' overriding the 0 set above.
                    empleadoFiltro = empleadoID
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Turns a branch code into its numeric ID. Example: "007" and " 12 " give 7 and 12, while
        ''' Nothing, "", "abc", "0" and "-3" throw, and every caller catches that as a logged
        ''' failure.
        ''' </summary>
        Private Function oficinaDeCodigo(sucursal As String) As Integer
            Dim oficinaID As Integer = 0
            If sucursal Is Nothing OrElse Not Integer.TryParse(sucursal.Trim, oficinaID) OrElse oficinaID <= 0 Then
                Throw New Exception("Favor de revisar el código de la Sucursal.")
            End If
            Return oficinaID
        End Function

        ''' <summary>La línea de filtros de la sucursal (0, todas).</summary>
        Private Function lineaDeSucursal(oficinaID As Integer) As String
            ' 0 is shown as "Todas las sucursales"; any other ID as a plain number.
            Return If(oficinaID = 0, "Todas las sucursales", "Sucursal: " & oficinaID)
        End Function

        ''' <summary>La línea de filtros del período, como "Desde: 01/02/2024   Hasta: 28/02/2024".</summary>
        Private Function lineaDePeriodo(desde As Date, hasta As Date, Optional rotulo As String = "Desde: ") As String
            ' The label is replaceable so callers can say what the dates refer to, such as "Vencen
            ' desde: " or "Hechos desde: ".
            Return rotulo & curConf.shortFecha(desde) & "   Hasta: " & curConf.shortFecha(hasta)
        End Function

        ''' <summary>
        ''' Builds the employee filter line. The name is looked up by ID only when none is given, so
        ''' manager-wide reports skip the lookup.
        ''' </summary>
        Private Function lineaDeEmpleado(empleadoFiltro As Integer, nombre As String, Optional rotulo As String = "Empleado: ") As String
            If empleadoFiltro = 0 Then Return "Todos los empleados"
            ' A blank or whitespace name is replaced by the name stored for the ID, so the line
            ' shows an actual name.
            If nombre Is Nothing OrElse nombre.Trim = "" Then nombre = spEmpleadosTA.spEmpleadoNombre(empleadoFiltro)
            Return rotulo & nombre & " (" & empleadoFiltro & ")"
        End Function

        ''' <summary>
        ''' Maps charge types to the short labels of the reports. Several types share one label: the
        ''' three installment kinds read "Cuota" and legal costs with moras read "Mora".
        ''' </summary>
        Private Function nombreDeCargo(tipo As Integer) As String
            Select Case tipo
                ' Any type not matched below reads "Otro cobro", so a new charge type still gets a
                ' label.
                Case TipoDeCobro.Cuota, TipoDeCobro.abonoDeCuotas, TipoDeCobro.abonoDeCuotasMasSeguro
                    Return "Cuota"
                Case TipoDeCobro.Mora, TipoDeCobro.costoLegalesMasMoras
                    Return "Mora"
                Case TipoDeCobro.Gasto
                    Return "Gasto"
                Case TipoDeCobro.Impuestos
                    Return "Impuesto"
                Case TipoDeCobro.Seguro
                    Return "Seguro"
                Case Else
                    Return "Otro cobro"
            End Select
        End Function

        ''' <summary>
        ''' Maps stage numbers to names; an unknown number is shown as its digits so the row is
        ''' still written.
        ''' </summary>
        Private Function nombreDeEtapa(etapa As Integer) As String
            Select Case etapa
                Case etapaDePrestamo._Inactivo : Return "Inactivo"
                Case etapaDePrestamo.Activo : Return "Activo"
                Case etapaDePrestamo.Saldado : Return "Saldado"
                Case etapaDePrestamo.prestamoTerminado : Return "Terminado"
                Case etapaDePrestamo.Legal : Return "Legal"
                Case etapaDePrestamo.ventanillaDeCobranza : Return "Ventanilla de cobranza"
                Case etapaDePrestamo.Perdonado : Return "Perdonado"
                Case etapaDePrestamo.Deuda_Saldada : Return "Deuda saldada"
                Case etapaDePrestamo.Por_Legalizar : Return "Por legalizar"
                Case etapaDePrestamo.DemandaPorlegalizar : Return "Demanda por legalizar"
                Case etapaDePrestamo.Suspendido : Return "Suspendido"
                Case etapaDePrestamo.retirado : Return "Retirado"
                Case Else : Return CStr(etapa)
            End Select
        End Function

        ''' <summary>
        ''' General reads "Todas" because the transaction and balance reports use it as "every
        ''' account type".
        ''' </summary>
        Private Function nombreDeTipoDeCuenta(tipo As Integer) As String
            Select Case tipo
                Case TipoDeCuenta.Socio : Return "Socio"
                Case TipoDeCuenta.Ahorros : Return "Ahorros"
                Case TipoDeCuenta.Corriente : Return "Corriente"
                Case TipoDeCuenta.Certificado : Return "Certificado de depósito"
                Case TipoDeCuenta.Aportes : Return "Aportes"
                Case TipoDeCuenta.AhorroProgramado : Return "Ahorro programado"
                Case TipoDeCuenta.CuentaDeCargos : Return "Cuenta de cargos"
                Case TipoDeCuenta.PlanFamilia : Return "Plan familia"
                Case TipoDeCuenta.General : Return "Todas"
                Case Else : Return CStr(tipo)
            End Select
        End Function

        ''' <summary>
        ''' Escribe el informe en la carpeta Informes de dataDir, con el nombre del informe y la
        ''' fecha: en texto (título, filtros, columnas alineadas, totales y resumen) o en CSV.
        ''' Avisa dónde quedó y devuelve la ruta.
        ''' </summary>
        Private Function guardarInforme(archivo As String, titulo As String, filtros As IEnumerable(Of String), columnas() As String,
                                        filas As List(Of Object()), totales() As Object, resumen As IEnumerable(Of String),
                                        Optional enCSV As Boolean = False) As String
            ' Files go under the Informes folder of the configured data directory. CreateDirectory
            ' does nothing when the folder already exists.
            Dim carpeta As String = Path.Combine(curConf.dataDir, "Informes")
            Directory.CreateDirectory(carpeta)
            ' The base name is the report name plus the time to the second, so reports are not
            ' overwritten by a later run.
            Dim nombreBase As String = Path.Combine(carpeta, archivo & "_" & currentTime.ToString("yyyy-MM-dd_HHmmss"))
            Dim extension As String = If(enCSV, ".csv", ".txt")
            Dim ruta As String = nombreBase & extension
            ' Dos informes del mismo nombre en el mismo segundo no se pisan.
            Dim copia As Integer = 1
            ' When a file of that name already exists, _2, _3 and so on are appended until a free
            ' name is found.
            While File.Exists(ruta)
                copia += 1
                ruta = nombreBase & "_" & copia & extension
            End While
            Dim texto As New StringBuilder
            ' These are the numeric types the reports put in cells. Numeric values get invariant
            ' formatting in CSV and right alignment in text.
            Dim esNumero As Func(Of Object, Boolean) = Function(valor) TypeOf valor Is Decimal OrElse TypeOf valor Is Integer OrElse
                                                                      TypeOf valor Is Long OrElse TypeOf valor Is Short OrElse TypeOf valor Is Double

            If enCSV Then
                ' CSV cells: empty for Nothing or DBNull, dates as yyyy-MM-dd HH:mm:ss, numbers
                ' with a period as decimal separator. Text is quoted when it holds a comma, quote
                ' or line break, with inner quotes doubled: Pérez, Juan becomes "Pérez, Juan".
                Dim celdaCSV As Func(Of Object, String) =
                    Function(valor)
                        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
                        If TypeOf valor Is Date Then Return CDate(valor).ToString("yyyy-MM-dd HH:mm:ss")
                        If esNumero(valor) Then Return Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture)
                        Dim cadena As String = CStr(valor)
                        If cadena.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then cadena = """" & cadena.Replace("""", """""") & """"
                        Return cadena
                    End Function
                ' The header goes through the same escaping, so a column name with a comma stays
                ' one column.
                texto.AppendLine(String.Join(",", columnas.Select(Function(columna) celdaCSV(columna))))
                ' CSV output has only the header and the rows; filtros, totales and resumen are
                ' not written in this branch.
                For Each fila As Object() In filas
                    texto.AppendLine(String.Join(",", fila.Select(Function(valor) celdaCSV(valor))))
                Next
            Else
                Dim celda As Func(Of Object, String) =
                    Function(valor)
                        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
                        ' Decimal and Double values use the configured decimal places; integers
                        ' fall through to CStr and show no decimals.
                        If TypeOf valor Is Decimal OrElse TypeOf valor Is Double Then Return FormatNumber(valor, curConf.decimalPlaces)
                        If TypeOf valor Is Date Then
                            Dim fecha As Date = CDate(valor)
                            ' A date at midnight shows only the short date; any other time adds
                            ' hours and minutes.
                            If fecha.TimeOfDay = TimeSpan.Zero Then Return curConf.shortFecha(fecha)
                            Return curConf.shortFecha(fecha) & " " & fecha.ToString("HH:mm")
                        End If
                        Return CStr(valor)
                    End Function
                ' Widths are measured over the data rows and the totals row, so a wide total still
                ' fits its column.
                Dim todas As New List(Of Object())(filas)
                If totales IsNot Nothing Then todas.Add(totales)
                Dim anchos(columnas.Length - 1) As Integer
                ' Each column is as wide as its header or its widest cell. A row with fewer cells
                ' than headers is measured only on the cells it has.
                For i As Integer = 0 To columnas.Length - 1
                    anchos(i) = columnas(i).Length
                    For Each fila As Object() In todas
                        If i < fila.Length Then anchos(i) = Math.Max(anchos(i), celda(fila(i)).Length)
                    Next
                Next
                ' A column is right-aligned as soon as any cell in it, totals included, is
                ' numeric. A column of text with a numeric total is therefore right-aligned too.
                Dim derecha(columnas.Length - 1) As Boolean
                For i As Integer = 0 To columnas.Length - 1
                    Dim columna As Integer = i
                    derecha(i) = todas.Any(Function(fila) columna < fila.Length AndAlso esNumero(fila(columna)))
                Next
                Dim linea As Func(Of Object(), String) =
                    Function(fila)
                        Dim partes As New List(Of String)
                        For i As Integer = 0 To columnas.Length - 1
                            Dim valor As String = If(i < fila.Length, celda(fila(i)), "")
                            partes.Add(If(derecha(i), valor.PadLeft(anchos(i)), valor.PadRight(anchos(i))))
                        Next
                        Return String.Join("  ", partes).TrimEnd()
                    End Function
                ' The rule spans the widths plus two characters per gap: widths 7, 5 and 9 give 21
                ' + 4 = 25 dashes.
                Dim raya As New String("-"c, anchos.Sum() + 2 * (columnas.Length - 1))

                ' The company name parameter heads the file only when it is not empty.
                Dim empresa As String = CStr(downloadParametro(Parametros.NombreDeEmpresa, ""))
                If empresa <> "" Then texto.AppendLine(empresa)
                texto.AppendLine(titulo.ToUpper())
                ' The generation time is the moment the file is written, separate from any cutoff
                ' in the filters.
                texto.AppendLine("Generado el " & curConf.shortFecha(currentTime) & " a las " & currentTime.ToString("HH:mm"))
                If filtros IsNot Nothing Then
                    For Each filtro As String In filtros
                        texto.AppendLine(filtro)
                    Next
                End If
                texto.AppendLine()
                texto.AppendLine(linea(columnas.Cast(Of Object).ToArray()))
                texto.AppendLine(raya)
                For Each fila As Object() In filas
                    texto.AppendLine(linea(fila))
                Next
                ' An empty report still gets its header, rules and totals, with this line in place
                ' of the rows.
                If filas.Count = 0 Then texto.AppendLine("(No hay movimientos para estos filtros.)")
                texto.AppendLine(raya)
                If totales IsNot Nothing Then texto.AppendLine(linea(totales))
                If resumen IsNot Nothing Then
                    texto.AppendLine()
                    For Each renglon As String In resumen
                        texto.AppendLine(renglon)
                    Next
                End If
            End If

            ' UTF8Encoding(False) writes UTF-8 without a byte order mark, keeping accented letters
            ' readable.
            File.WriteAllText(ruta, texto.ToString(), New UTF8Encoding(False))
            ' The path is shown through handleMessage, so the user learns where the file went.
            debugg.handleMessage(titulo & " guardado en " & ruta)
            ' The path is the success value that every public report passes back; "" from those
            ' reports means no file was written.
            Return ruta
        End Function

#End Region

    End Class

End Namespace
