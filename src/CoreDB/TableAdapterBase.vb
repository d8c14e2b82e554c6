Imports Npgsql

Namespace Global.CoreDB

    ''' <summary>
    ''' Base de los TableAdapters: cada método de un TableAdapter corre una sola sentencia SQL con
    ''' sus valores como parámetros (@p0, @p1, ...).
    ''' </summary>
    Public MustInherit Class TableAdapterBase

        ''' <summary>
        ''' The value is read once when the adapter is created. Each call below opens and closes its
        ''' own connection with it.
        ''' </summary>
        Public Property ConnectionString As String = DataBase.cadenaDeConexion()

        Protected Function comando(oConexion As NpgsqlConnection, sql As String, valores() As Object) As NpgsqlCommand
            Dim oComando As New NpgsqlCommand(sql, oConexion)
            For i As Integer = 0 To valores.Length - 1
                ' The name "p" & i ties each value to its position, so the third argument binds
                ' @p2. Nothing becomes DBNull.Value and is sent as SQL NULL.
                oComando.Parameters.AddWithValue("p" & i, If(valores(i), DBNull.Value))
            Next
            Return oComando
        End Function

        Protected Function llenar(Of T As DataTable)(tabla As T, sql As String, ParamArray valores() As Object) As T
            Using oConexion As New NpgsqlConnection(ConnectionString)
                oConexion.Open()
                Using oAdapter As New NpgsqlDataAdapter(comando(oConexion, sql, valores))
                    ' Fill adds rows to the given table. Where the table has a primary key, an
                    ' existing row with the same key is overwritten rather than duplicated.
                    oAdapter.Fill(tabla)
                End Using
            End Using
            Return tabla
        End Function

        Protected Function escalar(sql As String, ParamArray valores() As Object) As Object
            Using oConexion As New NpgsqlConnection(ConnectionString)
                oConexion.Open()
                Dim valor As Object = comando(oConexion, sql, valores).ExecuteScalar()
                ' A NULL result and a query with no rows both come back as Nothing, since
                ' ExecuteScalar gives Nothing when there is no row.
                If IsDBNull(valor) Then Return Nothing
                Return valor
            End Using
        End Function

        Protected Function ejecutar(sql As String, ParamArray valores() As Object) As Integer
            Using oConexion As New NpgsqlConnection(ConnectionString)
                oConexion.Open()
                ' Returns the number of rows the statement affected.
                Return comando(oConexion, sql, valores).ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Escribe en la tabla de la base de datos los cambios de las filas.</summary>
        Protected Function actualizar(tabla As String, filas() As DataRow) As Integer
            Using oConexion As New NpgsqlConnection(ConnectionString)
                oConexion.Open()
                ' LIMIT 0 returns no data, only the column layout that NpgsqlCommandBuilder needs
                ' to build the INSERT, UPDATE and DELETE statements.
                Using oAdapter As New NpgsqlDataAdapter("SELECT * FROM " & tabla & " LIMIT 0", oConexion)
                    Using oBuilder As New NpgsqlCommandBuilder(oAdapter)
                        ' Passing True makes the builder name each parameter after its column.
                        oAdapter.InsertCommand = oBuilder.GetInsertCommand(True)
                        oAdapter.UpdateCommand = oBuilder.GetUpdateCommand(True)
                        oAdapter.DeleteCommand = oBuilder.GetDeleteCommand(True)
                        ' Update runs a command for each row according to its RowState, skips
                        ' Unchanged rows and returns the number of rows written. Written rows then
                        ' have their changes accepted, so Deleted rows leave the table.
                        Return oAdapter.Update(filas)
                    End Using
                End Using
            End Using
        End Function

    End Class

End Namespace
