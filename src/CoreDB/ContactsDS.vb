' Typed DataSet ContactsDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class ContactsDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' Five typed tables are added, one for each kind of contact data. Each keys its rows by
        ''' its own ID and points to an owner through the EntidadID and Entidad values.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spDireccionesDataTable)
            Tables.Add(New spTelefoniaDataTable)
            Tables.Add(New spEmailDataTable)
            Tables.Add(New spEmpleoDataTable)
            Tables.Add(New spReferenciasDataTable)
        End Sub

        Partial Public Class spDireccionesDataTable
            Inherits TablaTipada(Of spDireccionesRow)

            Public Sub New()
                ' The table name must stay as written, because it is the name the DataSet uses to
                ' reach this table in its Tables collection.
                TableName = "spDirecciones"
                ' Seed -1 and step -1 give new addresses the keys -1, -2, -3 and so on, keeping
                ' local keys apart from positive database keys.
                With Columns.Add("DireccionID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                ' Both owner columns lack a default, so they stay DBNull until set; a ClienteID
                ' must be widened to Long to go into EntidadID.
                Columns.Add("EntidadID", GetType(Long))
                Columns.Add("Entidad", GetType(Short))
                ' Estado starts at 0 here, whereas the phone, email, employment and reference
                ' tables start it at 1.
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("Direccion", GetType(String)).DefaultValue = ""
                Columns.Add("Sector", GetType(String)).DefaultValue = ""
                Columns.Add("Ciudad", GetType(String)).DefaultValue = ""
                Columns.Add("Provincia", GetType(String)).DefaultValue = ""
                Columns.Add("Pais", GetType(String)).DefaultValue = ""
                ' CodigoPostal and Referencia have no default and may stay DBNull, while the other
                ' text columns start as empty strings.
                Columns.Add("CodigoPostal", GetType(String))
                Columns.Add("Referencia", GetType(String))
                ' Without this key, Rows.Find in FindByDireccionID would throw
                ' MissingPrimaryKeyException. The key also makes Rows.Add reject a repeated
                ' DireccionID.
                PrimaryKey = New DataColumn() {Columns("DireccionID")}
            End Sub

            ''' <summary>
            ''' Looks only at loaded rows and returns Nothing when none has the key.
            ''' </summary>
            Public Function FindByDireccionID(DireccionID As Long) As spDireccionesRow
                Return CType(Rows.Find(New Object() {DireccionID}), spDireccionesRow)
            End Function

            ''' <summary>
            ''' Returns a detached row with the defaults and a negative key; only
            ''' AddspDireccionesRow puts it into the table.
            ''' </summary>
            Public Function NewspDireccionesRow() As spDireccionesRow
                Return CType(NewRow(), spDireccionesRow)
            End Function

            ''' <summary>
            ''' Rows.Add throws ConstraintException on a duplicate DireccionID, and
            ''' ArgumentException if the row already belongs to a table.
            ''' </summary>
            Public Sub AddspDireccionesRow(row As spDireccionesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spDireccionesRow
            Inherits FilaTipada

            ''' <summary>
            ''' The DataRowBuilder is supplied by the table, so rows come from NewspDireccionesRow
            ''' rather than New.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' As in ClientesDS, getters go through valor with the property's type and setters
            ''' write through the indexer by column name, so a mistyped name fails only at run time.
            ''' </summary>
            Public Property DireccionID As Long
                Get
                    Return valor(Of Long)("DireccionID")
                End Get
                Set(value As Long)
                    Me("DireccionID") = value
                End Set
            End Property

            ''' <summary>
            ''' Starts as DBNull on a new row, because the column has no default.
            ''' </summary>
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

            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

            Public Property Direccion As String
                Get
                    Return valor(Of String)("Direccion")
                End Get
                Set(value As String)
                    Me("Direccion") = value
                End Set
            End Property

            Public Property Sector As String
                Get
                    Return valor(Of String)("Sector")
                End Get
                Set(value As String)
                    Me("Sector") = value
                End Set
            End Property

            Public Property Ciudad As String
                Get
                    Return valor(Of String)("Ciudad")
                End Get
                Set(value As String)
                    Me("Ciudad") = value
                End Set
            End Property

            Public Property Provincia As String
                Get
                    Return valor(Of String)("Provincia")
                End Get
                Set(value As String)
                    Me("Provincia") = value
                End Set
            End Property

            Public Property Pais As String
                Get
                    Return valor(Of String)("Pais")
                End Get
                Set(value As String)
                    Me("Pais") = value
                End Set
            End Property

            ''' <summary>
            ''' This column can hold DBNull on any new row, because it has no default.
            ''' </summary>
            Public Property CodigoPostal As String
                Get
                    Return valor(Of String)("CodigoPostal")
                End Get
                Set(value As String)
                    Me("CodigoPostal") = value
                End Set
            End Property

            ''' <summary>
            ''' Like CodigoPostal, this may hold DBNull, while Direccion, Sector, Ciudad, Provincia
            ''' and Pais start as empty strings.
            ''' </summary>
            Public Property Referencia As String
                Get
                    Return valor(Of String)("Referencia")
                End Get
                Set(value As String)
                    Me("Referencia") = value
                End Set
            End Property

        End Class

        Partial Public Class spTelefoniaDataTable
            Inherits TablaTipada(Of spTelefoniaRow)

            Public Sub New()
                TableName = "spTelefonia"
                ' New phones get TelefonoID -1, -2 and so on, through the same negative scheme as
                ' addresses.
                With Columns.Add("TelefonoID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                ' The owner columns have no default, so EntidadID and Entidad hold DBNull until
                ' the caller sets them.
                Columns.Add("EntidadID", GetType(Long))
                Columns.Add("Entidad", GetType(Short))
                ' A new phone starts with an empty Numero, Tipo 0 and Estado 1.
                Columns.Add("Numero", GetType(String)).DefaultValue = ""
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                ' The key on TelefonoID supports FindByTelefonoID and blocks duplicate IDs in
                ' Rows.Add.
                PrimaryKey = New DataColumn() {Columns("TelefonoID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no loaded row has that TelefonoID.
            ''' </summary>
            Public Function FindByTelefonoID(TelefonoID As Long) As spTelefoniaRow
                Return CType(Rows.Find(New Object() {TelefonoID}), spTelefoniaRow)
            End Function

            ''' <summary>
            ''' Only the defaults and the negative key are filled in; EntidadID and Entidad are left
            ''' for the caller.
            ''' </summary>
            Public Function NewspTelefoniaRow() As spTelefoniaRow
                Return CType(NewRow(), spTelefoniaRow)
            End Function

            ''' <summary>
            ''' The row must come from this table's NewspTelefoniaRow and must not already be added.
            ''' </summary>
            Public Sub AddspTelefoniaRow(row As spTelefoniaRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spTelefoniaRow
            Inherits FilaTipada

            ''' <summary>
            ''' Built only by the table when NewspTelefoniaRow calls NewRow.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property TelefonoID As Long
                Get
                    Return valor(Of Long)("TelefonoID")
                End Get
                Set(value As Long)
                    Me("TelefonoID") = value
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

            ''' <summary>
            ''' Starts as an empty string rather than DBNull, through the column default.
            ''' </summary>
            Public Property Numero As String
                Get
                    Return valor(Of String)("Numero")
                End Get
                Set(value As String)
                    Me("Numero") = value
                End Set
            End Property

            Public Property Tipo As Short
                Get
                    Return valor(Of Short)("Tipo")
                End Get
                Set(value As Short)
                    Me("Tipo") = value
                End Set
            End Property

            ''' <summary>
            ''' Tipo defaults to 0, so a freshly created row never reports null here; a null Tipo
            ''' comes from data put into the row after it was created. Check this before reading
            ''' Tipo when that can happen.
            ''' </summary>
            Public Function IsTipoNull() As Boolean
                Return IsNull("Tipo")
            End Function

            ''' <summary>
            ''' Starts at 1 on new phones.
            ''' </summary>
            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

        End Class

        Partial Public Class spEmailDataTable
            Inherits TablaTipada(Of spEmailRow)

            Public Sub New()
                TableName = "spEmail"
                ' Same negative key scheme, giving EmailID -1, -2 and so on for new rows.
                With Columns.Add("EmailID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("EntidadID", GetType(Long))
                Columns.Add("Entidad", GetType(Short))
                ' A new email starts with an empty Email, Tipo 0 and Estado 1, while EntidadID and
                ' Entidad stay DBNull.
                Columns.Add("Email", GetType(String)).DefaultValue = ""
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                ' The key on EmailID backs FindByEmailID and rejects duplicate IDs.
                PrimaryKey = New DataColumn() {Columns("EmailID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no loaded row has that EmailID.
            ''' </summary>
            Public Function FindByEmailID(EmailID As Long) As spEmailRow
                Return CType(Rows.Find(New Object() {EmailID}), spEmailRow)
            End Function

            ''' <summary>
            ''' The row is detached until AddspEmailRow.
            ''' </summary>
            Public Function NewspEmailRow() As spEmailRow
                Return CType(NewRow(), spEmailRow)
            End Function

            ''' <summary>
            ''' Throws on a duplicate EmailID or on a row that already belongs to a table.
            ''' </summary>
            Public Sub AddspEmailRow(row As spEmailRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spEmailRow
            Inherits FilaTipada

            ''' <summary>
            ''' Built only by the table through NewspEmailRow.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property EmailID As Long
                Get
                    Return valor(Of Long)("EmailID")
                End Get
                Set(value As Long)
                    Me("EmailID") = value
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

            ''' <summary>
            ''' Stored as given; nothing in this class checks its format.
            ''' </summary>
            Public Property Email As String
                Get
                    Return valor(Of String)("Email")
                End Get
                Set(value As String)
                    Me("Email") = value
                End Set
            End Property

            Public Property Tipo As Short
                Get
                    Return valor(Of Short)("Tipo")
                End Get
                Set(value As Short)
                    Me("Tipo") = value
                End Set
            End Property

            ''' <summary>
            ''' As with phones, the 0 default means only data set after creation can make Tipo null.
            ''' </summary>
            Public Function IsTipoNull() As Boolean
                Return IsNull("Tipo")
            End Function

            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

        End Class

        Partial Public Class spEmpleoDataTable
            Inherits TablaTipada(Of spEmpleoRow)

            Public Sub New()
                TableName = "spEmpleo"
                ' New employment rows get EmpleoID -1, -2 and so on from the negative seed and
                ' step.
                With Columns.Add("EmpleoID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("EntidadID", GetType(Long))
                ' Here Entidad defaults to 0, unlike the other contact tables, but EntidadID still
                ' starts as DBNull.
                Columns.Add("Entidad", GetType(Short)).DefaultValue = 0S
                ' TipoDeRecurso is an Integer code, unlike the Short codes used elsewhere, and
                ' starts at 0.
                Columns.Add("TipoDeRecurso", GetType(Integer)).DefaultValue = 0
                Columns.Add("Empresa", GetType(String)).DefaultValue = ""
                Columns.Add("Cargo", GetType(String)).DefaultValue = ""
                ' Ingreso starts at 0D. Telefono, Direccion and FechaDeIngreso have no default and
                ' start as DBNull.
                Columns.Add("Ingreso", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Telefono", GetType(String))
                Columns.Add("Direccion", GetType(String))
                Columns.Add("FechaDeIngreso", GetType(Date))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                ' The key on EmpleoID backs FindByEmpleoID and blocks duplicates.
                PrimaryKey = New DataColumn() {Columns("EmpleoID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no loaded row has that EmpleoID.
            ''' </summary>
            Public Function FindByEmpleoID(EmpleoID As Long) As spEmpleoRow
                Return CType(Rows.Find(New Object() {EmpleoID}), spEmpleoRow)
            End Function

            ''' <summary>
            ''' Unlike NewspClientesRow, this fills no date, so FechaDeIngreso stays DBNull.
            ''' </summary>
            Public Function NewspEmpleoRow() As spEmpleoRow
                Return CType(NewRow(), spEmpleoRow)
            End Function

            ''' <summary>
            ''' Rows.Add enforces the EmpleoID key.
            ''' </summary>
            Public Sub AddspEmpleoRow(row As spEmpleoRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spEmpleoRow
            Inherits FilaTipada

            ''' <summary>
            ''' Built only by the table through NewspEmpleoRow.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property EmpleoID As Long
                Get
                    Return valor(Of Long)("EmpleoID")
                End Get
                Set(value As Long)
                    Me("EmpleoID") = value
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

            Public Property TipoDeRecurso As Integer
                Get
                    Return valor(Of Integer)("TipoDeRecurso")
                End Get
                Set(value As Integer)
                    Me("TipoDeRecurso") = value
                End Set
            End Property

            Public Property Empresa As String
                Get
                    Return valor(Of String)("Empresa")
                End Get
                Set(value As String)
                    Me("Empresa") = value
                End Set
            End Property

            Public Property Cargo As String
                Get
                    Return valor(Of String)("Cargo")
                End Get
                Set(value As String)
                    Me("Cargo") = value
                End Set
            End Property

            ''' <summary>
            ''' Decimal keeps amounts exact in base ten, so a value such as 0.10 is stored without
            ''' binary rounding.
            ''' </summary>
            Public Property Ingreso As Decimal
                Get
                    Return valor(Of Decimal)("Ingreso")
                End Get
                Set(value As Decimal)
                    Me("Ingreso") = value
                End Set
            End Property

            ''' <summary>
            ''' May hold DBNull, because the column has no default; the same applies to Direccion
            ''' and FechaDeIngreso.
            ''' </summary>
            Public Property Telefono As String
                Get
                    Return valor(Of String)("Telefono")
                End Get
                Set(value As String)
                    Me("Telefono") = value
                End Set
            End Property

            Public Property Direccion As String
                Get
                    Return valor(Of String)("Direccion")
                End Get
                Set(value As String)
                    Me("Direccion") = value
                End Set
            End Property

            ''' <summary>
            ''' Nothing in this class fills this date, so it stays DBNull until a caller sets it.
            ''' </summary>
            Public Property FechaDeIngreso As Date
                Get
                    Return valor(Of Date)("FechaDeIngreso")
                End Get
                Set(value As Date)
                    Me("FechaDeIngreso") = value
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

        End Class

        Partial Public Class spReferenciasDataTable
            Inherits TablaTipada(Of spReferenciasRow)

            Public Sub New()
                TableName = "spReferencias"
                ' New references get ReferenciaID -1, -2 and so on.
                With Columns.Add("ReferenciaID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("EntidadID", GetType(Long))
                Columns.Add("Entidad", GetType(Short))
                ' Nombre, Relacion and Telefono start as empty strings and Estado at 1, while
                ' EntidadID and Entidad stay DBNull.
                Columns.Add("Nombre", GetType(String)).DefaultValue = ""
                Columns.Add("Relacion", GetType(String)).DefaultValue = ""
                Columns.Add("Telefono", GetType(String)).DefaultValue = ""
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                ' The key on ReferenciaID backs FindByReferenciaID and rejects duplicates in
                ' Rows.Add.
                PrimaryKey = New DataColumn() {Columns("ReferenciaID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no loaded row has that ReferenciaID.
            ''' </summary>
            Public Function FindByReferenciaID(ReferenciaID As Long) As spReferenciasRow
                Return CType(Rows.Find(New Object() {ReferenciaID}), spReferenciasRow)
            End Function

            ''' <summary>
            ''' Returns a detached row with the defaults and a negative key.
            ''' </summary>
            Public Function NewspReferenciasRow() As spReferenciasRow
                Return CType(NewRow(), spReferenciasRow)
            End Function

            ''' <summary>
            ''' Throws on a duplicate ReferenciaID or on a row that already belongs to a table.
            ''' </summary>
            Public Sub AddspReferenciasRow(row As spReferenciasRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spReferenciasRow
            Inherits FilaTipada

            ''' <summary>
            ''' Built only by the table through NewspReferenciasRow.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property ReferenciaID As Long
                Get
                    Return valor(Of Long)("ReferenciaID")
                End Get
                Set(value As Long)
                    Me("ReferenciaID") = value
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

            Public Property Nombre As String
                Get
                    Return valor(Of String)("Nombre")
                End Get
                Set(value As String)
                    Me("Nombre") = value
                End Set
            End Property

            Public Property Relacion As String
                Get
                    Return valor(Of String)("Relacion")
                End Get
                Set(value As String)
                    Me("Relacion") = value
                End Set
            End Property

            ''' <summary>
            ''' Unlike Telefono in spEmpleo, this column defaults to an empty string, so it is never
            ''' DBNull on a new row.
            ''' </summary>
            Public Property Telefono As String
                Get
                    Return valor(Of String)("Telefono")
                End Get
                Set(value As String)
                    Me("Telefono") = value
                End Set
            End Property

            ''' <summary>
            ''' Starts at 1 on new references, as in the phone, email and employment tables.
            ''' </summary>
            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
