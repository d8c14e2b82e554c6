' Typed DataSet RecursosHDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class RecursosHDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' Each table is registered under its TableName, so it can also be reached as
        ''' Tables("spEmpleados") and so on. No relations between the three tables are declared
        ''' here.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spEmpleadosDataTable)
            Tables.Add(New spAutorizacionesDataTable)
            Tables.Add(New spOficinasDataTable)
        End Sub

        Partial Public Class spEmpleadosDataTable
            Inherits TablaTipada(Of spEmpleadosRow)

            Public Sub New()
                ' Column names must match the database columns, because the adapters fill with
                ' SELECT * and Fill maps result columns onto these by name.
                TableName = "spEmpleados"
                ' EmpleadoID is numbered locally from -1 downward (-1, -2, -3...). Rows created in
                ' memory therefore get distinct negative keys, and two new rows never share one.
                With Columns.Add("EmpleadoID", GetType(Integer))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                ' Defaults apply only to rows made by NewRow. A Fill still stores NULL where the
                ' database has one, and the getters then read it as Nothing. New employees start
                ' with Cargo 1, OficinaID 1, Estado 1 and Genero 0.
                Columns.Add("Nombre", GetType(String)).DefaultValue = ""
                Columns.Add("Apellido", GetType(String)).DefaultValue = ""
                Columns.Add("Cargo", GetType(Integer)).DefaultValue = 1
                Columns.Add("OficinaID", GetType(Integer)).DefaultValue = 1
                Columns.Add("Correo", GetType(String)).DefaultValue = ""
                ' The S suffix makes the default a Short, the same type as the column.
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                Columns.Add("Genero", GetType(Short)).DefaultValue = 0S
                Columns.Add("Titulo", GetType(String)).DefaultValue = ""
                Columns.Add("Funcion", GetType(String)).DefaultValue = ""
                ' Setting the key makes Rows.Find work, makes EmpleadoID non-nullable, and makes
                ' Rows.Add throw a ConstraintException on a duplicate EmpleadoID.
                PrimaryKey = New DataColumn() {Columns("EmpleadoID")}
            End Sub

            Public Function FindByEmpleadoID(EmpleadoID As Integer) As spEmpleadosRow
                ' Returns Nothing when no row has that key.
                Return CType(Rows.Find(New Object() {EmpleadoID}), spEmpleadosRow)
            End Function

            Public Function NewspEmpleadosRow() As spEmpleadosRow
                ' NewRow goes through TablaTipada.NewRowFromBuilder, so the cast always holds. The
                ' row stays detached until AddspEmpleadosRow, and it already carries the column
                ' defaults and the next negative EmpleadoID.
                Return CType(NewRow(), spEmpleadosRow)
            End Function

            Public Sub AddspEmpleadosRow(row As spEmpleadosRow)
                ' The primary key is checked here, so a duplicate EmpleadoID throws at this point.
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spEmpleadosRow
            Inherits FilaTipada

            ''' <summary>
            ''' Being Friend keeps construction inside this assembly. TablaTipada reaches this
            ''' constructor through reflection with NonPublic binding.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property EmpleadoID As Integer
                Get
                    ' A NULL EmpleadoID reads as 0, because valor returns the type's default.
                    Return valor(Of Integer)("EmpleadoID")
                End Get
                Set(value As Integer)
                    Me("EmpleadoID") = value
                End Set
            End Property

            Public Property Nombre As String
                Get
                    ' A NULL Nombre reads as Nothing, not as "".
                    Return valor(Of String)("Nombre")
                End Get
                Set(value As String)
                    Me("Nombre") = value
                End Set
            End Property

            Public Property Apellido As String
                Get
                    Return valor(Of String)("Apellido")
                End Get
                Set(value As String)
                    Me("Apellido") = value
                End Set
            End Property

            Public Property Cargo As Integer
                Get
                    Return valor(Of Integer)("Cargo")
                End Get
                Set(value As Integer)
                    Me("Cargo") = value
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

            Public Property Correo As String
                Get
                    Return valor(Of String)("Correo")
                End Get
                Set(value As String)
                    Me("Correo") = value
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

            Public Property Genero As Short
                Get
                    Return valor(Of Short)("Genero")
                End Get
                Set(value As Short)
                    Me("Genero") = value
                End Set
            End Property

            Public Property Titulo As String
                Get
                    Return valor(Of String)("Titulo")
                End Get
                Set(value As String)
                    Me("Titulo") = value
                End Set
            End Property

            Public Property Funcion As String
                Get
                    Return valor(Of String)("Funcion")
                End Get
                Set(value As String)
                    Me("Funcion") = value
                End Set
            End Property

            ''' <summary>
            ''' Nombres reads and writes the same Nombre column, so both names change a single
            ''' value.
            ''' </summary>
            Public Property Nombres As String
                Get
                    Return valor(Of String)("Nombre")
                End Get
                Set(value As String)
                    Me("Nombre") = value
                End Set
            End Property

            ''' <summary>
            ''' Apellidos is likewise a second name for the Apellido column.
            ''' </summary>
            Public Property Apellidos As String
                Get
                    Return valor(Of String)("Apellido")
                End Get
                Set(value As String)
                    Me("Apellido") = value
                End Set
            End Property

        End Class

        Partial Public Class spAutorizacionesDataTable
            Inherits TablaTipada(Of spAutorizacionesRow)

            Public Sub New()
                TableName = "spAutorizaciones"
                ' AutorizacionID uses the same negative local numbering as EmpleadoID.
                With Columns.Add("AutorizacionID", GetType(Integer))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                ' EmpleadoID and Funcion have no default, so a new row holds NULL in them until
                ' they are set, and the properties read that NULL as 0.
                Columns.Add("EmpleadoID", GetType(Integer))
                Columns.Add("Funcion", GetType(Integer))
                PrimaryKey = New DataColumn() {Columns("AutorizacionID")}
            End Sub

            Public Function FindByAutorizacionID(AutorizacionID As Integer) As spAutorizacionesRow
                ' Returns Nothing when no row has that key.
                Return CType(Rows.Find(New Object() {AutorizacionID}), spAutorizacionesRow)
            End Function

            Public Function NewspAutorizacionesRow() As spAutorizacionesRow
                ' The row stays detached until it is added, and it already carries the next
                ' negative AutorizacionID.
                Return CType(NewRow(), spAutorizacionesRow)
            End Function

            Public Sub AddspAutorizacionesRow(row As spAutorizacionesRow)
                ' Adding a row whose AutorizacionID is already present throws a
                ' ConstraintException.
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spAutorizacionesRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property AutorizacionID As Integer
                Get
                    ' A NULL AutorizacionID reads as 0, because valor returns the type's default.
                    Return valor(Of Integer)("AutorizacionID")
                End Get
                Set(value As Integer)
                    Me("AutorizacionID") = value
                End Set
            End Property

            Public Property EmpleadoID As Integer
                Get
                    Return valor(Of Integer)("EmpleadoID")
                End Get
                Set(value As Integer)
                    Me("EmpleadoID") = value
                End Set
            End Property

            Public Property Funcion As Integer
                Get
                    Return valor(Of Integer)("Funcion")
                End Get
                Set(value As Integer)
                    Me("Funcion") = value
                End Set
            End Property

        End Class

        Partial Public Class spOficinasDataTable
            Inherits TablaTipada(Of spOficinasRow)

            Public Sub New()
                TableName = "spOficinas"
                ' OficinaID is not auto-incremented, so the caller must set it before
                ' AddspOficinasRow. As a primary key column it rejects NULL, and adding the row
                ' throws if it was never set.
                Columns.Add("OficinaID", GetType(Integer))
                Columns.Add("Oficina", GetType(String)).DefaultValue = ""
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                Columns.Add("Direccion", GetType(String)).DefaultValue = ""
                Columns.Add("Ciudad", GetType(String)).DefaultValue = ""
                Columns.Add("Provincia", GetType(String)).DefaultValue = ""
                Columns.Add("Telefono", GetType(String)).DefaultValue = ""
                ' Fecha has no default value. NewspOficinasRow fills it, but rows made through
                ' plain NewRow do not get that stamp.
                Columns.Add("Fecha", GetType(Date))
                PrimaryKey = New DataColumn() {Columns("OficinaID")}
            End Sub

            Public Function FindByOficinaID(OficinaID As Integer) As spOficinasRow
                ' Returns Nothing when no office has that OficinaID.
                Return CType(Rows.Find(New Object() {OficinaID}), spOficinasRow)
            End Function

            Public Function NewspOficinasRow() As spOficinasRow
                Dim row As spOficinasRow = CType(NewRow(), spOficinasRow)
                ' Records the local time when the row is created, not when it reaches the
                ' database.
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspOficinasRow(row As spOficinasRow)
                ' Adding throws if OficinaID is unset or already used by another row.
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spOficinasRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property OficinaID As Integer
                Get
                    Return valor(Of Integer)("OficinaID")
                End Get
                Set(value As Integer)
                    Me("OficinaID") = value
                End Set
            End Property

            Public Property Oficina As String
                Get
                    Return valor(Of String)("Oficina")
                End Get
                Set(value As String)
                    Me("Oficina") = value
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

            Public Property Telefono As String
                Get
                    Return valor(Of String)("Telefono")
                End Get
                Set(value As String)
                    Me("Telefono") = value
                End Set
            End Property

            Public Property Fecha As Date
                Get
                    ' A NULL Fecha reads as Date.MinValue, which is what Nothing becomes for a
                    ' Date.
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
