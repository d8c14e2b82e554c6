Namespace Global.CoreDB.prestamosDSTableAdapters

    Public Class spPrestamosTableAdapter
        Inherits TableAdapterBase

        Public Function spPrestamosCount() As Integer
            Return CInt(escalar("SELECT count(*) FROM spPrestamos"))
        End Function

        ''' <summary>Cuántos préstamos del cliente están en una de las cuatro etapas.</summary>
        Public Function spPrestamosCountClienteIDEtapas(clienteID As Integer, etapa1 As Short, etapa2 As Short, etapa3 As Short, etapa4 As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spPrestamos WHERE ClienteID = @p0 AND Etapa IN (@p1, @p2, @p3, @p4)",
                                clienteID, etapa1, etapa2, etapa3, etapa4))
        End Function

        ''' <summary>Cuántos préstamos garantiza el cliente que estén en una de las cuatro etapas.</summary>
        Public Function spPrestamosCountGaranteIDEtapas(garanteID As Integer, etapa1 As Short, etapa2 As Short, etapa3 As Short, etapa4 As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spPrestamos WHERE GaranteID = @p0 AND Etapa IN (@p1, @p2, @p3, @p4)",
                                garanteID, etapa1, etapa2, etapa3, etapa4))
        End Function

        Public Function spPrestamoID(prestamoID As String) As prestamosDS.spPrestamosDataTable
            Return llenar(New prestamosDS.spPrestamosDataTable, "SELECT * FROM spPrestamos WHERE PrestamoID = @p0", prestamoID)
        End Function

        Public Function spPrestamosClienteID(clienteID As Integer) As prestamosDS.spPrestamosDataTable
            Return llenar(New prestamosDS.spPrestamosDataTable, "SELECT * FROM spPrestamos WHERE ClienteID = @p0 ORDER BY Fecha, PrestamoID", clienteID)
        End Function

        ''' <summary>Los préstamos de una cartera (GrupoID) en una moneda.</summary>
        Public Function spPrestamosAgrupados(grupoID As Integer, moneda As String) As prestamosDS.spPrestamosDataTable
            Return llenar(New prestamosDS.spPrestamosDataTable,
                          "SELECT p.* FROM spPrestamos p JOIN spGruposPrestamos g ON g.PrestamoID = p.PrestamoID " &
                          "WHERE g.GrupoID = @p0 AND p.Moneda = @p1 ORDER BY p.PrestamoID", grupoID, moneda)
        End Function

        ''' <summary>Los préstamos cuyo código contiene el texto.</summary>
        Public Function spPrestamosBuscarID(texto As String) As prestamosDS.spPrestamosDataTable
            Return llenar(New prestamosDS.spPrestamosDataTable, "SELECT * FROM spPrestamos WHERE PrestamoID ILIKE '%' || @p0 || '%' ORDER BY PrestamoID", texto)
        End Function

        ''' <summary>Cambia el estado y la etapa del préstamo y anota cuándo se cambiaron.</summary>
        Public Function spUpdateEstadoEtapa(estado As Short, etapa As Short, estadoModificado As Date, prestamoID As String) As Integer
            Return ejecutar("UPDATE spPrestamos SET Estado = @p0, Etapa = @p1, EstadoModificado = @p2 WHERE PrestamoID = @p3", estado, etapa, estadoModificado, prestamoID)
        End Function

        ''' <summary>Pasa el préstamo a la firma legal (o agencia) que lo cobra y lo pone en esa etapa.</summary>
        Public Function spUpdateFirmaLegal(firmaLegalID As Integer, etapa As Short, estadoModificado As Date, prestamoID As String) As Integer
            Return ejecutar("UPDATE spPrestamos SET FirmaLegalID = @p0, Etapa = @p1, EstadoModificado = @p2 WHERE PrestamoID = @p3", firmaLegalID, etapa, estadoModificado, prestamoID)
        End Function

        Public Function spOficinaIDPrestamoID(prestamoID As String) As Integer
            Return CInt(escalar("SELECT OficinaID FROM spPrestamos WHERE PrestamoID = @p0", prestamoID))
        End Function

        Public Function spUpdatePorcentajeMoratorio(porcentajeMoratorio As Decimal, prestamoID As String) As Integer
            Return ejecutar("UPDATE spPrestamos SET PorcentajeMoratorio = @p0 WHERE PrestamoID = @p1", porcentajeMoratorio, prestamoID)
        End Function

        Public Function spUpdatePrestamoTipo(tipoDePrestamo As Short, prestamoID As String) As Integer
            Return ejecutar("UPDATE spPrestamos SET TipoDePrestamo = @p0 WHERE PrestamoID = @p1", tipoDePrestamo, prestamoID)
        End Function

        ''' <summary>
        ''' Escribe todas las columnas de la fila sobre el préstamo de su PrestamoID, sea cual sea el
        ''' estado de la fila (también una copia suelta hecha con ItemArray). Devuelve cuántos
        ''' préstamos cambió (0 si no existe).
        ''' </summary>
        Public Function UpdatePrestamo(row As prestamosDS.spPrestamosRow) As Integer
            Dim columnas As New List(Of String)
            Dim valores As New List(Of Object)
            For Each columna As DataColumn In row.Table.Columns
                If columna.ColumnName = "PrestamoID" Then Continue For
                columnas.Add(columna.ColumnName & " = @p" & valores.Count)
                valores.Add(row(columna))
            Next
            valores.Add(row.PrestamoID)
            Return ejecutar("UPDATE spPrestamos SET " & String.Join(", ", columnas) & " WHERE PrestamoID = @p" & (valores.Count - 1), valores.ToArray)
        End Function

        Public Function Update(row As prestamosDS.spPrestamosRow) As Integer
            Return actualizar("spPrestamos", New DataRow() {row})
        End Function

        Public Function Update(tabla As prestamosDS.spPrestamosDataTable) As Integer
            Return actualizar("spPrestamos", filasDe(tabla))
        End Function

    End Class

    Public Class spTiposDePrestamosTableAdapter
        Inherits TableAdapterBase

        Public Function spTiposDePrestamos() As prestamosDS.spTiposDePrestamosDataTable
            Return llenar(New prestamosDS.spTiposDePrestamosDataTable, "SELECT * FROM spTiposDePrestamos ORDER BY TipoDePrestamoID")
        End Function

        Public Function spTipoDePrestamoIDRow(tipoDePrestamoID As Short) As prestamosDS.spTiposDePrestamosDataTable
            Return llenar(New prestamosDS.spTiposDePrestamosDataTable, "SELECT * FROM spTiposDePrestamos WHERE TipoDePrestamoID = @p0", tipoDePrestamoID)
        End Function

        ''' <summary>El tipo de préstamo por su nombre.</summary>
        Public Function spTipoDePrestamoRow(tipoDePrestamo As String) As prestamosDS.spTiposDePrestamosDataTable
            Return llenar(New prestamosDS.spTiposDePrestamosDataTable, "SELECT * FROM spTiposDePrestamos WHERE TipoDePrestamo = @p0 ORDER BY TipoDePrestamoID", tipoDePrestamo)
        End Function

        Public Function Update(row As prestamosDS.spTiposDePrestamosRow) As Integer
            Return actualizar("spTiposDePrestamos", New DataRow() {row})
        End Function

        Public Function Update(tabla As prestamosDS.spTiposDePrestamosDataTable) As Integer
            Return actualizar("spTiposDePrestamos", filasDe(tabla))
        End Function

    End Class

    Public Class spSolicitudesTableAdapter
        Inherits TableAdapterBase

        Public Function spSolicitudID(solicitudID As Integer) As prestamosDS.spSolicitudesDataTable
            Return llenar(New prestamosDS.spSolicitudesDataTable, "SELECT * FROM spSolicitudes WHERE SolicitudID = @p0", solicitudID)
        End Function

        ''' <summary>Cambia el estatus de la solicitud y anota la fecha en que se procesó.</summary>
        Public Function spSolicitudUpdateStatus(estatus As Short, fechaProcesada As Date, solicitudID As Integer) As Integer
            Return ejecutar("UPDATE spSolicitudes SET Estatus = @p0, FechaProcesada = @p1 WHERE SolicitudID = @p2", estatus, fechaProcesada, solicitudID)
        End Function

        Public Function Update(row As prestamosDS.spSolicitudesRow) As Integer
            Return actualizar("spSolicitudes", New DataRow() {row})
        End Function

    End Class

    Public Class spGarantiasTableAdapter
        Inherits TableAdapterBase

        Public Function spGarantiasClienteID(clienteID As Integer) As prestamosDS.spGarantiasDataTable
            Return llenar(New prestamosDS.spGarantiasDataTable, "SELECT * FROM spGarantias WHERE ClienteID = @p0 ORDER BY GarantiaID", clienteID)
        End Function

        Public Function spGarantiaUpdateEstado(estado As Short, garantiaID As Long) As Integer
            Return ejecutar("UPDATE spGarantias SET Estado = @p0 WHERE GarantiaID = @p1", estado, garantiaID)
        End Function

        Public Function Update(row As prestamosDS.spGarantiasRow) As Integer
            Return actualizar("spGarantias", New DataRow() {row})
        End Function

        Public Function Update(tabla As prestamosDS.spGarantiasDataTable) As Integer
            Return actualizar("spGarantias", filasDe(tabla))
        End Function

    End Class

    Public Class spGarantiasTipoTableAdapter
        Inherits TableAdapterBase

        Public Function spGarantiaTipoID(garantiaTipoID As Integer) As prestamosDS.spGarantiasTipoDataTable
            Return llenar(New prestamosDS.spGarantiasTipoDataTable, "SELECT * FROM spGarantiasTipo WHERE GarantiaTipoID = @p0", garantiaTipoID)
        End Function

        Public Function spGarantiasTipos() As prestamosDS.spGarantiasTipoDataTable
            Return llenar(New prestamosDS.spGarantiasTipoDataTable, "SELECT * FROM spGarantiasTipo ORDER BY GarantiaTipoID")
        End Function

    End Class

    ''' <summary>Las carteras (grupos o rutas) de préstamos.</summary>
    Public Class spGruposTableAdapter
        Inherits TableAdapterBase

        ''' <summary>Las carteras de ese tipo del empleado, por nombre.</summary>
        Public Function spGruposEmpleadoIDTipo(empleadoID As Integer, tipo As Short) As prestamosDS.spGruposDataTable
            Return llenar(New prestamosDS.spGruposDataTable, "SELECT * FROM spGrupos WHERE EmpleadoID = @p0 AND Tipo = @p1 ORDER BY Grupo, GrupoID", empleadoID, tipo)
        End Function

        ''' <summary>Crea la cartera y devuelve su GrupoID.</summary>
        Public Function InsertGrupo(grupo As String, empleadoID As Integer, tipo As Short) As Integer
            Return CInt(escalar("INSERT INTO spGrupos (Grupo, EmpleadoID, Tipo) VALUES (@p0, @p1, @p2) RETURNING GrupoID", grupo, empleadoID, tipo))
        End Function

        ''' <summary>Borra la cartera si es del empleado (sus préstamos se retiran con spGruposPrestamosTA.DeleteGrupo).</summary>
        Public Function DeleteGrupo(grupoID As Integer, empleadoID As Integer) As Integer
            Return ejecutar("DELETE FROM spGrupos WHERE GrupoID = @p0 AND EmpleadoID = @p1", grupoID, empleadoID)
        End Function

        Public Function spGruposEmpleadoID(empleadoID As Integer) As prestamosDS.spGruposDataTable
            Return llenar(New prestamosDS.spGruposDataTable, "SELECT * FROM spGrupos WHERE EmpleadoID = @p0 ORDER BY Grupo", empleadoID)
        End Function

        Public Function Update(row As prestamosDS.spGruposRow) As Integer
            Return actualizar("spGrupos", New DataRow() {row})
        End Function

        Public Function Update(tabla As prestamosDS.spGruposDataTable) As Integer
            Return actualizar("spGrupos", filasDe(tabla))
        End Function

    End Class

    ''' <summary>Los préstamos de cada cartera.</summary>
    Public Class spGruposPrestamosTableAdapter
        Inherits TableAdapterBase

        Public Function Insert(grupoID As Integer, prestamoID As String) As Integer
            Return ejecutar("INSERT INTO spGruposPrestamos (GrupoID, PrestamoID) VALUES (@p0, @p1) ON CONFLICT DO NOTHING", grupoID, prestamoID)
        End Function

        Public Function Delete(grupoID As Integer, prestamoID As String) As Integer
            Return ejecutar("DELETE FROM spGruposPrestamos WHERE GrupoID = @p0 AND PrestamoID = @p1", grupoID, prestamoID)
        End Function

        ''' <summary>Retira el préstamo de la cartera si la cartera es del empleado.</summary>
        Public Function DeleteDeEmpleado(empleadoID As Integer, grupoID As Integer, prestamoID As String) As Integer
            Return ejecutar("DELETE FROM spGruposPrestamos WHERE GrupoID = @p1 AND PrestamoID = @p2 " &
                            "AND GrupoID IN (SELECT GrupoID FROM spGrupos WHERE EmpleadoID = @p0)", empleadoID, grupoID, prestamoID)
        End Function

        ''' <summary>Retira el préstamo de todas las carteras del empleado.</summary>
        Public Function DeleteDeCarteras(empleadoID As Integer, prestamoID As String) As Integer
            Return ejecutar("DELETE FROM spGruposPrestamos WHERE PrestamoID = @p1 " &
                            "AND GrupoID IN (SELECT GrupoID FROM spGrupos WHERE EmpleadoID = @p0)", empleadoID, prestamoID)
        End Function

        ''' <summary>Retira todos los préstamos de la cartera.</summary>
        Public Function DeleteGrupo(grupoID As Integer) As Integer
            Return ejecutar("DELETE FROM spGruposPrestamos WHERE GrupoID = @p0", grupoID)
        End Function

        Public Function spGruposPrestamosGrupoID(grupoID As Integer) As prestamosDS.spGruposPrestamosDataTable
            Return llenar(New prestamosDS.spGruposPrestamosDataTable, "SELECT * FROM spGruposPrestamos WHERE GrupoID = @p0 ORDER BY PrestamoID", grupoID)
        End Function

    End Class

    Public Class spImpuestoPrestamosTableAdapter
        Inherits TableAdapterBase

        ''' <summary>El impuesto del préstamo (a lo sumo una fila).</summary>
        Public Function spImpuestoPID(prestamoID As String) As prestamosDS.spImpuestoPrestamosDataTable
            Return llenar(New prestamosDS.spImpuestoPrestamosDataTable, "SELECT * FROM spImpuestoPrestamos WHERE PrestamoID = @p0", prestamoID)
        End Function

        Public Function Update(row As prestamosDS.spImpuestoPrestamosRow) As Integer
            Return actualizar("spImpuestoPrestamos", New DataRow() {row})
        End Function

    End Class

    ''' <summary>Las cuotas de los préstamos (los demás cargos están en cobrosDS y segurosDS).</summary>
    Public Class spCuotasTableAdapter
        Inherits TableAdapterBase

        Public Function spCuotasPrestamoID(prestamoID As String) As prestamosDS.spCuotasDataTable
            Return llenar(New prestamosDS.spCuotasDataTable, "SELECT * FROM spCuotas WHERE PrestamoID = @p0 ORDER BY Numero, CuotaID", prestamoID)
        End Function

        ''' <summary>El vencimiento de la cuota número numero del préstamo (Date.MinValue si no existe).</summary>
        Public Function spCuotaFecha(prestamoID As String, numero As Integer) As Date
            Return CDate(escalar("SELECT Fecha FROM spCuotas WHERE PrestamoID = @p0 AND Numero = @p1 ORDER BY Estado IN (5, 8), CuotaID LIMIT 1", prestamoID, numero))
        End Function

        Public Function Update(row As prestamosDS.spCuotasRow) As Integer
            Return actualizar("spCuotas", New DataRow() {row})
        End Function

        Public Function Update(tabla As prestamosDS.spCuotasDataTable) As Integer
            Return actualizar("spCuotas", filasDe(tabla))
        End Function

    End Class

    ''' <summary>Todos los cargos de un préstamo, cada cuota antes que los cargos que se le suman.</summary>
    Public Class spPagosViewTableAdapter
        Inherits TableAdapterBase

        ''' <summary>Los cargos del préstamo salvo los que están en uno de los dos estados dados.</summary>
        Public Function spPagosViewPrestamoIDNotEstados(prestamoID As String, estado1 As Short, estado2 As Short) As prestamosDS.spPagosViewDataTable
            Return llenar(New prestamosDS.spPagosViewDataTable,
                          "SELECT * FROM spPagosView WHERE PrestamoID = @p0 AND Estado NOT IN (@p1, @p2) ORDER BY Orden, Numero, PagoID",
                          prestamoID, estado1, estado2)
        End Function

    End Class

    ''' <summary>Los cargos de un préstamo para la lista de cuotas, en la forma de spPagosView.</summary>
    Public Class spCuotasListViewTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Todos los cargos del préstamo; los de TipoDeCuota primerTipo van primero, y después
        ''' cada cuota antes que los cargos que se le suman.
        ''' </summary>
        Public Function spCuotasPrestamoIDListView(prestamoID As String, primerTipo As Short) As prestamosDS.spPagosViewDataTable
            Return llenar(New prestamosDS.spPagosViewDataTable,
                          "SELECT * FROM spPagosView WHERE PrestamoID = @p0 ORDER BY (TipoDeCuota <> @p1), Orden, Numero, PagoID",
                          prestamoID, primerTipo)
        End Function

    End Class

End Namespace
