Namespace Global.CoreDB.informesTableAdapters

    ''' <summary>
    ''' Los cobros (abonos vigentes) y los cargos pendientes que leen los informes de cobros. Un
    ''' cero en empleadoID u oficinaID quiere decir "todos".
    ''' </summary>
    Public Class spCobrosInformesTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Un abono por fila, con su préstamo, cliente, cobrador, sucursal (la del recibo y, si el
        ''' recibo no la anotó, la del préstamo), el tipo del cargo abonado y la parte de capital
        ''' de los abonos a cuotas (el abono por Principal / Monto de la cuota). Los reversados
        ''' (Estado 0) no cuentan; con anulados, son sólo ellos.
        ''' </summary>
        Public Function spCobrosDetalle(desde As Date, hastaExclusive As Date, empleadoID As Integer, oficinaID As Integer,
                                        Optional anulados As Boolean = False) As DataTable
            Return llenar(New DataTable,
                "SELECT a.AbonoID, a.Recibo, a.FechaTransaccion, a.PrestamoID, p.ClienteID, " &
                "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
                "       a.EmpleadoID, trim(coalesce(e.Nombre, '') || ' ' || coalesce(e.Apellido, '')) AS Empleado, " &
                "       coalesce(nullif(r.OficinaID, 0), p.OficinaID) AS OficinaID, a.TipoDeAbono, " &
                "       coalesce(v.TipoDeCuota, a.TipoDeAbono)::integer AS TipoDeCargo, coalesce(v.Numero, 0) AS Numero, a.Abono, " &
                "       CASE WHEN v.Orden = 0 AND v.Monto > 0 THEN round(a.Abono * v.Principal / v.Monto, 2) ELSE 0 END::numeric(18,2) AS Capital, " &
                "       (v.Orden = 0) IS TRUE AS EsCuota, p.Moneda " &
                "  FROM spAbonos a " &
                "  JOIN spPrestamos p ON p.PrestamoID = a.PrestamoID " &
                "  LEFT JOIN spPagosView v ON v.PagoID = a.CuotaID " &
                "  LEFT JOIN spClientes c ON c.ClienteID = p.ClienteID " &
                "  LEFT JOIN spEmpleados e ON e.EmpleadoID = a.EmpleadoID " &
                "  LEFT JOIN spRecibos r ON r.ReciboID = a.Recibo " &
                " WHERE (a.Estado = 0) = @p4 AND a.FechaTransaccion >= @p0 AND a.FechaTransaccion < @p1 " &
                "   AND (@p2 = 0 OR a.EmpleadoID = @p2) " &
                "   AND (@p3 = 0 OR coalesce(nullif(r.OficinaID, 0), p.OficinaID) = @p3) " &
                " ORDER BY a.FechaTransaccion, a.Recibo, a.AbonoID",
                desde, hastaExclusive, empleadoID, oficinaID, anulados)
        End Function

        Private Const selectCargosPendientes As String =
            "SELECT v.PagoID, v.PrestamoID, p.ClienteID, " &
            "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
            "       p.EmpleadoID, p.OficinaID, v.Numero, v.TipoDeCuota::integer AS TipoDeCargo, v.Fecha, v.Monto, v.Principal, v.Orden, " &
            "       coalesce((SELECT em.Empresa FROM spEmpleo em WHERE em.EntidadID = p.ClienteID AND em.Entidad = 1 " &
            "                  ORDER BY em.Estado DESC, em.EmpleoID LIMIT 1), '') AS Empresa, " &
            "       coalesce(v.Descuento, 0) AS Descuento, " &
            "       coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.CuotaID = v.PagoID AND a.Estado <> 0), 0) AS Abonado " &
            "  FROM spPagosView v " &
            "  JOIN spPrestamos p ON p.PrestamoID = v.PrestamoID " &
            "  LEFT JOIN spClientes c ON c.ClienteID = p.ClienteID " &
            " WHERE v.Estado <> 4 AND v.Fecha < @p0 AND p.Etapa IN (1, 4, 5, 8, 9) "

        Private Const ordenCargosPendientes As String = " ORDER BY 4, v.PrestamoID, v.Numero, v.Orden, v.PagoID"

        ''' <summary>
        ''' Los cargos sin saldar (Estado distinto de 4) que vencen antes de hastaExclusive, de los
        ''' préstamos vivos (etapas 1, 4, 5, 8 y 9) que gestiona el empleado (0 = todos), con lo
        ''' abonado a cada uno.
        ''' </summary>
        Public Function spCargosPendientesEmpleado(hastaExclusive As Date, empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                          selectCargosPendientes & " AND (@p1 = 0 OR p.EmpleadoID = @p1)" & ordenCargosPendientes,
                          hastaExclusive, empleadoID)
        End Function

        ''' <summary>Los mismos cargos pendientes, de los préstamos de la sucursal (0 = todas) y del empleado (0 = todos).</summary>
        Public Function spCargosPendientesOficina(hastaExclusive As Date, empleadoID As Integer, oficinaID As Integer) As DataTable
            Return llenar(New DataTable,
                          selectCargosPendientes & " AND (@p1 = 0 OR p.EmpleadoID = @p1) AND (@p2 = 0 OR p.OficinaID = @p2)" & ordenCargosPendientes,
                          hastaExclusive, empleadoID, oficinaID)
        End Function

        ''' <summary>Los mismos cargos pendientes, de los préstamos de la lista (una cartera).</summary>
        Public Function spCargosPendientesPrestamos(hastaExclusive As Date, prestamos() As String) As DataTable
            Return llenar(New DataTable,
                          selectCargosPendientes & " AND v.PrestamoID = ANY(@p1)" & ordenCargosPendientes,
                          hastaExclusive, prestamos)
        End Function

    End Class

    ''' <summary>
    ''' Los préstamos con sus sumas (cargos, cobrado y vencido a una fecha de corte) que leen los
    ''' desgloses de préstamos. Un cero en oficinaID o empleadoID quiere decir "todos".
    ''' </summary>
    Public Class spPrestamosInformesTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' @p0 es el corte (exclusivo): Cargos son las cuotas y los demás cargos fechados antes del
        ''' corte; Cobrado, los abonos vigentes antes del corte; Vencido, lo que falta de los
        ''' cargos vencidos antes del corte que no estaban saldados al corte; CuotasVencidas, las
        ''' cuotas con algo vencido. Los cargos desactivados o eliminados (Estado 5 y 8) no cuentan.
        ''' </summary>
        Private Const selectPrestamos As String =
            "SELECT p.PrestamoID, p.Fecha, p.FechaSaldado, p.ClienteID, " &
            "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
            "       p.EmpleadoID, trim(coalesce(e.Nombre, '') || ' ' || coalesce(e.Apellido, '')) AS Empleado, " &
            "       p.OficinaID, p.Etapa::integer AS Etapa, p.MontoPrestamo, p.CantidadDeCuotas, " &
            "       p.Interes, p.FrecuenciaDePagos, p.GaranteID, p.Moneda, " &
            "       coalesce((SELECT i.Numero FROM spIDCards i WHERE i.EntidadID = p.ClienteID AND i.Entidad = 1 " &
            "                  ORDER BY i.Estado DESC, i.IDCardID LIMIT 1), '') AS Cedula, " &
            "       coalesce((SELECT sum(v.Monto - coalesce(v.Descuento, 0)) FROM spPagosView v " &
            "                  WHERE v.PrestamoID = p.PrestamoID AND v.Estado NOT IN (5, 8) AND (v.Orden = 0 OR v.Fecha < @p0)), 0) AS Cargos, " &
            "       coalesce((SELECT sum(a.Abono) FROM spAbonos a " &
            "                  WHERE a.PrestamoID = p.PrestamoID AND a.Estado <> 0 AND a.FechaTransaccion < @p0), 0) AS Cobrado, " &
            "       coalesce((SELECT sum(greatest(v.Monto - coalesce(v.Descuento, 0) - " &
            "                        coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.CuotaID = v.PagoID AND a.Estado <> 0 AND a.FechaTransaccion < @p0), 0), 0)) " &
            "                   FROM spPagosView v WHERE v.PrestamoID = p.PrestamoID AND v.Estado NOT IN (5, 8) AND v.Fecha < @p0 " &
            "                    AND NOT (v.Estado = 4 AND (v.FechaSaldada IS NULL OR v.FechaSaldada < @p0))), 0) AS Vencido, " &
            "       (SELECT count(*) FROM spPagosView v WHERE v.PrestamoID = p.PrestamoID AND v.Orden = 0 AND v.Estado NOT IN (5, 8) AND v.Fecha < @p0 " &
            "           AND NOT (v.Estado = 4 AND (v.FechaSaldada IS NULL OR v.FechaSaldada < @p0)) " &
            "           AND v.Monto - coalesce(v.Descuento, 0) > coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.CuotaID = v.PagoID AND a.Estado <> 0 AND a.FechaTransaccion < @p0), 0)) AS CuotasVencidas "

        Private Const fromPrestamos As String =
            "  FROM spPrestamos p " &
            "  LEFT JOIN spClientes c ON c.ClienteID = p.ClienteID " &
            "  LEFT JOIN spEmpleados e ON e.EmpleadoID = p.EmpleadoID "

        ''' <summary>Los préstamos hechos (Fecha) en el período, en cualquier etapa.</summary>
        Public Function spPrestamosGestionados(corte As Date, desde As Date, hastaExclusive As Date, oficinaID As Integer, empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                          selectPrestamos & fromPrestamos &
                          " WHERE p.Fecha >= @p1 AND p.Fecha < @p2 AND (@p3 = 0 OR p.OficinaID = @p3) AND (@p4 = 0 OR p.EmpleadoID = @p4) " &
                          " ORDER BY p.Fecha, p.PrestamoID",
                          corte, desde, hastaExclusive, oficinaID, empleadoID)
        End Function

        ''' <summary>Los préstamos saldados (etapa 2 o 7) con FechaSaldado en el período.</summary>
        Public Function spPrestamosSaldados(corte As Date, desde As Date, hastaExclusive As Date, oficinaID As Integer, empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                          selectPrestamos & fromPrestamos &
                          " WHERE p.Etapa IN (2, 7) AND p.FechaSaldado >= @p1 AND p.FechaSaldado < @p2 " &
                          "   AND (@p3 = 0 OR p.OficinaID = @p3) AND (@p4 = 0 OR p.EmpleadoID = @p4) " &
                          " ORDER BY p.FechaSaldado, p.PrestamoID",
                          corte, desde, hastaExclusive, oficinaID, empleadoID)
        End Function

        ''' <summary>
        ''' Los préstamos vivos al corte: hechos antes del corte, no anulados ni declinados (etapa
        ''' 0) y no saldados antes de desde; CobradoPeriodo son los abonos vigentes entre desde y el
        ''' corte.
        ''' </summary>
        Public Function spPrestamosAlCorte(corte As Date, desde As Date, oficinaID As Integer, empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                          selectPrestamos &
                          ", coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.PrestamoID = p.PrestamoID AND a.Estado <> 0 " &
                          "            AND a.FechaTransaccion >= @p1 AND a.FechaTransaccion < @p0), 0) AS CobradoPeriodo " &
                          fromPrestamos &
                          " WHERE p.Fecha < @p0 AND p.Etapa <> 0 AND (p.FechaSaldado IS NULL OR p.FechaSaldado >= @p1) " &
                          "   AND (@p2 = 0 OR p.OficinaID = @p2) AND (@p3 = 0 OR p.EmpleadoID = @p3) " &
                          " ORDER BY p.Fecha, p.PrestamoID",
                          corte, desde, oficinaID, empleadoID)
        End Function

        ''' <summary>
        ''' Los préstamos en que el cliente es deudor, codeudor (GaranteID) o segundo codeudor
        ''' (PrestamoGID), con su papel en Rol; con soloActivos, sólo los de etapas vivas.
        ''' </summary>
        Public Function spPrestamosCliente(corte As Date, clienteID As Integer, soloActivos As Boolean) As DataTable
            Return llenar(New DataTable,
                          selectPrestamos &
                          ", CASE WHEN p.ClienteID = @p1 THEN 'Deudor' WHEN p.GaranteID = @p1 THEN 'Codeudor' ELSE 'Segundo codeudor' END AS Rol " &
                          fromPrestamos &
                          " WHERE (p.ClienteID = @p1 OR p.GaranteID = @p1 OR p.PrestamoGID = CAST(@p1 AS text)) " &
                          "   AND (NOT @p2 OR p.Etapa IN (1, 4, 5, 8, 9)) " &
                          " ORDER BY p.Fecha, p.PrestamoID",
                          corte, clienteID, soloActivos)
        End Function

        ''' <summary>
        ''' Los préstamos vivos (etapas 1, 4, 5, 8 y 9) del empleado (0 = todos) con algún cargo
        ''' vencido antes del corte y sin saldar: los de los seguimientos pendientes.
        ''' </summary>
        Public Function spPrestamosConAtrasos(corte As Date, empleadoID As Integer) As prestamosDS.spPrestamosDataTable
            Return llenar(New prestamosDS.spPrestamosDataTable,
                          "SELECT p.* FROM spPrestamos p WHERE p.Etapa IN (1, 4, 5, 8, 9) AND (@p1 = 0 OR p.EmpleadoID = @p1) " &
                          "   AND EXISTS (SELECT 1 FROM spPagosView v WHERE v.PrestamoID = p.PrestamoID AND v.Estado = 0 AND v.Fecha < @p0 " &
                          "                  AND v.Monto - coalesce(v.Descuento, 0) > coalesce((SELECT sum(a.Abono) FROM spAbonos a " &
                          "                      WHERE a.CuotaID = v.PagoID AND a.Estado <> 0), 0)) " &
                          " ORDER BY p.PrestamoID",
                          corte, empleadoID)
        End Function

        ''' <summary>Los préstamos de las carteras del empleado (sin repetir).</summary>
        Public Function spPrestamosEnCarteras(empleadoID As Integer) As prestamosDS.spPrestamosDataTable
            Return llenar(New prestamosDS.spPrestamosDataTable,
                          "SELECT p.* FROM spPrestamos p WHERE p.PrestamoID IN (SELECT gp.PrestamoID FROM spGruposPrestamos gp " &
                          "   JOIN spGrupos g ON g.GrupoID = gp.GrupoID WHERE g.EmpleadoID = @p0) ORDER BY p.PrestamoID",
                          empleadoID)
        End Function

        ''' <summary>
        ''' Las cuotas (spCuotas) de los préstamos vivos del empleado (0 = todos), con lo abonado a
        ''' cada una y el monto prestado, en orden de préstamo y número.
        ''' </summary>
        Public Function spCuotasDeVivos(empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                          "SELECT q.CuotaID, q.PrestamoID, p.ClienteID, trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
                          "       p.MontoPrestamo, q.Numero, q.Fecha, q.Monto, q.Principal, q.Interes, coalesce(q.Descuento, 0) AS Descuento, q.Estado, " &
                          "       coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.CuotaID = q.CuotaID AND a.Estado <> 0), 0) AS Abonado " &
                          "  FROM spCuotas q JOIN spPrestamos p ON p.PrestamoID = q.PrestamoID " &
                          "  LEFT JOIN spClientes c ON c.ClienteID = p.ClienteID " &
                          " WHERE p.Etapa IN (1, 4, 5, 8, 9) AND q.Estado NOT IN (5, 8) AND (@p0 = 0 OR p.EmpleadoID = @p0) " &
                          " ORDER BY q.PrestamoID, q.Numero, q.CuotaID",
                          empleadoID)
        End Function

        ''' <summary>
        ''' Los préstamos del cliente (como deudor) con sus cuotas pagadas a tiempo, pagadas tarde
        ''' y vencidas sin pagar, y el mayor atraso en días de una cuota hasta el día antes del corte.
        ''' </summary>
        Public Function spHistorialCliente(corte As Date, clienteID As Integer) As DataTable
            Return llenar(New DataTable,
                          selectPrestamos &
                          ", (SELECT count(*) FROM spCuotas q WHERE q.PrestamoID = p.PrestamoID AND q.Estado = 4 AND q.FechaSaldada::date <= q.Fecha::date) AS ATiempo " &
                          ", (SELECT count(*) FROM spCuotas q WHERE q.PrestamoID = p.PrestamoID AND q.Estado = 4 AND q.FechaSaldada::date > q.Fecha::date) AS Tarde " &
                          ", coalesce((SELECT max(coalesce(q.FechaSaldada::date, @p0::date - 1) - q.Fecha::date) FROM spCuotas q " &
                          "            WHERE q.PrestamoID = p.PrestamoID AND q.Fecha < @p0 AND q.Estado NOT IN (5, 8)), 0) AS MaxAtraso " &
                          fromPrestamos &
                          " WHERE p.ClienteID = @p1 ORDER BY p.Fecha, p.PrestamoID",
                          corte, clienteID)
        End Function

        ''' <summary>
        ''' Los clientes de la sucursal (0 = todas) con su cédula, teléfono, empleo e ingreso, y sus
        ''' préstamos vivos del empleado (0 = todos): cuántos, lo prestado y lo cobrado; con
        ''' soloConPrestamos, sólo los que tienen alguno.
        ''' </summary>
        Public Function spPerfilesDeClientes(oficinaID As Integer, empleadoID As Integer, soloConPrestamos As Boolean) As DataTable
            Return llenar(New DataTable,
                          "SELECT c.ClienteID, trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, c.OficinaID, " &
                          "       c.FechaDeNacimiento, c.Profesion, " &
                          "       coalesce((SELECT i.Numero FROM spIDCards i WHERE i.EntidadID = c.ClienteID AND i.Entidad = 1 ORDER BY i.Estado DESC, i.IDCardID LIMIT 1), '') AS Cedula, " &
                          "       coalesce((SELECT t.Numero FROM spTelefonia t WHERE t.EntidadID = c.ClienteID AND t.Entidad = 1 ORDER BY t.Estado DESC, t.TelefonoID LIMIT 1), '') AS Telefono, " &
                          "       coalesce((SELECT em.Empresa FROM spEmpleo em WHERE em.EntidadID = c.ClienteID AND em.Entidad = 1 ORDER BY em.Estado DESC, em.EmpleoID LIMIT 1), '') AS Empresa, " &
                          "       coalesce((SELECT em.Ingreso FROM spEmpleo em WHERE em.EntidadID = c.ClienteID AND em.Entidad = 1 ORDER BY em.Estado DESC, em.EmpleoID LIMIT 1), 0) AS Ingreso, " &
                          "       (SELECT count(*) FROM spPrestamos p WHERE p.ClienteID = c.ClienteID AND p.Etapa IN (1, 4, 5, 8, 9) AND (@p1 = 0 OR p.EmpleadoID = @p1)) AS Prestamos, " &
                          "       coalesce((SELECT sum(p.MontoPrestamo) FROM spPrestamos p WHERE p.ClienteID = c.ClienteID AND p.Etapa IN (1, 4, 5, 8, 9) " &
                          "                  AND (@p1 = 0 OR p.EmpleadoID = @p1)), 0) AS Prestado, " &
                          "       coalesce((SELECT sum(a.Abono) FROM spAbonos a JOIN spPrestamos p ON p.PrestamoID = a.PrestamoID WHERE p.ClienteID = c.ClienteID " &
                          "                  AND p.Etapa IN (1, 4, 5, 8, 9) AND (@p1 = 0 OR p.EmpleadoID = @p1) AND a.Estado <> 0), 0) AS Cobrado " &
                          "  FROM spClientes c " &
                          " WHERE (@p0 = 0 OR c.OficinaID = @p0) " &
                          "   AND (NOT @p2 OR EXISTS (SELECT 1 FROM spPrestamos p WHERE p.ClienteID = c.ClienteID AND p.Etapa IN (1, 4, 5, 8, 9) AND (@p1 = 0 OR p.EmpleadoID = @p1))) " &
                          " ORDER BY 2, c.ClienteID",
                          oficinaID, empleadoID, soloConPrestamos)
        End Function

        ''' <summary>Las garantías de los clientes de la sucursal (0 = todas), con su tipo y el cliente.</summary>
        Public Function spGarantiasInforme(oficinaID As Integer) As DataTable
            Return llenar(New DataTable,
                          "SELECT g.GarantiaID, g.ClienteID, trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, c.OficinaID, " &
                          "       g.Articulo, coalesce(t.GarantiaTipo, '') AS Tipo, g.Cantidad, g.ValorUnidad, g.Cantidad * g.ValorUnidad AS Valor, " &
                          "       trim(coalesce(g.Marca, '') || ' ' || coalesce(g.Modelo, '') || ' ' || coalesce(g.Serie, '')) AS Detalle, g.Estado " &
                          "  FROM spGarantias g JOIN spClientes c ON c.ClienteID = g.ClienteID " &
                          "  LEFT JOIN spGarantiasTipo t ON t.GarantiaTipoID = g.Tipo " &
                          " WHERE (@p0 = 0 OR c.OficinaID = @p0) ORDER BY 3, g.ClienteID, g.GarantiaID",
                          oficinaID)
        End Function

        ''' <summary>
        ''' Los gastos, costos legales (TipoDeCuota 6) y otros cobros (8) cargados en el período a
        ''' los préstamos de la sucursal y del empleado (0 = todos), con lo abonado a cada uno.
        ''' </summary>
        Public Function spCostosYGastos(desde As Date, hastaExclusive As Date, oficinaID As Integer, empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                          "SELECT v.PagoID, v.PrestamoID, trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
                          "       v.TipoDeCuota::integer AS TipoDeCargo, v.Tipo, coalesce(tc.TipoDeCosto, '') AS TipoDeCosto, v.Fecha, v.Monto, " &
                          "       coalesce(v.Descuento, 0) AS Descuento, v.Estado, " &
                          "       coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.CuotaID = v.PagoID AND a.Estado <> 0), 0) AS Abonado " &
                          "  FROM spPagosView v JOIN spPrestamos p ON p.PrestamoID = v.PrestamoID " &
                          "  LEFT JOIN spClientes c ON c.ClienteID = p.ClienteID " &
                          "  LEFT JOIN spCostosLegales cl ON cl.CostosLegalesID = v.PagoID " &
                          "  LEFT JOIN spTipoDeCostos tc ON tc.TipoDeCostoID = cl.TipoDeCosto " &
                          " WHERE v.TipoDeCuota IN (6, 8) AND v.Estado NOT IN (5, 8) AND v.Fecha >= @p0 AND v.Fecha < @p1 " &
                          "   AND (@p2 = 0 OR p.OficinaID = @p2) AND (@p3 = 0 OR p.EmpleadoID = @p3) " &
                          " ORDER BY v.Fecha, v.PrestamoID, v.PagoID",
                          desde, hastaExclusive, oficinaID, empleadoID)
        End Function

    End Class

    ''' <summary>
    ''' Las transacciones de las cuentas que leen los informes de cuentas. TipoDeCuenta 255
    ''' (General), sucursalID 0 y empleadoID 0 quieren decir "todas" / "todos".
    ''' </summary>
    Public Class spCuentasInformesTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Una transacción por fila, con su cuenta (tipo, sucursal, titular), el empleado, el
        ''' concepto (spTransRelaciones) y la forma (spTipoDeCobros), en el estado dado.
        ''' </summary>
        Public Function spTransaccionesInforme(desde As Date, hastaExclusive As Date, estado As Short, tipoDeCuenta As Integer, sucursalID As Integer, empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                "SELECT t.TransaccionID, t.CuentaID, t.Numero, t.FechaIniciada, t.Monto, t.EsRetiro, t.Balance, t.Recibo, " &
                "       t.EmpleadoID, trim(coalesce(e.Nombre, '') || ' ' || coalesce(e.Apellido, '')) AS Empleado, " &
                "       cu.TipoDeCuenta, cu.SucursalID::integer AS SucursalID, cu.ClienteID, " &
                "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
                "       coalesce(r.Relacion, '') AS Concepto, coalesce(tc.TipoDeCobro, '') AS Forma " &
                "  FROM spTransacciones t " &
                "  JOIN spCuentas cu ON cu.CuentaID = t.CuentaID " &
                "  LEFT JOIN spClientes c ON c.ClienteID = cu.ClienteID " &
                "  LEFT JOIN spEmpleados e ON e.EmpleadoID = t.EmpleadoID " &
                "  LEFT JOIN spTransRelaciones r ON r.TransRelacionID = t.Razon " &
                "  LEFT JOIN spTipoDeCobros tc ON tc.TipoDeCobroID = t.Tipo " &
                " WHERE t.FechaIniciada >= @p0 AND t.FechaIniciada < @p1 AND t.Estado = @p2 " &
                "   AND (@p3 = 255 OR cu.TipoDeCuenta = @p3) AND (@p4 = 0 OR cu.SucursalID = @p4) " &
                "   AND (@p5 = 0 OR t.EmpleadoID = @p5) " &
                " ORDER BY t.FechaIniciada, t.CuentaID, t.Numero, t.TransaccionID",
                desde, hastaExclusive, estado, tipoDeCuenta, sucursalID, empleadoID)
        End Function

        ''' <summary>
        ''' Las cuentas abiertas antes del corte, del tipo (255 = todas), sucursal y gestor (0 =
        ''' todos), con su balance al corte (depósitos menos retiros vigentes) y sus transacciones.
        ''' </summary>
        Public Function spBalancesDeCuentas(corte As Date, tipoDeCuenta As Integer, sucursalID As Integer, empleadoID As Integer) As DataTable
            Return llenar(New DataTable,
                "SELECT cu.CuentaID, cu.TipoDeCuenta, cu.SucursalID::integer AS SucursalID, cu.Estado, " &
                "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
                "       count(t.TransaccionID)::integer AS Transacciones, max(t.FechaIniciada) AS Ultima, " &
                "       coalesce(sum(CASE WHEN t.EsRetiro THEN -t.Monto ELSE t.Monto END), 0)::numeric(18,2) AS Balance " &
                "  FROM spCuentas cu LEFT JOIN spClientes c ON c.ClienteID = cu.ClienteID " &
                "  LEFT JOIN spTransacciones t ON t.CuentaID = cu.CuentaID AND t.Estado = 1 AND t.FechaIniciada < @p0 " &
                " WHERE cu.FechaCreada < @p0 AND (@p1 = 255 OR cu.TipoDeCuenta = @p1) AND (@p2 = 0 OR cu.SucursalID = @p2) " &
                "   AND (@p3 = 0 OR cu.GestionadaPorEmpleadoID = @p3) " &
                " GROUP BY cu.CuentaID, cu.TipoDeCuenta, cu.SucursalID, cu.Estado, c.Nombres, c.Apellidos " &
                " ORDER BY cu.CuentaID",
                corte, tipoDeCuenta, sucursalID, empleadoID)
        End Function

        ''' <summary>Las líneas del diario (spEntradasDeDiario) del período.</summary>
        Public Function spEntradasDeDiario(desde As Date, hastaExclusive As Date) As DataTable
            Return llenar(New DataTable,
                "SELECT EntradaID, Fecha, CuentaContable, Debito, Credito, Moneda, Origen, coalesce(Referencia, '') AS Referencia, " &
                "       coalesce(Concepto, '') AS Concepto, EmpleadoID, Anulacion " &
                "  FROM spEntradasDeDiario WHERE Fecha >= @p0 AND Fecha < @p1 ORDER BY Fecha, EntradaID",
                desde, hastaExclusive)
        End Function

        ''' <summary>Las cuentas contables del diario con sus débitos y créditos antes del corte.</summary>
        Public Function spCatalogoDeCuentas(corte As Date) As DataTable
            Return llenar(New DataTable,
                "SELECT CuentaContable, count(*)::integer AS Lineas, sum(Debito) AS Debitos, sum(Credito) AS Creditos " &
                "  FROM spEntradasDeDiario WHERE Fecha < @p0 GROUP BY CuentaContable ORDER BY CuentaContable",
                corte)
        End Function

    End Class

End Namespace
