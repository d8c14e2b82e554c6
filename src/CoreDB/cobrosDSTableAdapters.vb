Namespace Global.CoreDB.cobrosDSTableAdapters

    ''' <summary>Los abonos a los cargos de los préstamos (CuotaID es el ID del cargo).</summary>
    Public Class spAbonosTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Lo abonado a un cargo por abonos de ese tipo de movimiento y de uno de los tres tipos
        ''' de abono dados (los llamadores repiten un código cuando piden menos de tres).
        ''' </summary>
        Public Function spAbonosCuotaIDMonto(cuotaID As Long, tipoDeMovimiento As Short, tipo1 As Short, tipo2 As Short, tipo3 As Short) As Decimal
            ' coalesce turns "no matching abonos" into 0 instead of NULL, so CDec always gets a
            ' number. Only rows with Estado = 1 count. The three codes feed one IN list, so
            ' repeating a code narrows it: with (5, 5, 7) only types 5 and 7 are summed.
            Return CDec(escalar("SELECT coalesce(sum(Abono), 0) FROM spAbonos WHERE CuotaID = @p0 AND Estado = 1 AND TipoDeMovimiento = @p1 " &
                                "AND TipoDeAbono IN (@p2, @p3, @p4)", cuotaID, tipoDeMovimiento, tipo1, tipo2, tipo3))
        End Function

        ''' <summary>Lo abonado a un gasto; la misma suma que spAbonosCuotaIDMonto.</summary>
        Public Function spAbonadoCuotaID(cuotaID As Long, tipoDeMovimiento As Short, tipo1 As Short, tipo2 As Short, tipo3 As Short) As Decimal
            ' The SQL is the same text as in spAbonosCuotaIDMonto, not a call to it, so a change
            ' to one query does not reach the other.
            Return CDec(escalar("SELECT coalesce(sum(Abono), 0) FROM spAbonos WHERE CuotaID = @p0 AND Estado = 1 AND TipoDeMovimiento = @p1 " &
                                "AND TipoDeAbono IN (@p2, @p3, @p4)", cuotaID, tipoDeMovimiento, tipo1, tipo2, tipo3))
        End Function

        ''' <summary>Los abonos a un cargo salvo los que están en uno de los cuatro estados dados.</summary>
        Public Function spAbonosCuotaIDTiposNotEstado(cuotaID As Long, estado1 As Short, estado2 As Short, estado3 As Short, estado4 As Short) As cobrosDS.spAbonosDataTable
            ' The four estados fill a NOT IN list, so passing one value four times excludes just
            ' that estado. AbonoID breaks ties between abonos with the same FechaTransaccion,
            ' which keeps the order stable between calls.
            Return llenar(New cobrosDS.spAbonosDataTable,
                          "SELECT * FROM spAbonos WHERE CuotaID = @p0 AND Estado NOT IN (@p1, @p2, @p3, @p4) ORDER BY FechaTransaccion, AbonoID",
                          cuotaID, estado1, estado2, estado3, estado4)
        End Function

        ''' <summary>Los abonos de un préstamo en un estado (el estado va primero, como lo pasan los llamadores).</summary>
        Public Function spAbonosPrestamoIDEstadoRows(estado As Short, prestamoID As String) As cobrosDS.spAbonosDataTable
            ' The arguments fill @p0 onward in the order given, so estado binds to Estado and
            ' prestamoID to PrestamoID; both must stay in this order if the SQL changes.
            Return llenar(New cobrosDS.spAbonosDataTable,
                          "SELECT * FROM spAbonos WHERE Estado = @p0 AND PrestamoID = @p1 ORDER BY FechaTransaccion, AbonoID", estado, prestamoID)
        End Function

        ''' <summary>
        ''' The single row is wrapped in a one-element array so that both overloads write through
        ''' actualizar with the same table name.
        ''' </summary>
        Public Function Update(row As cobrosDS.spAbonosRow) As Integer
            Return actualizar("spAbonos", New DataRow() {row})
        End Function

        ''' <summary>
        ''' filasDe hands actualizar the rows of the whole table, so one call writes every row of
        ''' it.
        ''' </summary>
        Public Function Update(tabla As cobrosDS.spAbonosDataTable) As Integer
            Return actualizar("spAbonos", filasDe(tabla))
        End Function

    End Class

    ''' <summary>
    ''' Reads and writes spMoras rows by loan. The adapters for spImpuestos, spCostosLegales and
    ''' spOtrosCobros follow the same pattern.
    ''' </summary>
    Public Class spMorasTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' count(*) gives 0 when the loan has no rows in that estado, so callers can test the
        ''' result against zero without checking for null.
        ''' </summary>
        Public Function spMorasCountPrestamoIDEstado(prestamoID As String, estado As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spMoras WHERE PrestamoID = @p0 AND Estado = @p1", prestamoID, estado))
        End Function

        ''' <summary>
        ''' Rows in every estado are returned, ordered by Numero with MoraID as the tie-breaker.
        ''' </summary>
        Public Function spMorasPrestamoID(prestamoID As String) As cobrosDS.spMorasDataTable
            Return llenar(New cobrosDS.spMorasDataTable, "SELECT * FROM spMoras WHERE PrestamoID = @p0 ORDER BY Numero, MoraID", prestamoID)
        End Function

        Public Function Update(row As cobrosDS.spMorasRow) As Integer
            Return actualizar("spMoras", New DataRow() {row})
        End Function

        Public Function Update(tabla As cobrosDS.spMorasDataTable) As Integer
            Return actualizar("spMoras", filasDe(tabla))
        End Function

    End Class

    ''' <summary>
    ''' Like spMorasTableAdapter, but for spImpuestos: a count by loan and estado, the full list by
    ''' loan, and single-row or whole-table writes.
    ''' </summary>
    Public Class spImpuestosTableAdapter
        Inherits TableAdapterBase

        Public Function spImpuestosPrestamoIDEstadoCount(prestamoID As String, estado As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spImpuestos WHERE PrestamoID = @p0 AND Estado = @p1", prestamoID, estado))
        End Function

        Public Function spImpuestosPrestamoID(prestamoID As String) As cobrosDS.spImpuestosDataTable
            Return llenar(New cobrosDS.spImpuestosDataTable, "SELECT * FROM spImpuestos WHERE PrestamoID = @p0 ORDER BY Numero, ImpuestoID", prestamoID)
        End Function

        Public Function Update(row As cobrosDS.spImpuestosRow) As Integer
            Return actualizar("spImpuestos", New DataRow() {row})
        End Function

        Public Function Update(tabla As cobrosDS.spImpuestosDataTable) As Integer
            Return actualizar("spImpuestos", filasDe(tabla))
        End Function

    End Class

    ''' <summary>Gastos y costos legales; su ID es el del cargo en spPagosView.</summary>
    Public Class spCostosLegalesTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' The result is a table, not a row, so a CostosLegalesID that matches nothing gives an
        ''' empty table and not an error.
        ''' </summary>
        Public Function spCostoLegalID(costosLegalesID As Long) As cobrosDS.spCostosLegalesDataTable
            Return llenar(New cobrosDS.spCostosLegalesDataTable, "SELECT * FROM spCostosLegales WHERE CostosLegalesID = @p0", costosLegalesID)
        End Function

        Public Function spCostosPrestamoIDEstadoCount(prestamoID As String, estado As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spCostosLegales WHERE PrestamoID = @p0 AND Estado = @p1", prestamoID, estado))
        End Function

        Public Function spCostosLegalesPrestamoID(prestamoID As String) As cobrosDS.spCostosLegalesDataTable
            Return llenar(New cobrosDS.spCostosLegalesDataTable, "SELECT * FROM spCostosLegales WHERE PrestamoID = @p0 ORDER BY Numero, CostosLegalesID", prestamoID)
        End Function

        Public Function Update(row As cobrosDS.spCostosLegalesRow) As Integer
            Return actualizar("spCostosLegales", New DataRow() {row})
        End Function

        Public Function Update(tabla As cobrosDS.spCostosLegalesDataTable) As Integer
            Return actualizar("spCostosLegales", filasDe(tabla))
        End Function

    End Class

    ''' <summary>
    ''' This adapter only reads: it has one lookup by ID and a full list, and no Update.
    ''' </summary>
    Public Class spTipoDeCostosTableAdapter
        Inherits TableAdapterBase

        ''' <summary>El nombre del tipo de costo, o Nothing si no existe.</summary>
        Public Function spRetrieveTipoDeCosto(tipoDeCostoID As Short) As String
            Return CStr(escalar("SELECT TipoDeCosto FROM spTipoDeCostos WHERE TipoDeCostoID = @p0", tipoDeCostoID))
        End Function

        Public Function spTipoDeCostos() As cobrosDS.spTipoDeCostosDataTable
            Return llenar(New cobrosDS.spTipoDeCostosDataTable, "SELECT * FROM spTipoDeCostos ORDER BY TipoDeCostoID")
        End Function

    End Class

    ''' <summary>
    ''' Unlike the other per-loan adapters, this one has no count by estado: callers get the rows by
    ''' loan and write them back.
    ''' </summary>
    Public Class spOtrosCobrosTableAdapter
        Inherits TableAdapterBase

        Public Function spOtrosCobrosPrestamoID(prestamoID As String) As cobrosDS.spOtrosCobrosDataTable
            Return llenar(New cobrosDS.spOtrosCobrosDataTable, "SELECT * FROM spOtrosCobros WHERE PrestamoID = @p0 ORDER BY Numero, OtroCobroID", prestamoID)
        End Function

        Public Function Update(row As cobrosDS.spOtrosCobrosRow) As Integer
            Return actualizar("spOtrosCobros", New DataRow() {row})
        End Function

        Public Function Update(tabla As cobrosDS.spOtrosCobrosDataTable) As Integer
            Return actualizar("spOtrosCobros", filasDe(tabla))
        End Function

    End Class

    Public Class spRecibosTableAdapter
        Inherits TableAdapterBase

        Public Function spRecibos() As cobrosDS.spRecibosDataTable
            Return llenar(New cobrosDS.spRecibosDataTable, "SELECT * FROM spRecibos ORDER BY ReciboID")
        End Function

        ''' <summary>Pone la sucursal a los recibos del préstamo.</summary>
        Public Function spRecibosUpdateSucursalID(oficinaID As Integer, prestamoID As String) As Integer
            ' Every recibo of the loan is changed in one statement. A loan with no recibos changes
            ' nothing.
            Return ejecutar("UPDATE spRecibos SET OficinaID = @p0 WHERE PrestamoID = @p1", oficinaID, prestamoID)
        End Function

        ''' <summary>
        ''' Recibos can be written only one row at a time here. There is no whole-table overload.
        ''' </summary>
        Public Function Update(row As cobrosDS.spRecibosRow) As Integer
            Return actualizar("spRecibos", New DataRow() {row})
        End Function

    End Class

    ''' <summary>
    ''' This part only reads. The Update overloads for this table are in the Partial declaration of
    ''' the same class.
    ''' </summary>
    Public Class spTipoDeCobrosTableAdapter
        Inherits TableAdapterBase

        Public Function spTipoDeCobroID(tipoDeCobroID As Integer) As cobrosDS.spTipoDeCobrosDataTable
            Return llenar(New cobrosDS.spTipoDeCobrosDataTable, "SELECT * FROM spTipoDeCobros WHERE TipoDeCobroID = @p0", tipoDeCobroID)
        End Function

        Public Function spTipoDeCobros() As cobrosDS.spTipoDeCobrosDataTable
            Return llenar(New cobrosDS.spTipoDeCobrosDataTable, "SELECT * FROM spTipoDeCobros ORDER BY TipoDeCobroID")
        End Function

    End Class

End Namespace
