Namespace Global.CoreDB.PresTentDSTableAdapters

    ''' <summary>Borrar un usuario (menú Usuario, Borrar Usuario).</summary>
    Partial Public Class spUsuariosTableAdapter

        ''' <summary>Borra el usuario (sin distinguir mayúsculas); devuelve las filas borradas.</summary>
        Public Function Delete(usuario As String) As Integer
            Return ejecutar("DELETE FROM spUsuarios WHERE lower(Usuario) = lower(@p0)", usuario)
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.cobrosDSTableAdapters

    ''' <summary>Agregar un tipo de costo (menú Empresa, Tipo De Cargos).</summary>
    Partial Public Class spTipoDeCostosTableAdapter

        ''' <summary>Agrega el tipo de costo con el número siguiente; devuelve su TipoDeCostoID.</summary>
        Public Function Insert(tipoDeCosto As String) As Short
            Return CShort(escalar("INSERT INTO spTipoDeCostos (TipoDeCostoID, TipoDeCosto) " &
                                  "SELECT coalesce(max(TipoDeCostoID), 0) + 1, @p0 FROM spTipoDeCostos RETURNING TipoDeCostoID", tipoDeCosto))
        End Function

    End Class

End Namespace
