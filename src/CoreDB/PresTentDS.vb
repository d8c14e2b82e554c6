' Typed DataSet PresTentDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class PresTentDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' Each typed table's constructor defines its own name, columns and key, so the DataSet
        ''' holds the full schema before any fill. Tables.Add rejects a second table with the same
        ''' name, so each TableName set below must stay unique.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spParametrosDataTable)
            Tables.Add(New spInstalacionDataTable)
            Tables.Add(New spUsuariosDataTable)
            Tables.Add(New spVersionesDataTable)
            Tables.Add(New spDebugDataTable)
            Tables.Add(New spIndicesDataTable)
        End Sub

        Partial Public Class spParametrosDataTable
            Inherits TablaTipada(Of spParametrosRow)

            Public Sub New()
                TableName = "spParametros"
                Columns.Add("ParametroID", GetType(Integer))
                ' The "" default means a new row reads an empty string in Valor, not DBNull, until
                ' a value is set.
                Columns.Add("Valor", GetType(String)).DefaultValue = ""
                ' Setting the key is what lets Rows.Find in FindByParametroID work; without a
                ' primary key, Find throws.
                PrimaryKey = New DataColumn() {Columns("ParametroID")}
            End Sub

            Public Function FindByParametroID(ParametroID As Integer) As spParametrosRow
                ' Rows.Find returns Nothing when no row has that key. The cast only narrows the
                ' row to its typed class.
                Return CType(Rows.Find(New Object() {ParametroID}), spParametrosRow)
            End Function

            Public Function NewspParametrosRow() As spParametrosRow
                ' NewRow gives a detached row with the column defaults applied. It joins the table
                ' only through AddspParametrosRow.
                Return CType(NewRow(), spParametrosRow)
            End Function

            Public Sub AddspParametrosRow(row As spParametrosRow)
                ' Rows.Add throws if another row already holds the same ParametroID, because that
                ' column is the primary key.
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spParametrosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend and takes a DataRowBuilder, so rows are created by the
            ''' table's NewRow, not built directly by callers.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property ParametroID As Integer
                Get
                    ' Reads the column through FilaTipada's generic valor, typed as Integer.
                    Return valor(Of Integer)("ParametroID")
                End Get
                Set(value As Integer)
                    Me("ParametroID") = value
                End Set
            End Property

            ''' <summary>
            ''' VB names ignore case, so this Valor property would clash with FilaTipada's valor
            ''' member; Shadows hides it. That is why the getter must call MyBase.valor to reach the
            ''' base method and avoid recursing into itself.
            ''' </summary>
            Public Shadows Property Valor As String
                Get
                    Return MyBase.valor(Of String)("Valor")
                End Get
                Set(value As String)
                    Me("Valor") = value
                End Set
            End Property

        End Class

        Partial Public Class spInstalacionDataTable
            Inherits TablaTipada(Of spInstalacionRow)

            Public Sub New()
                TableName = "spInstalacion"
                Columns.Add("InstalacionID", GetType(String))
                ' A new installation row gets Pais "DO" when no country is set.
                Columns.Add("Pais", GetType(String)).DefaultValue = "DO"
                Columns.Add("Fecha", GetType(Date))
                ' InstalacionID is the key, so FindByInstalacionID matches the stored text
                ' exactly.
                PrimaryKey = New DataColumn() {Columns("InstalacionID")}
            End Sub

            Public Function FindByInstalacionID(InstalacionID As String) As spInstalacionRow
                Return CType(Rows.Find(New Object() {InstalacionID}), spInstalacionRow)
            End Function

            Public Function NewspInstalacionRow() As spInstalacionRow
                Dim row As spInstalacionRow = CType(NewRow(), spInstalacionRow)
                ' Fecha is stamped with the local time at creation; a caller may overwrite it
                ' before adding the row.
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspInstalacionRow(row As spInstalacionRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spInstalacionRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property InstalacionID As String
                Get
                    Return valor(Of String)("InstalacionID")
                End Get
                Set(value As String)
                    Me("InstalacionID") = value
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

            Public Property Fecha As Date
                Get
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
                End Set
            End Property

            ''' <summary>
            ''' EmpresaPais reads and writes the same Pais column, so setting either property
            ''' changes both.
            ''' </summary>
            Public Property EmpresaPais As String
                Get
                    Return valor(Of String)("Pais")
                End Get
                Set(value As String)
                    Me("Pais") = value
                End Set
            End Property

        End Class

        Partial Public Class spUsuariosDataTable
            Inherits TablaTipada(Of spUsuariosRow)

            Public Sub New()
                TableName = "spUsuarios"
                Columns.Add("Usuario", GetType(String))
                Columns.Add("Clave", GetType(String))
                Columns.Add("EmpleadoID", GetType(Integer))
                ' A new user row reads Correo as an empty string until it is set.
                Columns.Add("Correo", GetType(String)).DefaultValue = ""
                ' Usuario is the key, so two rows with the same user name cannot coexist in this
                ' table.
                PrimaryKey = New DataColumn() {Columns("Usuario")}
            End Sub

            Public Function FindByUsuario(Usuario As String) As spUsuariosRow
                Return CType(Rows.Find(New Object() {Usuario}), spUsuariosRow)
            End Function

            Public Function NewspUsuariosRow() As spUsuariosRow
                Return CType(NewRow(), spUsuariosRow)
            End Function

            Public Sub AddspUsuariosRow(row As spUsuariosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spUsuariosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property Usuario As String
                Get
                    Return valor(Of String)("Usuario")
                End Get
                Set(value As String)
                    Me("Usuario") = value
                End Set
            End Property

            Public Property Clave As String
                Get
                    Return valor(Of String)("Clave")
                End Get
                Set(value As String)
                    Me("Clave") = value
                End Set
            End Property

            ''' <summary>
            ''' EmpleadoID holds an Integer with no default, so the value must be set before the row
            ''' is read through this property.
            ''' </summary>
            Public Property EmpleadoID As Integer
                Get
                    Return valor(Of Integer)("EmpleadoID")
                End Get
                Set(value As Integer)
                    Me("EmpleadoID") = value
                End Set
            End Property

            ''' <summary>
            ''' The getter returns the "" default for a row that never set Correo.
            ''' </summary>
            Public Property Correo As String
                Get
                    Return valor(Of String)("Correo")
                End Get
                Set(value As String)
                    Me("Correo") = value
                End Set
            End Property

        End Class

        Partial Public Class spVersionesDataTable
            Inherits TablaTipada(Of spVersionesRow)

            Public Sub New()
                TableName = "spVersiones"
                Columns.Add("VersionID", GetType(Integer))
                Columns.Add("PresTechVersion", GetType(Integer))
                ' VersionID is the key, so FindByVersionID returns at most one row.
                PrimaryKey = New DataColumn() {Columns("VersionID")}
            End Sub

            Public Function FindByVersionID(VersionID As Integer) As spVersionesRow
                Return CType(Rows.Find(New Object() {VersionID}), spVersionesRow)
            End Function

            Public Function NewspVersionesRow() As spVersionesRow
                Return CType(NewRow(), spVersionesRow)
            End Function

            Public Sub AddspVersionesRow(row As spVersionesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spVersionesRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property VersionID As Integer
                Get
                    Return valor(Of Integer)("VersionID")
                End Get
                Set(value As Integer)
                    Me("VersionID") = value
                End Set
            End Property

            ''' <summary>
            ''' PresTechVersion is an Integer column read and written through the same valor and
            ''' indexer pattern as the other properties.
            ''' </summary>
            Public Property PresTechVersion As Integer
                Get
                    Return valor(Of Integer)("PresTechVersion")
                End Get
                Set(value As Integer)
                    Me("PresTechVersion") = value
                End Set
            End Property

        End Class

        Partial Public Class spDebugDataTable
            Inherits TablaTipada(Of spDebugRow)

            Public Sub New()
                TableName = "spDebug"
                ' DebugID counts down from -1 by -1, so rows added here get -1, -2, -3 and so on,
                ' each with its own key while unsaved.
                With Columns.Add("DebugID", GetType(Integer))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Mensaje", GetType(String)).DefaultValue = ""
                PrimaryKey = New DataColumn() {Columns("DebugID")}
            End Sub

            Public Function FindByDebugID(DebugID As Integer) As spDebugRow
                Return CType(Rows.Find(New Object() {DebugID}), spDebugRow)
            End Function

            Public Function NewspDebugRow() As spDebugRow
                Dim row As spDebugRow = CType(NewRow(), spDebugRow)
                ' As in spInstalacion, each new debug row is stamped with the current local time.
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspDebugRow(row As spDebugRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spDebugRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property DebugID As Integer
                Get
                    Return valor(Of Integer)("DebugID")
                End Get
                Set(value As Integer)
                    Me("DebugID") = value
                End Set
            End Property

            Public Property Fecha As Date
                Get
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
                End Set
            End Property

            ''' <summary>
            ''' Mensaje defaults to "", so the getter returns an empty string when no message was
            ''' set.
            ''' </summary>
            Public Property Mensaje As String
                Get
                    Return valor(Of String)("Mensaje")
                End Get
                Set(value As String)
                    Me("Mensaje") = value
                End Set
            End Property

        End Class

        Partial Public Class spIndicesDataTable
            Inherits TablaTipada(Of spIndicesRow)

            Public Sub New()
                TableName = "spIndices"
                Columns.Add("IndiceID", GetType(Integer))
                ' Valor is a Long that starts at 0 in a new row.
                Columns.Add("Valor", GetType(Long)).DefaultValue = 0L
                PrimaryKey = New DataColumn() {Columns("IndiceID")}
            End Sub

            Public Function FindByIndiceID(IndiceID As Integer) As spIndicesRow
                Return CType(Rows.Find(New Object() {IndiceID}), spIndicesRow)
            End Function

            Public Function NewspIndicesRow() As spIndicesRow
                Return CType(NewRow(), spIndicesRow)
            End Function

            Public Sub AddspIndicesRow(row As spIndicesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spIndicesRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property IndiceID As Integer
                Get
                    Return valor(Of Integer)("IndiceID")
                End Get
                Set(value As Integer)
                    Me("IndiceID") = value
                End Set
            End Property

            ''' <summary>
            ''' As in spParametrosRow, Shadows hides the base valor member, and the getter calls
            ''' MyBase.valor(Of Long) to read the column.
            ''' </summary>
            Public Shadows Property Valor As Long
                Get
                    Return MyBase.valor(Of Long)("Valor")
                End Get
                Set(value As Long)
                    Me("Valor") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
