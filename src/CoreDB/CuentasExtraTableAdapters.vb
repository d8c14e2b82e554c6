Namespace Global.CoreDB.CuentasDSTableAdapters

    ''' <summary>Los depósitos y retiros que registra frmTrans y las entradas de diario que los asientan.</summary>
    Partial Public Class spTransaccionesTableAdapter

        Public Function spTransaccionID(transaccionID As Long) As CuentasDS.spTransaccionesDataTable
            Return llenar(New CuentasDS.spTransaccionesDataTable, "SELECT * FROM spTransacciones WHERE TransaccionID = @p0", transaccionID)
        End Function

        ''' <summary>
        ''' Registra un depósito o un retiro en una sola sentencia: Numero es el siguiente de la
        ''' cuenta y Balance el saldo en ese estado más el depósito o menos el retiro. Un retiro
        ''' mayor que el saldo no se registra. Devuelve el TransaccionID, o 0 si no se registró.
        ''' </summary>
        Public Function spInsertarTransaccion(cuentaID As String, monto As Decimal, esRetiro As Boolean, tipo As Integer, razon As Integer,
                                              fecha As Date, empleadoID As Integer, estado As Short) As Long
            Dim valor As Object = escalar(
                "INSERT INTO spTransacciones (CuentaID, Monto, EsRetiro, Tipo, Razon, FechaIniciada, EmpleadoID, Estado, Numero, Balance) " &
                "SELECT @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, " &
                "coalesce((SELECT max(Numero) FROM spTransacciones WHERE CuentaID = @p0), 0) + 1, " &
                "s.saldo + CASE WHEN @p2 THEN -@p1 ELSE @p1 END " &
                "FROM (SELECT coalesce(sum(CASE WHEN EsRetiro THEN -Monto ELSE Monto END), 0) AS saldo FROM spTransacciones " &
                "WHERE CuentaID = @p0 AND Estado = @p7) s " &
                "WHERE NOT @p2 OR s.saldo >= @p1 RETURNING TransaccionID",
                cuentaID, monto, esRetiro, tipo, razon, fecha, empleadoID, estado)
            If valor Is Nothing Then Return 0
            Return CLng(valor)
        End Function

        ''' <summary>
        ''' Asienta una entrada de diario de dos líneas: el monto al débito de cuentaDebito y al
        ''' crédito de cuentaCredito, con la transacción como referencia.
        ''' </summary>
        Public Function spInsertarEntradaDeDiario(fecha As Date, cuentaDebito As String, cuentaCredito As String, monto As Decimal, moneda As String,
                                                  transaccionID As Long, concepto As String, empleadoID As Integer, anulacion As Boolean) As Integer
            Return ejecutar(
                "INSERT INTO spEntradasDeDiario (Fecha, CuentaContable, Debito, Credito, Moneda, Origen, Referencia, Concepto, EmpleadoID, Anulacion) " &
                "VALUES (@p0, @p1, @p3, 0, @p4, 'spTransacciones', @p5, @p6, @p7, @p8), " &
                "(@p0, @p2, 0, @p3, @p4, 'spTransacciones', @p5, @p6, @p7, @p8)",
                fecha, cuentaDebito, cuentaCredito, monto, moneda, CStr(transaccionID), concepto, empleadoID, anulacion)
        End Function

    End Class

    ''' <summary>Los montos congelados de una cuenta (frmFrizarCuenta).</summary>
    Partial Public Class spCuentasTableAdapter

        ''' <summary>Lo congelado y aún no liberado de la cuenta.</summary>
        Public Function spCuentaIDMontoCongelado(cuentaID As String) As Decimal
            Return CDec(escalar("SELECT coalesce(sum(Monto), 0) FROM spCuentasCongelados WHERE CuentaID = @p0 AND Estado = 1", cuentaID))
        End Function

        Public Function spCongelarMonto(cuentaID As String, monto As Decimal, razon As String, fecha As Date, empleadoID As Integer) As Integer
            Return ejecutar("INSERT INTO spCuentasCongelados (CuentaID, Monto, Razon, Fecha, EmpleadoID, Estado) VALUES (@p0, @p1, @p2, @p3, @p4, 1)",
                            cuentaID, monto, razon, fecha, empleadoID)
        End Function

        ''' <summary>Libera todo lo congelado de la cuenta (Estado 2) y anota quién y cuándo.</summary>
        Public Function spLiberarMontoCongelado(cuentaID As String, fecha As Date, empleadoID As Integer) As Integer
            Return ejecutar("UPDATE spCuentasCongelados SET Estado = 2, FechaLiberado = @p1, LiberadoPorEmpleadoID = @p2 WHERE CuentaID = @p0 AND Estado = 1",
                            cuentaID, fecha, empleadoID)
        End Function

    End Class

End Namespace
