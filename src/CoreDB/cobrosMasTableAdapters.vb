Namespace Global.CoreDB.cobrosDSTableAdapters

    ''' <summary>Escritura de las formas de cobro o de desembolso (CoreBase.frmTipoDeCobros).</summary>
    Partial Public Class spTipoDeCobrosTableAdapter

        ''' <summary>
        ''' Writes one spTipoDeCobros row through the same actualizar call that the other adapters
        ''' use.
        ''' </summary>
        Public Function Update(row As cobrosDS.spTipoDeCobrosRow) As Integer
            Return actualizar("spTipoDeCobros", New DataRow() {row})
        End Function

        ''' <summary>
        ''' Writes every row of the table in one call, using filasDe like the other adapters do.
        ''' </summary>
        Public Function Update(tabla As cobrosDS.spTipoDeCobrosDataTable) As Integer
            Return actualizar("spTipoDeCobros", filasDe(tabla))
        End Function

    End Class

End Namespace
