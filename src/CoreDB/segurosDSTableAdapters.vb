Namespace Global.CoreDB.segurosDSTableAdapters

    ''' <summary>El seguro de cada préstamo.</summary>
    Public Class spSegurosTableAdapter
        Inherits TableAdapterBase

        Public Function spSegurosPrestamoIDCount(prestamoID As String) As Integer
            Return CInt(escalar("SELECT count(*) FROM spSeguros WHERE PrestamoID = @p0", prestamoID))
        End Function

        Public Function spSegurosPrestamoID(prestamoID As String) As segurosDS.spSegurosDataTable
            ' The rows come back in SeguroID order, in a table created fresh for this call.
            Return llenar(New segurosDS.spSegurosDataTable, "SELECT * FROM spSeguros WHERE PrestamoID = @p0 ORDER BY SeguroID", prestamoID)
        End Function

        Public Function Update(row As segurosDS.spSegurosRow) As Integer
            ' A single row is wrapped in a one-element DataRow array, so both overloads go through
            ' the same actualizar call for spSeguros.
            Return actualizar("spSeguros", New DataRow() {row})
        End Function

        Public Function Update(tabla As segurosDS.spSegurosDataTable) As Integer
            Return actualizar("spSeguros", filasDe(tabla))
        End Function

    End Class

    ''' <summary>Las cuotas de seguro cargadas a los préstamos.</summary>
    Public Class spSegurosPagosTableAdapter
        Inherits TableAdapterBase

        Public Function spSegurosPagosPrestamoIDEstadoCount(prestamoID As String, estado As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spSegurosPagos WHERE PrestamoID = @p0 AND Estado = @p1", prestamoID, estado))
        End Function

        Public Function spSegurosPagosPrestamoID(prestamoID As String) As segurosDS.spSegurosPagosDataTable
            ' Ordered by Numero, with SeguroPagoID breaking ties between installments that share a
            ' number.
            Return llenar(New segurosDS.spSegurosPagosDataTable, "SELECT * FROM spSegurosPagos WHERE PrestamoID = @p0 ORDER BY Numero, SeguroPagoID", prestamoID)
        End Function

        Public Function Update(row As segurosDS.spSegurosPagosRow) As Integer
            Return actualizar("spSegurosPagos", New DataRow() {row})
        End Function

        Public Function Update(tabla As segurosDS.spSegurosPagosDataTable) As Integer
            Return actualizar("spSegurosPagos", filasDe(tabla))
        End Function

    End Class

End Namespace
