' Typed DataSet segurosDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class segurosDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' Both typed tables are registered when the DataSet is built, in this order, so spSeguros
        ''' is Tables(0) and spSegurosPagos is Tables(1); each can also be reached by its TableName.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spSegurosDataTable)
            Tables.Add(New spSegurosPagosDataTable)
        End Sub

        Partial Public Class spSegurosDataTable
            Inherits TablaTipada(Of spSegurosRow)

            ''' <summary>
            ''' Columns are defined here by name, and the row properties in spSegurosRow read and
            ''' write them through these same strings, so renaming a column means renaming the
            ''' matching string there too.
            ''' </summary>
            Public Sub New()
                TableName = "spSeguros"
                With Columns.Add("SeguroID", GetType(Long))
                    .AutoIncrement = True
                    ' Keys of rows created locally count down from -1 (-1, then -2, then -3), so
                    ' they stay negative and never equal any positive key value held in the same
                    ' table.
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("PrestamoID", GetType(String))
                ' A row made by NewRow starts with MontoCosto 0, CantidadDeCuotas 0 and Estado 1;
                ' columns without a DefaultValue, such as PrestamoID, Aseguradora and Poliza,
                ' start as DBNull.
                Columns.Add("MontoCosto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("CantidadDeCuotas", GetType(Integer)).DefaultValue = 0
                Columns.Add("Aseguradora", GetType(String))
                Columns.Add("Poliza", GetType(String))
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                ' The single-column primary key is what lets Rows.Find work in FindBySeguroID, and
                ' it makes Rows.Add throw a ConstraintException when a second row carries the same
                ' SeguroID.
                PrimaryKey = New DataColumn() {Columns("SeguroID")}
            End Sub

            ''' <summary>
            ''' Rows.Find returns Nothing when no row has this key, and CType of Nothing is Nothing,
            ''' so callers must check the result before reading from it.
            ''' </summary>
            Public Function FindBySeguroID(SeguroID As Long) As spSegurosRow
                Return CType(Rows.Find(New Object() {SeguroID}), spSegurosRow)
            End Function

            ''' <summary>
            ''' Fecha has no column default, so only rows made here get the current local date and
            ''' time; rows made with plain NewRow leave it DBNull. The cast succeeds only when
            ''' NewRow yields a spSegurosRow, and the row is not in the table until AddspSegurosRow
            ''' is called.
            ''' </summary>
            Public Function NewspSegurosRow() As spSegurosRow
                Dim row As spSegurosRow = CType(NewRow(), spSegurosRow)
                row.Fecha = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Rows.Add puts the row in the table with RowState Added; it throws if the row already
            ''' belongs to a table or repeats an existing SeguroID.
            ''' </summary>
            Public Sub AddspSegurosRow(row As spSegurosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spSegurosRow
            Inherits FilaTipada

            ''' <summary>
            ''' Friend keeps construction inside this assembly; rows come from the table's NewRow,
            ''' which supplies the DataRowBuilder.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Every property follows this pattern: reads go through valor(Of T) with the column
            ''' name, and writes go through the DataRow indexer, which throws if the name matches no
            ''' column.
            ''' </summary>
            Public Property SeguroID As Long
                Get
                    Return valor(Of Long)("SeguroID")
                End Get
                Set(value As Long)
                    Me("SeguroID") = value
                End Set
            End Property

            Public Property PrestamoID As String
                Get
                    Return valor(Of String)("PrestamoID")
                End Get
                Set(value As String)
                    Me("PrestamoID") = value
                End Set
            End Property

            Public Property MontoCosto As Decimal
                Get
                    Return valor(Of Decimal)("MontoCosto")
                End Get
                Set(value As Decimal)
                    Me("MontoCosto") = value
                End Set
            End Property

            Public Property CantidadDeCuotas As Integer
                Get
                    Return valor(Of Integer)("CantidadDeCuotas")
                End Get
                Set(value As Integer)
                    Me("CantidadDeCuotas") = value
                End Set
            End Property

            Public Property Aseguradora As String
                Get
                    Return valor(Of String)("Aseguradora")
                End Get
                Set(value As String)
                    Me("Aseguradora") = value
                End Set
            End Property

            Public Property Poliza As String
                Get
                    Return valor(Of String)("Poliza")
                End Get
                Set(value As String)
                    Me("Poliza") = value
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
            ''' A new row holds 1 here from the column default until a value is written.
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

        Partial Public Class spSegurosPagosDataTable
            Inherits TablaTipada(Of spSegurosPagosRow)

            ''' <summary>
            ''' Built like spSeguros: a negative auto-increment key first, then the loan and
            ''' insurance references, the installment fields and the settlement fields.
            ''' </summary>
            Public Sub New()
                TableName = "spSegurosPagos"
                With Columns.Add("SeguroPagoID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("PrestamoID", GetType(String))
                ' SeguroID holds the parent insurance key as a plain Long column; nothing in this
                ' constructor ties its values to rows of spSeguros.
                Columns.Add("SeguroID", GetType(Long))
                Columns.Add("Numero", GetType(Integer)).DefaultValue = 0
                ' New rows start with Numero 0, TipoDeCuota 13, Tipo 0, Monto 0 and Estado 0;
                ' Descuento, FechaSaldada and Recibo have no default and start as DBNull, and the
                ' row class offers Is…Null checks for them.
                Columns.Add("TipoDeCuota", GetType(Short)).DefaultValue = 13S
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Descuento", GetType(Decimal))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaSaldada", GetType(Date))
                Columns.Add("Recibo", GetType(String))
                ' This key backs FindBySeguroPagoID and rejects a duplicate SeguroPagoID on
                ' Rows.Add.
                PrimaryKey = New DataColumn() {Columns("SeguroPagoID")}
            End Sub

            Public Function FindBySeguroPagoID(SeguroPagoID As Long) As spSegurosPagosRow
                ' Returns Nothing when the key is not in the table.
                Return CType(Rows.Find(New Object() {SeguroPagoID}), spSegurosPagosRow)
            End Function

            ''' <summary>
            ''' As with NewspSegurosRow, Fecha is stamped with Date.Now only on this path, and the
            ''' row still has to be added with AddspSegurosPagosRow.
            ''' </summary>
            Public Function NewspSegurosPagosRow() As spSegurosPagosRow
                Dim row As spSegurosPagosRow = CType(NewRow(), spSegurosPagosRow)
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspSegurosPagosRow(row As spSegurosPagosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spSegurosPagosRow
            Inherits FilaTipada

            ''' <summary>
            ''' Only the table's NewRow, which supplies the DataRowBuilder, creates these rows.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property SeguroPagoID As Long
                Get
                    Return valor(Of Long)("SeguroPagoID")
                End Get
                Set(value As Long)
                    Me("SeguroPagoID") = value
                End Set
            End Property

            Public Property PrestamoID As String
                Get
                    Return valor(Of String)("PrestamoID")
                End Get
                Set(value As String)
                    Me("PrestamoID") = value
                End Set
            End Property

            Public Property SeguroID As Long
                Get
                    Return valor(Of Long)("SeguroID")
                End Get
                Set(value As Long)
                    Me("SeguroID") = value
                End Set
            End Property

            Public Property Numero As Integer
                Get
                    Return valor(Of Integer)("Numero")
                End Get
                Set(value As Integer)
                    Me("Numero") = value
                End Set
            End Property

            Public Property TipoDeCuota As Short
                Get
                    Return valor(Of Short)("TipoDeCuota")
                End Get
                Set(value As Short)
                    Me("TipoDeCuota") = value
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
            ''' Tipo defaults to 0 on new rows, yet the column allows DBNull, so a row loaded or set
            ''' with a null Tipo reports True here; callers can test this before reading Tipo.
            ''' </summary>
            Public Function IsTipoNull() As Boolean
                Return IsNull("Tipo")
            End Function

            Public Property Fecha As Date
                Get
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
                End Set
            End Property

            Public Property Monto As Decimal
                Get
                    Return valor(Of Decimal)("Monto")
                End Get
                Set(value As Decimal)
                    Me("Monto") = value
                End Set
            End Property

            Public Property Descuento As Decimal
                Get
                    Return valor(Of Decimal)("Descuento")
                End Get
                Set(value As Decimal)
                    Me("Descuento") = value
                End Set
            End Property

            ''' <summary>
            ''' Descuento has no default, so a fresh row reports True here until a discount is
            ''' written.
            ''' </summary>
            Public Function IsDescuentoNull() As Boolean
                Return IsNull("Descuento")
            End Function

            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

            Public Property FechaSaldada As Date
                Get
                    Return valor(Of Date)("FechaSaldada")
                End Get
                Set(value As Date)
                    Me("FechaSaldada") = value
                End Set
            End Property

            ''' <summary>
            ''' FechaSaldada stays DBNull on a new row until a settlement date is written, and this
            ''' check tells the two states apart.
            ''' </summary>
            Public Function IsFechaSaldadaNull() As Boolean
                Return IsNull("FechaSaldada")
            End Function

            Public Property Recibo As String
                Get
                    Return valor(Of String)("Recibo")
                End Get
                Set(value As String)
                    Me("Recibo") = value
                End Set
            End Property

            ''' <summary>
            ''' Recibo starts as DBNull too, so this reports True until a receipt value is stored.
            ''' </summary>
            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

        End Class

    End Class

End Namespace
