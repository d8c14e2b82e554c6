' Typed DataSet ClientesDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class ClientesDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' Both typed tables are created here, so every ClientesDS starts with an empty spClientes
        ''' table and an empty spIDCards table, each under the name set in its own constructor.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spClientesDataTable)
            Tables.Add(New spIDCardsDataTable)
        End Sub

        Partial Public Class spClientesDataTable
            Inherits TablaTipada(Of spClientesRow)

            Public Sub New()
                ' This name is the same literal that spClientesTableAdapter queries and passes to
                ' actualizar.
                TableName = "spClientes"
                ' With seed -1 and step -1, rows created locally get ClienteID -1, -2, -3 and so
                ' on, which keeps their keys apart from any positive keys loaded from the
                ' database.
                With Columns.Add("ClienteID", GetType(Integer))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                ' Every new row starts with each column's DefaultValue. Apodo, FechaDeNacimiento
                ' and FechaCreado have no default, so they start as DBNull unless NewspClientesRow
                ' or the caller fills them.
                Columns.Add("Nombres", GetType(String)).DefaultValue = ""
                Columns.Add("Apellidos", GetType(String)).DefaultValue = ""
                Columns.Add("Apodo", GetType(String))
                Columns.Add("Genero", GetType(Short)).DefaultValue = 0S
                Columns.Add("EstadoCivil", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaDeNacimiento", GetType(Date))
                Columns.Add("PaisNacimiento", GetType(String)).DefaultValue = ""
                Columns.Add("Profesion", GetType(String)).DefaultValue = ""
                ' Unless the caller changes them, a new client points to OficinaID 1 and has
                ' Estado 1.
                Columns.Add("OficinaID", GetType(Integer)).DefaultValue = 1
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                Columns.Add("FechaCreado", GetType(Date))
                ' The primary key is what lets Rows.Find work in FindByClienteID, and it makes
                ' Rows.Add reject a second row with the same ClienteID by throwing a
                ' ConstraintException.
                PrimaryKey = New DataColumn() {Columns("ClienteID")}
            End Sub

            ''' <summary>
            ''' This searches only the rows already in this table, never the database. When no row
            ''' has the key, Rows.Find returns Nothing and CType passes that Nothing back to the
            ''' caller.
            ''' </summary>
            Public Function FindByClienteID(ClienteID As Integer) As spClientesRow
                Return CType(Rows.Find(New Object() {ClienteID}), spClientesRow)
            End Function

            ''' <summary>
            ''' The new row is detached and already carries the column defaults plus its negative
            ''' key. It joins the table only through AddspClientesRow.
            ''' </summary>
            Public Function NewspClientesRow() As spClientesRow
                Dim row As spClientesRow = CType(NewRow(), spClientesRow)
                ' Both dates get the current local date and time. For example, a row made at 10:30
                ' holds today at 10:30 as FechaDeNacimiento until the caller overwrites it.
                row.FechaDeNacimiento = Date.Now
                row.FechaCreado = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Rows.Add throws if the row already belongs to a table or if its ClienteID duplicates
            ''' a key already in this one.
            ''' </summary>
            Public Sub AddspClientesRow(row As spClientesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spClientesRow
            Inherits FilaTipada

            ''' <summary>
            ''' A DataRowBuilder comes only from a DataTable, so rows are obtained through
            ''' NewspClientesRow rather than built directly.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Each property reads its column through valor with the property's own type and writes
            ''' through the DataRow indexer by column name. A mistyped column name therefore fails
            ''' at run time with ArgumentException, not at compile time.
            ''' </summary>
            Public Property ClienteID As Integer
                Get
                    Return valor(Of Integer)("ClienteID")
                End Get
                Set(value As Integer)
                    Me("ClienteID") = value
                End Set
            End Property

            Public Property Nombres As String
                Get
                    Return valor(Of String)("Nombres")
                End Get
                Set(value As String)
                    Me("Nombres") = value
                End Set
            End Property

            Public Property Apellidos As String
                Get
                    Return valor(Of String)("Apellidos")
                End Get
                Set(value As String)
                    Me("Apellidos") = value
                End Set
            End Property

            ''' <summary>
            ''' Apodo has no default, so it stays DBNull on a new row. spClientesBuscarApodo never
            ''' returns such a row, because NULL ILIKE yields NULL.
            ''' </summary>
            Public Property Apodo As String
                Get
                    Return valor(Of String)("Apodo")
                End Get
                Set(value As String)
                    Me("Apodo") = value
                End Set
            End Property

            ''' <summary>
            ''' Genero and EstadoCivil are Short codes that start at 0 on new rows; this class gives
            ''' no meaning to the values.
            ''' </summary>
            Public Property Genero As Short
                Get
                    Return valor(Of Short)("Genero")
                End Get
                Set(value As Short)
                    Me("Genero") = value
                End Set
            End Property

            Public Property EstadoCivil As Short
                Get
                    Return valor(Of Short)("EstadoCivil")
                End Get
                Set(value As Short)
                    Me("EstadoCivil") = value
                End Set
            End Property

            ''' <summary>
            ''' NewspClientesRow fills this with the creation time. spClientesFechaDeNacimiento
            ''' compares only the date part, so that time of day does not block a match.
            ''' </summary>
            Public Property FechaDeNacimiento As Date
                Get
                    Return valor(Of Date)("FechaDeNacimiento")
                End Get
                Set(value As Date)
                    Me("FechaDeNacimiento") = value
                End Set
            End Property

            Public Property PaisNacimiento As String
                Get
                    Return valor(Of String)("PaisNacimiento")
                End Get
                Set(value As String)
                    Me("PaisNacimiento") = value
                End Set
            End Property

            Public Property Profesion As String
                Get
                    Return valor(Of String)("Profesion")
                End Get
                Set(value As String)
                    Me("Profesion") = value
                End Set
            End Property

            Public Property OficinaID As Integer
                Get
                    Return valor(Of Integer)("OficinaID")
                End Get
                Set(value As Integer)
                    Me("OficinaID") = value
                End Set
            End Property

            ''' <summary>
            ''' A new client starts at Estado 1, while a new spIDCards row starts its own Estado at
            ''' 0.
            ''' </summary>
            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

            ''' <summary>
            ''' Only NewspClientesRow stamps this value; a row taken straight from NewRow leaves it
            ''' DBNull.
            ''' </summary>
            Public Property FechaCreado As Date
                Get
                    Return valor(Of Date)("FechaCreado")
                End Get
                Set(value As Date)
                    Me("FechaCreado") = value
                End Set
            End Property

        End Class

        Partial Public Class spIDCardsDataTable
            Inherits TablaTipada(Of spIDCardsRow)

            Public Sub New()
                TableName = "spIDCards"
                ' This uses the same negative scheme as ClienteID but with a Long key, so new
                ' cards get IDCardID -1, -2 and so on.
                With Columns.Add("IDCardID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                ' EntidadID and Entidad have no default and start as DBNull. Together they name
                ' the owning record; spClientesIDCard, for example, matches EntidadID against
                ' ClienteID.
                Columns.Add("EntidadID", GetType(Long))
                Columns.Add("Entidad", GetType(Short))
                Columns.Add("TipoDeID", GetType(Short)).DefaultValue = 0S
                Columns.Add("Numero", GetType(String)).DefaultValue = ""
                ' Estado starts at 0, but spIDCardPrimaria returns only cards whose Estado is 1. A
                ' new card is therefore not treated as the principal one until Estado is set to 1.
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaDeVencimiento", GetType(Date))
                PrimaryKey = New DataColumn() {Columns("IDCardID")}
            End Sub

            ''' <summary>
            ''' Like FindByClienteID, this returns Nothing when no loaded row has that key.
            ''' </summary>
            Public Function FindByIDCardID(IDCardID As Long) As spIDCardsRow
                Return CType(Rows.Find(New Object() {IDCardID}), spIDCardsRow)
            End Function

            ''' <summary>
            ''' Unlike NewspClientesRow, no date is filled here, so FechaDeVencimiento stays DBNull
            ''' until it is set.
            ''' </summary>
            Public Function NewspIDCardsRow() As spIDCardsRow
                Return CType(NewRow(), spIDCardsRow)
            End Function

            ''' <summary>
            ''' Throws on a duplicate IDCardID or on a row that already belongs to a table.
            ''' </summary>
            Public Sub AddspIDCardsRow(row As spIDCardsRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spIDCardsRow
            Inherits FilaTipada

            ''' <summary>
            ''' As with client rows, only the table creates these rows, through NewspIDCardsRow.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property IDCardID As Long
                Get
                    Return valor(Of Long)("IDCardID")
                End Get
                Set(value As Long)
                    Me("IDCardID") = value
                End Set
            End Property

            Public Property EntidadID As Long
                Get
                    Return valor(Of Long)("EntidadID")
                End Get
                Set(value As Long)
                    Me("EntidadID") = value
                End Set
            End Property

            Public Property Entidad As Short
                Get
                    Return valor(Of Short)("Entidad")
                End Get
                Set(value As Short)
                    Me("Entidad") = value
                End Set
            End Property

            Public Property TipoDeID As Short
                Get
                    Return valor(Of Short)("TipoDeID")
                End Get
                Set(value As Short)
                    Me("TipoDeID") = value
                End Set
            End Property

            ''' <summary>
            ''' The number is stored exactly as typed. spClientesIDCard strips everything except
            ''' ASCII letters and digits from both sides before comparing, so "12-34" and "1234"
            ''' match.
            ''' </summary>
            Public Property Numero As String
                Get
                    Return valor(Of String)("Numero")
                End Get
                Set(value As String)
                    Me("Numero") = value
                End Set
            End Property

            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

            Public Property FechaDeVencimiento As Date
                Get
                    Return valor(Of Date)("FechaDeVencimiento")
                End Get
                Set(value As Date)
                    Me("FechaDeVencimiento") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
