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
        ''' (Estado 0) no cuentan.
        ''' </summary>
        Public Function spCobrosDetalle(desde As Date, hastaExclusive As Date, empleadoID As Integer, oficinaID As Integer) As DataTable
            Return llenar(New DataTable,
                "SELECT a.AbonoID, a.Recibo, a.FechaTransaccion, a.PrestamoID, p.ClienteID, " &
                "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
                "       a.EmpleadoID, trim(coalesce(e.Nombre, '') || ' ' || coalesce(e.Apellido, '')) AS Empleado, " &
                "       coalesce(nullif(r.OficinaID, 0), p.OficinaID) AS OficinaID, a.TipoDeAbono, " &
                "       coalesce(v.TipoDeCuota, a.TipoDeAbono)::integer AS TipoDeCargo, coalesce(v.Numero, 0) AS Numero, a.Abono, " &
                "       CASE WHEN v.Orden = 0 AND v.Monto > 0 THEN round(a.Abono * v.Principal / v.Monto, 2) ELSE 0 END::numeric(18,2) AS Capital, " &
                "       (v.Orden = 0) IS TRUE AS EsCuota " &
                "  FROM spAbonos a " &
                "  JOIN spPrestamos p ON p.PrestamoID = a.PrestamoID " &
                "  LEFT JOIN spPagosView v ON v.PagoID = a.CuotaID " &
                "  LEFT JOIN spClientes c ON c.ClienteID = p.ClienteID " &
                "  LEFT JOIN spEmpleados e ON e.EmpleadoID = a.EmpleadoID " &
                "  LEFT JOIN spRecibos r ON r.ReciboID = a.Recibo " &
                " WHERE a.Estado <> 0 AND a.FechaTransaccion >= @p0 AND a.FechaTransaccion < @p1 " &
                "   AND (@p2 = 0 OR a.EmpleadoID = @p2) " &
                "   AND (@p3 = 0 OR coalesce(nullif(r.OficinaID, 0), p.OficinaID) = @p3) " &
                " ORDER BY a.FechaTransaccion, a.Recibo, a.AbonoID",
                desde, hastaExclusive, empleadoID, oficinaID)
        End Function

        Private Const selectCargosPendientes As String =
            "SELECT v.PagoID, v.PrestamoID, p.ClienteID, " &
            "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
            "       p.EmpleadoID, v.Numero, v.TipoDeCuota::integer AS TipoDeCargo, v.Fecha, v.Monto, " &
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
        ''' cuotas con algo vencido.
        ''' </summary>
        Private Const selectPrestamos As String =
            "SELECT p.PrestamoID, p.Fecha, p.FechaSaldado, p.ClienteID, " &
            "       trim(coalesce(c.Nombres, '') || ' ' || coalesce(c.Apellidos, '')) AS Cliente, " &
            "       p.EmpleadoID, trim(coalesce(e.Nombre, '') || ' ' || coalesce(e.Apellido, '')) AS Empleado, " &
            "       p.OficinaID, p.Etapa::integer AS Etapa, p.MontoPrestamo, p.CantidadDeCuotas, " &
            "       coalesce((SELECT sum(v.Monto - coalesce(v.Descuento, 0)) FROM spPagosView v " &
            "                  WHERE v.PrestamoID = p.PrestamoID AND (v.Orden = 0 OR v.Fecha < @p0)), 0) AS Cargos, " &
            "       coalesce((SELECT sum(a.Abono) FROM spAbonos a " &
            "                  WHERE a.PrestamoID = p.PrestamoID AND a.Estado <> 0 AND a.FechaTransaccion < @p0), 0) AS Cobrado, " &
            "       coalesce((SELECT sum(greatest(v.Monto - coalesce(v.Descuento, 0) - " &
            "                        coalesce((SELECT sum(a.Abono) FROM spAbonos a WHERE a.CuotaID = v.PagoID AND a.Estado <> 0 AND a.FechaTransaccion < @p0), 0), 0)) " &
            "                   FROM spPagosView v WHERE v.PrestamoID = p.PrestamoID AND v.Fecha < @p0 " &
            "                    AND NOT (v.Estado = 4 AND (v.FechaSaldada IS NULL OR v.FechaSaldada < @p0))), 0) AS Vencido, " &
            "       (SELECT count(*) FROM spPagosView v WHERE v.PrestamoID = p.PrestamoID AND v.Orden = 0 AND v.Fecha < @p0 " &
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

    End Class

End Namespace
