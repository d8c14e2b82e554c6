Namespace Global.CoreDB

    ''' <summary>Los parámetros de la empresa: un valor por ParametroID.</summary>
    Public Class spParametrosTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Returns Nothing when no row has that ParametroID, because escalar gives Nothing for a
        ''' missing row or a NULL Valor and CStr keeps it as Nothing.
        ''' </summary>
        Public Function spParametroID(parametroID As Integer) As String
            Return CStr(escalar("SELECT Valor FROM spParametros WHERE ParametroID = @p0", parametroID))
        End Function

        ''' <summary>
        ''' count(*) always returns exactly one row, so a missing ParametroID gives 0 here rather
        ''' than Nothing.
        ''' </summary>
        Public Function spParametroIDCount(parametroID As Integer) As Integer
            Return CInt(escalar("SELECT count(*) FROM spParametros WHERE ParametroID = @p0", parametroID))
        End Function

        ''' <summary>
        ''' Returns the number of rows written, 1 when the insert succeeds.
        ''' </summary>
        Public Function Insert(parametroID As Integer, valor As String) As Integer
            Return ejecutar("INSERT INTO spParametros (ParametroID, Valor) VALUES (@p0, @p1)", parametroID, valor)
        End Function

        Public Function spActualizarParametro(valor As String, parametroID As Integer) As Integer
            Return ejecutar("UPDATE spParametros SET Valor = @p0 WHERE ParametroID = @p1", valor, parametroID)
        End Function

    End Class

    ''' <summary>Las filas de una tabla tipada que Update escribe: también las borradas.</summary>
    Friend Module filasTipadas

        ''' <summary>
        ''' Rows.CopyTo keeps rows in the Deleted state, which Select() would leave out, so
        ''' actualizar can still send their DELETE. An empty table gives a zero-length array,
        ''' because the upper bound is -1.
        ''' </summary>
        Friend Function filasDe(tabla As DataTable) As DataRow()
            Dim filas(tabla.Rows.Count - 1) As DataRow
            tabla.Rows.CopyTo(filas, 0)
            Return filas
        End Function

    End Module

End Namespace

Namespace Global.CoreDB.PresTentDSTableAdapters

    Public Class spInstalacionTableAdapter
        Inherits TableAdapterBase

        Public Function spInstalacion() As PresTentDS.spInstalacionDataTable
            ' Fill writes into a fresh table, so each call returns only what the database holds at
            ' that moment.
            Return llenar(New PresTentDS.spInstalacionDataTable, "SELECT * FROM spInstalacion")
        End Function

        Public Function Insert(instalacionID As String, pais As String, fecha As Date) As Integer
            Return ejecutar("INSERT INTO spInstalacion (InstalacionID, Pais, Fecha) VALUES (@p0, @p1, @p2)", instalacionID, pais, fecha)
        End Function

    End Class

    Public Class spUsuariosTableAdapter
        Inherits TableAdapterBase

        Public Function spUsuario(usuario As String) As PresTentDS.spUsuariosDataTable
            ' lower() on both sides makes the match case-insensitive, so "Ana" and "ANA" find the
            ' same rows. More than one row can come back if stored names differ only in case.
            Return llenar(New PresTentDS.spUsuariosDataTable, "SELECT * FROM spUsuarios WHERE lower(Usuario) = lower(@p0)", usuario)
        End Function

        ''' <summary>Los usuarios registrados con ese correo.</summary>
        Public Function spUsuariosCorreo(correo As String) As PresTentDS.spUsuariosDataTable
            Return llenar(New PresTentDS.spUsuariosDataTable, "SELECT * FROM spUsuarios WHERE lower(Correo) = lower(@p0)", correo)
        End Function

        Public Function Insert(usuario As String, clave As String, empleadoID As Integer, correo As String) As Integer
            Return ejecutar("INSERT INTO spUsuarios (Usuario, Clave, EmpleadoID, Correo) VALUES (@p0, @p1, @p2, @p3)", usuario, clave, empleadoID, correo)
        End Function

    End Class

    Public Class spVersionesTableAdapter
        Inherits TableAdapterBase

        Public Function spVersionesID(versionID As Integer) As PresTentDS.spVersionesDataTable
            Return llenar(New PresTentDS.spVersionesDataTable, "SELECT * FROM spVersiones WHERE VersionID = @p0", versionID)
        End Function

    End Class

    ''' <summary>Los contadores de la empresa (números de préstamo, cuenta, solicitud...).</summary>
    Public Class spIndicesTableAdapter
        Inherits TableAdapterBase

        ''' <summary>Avanza el contador en uno y devuelve el valor nuevo (1 la primera vez).</summary>
        Public Function spIndiceSiguiente(indiceID As Integer) As Long
            ' One upsert statement does the whole job. The first call for an IndiceID inserts 1;
            ' each later call adds one to the stored value. RETURNING gives the value after the
            ' change, so a stored 41 returns 42. In PostgreSQL, ON CONFLICT (IndiceID) needs a
            ' unique index or constraint on IndiceID.
            Return CLng(escalar("INSERT INTO spIndices (IndiceID, Valor) VALUES (@p0, 1) " &
                                "ON CONFLICT (IndiceID) DO UPDATE SET Valor = spIndices.Valor + 1 RETURNING Valor", indiceID))
        End Function

        ''' <summary>El último valor dado por el contador, sin avanzarlo (0 si no ha dado ninguno).</summary>
        Public Function spIndiceActual(indiceID As Integer) As Long
            ' max over zero rows is NULL, and coalesce turns that into 0. An unused counter
            ' therefore reads 0, and the next spIndiceSiguiente call returns 1.
            Return CLng(escalar("SELECT coalesce(max(Valor), 0) FROM spIndices WHERE IndiceID = @p0", indiceID))
        End Function

    End Class

End Namespace
