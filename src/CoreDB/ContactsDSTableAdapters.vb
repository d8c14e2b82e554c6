Namespace Global.CoreDB.ContactsDSTableAdapters

    ''' <summary>Direcciones de una entidad; Estado dice cuál es (residencia, laboral...).</summary>
    Public Class spDireccionesTableAdapter
        Inherits TableAdapterBase

        Public Function spDireccionCountEntidadIDEstado(entidadID As Long, entidad As Short, estado As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spDirecciones WHERE EntidadID = @p0 AND Entidad = @p1 AND Estado = @p2", entidadID, entidad, estado))
        End Function

        ''' <summary>
        ''' Uses the same filter as the count above but returns the rows themselves. Sorting by
        ''' DireccionID keeps repeated loads in the same order.
        ''' </summary>
        Public Function spDireccionesEntidadIDEstado(entidadID As Long, entidad As Short, estado As Short) As ContactsDS.spDireccionesDataTable
            Return llenar(New ContactsDS.spDireccionesDataTable, "SELECT * FROM spDirecciones WHERE EntidadID = @p0 AND Entidad = @p1 AND Estado = @p2 ORDER BY DireccionID", entidadID, entidad, estado)
        End Function

        ''' <summary>
        ''' Drops the Estado filter, so every address of the entity comes back whatever its kind.
        ''' </summary>
        Public Function spDireccionesEntidadID(entidadID As Long, entidad As Short) As ContactsDS.spDireccionesDataTable
            Return llenar(New ContactsDS.spDireccionesDataTable, "SELECT * FROM spDirecciones WHERE EntidadID = @p0 AND Entidad = @p1 ORDER BY DireccionID", entidadID, entidad)
        End Function

        ''' <summary>
        ''' Wraps the single row in a one-element array so it goes through the same actualizar call
        ''' as the table overload below. The Integer returned is whatever actualizar reports.
        ''' </summary>
        Public Function Update(row As ContactsDS.spDireccionesRow) As Integer
            Return actualizar("spDirecciones", New DataRow() {row})
        End Function

        ''' <summary>
        ''' Saves a whole table at once by passing the rows that filasDe takes from it to actualizar
        ''' under the spDirecciones table name.
        ''' </summary>
        Public Function Update(tabla As ContactsDS.spDireccionesDataTable) As Integer
            Return actualizar("spDirecciones", filasDe(tabla))
        End Function

    End Class

    Public Class spTelefoniaTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Returns the phones of one entity, matched on both EntidadID and Entidad and ordered by
        ''' TelefonoID.
        ''' </summary>
        Public Function spTelefoniaEntidadID(entidadID As Long, entidad As Short) As ContactsDS.spTelefoniaDataTable
            Return llenar(New ContactsDS.spTelefoniaDataTable, "SELECT * FROM spTelefonia WHERE EntidadID = @p0 AND Entidad = @p1 ORDER BY TelefonoID", entidadID, entidad)
        End Function

        Public Function Update(row As ContactsDS.spTelefoniaRow) As Integer
            Return actualizar("spTelefonia", New DataRow() {row})
        End Function

    End Class

    Public Class spEmailTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Uses the same two-part entity filter as the phone query, ordered by EmailID.
        ''' </summary>
        Public Function spEmailEntidadID(entidadID As Long, entidad As Short) As ContactsDS.spEmailDataTable
            Return llenar(New ContactsDS.spEmailDataTable, "SELECT * FROM spEmail WHERE EntidadID = @p0 AND Entidad = @p1 ORDER BY EmailID", entidadID, entidad)
        End Function

        Public Function Update(row As ContactsDS.spEmailRow) As Integer
            Return actualizar("spEmail", New DataRow() {row})
        End Function

    End Class

    Public Class spEmpleoTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Unlike the other adapters here, this filters by EntidadID alone, with no Entidad
        ''' argument. Rows that share an EntidadID under different Entidad values therefore all come
        ''' back together.
        ''' </summary>
        Public Function spEmpleoEntidadID(entidadID As Long) As ContactsDS.spEmpleoDataTable
            Return llenar(New ContactsDS.spEmpleoDataTable, "SELECT * FROM spEmpleo WHERE EntidadID = @p0 ORDER BY EmpleoID", entidadID)
        End Function

        Public Function Update(row As ContactsDS.spEmpleoRow) As Integer
            Return actualizar("spEmpleo", New DataRow() {row})
        End Function

    End Class

    Public Class spReferenciasTableAdapter
        Inherits TableAdapterBase

        Public Function spReferenciasEntidadID(entidadID As Long, entidad As Short) As ContactsDS.spReferenciasDataTable
            Return llenar(New ContactsDS.spReferenciasDataTable, "SELECT * FROM spReferencias WHERE EntidadID = @p0 AND Entidad = @p1 ORDER BY ReferenciaID", entidadID, entidad)
        End Function

        Public Function Update(row As ContactsDS.spReferenciasRow) As Integer
            Return actualizar("spReferencias", New DataRow() {row})
        End Function

    End Class

End Namespace
