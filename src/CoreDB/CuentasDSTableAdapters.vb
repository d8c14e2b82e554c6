Namespace Global.CoreDB.CuentasDSTableAdapters

    ''' <summary>Las cuentas de ahorro, certificados y aportes.</summary>
    Public Class spCuentasTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Returns the whole account table. Like every read here, it hands llenar a fresh typed
        ''' table and the query text, and gets the filled table back.
        ''' </summary>
        Public Function spCuentas() As CuentasDS.spCuentasDataTable
            Return llenar(New CuentasDS.spCuentasDataTable, "SELECT * FROM spCuentas ORDER BY CuentaID")
        End Function

        Public Function spCuentaID(cuentaID As String) As CuentasDS.spCuentasDataTable
            ' The values after the query are bound in order to @p0, @p1, and so on. The ID is
            ' never spliced into the SQL text.
            Return llenar(New CuentasDS.spCuentasDataTable, "SELECT * FROM spCuentas WHERE CuentaID = @p0", cuentaID)
        End Function

        Public Function spCuentaIDCount(cuentaID As String) As Integer
            ' The match count is converted with CInt. A result of 0 means no account has that ID,
            ' so callers can test whether an ID exists without loading rows.
            Return CInt(escalar("SELECT count(*) FROM spCuentas WHERE CuentaID = @p0", cuentaID))
        End Function

        ''' <summary>Las cuentas cuyo titular es el cliente.</summary>
        Public Function spCuentasTituladoID(clienteID As Integer) As CuentasDS.spCuentasDataTable
            ' The match is on the ClienteID column, in the same CuentaID order as the full
            ' listing.
            Return llenar(New CuentasDS.spCuentasDataTable, "SELECT * FROM spCuentas WHERE ClienteID = @p0 ORDER BY CuentaID", clienteID)
        End Function

        Public Function spCuentasEstado(estado As Short) As CuentasDS.spCuentasDataTable
            ' Estado is passed as a Short, the same type every Estado filter in these adapters
            ' uses.
            Return llenar(New CuentasDS.spCuentasDataTable, "SELECT * FROM spCuentas WHERE Estado = @p0 ORDER BY CuentaID", estado)
        End Function

        ''' <summary>Las cuentas cuyo plazo vence entre las dos fechas (ambas incluidas).</summary>
        Public Function spCuentasEnFechasPlazos(desde As Date, hasta As Date) As CuentasDS.spCuentasDataTable
            ' BETWEEN includes both ends. If desde is later than hasta, no row matches. Ordering
            ' by FechaPlazo and then CuentaID keeps accounts that share a due date in a fixed
            ' order.
            Return llenar(New CuentasDS.spCuentasDataTable, "SELECT * FROM spCuentas WHERE FechaPlazo BETWEEN @p0 AND @p1 ORDER BY FechaPlazo, CuentaID", desde, hasta)
        End Function

        Public Function Update(row As CuentasDS.spCuentasRow) As Integer
            ' The single row is wrapped in a one-element array, so both overloads reach actualizar
            ' with the same table name. The Integer that actualizar returns is passed back
            ' unchanged.
            Return actualizar("spCuentas", New DataRow() {row})
        End Function

        Public Function Update(tabla As CuentasDS.spCuentasDataTable) As Integer
            ' filasDe supplies the table's rows to the same actualizar path as the single-row
            ' overload.
            Return actualizar("spCuentas", filasDe(tabla))
        End Function

    End Class

    ''' <summary>Los movimientos de las cuentas; Numero los ordena dentro de cada cuenta.</summary>
    Public Class spTransaccionesTableAdapter
        Inherits TableAdapterBase

        ''' <summary>Las últimas top transacciones de la cuenta en ese estado, la más reciente primero.</summary>
        Public Function spTopXTransaccionesCuentaID(top As Integer, cuentaID As String, estado As Short) As CuentasDS.spTransaccionesDataTable
            ' top is the first value, so it binds to @p0 even though LIMIT comes last in the text.
            ' Argument order decides the names. TransaccionID DESC breaks ties when two rows share
            ' a Numero.
            Return llenar(New CuentasDS.spTransaccionesDataTable,
                          "SELECT * FROM spTransacciones WHERE CuentaID = @p1 AND Estado = @p2 ORDER BY Numero DESC, TransaccionID DESC LIMIT @p0",
                          top, cuentaID, estado)
        End Function

        ''' <summary>Las top transacciones de la cuenta con Numero hasta numero, la más reciente primero.</summary>
        Public Function spTopXTransaccionesPrevias(top As Integer, cuentaID As String, numero As Long, estado As Short) As CuentasDS.spTransaccionesDataTable
            ' Numero <= @p2 keeps the given number itself. For example, numero 25 with top 5
            ' returns the five highest Numero values at or below 25 among rows in that estado.
            Return llenar(New CuentasDS.spTransaccionesDataTable,
                          "SELECT * FROM spTransacciones WHERE CuentaID = @p1 AND Numero <= @p2 AND Estado = @p3 " &
                          "ORDER BY Numero DESC, TransaccionID DESC LIMIT @p0", top, cuentaID, numero, estado)
        End Function

        ''' <summary>El saldo de la cuenta: depósitos menos retiros en ese estado.</summary>
        Public Function spCuentaIDBalance(cuentaID As String, estado As Short) As Decimal
            ' Withdrawals are negated before summing. Deposits of 500 and 200 with a 150
            ' withdrawal give 550. coalesce turns an empty sum into 0, so CDec never sees a
            ' database null.
            Return CDec(escalar("SELECT coalesce(sum(CASE WHEN EsRetiro THEN -Monto ELSE Monto END), 0) FROM spTransacciones " &
                                "WHERE CuentaID = @p0 AND Estado = @p1", cuentaID, estado))
        End Function

        Public Function Update(row As CuentasDS.spTransaccionesRow) As Integer
            ' Saves one transaction row through the same actualizar call as the table overload.
            Return actualizar("spTransacciones", New DataRow() {row})
        End Function

        Public Function Update(tabla As CuentasDS.spTransaccionesDataTable) As Integer
            ' Saves all rows of the table in one actualizar call on spTransacciones.
            Return actualizar("spTransacciones", filasDe(tabla))
        End Function

    End Class

    Public Class spCuentasCertificadoDepositosTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Certificate deposits are looked up by their CertificadoDeDepositosCuentaID column, not
        ''' by a CuentaID column.
        ''' </summary>
        Public Function spCertificadoDeDepositosCuentaID(cuentaID As String) As CuentasDS.spCuentasCertificadoDepositosDataTable
            Return llenar(New CuentasDS.spCuentasCertificadoDepositosDataTable,
                          "SELECT * FROM spCuentasCertificadoDepositos WHERE CertificadoDeDepositosCuentaID = @p0", cuentaID)
        End Function

        Public Function Update(row As CuentasDS.spCuentasCertificadoDepositosRow) As Integer
            ' Saves one row of spCuentasCertificadoDepositos through actualizar.
            Return actualizar("spCuentasCertificadoDepositos", New DataRow() {row})
        End Function

    End Class

    Public Class spLibretasTableAdapter
        Inherits TableAdapterBase

        Public Function spLibretasCuentaIDEstado(cuentaID As String, estado As Short) As CuentasDS.spLibretasDataTable
            ' Sorting by LibretaID DESC puts the highest ID for that account and estado first.
            Return llenar(New CuentasDS.spLibretasDataTable, "SELECT * FROM spLibretas WHERE CuentaID = @p0 AND Estado = @p1 ORDER BY LibretaID DESC", cuentaID, estado)
        End Function

        Public Function Update(row As CuentasDS.spLibretasRow) As Integer
            ' Saves one row of spLibretas through actualizar.
            Return actualizar("spLibretas", New DataRow() {row})
        End Function

    End Class

    Public Class spTransRelacionesTableAdapter
        Inherits TableAdapterBase

        Public Function spTransRelacionID(transRelacionID As Integer) As CuentasDS.spTransRelacionesDataTable
            ' Returns the rows whose TransRelacionID equals the given value. This adapter only
            ' reads; it has no Update.
            Return llenar(New CuentasDS.spTransRelacionesDataTable, "SELECT * FROM spTransRelaciones WHERE TransRelacionID = @p0", transRelacionID)
        End Function

        Public Function spTransRelaciones() As CuentasDS.spTransRelacionesDataTable
            ' Returns every relation, ordered by TransRelacionID.
            Return llenar(New CuentasDS.spTransRelacionesDataTable, "SELECT * FROM spTransRelaciones ORDER BY TransRelacionID")
        End Function

    End Class

End Namespace
