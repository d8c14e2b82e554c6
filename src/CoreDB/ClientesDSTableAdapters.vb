Namespace Global.CoreDB.ClientesDSTableAdapters

    Public Class spClientesTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' In PostgreSQL, count(*) returns a bigint, and CInt narrows it to Integer.
        ''' </summary>
        Public Function spClientesCount() As Integer
            Return CInt(escalar("SELECT count(*) FROM spClientes"))
        End Function

        ''' <summary>
        ''' Returns 0 when no client has that ID, which lets callers test existence without loading
        ''' the row.
        ''' </summary>
        Public Function spClienteIDCount(clienteID As Integer) As Integer
            Return CInt(escalar("SELECT count(*) FROM spClientes WHERE ClienteID = @p0", clienteID))
        End Function

        ''' <summary>
        ''' Returns a new table that is empty when no client matches; nothing is added to an
        ''' existing DataSet.
        ''' </summary>
        Public Function spClienteID(clienteID As Integer) As ClientesDS.spClientesDataTable
            Return llenar(New ClientesDS.spClientesDataTable, "SELECT * FROM spClientes WHERE ClienteID = @p0", clienteID)
        End Function

        ''' <summary>Nombres y apellidos del cliente, o Nothing si no existe.</summary>
        Public Function spClienteRetrieveNombre(clienteID As Integer) As String
            ' trim removes the joining space when one part is empty: Nombres "A B" with Apellidos
            ' "" becomes "A B " and then "A B". In PostgreSQL, || with a NULL operand yields NULL.
            Return CStr(escalar("SELECT trim(Nombres || ' ' || Apellidos) FROM spClientes WHERE ClienteID = @p0", clienteID))
        End Function

        ''' <summary>Nombres y apellidos del cliente (deudor) del préstamo.</summary>
        Public Function spClienteNombreCompletoPrestamoID(prestamoID As String) As String
            ' The JOIN follows the loan's ClienteID to the client, so an unknown loan or a missing
            ' client yields no row.
            Return CStr(escalar("SELECT trim(c.Nombres || ' ' || c.Apellidos) FROM spClientes c " &
                                "JOIN spPrestamos p ON p.ClienteID = c.ClienteID WHERE p.PrestamoID = @p0", prestamoID))
        End Function

        ''' <summary>Los clientes cuyos nombres contienen el texto (sin distinguir mayúsculas).</summary>
        Public Function spClientesBuscarNombres(texto As String) As ClientesDS.spClientesDataTable
            ' Building '%' || @p0 || '%' in SQL keeps texto a parameter. Any % or _ inside texto
            ' still acts as a wildcard, and an empty texto matches every non-NULL Nombres.
            ' ClienteID ends the ORDER BY so that equal names come back in a fixed order.
            Return llenar(New ClientesDS.spClientesDataTable, "SELECT * FROM spClientes WHERE Nombres ILIKE '%' || @p0 || '%' ORDER BY Nombres, Apellidos, ClienteID", texto)
        End Function

        ''' <summary>Los clientes cuyos apellidos contienen el texto.</summary>
        Public Function spClientesBuscarApellidos(texto As String) As ClientesDS.spClientesDataTable
            Return llenar(New ClientesDS.spClientesDataTable, "SELECT * FROM spClientes WHERE Apellidos ILIKE '%' || @p0 || '%' ORDER BY Apellidos, Nombres, ClienteID", texto)
        End Function

        ''' <summary>Los clientes cuyo nombre completo (nombres y apellidos) contiene el texto.</summary>
        Public Function spClientesBuscarNombreCompleto(texto As String) As ClientesDS.spClientesDataTable
            ' Joining the two fields with one space lets a text that spans the end of Nombres and
            ' the start of Apellidos match. A NULL in either field makes the whole value NULL,
            ' which excludes that row.
            Return llenar(New ClientesDS.spClientesDataTable, "SELECT * FROM spClientes WHERE (Nombres || ' ' || Apellidos) ILIKE '%' || @p0 || '%' ORDER BY Nombres, Apellidos, ClienteID", texto)
        End Function

        ''' <summary>Los clientes cuyo apodo contiene el texto.</summary>
        Public Function spClientesBuscarApodo(texto As String) As ClientesDS.spClientesDataTable
            Return llenar(New ClientesDS.spClientesDataTable, "SELECT * FROM spClientes WHERE Apodo ILIKE '%' || @p0 || '%' ORDER BY Nombres, Apellidos, ClienteID", texto)
        End Function

        ''' <summary>Los clientes nacidos ese día.</summary>
        Public Function spClientesFechaDeNacimiento(fecha As Date) As ClientesDS.spClientesDataTable
            ' Both sides are cast to date, so times of day are ignored; a birth stored at 10:30
            ' matches a fecha of 23:00 on the same day.
            Return llenar(New ClientesDS.spClientesDataTable, "SELECT * FROM spClientes WHERE FechaDeNacimiento::date = @p0::date ORDER BY Nombres, Apellidos, ClienteID", fecha)
        End Function

        ''' <summary>Los clientes que tienen una identificación de ese tipo con ese número (sin guiones ni espacios).</summary>
        Public Function spClientesIDCard(numero As String, tipoDeID As Short, entidad As Short) As ClientesDS.spClientesDataTable
            ' The placeholders follow the argument order (@p0 numero, @p1 tipoDeID, @p2 entidad),
            ' not their order in the SQL. regexp_replace with 'g' removes every character outside
            ' 0-9, A-Z and a-z, so "001-234 5" compares as "0012345". IN returns each client once,
            ' even when several of their cards match.
            Return llenar(New ClientesDS.spClientesDataTable,
                          "SELECT * FROM spClientes WHERE ClienteID IN (SELECT EntidadID FROM spIDCards WHERE Entidad = @p2 AND TipoDeID = @p1 " &
                          "AND regexp_replace(Numero, '[^0-9A-Za-z]', '', 'g') = regexp_replace(@p0, '[^0-9A-Za-z]', '', 'g')) ORDER BY Nombres, Apellidos, ClienteID",
                          numero, tipoDeID, entidad)
        End Function

        Public Function Update(row As ClientesDS.spClientesRow) As Integer
            ' Wrapping the single row in an array lets both Update overloads share actualizar, and
            ' its result is returned unchanged.
            Return actualizar("spClientes", New DataRow() {row})
        End Function

        Public Function Update(tabla As ClientesDS.spClientesDataTable) As Integer
            Return actualizar("spClientes", filasDe(tabla))
        End Function

    End Class

    ''' <summary>Documentos de identidad de una entidad (cliente, empleado, ...).</summary>
    Public Class spIDCardsTableAdapter
        Inherits TableAdapterBase

        ''' <summary>Estado de la identificación principal (estadosDeIDCard.Principal).</summary>
        Private Const estadoPrincipal As Short = 1

        ''' <summary>
        ''' El número de la identificación principal de la entidad, del tipo de documento dado
        ''' (0 = cédula), o Nothing si no tiene.
        ''' </summary>
        Public Function spIDCardPrimaria(entidadID As Long, entidad As Short, tipoDeID As Short) As String
            ' When several principal cards of that type exist, ORDER BY IDCardID LIMIT 1 picks the
            ' one with the lowest IDCardID.
            Return CStr(escalar("SELECT Numero FROM spIDCards WHERE EntidadID = @p0 AND Entidad = @p1 AND TipoDeID = @p2 AND Estado = @p3 " &
                                "ORDER BY IDCardID LIMIT 1", entidadID, entidad, tipoDeID, estadoPrincipal))
        End Function

        Public Function spIDCardsEntidadIDCount(entidadID As Long, entidad As Short) As Integer
            ' Counts the entity's cards of every type and every Estado.
            Return CInt(escalar("SELECT count(*) FROM spIDCards WHERE EntidadID = @p0 AND Entidad = @p1", entidadID, entidad))
        End Function

        Public Function spIDCardsEntidad(entidadID As Long, entidad As Short) As ClientesDS.spIDCardsDataTable
            ' Returns a new table ordered by ascending IDCardID, holding all of the entity's cards
            ' whatever their Estado.
            Return llenar(New ClientesDS.spIDCardsDataTable, "SELECT * FROM spIDCards WHERE EntidadID = @p0 AND Entidad = @p1 ORDER BY IDCardID", entidadID, entidad)
        End Function

        Public Function Update(row As ClientesDS.spIDCardsRow) As Integer
            Return actualizar("spIDCards", New DataRow() {row})
        End Function

        Public Function Update(tabla As ClientesDS.spIDCardsDataTable) As Integer
            Return actualizar("spIDCards", filasDe(tabla))
        End Function

    End Class

End Namespace
