' Typed DataSet cobrosDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class cobrosDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' The constructor registers the eight typed tables in this order, which fixes their
        ''' positions in the Tables collection; each is also reachable by its TableName. No
        ''' DataRelations are created, so the PrestamoID, CuotaID and Recibo values shared between
        ''' tables are not checked against each other here. Adding a second table with an existing
        ''' TableName would throw DuplicateNameException.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spAbonosDataTable)
            Tables.Add(New spMorasDataTable)
            Tables.Add(New spImpuestosDataTable)
            Tables.Add(New spCostosLegalesDataTable)
            Tables.Add(New spTipoDeCostosDataTable)
            Tables.Add(New spOtrosCobrosDataTable)
            Tables.Add(New spRecibosDataTable)
            Tables.Add(New spTipoDeCobrosDataTable)
        End Sub

        Partial Public Class spAbonosDataTable
            Inherits TablaTipada(Of spAbonosRow)

            ''' <summary>
            ''' Builds the spAbonos schema. A column given a DefaultValue starts every new row with
            ''' it (Abono 0, Estado 1, TipoDeAbono 0, TipoDeMovimiento 1, Recibo empty, EmpleadoID
            ''' 0). CuotaID, PrestamoID and FechaTransaccion have no default and start as DBNull,
            ''' although NewspAbonosRow fills FechaTransaccion.
            ''' </summary>
            Public Sub New()
                TableName = "spAbonos"
                ' The key counts down in memory: the first new row gets -1, the second -2, the
                ' third -3. Unsaved rows therefore never share a key, and none can equal a zero or
                ' positive key already loaded into the table.
                With Columns.Add("AbonoID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("CuotaID", GetType(Long))
                Columns.Add("Abono", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                Columns.Add("PrestamoID", GetType(String))
                Columns.Add("TipoDeAbono", GetType(Short)).DefaultValue = 0S
                Columns.Add("TipoDeMovimiento", GetType(Short)).DefaultValue = 1S
                Columns.Add("FechaTransaccion", GetType(Date))
                Columns.Add("Recibo", GetType(String)).DefaultValue = ""
                Columns.Add("EmpleadoID", GetType(Integer)).DefaultValue = 0
                ' Setting the primary key makes AbonoID unique and non-null. It also lets
                ' Rows.Find work, and FindByAbonoID depends on that.
                PrimaryKey = New DataColumn() {Columns("AbonoID")}
            End Sub

            ''' <summary>
            ''' Looks the row up by primary key through Rows.Find and returns Nothing when no row
            ''' matches. For example, a row just made by NewspAbonosRow holds -1, but
            ''' FindByAbonoID(-1) still returns Nothing until that row is added.
            ''' </summary>
            Public Function FindByAbonoID(AbonoID As Long) As spAbonosRow
                Return CType(Rows.Find(New Object() {AbonoID}), spAbonosRow)
            End Function

            ''' <summary>
            ''' Creates a detached row. NewRow fills the defaults and the next negative AbonoID, and
            ''' FechaTransaccion is stamped with the local Date.Now, which the caller may overwrite.
            ''' The row is not in Rows until AddspAbonosRow, and the CType succeeds only if NewRow
            ''' yields a spAbonosRow.
            ''' </summary>
            Public Function NewspAbonosRow() As spAbonosRow
                Dim row As spAbonosRow = CType(NewRow(), spAbonosRow)
                row.FechaTransaccion = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Rows.Add throws ArgumentException if the row already belongs to this or another
            ''' table, and ConstraintException if another row already holds the same AbonoID. An
            ''' added row stays in the Added state until AcceptChanges.
            ''' </summary>
            Public Sub AddspAbonosRow(row As spAbonosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spAbonosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so code outside this assembly cannot call it and must
            ''' create rows through the table's NewspAbonosRow. The builder is passed unchanged to
            ''' FilaTipada.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' The getter reads through FilaTipada's valor(Of Long). The setter writes through the
            ''' row's column indexer. Changing the key of a row that is already in the table
            ''' re-checks uniqueness, so giving it another row's AbonoID throws.
            ''' </summary>
            Public Property AbonoID As Long
                Get
                    Return valor(Of Long)("AbonoID")
                End Get
                Set(value As Long)
                    Me("AbonoID") = value
                End Set
            End Property

            ''' <summary>
            ''' CuotaID has no default and no IsNull check in this class, so on a new row it holds
            ''' DBNull until it is assigned.
            ''' </summary>
            Public Property CuotaID As Long
                Get
                    Return valor(Of Long)("CuotaID")
                End Get
                Set(value As Long)
                    Me("CuotaID") = value
                End Set
            End Property

            ''' <summary>
            ''' Abono defaults to 0D, so a row added without setting it carries a zero amount rather
            ''' than DBNull.
            ''' </summary>
            Public Property Abono As Decimal
                Get
                    Return valor(Of Decimal)("Abono")
                End Get
                Set(value As Decimal)
                    Me("Abono") = value
                End Set
            End Property

            ''' <summary>
            ''' Estado defaults to 1 in this table and in spRecibos. The four charge tables below
            ''' default it to 0.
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
            ''' PrestamoID has no default here, unlike spRecibos, where it starts as an empty
            ''' string.
            ''' </summary>
            Public Property PrestamoID As String
                Get
                    Return valor(Of String)("PrestamoID")
                End Get
                Set(value As String)
                    Me("PrestamoID") = value
                End Set
            End Property

            ''' <summary>
            ''' TipoDeAbono starts at 0 on new rows, while TipoDeMovimiento below starts at 1.
            ''' </summary>
            Public Property TipoDeAbono As Short
                Get
                    Return valor(Of Short)("TipoDeAbono")
                End Get
                Set(value As Short)
                    Me("TipoDeAbono") = value
                End Set
            End Property

            Public Property TipoDeMovimiento As Short
                Get
                    Return valor(Of Short)("TipoDeMovimiento")
                End Get
                Set(value As Short)
                    Me("TipoDeMovimiento") = value
                End Set
            End Property

            ''' <summary>
            ''' FechaTransaccion has no column default. Only NewspAbonosRow sets it, so a row made
            ''' with the plain NewRow keeps DBNull here.
            ''' </summary>
            Public Property FechaTransaccion As Date
                Get
                    Return valor(Of Date)("FechaTransaccion")
                End Get
                Set(value As Date)
                    Me("FechaTransaccion") = value
                End Set
            End Property

            Public Property Recibo As String
                Get
                    Return valor(Of String)("Recibo")
                End Get
                Set(value As String)
                    Me("Recibo") = value
                End Set
            End Property

            ''' <summary>
            ''' Recibo defaults to an empty string, so a freshly created row reports False. True
            ''' comes only from a row loaded with NULL or one explicitly set to DBNull.
            ''' </summary>
            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

            ''' <summary>
            ''' EmpleadoID defaults to 0 here, as it does in spCostosLegales and spRecibos.
            ''' </summary>
            Public Property EmpleadoID As Integer
                Get
                    Return valor(Of Integer)("EmpleadoID")
                End Get
                Set(value As Integer)
                    Me("EmpleadoID") = value
                End Set
            End Property

        End Class

        Partial Public Class spMorasDataTable
            Inherits TablaTipada(Of spMorasRow)

            ''' <summary>
            ''' Follows the same pattern as spAbonos. Here TipoDeCuota defaults to 5, against 7 in
            ''' spImpuestos, 6 in spCostosLegales and 8 in spOtrosCobros, so a row added without
            ''' setting TipoDeCuota carries its own table's value. Descuento, FechaSaldada and
            ''' Recibo start as DBNull.
            ''' </summary>
            Public Sub New()
                TableName = "spMoras"
                ' Each table keeps its own counter. The first new row here and the first new row
                ' in spImpuestos both receive -1, so a negative key is unique only within one
                ' table.
                With Columns.Add("MoraID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("PrestamoID", GetType(String))
                Columns.Add("CuotaID", GetType(Long))
                Columns.Add("Numero", GetType(Integer)).DefaultValue = 0
                Columns.Add("TipoDeCuota", GetType(Short)).DefaultValue = 5S
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Descuento", GetType(Decimal))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaSaldada", GetType(Date))
                Columns.Add("Recibo", GetType(String))
                ' The primary key on MoraID makes FindByMoraID possible and rejects a second row
                ' with the same MoraID when it is added.
                PrimaryKey = New DataColumn() {Columns("MoraID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no row in Rows has that MoraID. Rows that were created but not
            ''' yet added are never found.
            ''' </summary>
            Public Function FindByMoraID(MoraID As Long) As spMorasRow
                Return CType(Rows.Find(New Object() {MoraID}), spMorasRow)
            End Function

            ''' <summary>
            ''' Fecha has no column default, so only this method stamps it with the local Date.Now.
            ''' The row stays detached until AddspMorasRow.
            ''' </summary>
            Public Function NewspMorasRow() As spMorasRow
                Dim row As spMorasRow = CType(NewRow(), spMorasRow)
                row.Fecha = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Throws ConstraintException on a duplicate MoraID and ArgumentException if the row is
            ''' already attached to a table.
            ''' </summary>
            Public Sub AddspMorasRow(row As spMorasRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spMorasRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so rows are created only through the table and the
            ''' builder ties each row to spMorasDataTable.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Reads through valor(Of Long). A new row already holds a negative value here from the
            ''' auto-increment counter.
            ''' </summary>
            Public Property MoraID As Long
                Get
                    Return valor(Of Long)("MoraID")
                End Get
                Set(value As Long)
                    Me("MoraID") = value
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

            Public Property CuotaID As Long
                Get
                    Return valor(Of Long)("CuotaID")
                End Get
                Set(value As Long)
                    Me("CuotaID") = value
                End Set
            End Property

            ''' <summary>
            ''' Numero defaults to 0 on new rows.
            ''' </summary>
            Public Property Numero As Integer
                Get
                    Return valor(Of Integer)("Numero")
                End Get
                Set(value As Integer)
                    Me("Numero") = value
                End Set
            End Property

            ''' <summary>
            ''' TipoDeCuota defaults to 5 in this table. Setting it to another value breaks the
            ''' default-based distinction between the charge tables.
            ''' </summary>
            Public Property TipoDeCuota As Short
                Get
                    Return valor(Of Short)("TipoDeCuota")
                End Get
                Set(value As Short)
                    Me("TipoDeCuota") = value
                End Set
            End Property

            ''' <summary>
            ''' Tipo defaults to 0, which is why IsTipoNull below is False for a fresh row.
            ''' </summary>
            Public Property Tipo As Short
                Get
                    Return valor(Of Short)("Tipo")
                End Get
                Set(value As Short)
                    Me("Tipo") = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True only for a row loaded with a NULL Tipo or one explicitly set to DBNull,
            ''' because new rows start at 0.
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

            ''' <summary>
            ''' Monto defaults to 0D, so an unset charge amount is zero rather than DBNull.
            ''' </summary>
            Public Property Monto As Decimal
                Get
                    Return valor(Of Decimal)("Monto")
                End Get
                Set(value As Decimal)
                    Me("Monto") = value
                End Set
            End Property

            ''' <summary>
            ''' Descuento has no default, so it is DBNull on every new row until assigned. Check
            ''' IsDescuentoNull before relying on its value.
            ''' </summary>
            Public Property Descuento As Decimal
                Get
                    Return valor(Of Decimal)("Descuento")
                End Get
                Set(value As Decimal)
                    Me("Descuento") = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True for a fresh row and becomes False once Descuento is assigned any value,
            ''' including 0.
            ''' </summary>
            Public Function IsDescuentoNull() As Boolean
                Return IsNull("Descuento")
            End Function

            ''' <summary>
            ''' Estado defaults to 0 in the charge tables, unlike the default of 1 in spAbonos and
            ''' spRecibos.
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
            ''' FechaSaldada has no default and no creation method fills it, so it stays DBNull
            ''' until set explicitly.
            ''' </summary>
            Public Property FechaSaldada As Date
                Get
                    Return valor(Of Date)("FechaSaldada")
                End Get
                Set(value As Date)
                    Me("FechaSaldada") = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True until FechaSaldada is assigned, which lets a caller separate rows that
            ''' have this date from rows that do not.
            ''' </summary>
            Public Function IsFechaSaldadaNull() As Boolean
                Return IsNull("FechaSaldada")
            End Function

            ''' <summary>
            ''' Recibo has no default in this table, unlike spAbonos where it starts empty, so a new
            ''' row holds DBNull here.
            ''' </summary>
            Public Property Recibo As String
                Get
                    Return valor(Of String)("Recibo")
                End Get
                Set(value As String)
                    Me("Recibo") = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True on a freshly created row because Recibo starts as DBNull in this table.
            ''' </summary>
            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

        End Class

        Partial Public Class spImpuestosDataTable
            Inherits TablaTipada(Of spImpuestosRow)

            ''' <summary>
            ''' Uses the same layout as spMoras, with ImpuestoID as the key and 7 as the TipoDeCuota
            ''' default. Descuento, FechaSaldada and Recibo start as DBNull, and Fecha is filled
            ''' only by NewspImpuestosRow.
            ''' </summary>
            Public Sub New()
                TableName = "spImpuestos"
                ' The counter is separate from the one in spMoras, so new rows here also count -1,
                ' -2, -3 independently.
                With Columns.Add("ImpuestoID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("PrestamoID", GetType(String))
                Columns.Add("CuotaID", GetType(Long))
                Columns.Add("Numero", GetType(Integer)).DefaultValue = 0
                Columns.Add("TipoDeCuota", GetType(Short)).DefaultValue = 7S
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Descuento", GetType(Decimal))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaSaldada", GetType(Date))
                Columns.Add("Recibo", GetType(String))
                PrimaryKey = New DataColumn() {Columns("ImpuestoID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when the ImpuestoID is not in Rows. Detached rows from
            ''' NewspImpuestosRow are not searched.
            ''' </summary>
            Public Function FindByImpuestoID(ImpuestoID As Long) As spImpuestosRow
                Return CType(Rows.Find(New Object() {ImpuestoID}), spImpuestosRow)
            End Function

            ''' <summary>
            ''' Stamps Fecha with the local Date.Now on a detached row. The caller must call
            ''' AddspImpuestosRow for the row to be found or saved with the table.
            ''' </summary>
            Public Function NewspImpuestosRow() As spImpuestosRow
                Dim row As spImpuestosRow = CType(NewRow(), spImpuestosRow)
                row.Fecha = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' A duplicate ImpuestoID raises ConstraintException, and a row already in a table
            ''' raises ArgumentException.
            ''' </summary>
            Public Sub AddspImpuestosRow(row As spImpuestosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spImpuestosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so rows are created only through the table and the
            ''' builder links each row to spImpuestosDataTable.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property ImpuestoID As Long
                Get
                    Return valor(Of Long)("ImpuestoID")
                End Get
                Set(value As Long)
                    Me("ImpuestoID") = value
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

            Public Property CuotaID As Long
                Get
                    Return valor(Of Long)("CuotaID")
                End Get
                Set(value As Long)
                    Me("CuotaID") = value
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

            ''' <summary>
            ''' TipoDeCuota defaults to 7 for rows of this table.
            ''' </summary>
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
            ''' Returns False for new rows because Tipo starts at 0. It is True only for rows loaded
            ''' with NULL or explicitly set to DBNull.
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

            ''' <summary>
            ''' Descuento has no default, so it is DBNull until assigned.
            ''' </summary>
            Public Property Descuento As Decimal
                Get
                    Return valor(Of Decimal)("Descuento")
                End Get
                Set(value As Decimal)
                    Me("Descuento") = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True until Descuento receives a value; assigning 0 makes it False.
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

            ''' <summary>
            ''' FechaSaldada starts as DBNull and nothing in this table sets it automatically.
            ''' </summary>
            Public Property FechaSaldada As Date
                Get
                    Return valor(Of Date)("FechaSaldada")
                End Get
                Set(value As Date)
                    Me("FechaSaldada") = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True for every new row until FechaSaldada is assigned.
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
            ''' Recibo has no default here, so this returns True on fresh rows.
            ''' </summary>
            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

        End Class

        Partial Public Class spCostosLegalesDataTable
            Inherits TablaTipada(Of spCostosLegalesRow)

            ''' <summary>
            ''' The amount column here is Costo rather than Monto, and a TipoDeCosto column holds a
            ''' value matching a TipoDeCostoID of spTipoDeCostos. TipoDeCuota defaults to 6,
            ''' EmpleadoID to 0, and Descuento, FechaSaldada and Recibo start as DBNull.
            ''' </summary>
            Public Sub New()
                TableName = "spCostosLegales"
                ' This table has its own negative counter: -1, -2, -3 for successive new rows.
                With Columns.Add("CostosLegalesID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("PrestamoID", GetType(String))
                ' TipoDeCosto defaults to 0. spTipoDeCostos has no relation to this table, so any
                ' Short value is accepted.
                Columns.Add("TipoDeCosto", GetType(Short)).DefaultValue = 0S
                ' Costo defaults to 0D, so an unset cost is zero rather than DBNull.
                Columns.Add("Costo", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Numero", GetType(Integer)).DefaultValue = 0
                ' TipoDeCuota defaults to 6 for this table's rows.
                Columns.Add("TipoDeCuota", GetType(Short)).DefaultValue = 6S
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Descuento", GetType(Decimal))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaSaldada", GetType(Date))
                Columns.Add("Recibo", GetType(String))
                Columns.Add("EmpleadoID", GetType(Integer)).DefaultValue = 0
                ' The primary key on CostosLegalesID is what FindByCostosLegalesID searches.
                PrimaryKey = New DataColumn() {Columns("CostosLegalesID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no attached row has this CostosLegalesID.
            ''' </summary>
            Public Function FindByCostosLegalesID(CostosLegalesID As Long) As spCostosLegalesRow
                Return CType(Rows.Find(New Object() {CostosLegalesID}), spCostosLegalesRow)
            End Function

            ''' <summary>
            ''' Fecha is set to the local Date.Now because the column has no default. The row is
            ''' detached until AddspCostosLegalesRow.
            ''' </summary>
            Public Function NewspCostosLegalesRow() As spCostosLegalesRow
                Dim row As spCostosLegalesRow = CType(NewRow(), spCostosLegalesRow)
                row.Fecha = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Throws ConstraintException for a duplicate CostosLegalesID and ArgumentException for
            ''' a row already in a table.
            ''' </summary>
            Public Sub AddspCostosLegalesRow(row As spCostosLegalesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spCostosLegalesRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so rows are created only through the table and the
            ''' builder ties each row to spCostosLegalesDataTable.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property CostosLegalesID As Long
                Get
                    Return valor(Of Long)("CostosLegalesID")
                End Get
                Set(value As Long)
                    Me("CostosLegalesID") = value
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

            ''' <summary>
            ''' Holds a Short that matches the TipoDeCostoID type of spTipoDeCostos.
            ''' </summary>
            Public Property TipoDeCosto As Short
                Get
                    Return valor(Of Short)("TipoDeCosto")
                End Get
                Set(value As Short)
                    Me("TipoDeCosto") = value
                End Set
            End Property

            ''' <summary>
            ''' Reads through valor(Of Decimal). New rows hold 0D.
            ''' </summary>
            Public Property Costo As Decimal
                Get
                    Return valor(Of Decimal)("Costo")
                End Get
                Set(value As Decimal)
                    Me("Costo") = value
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
            ''' Returns False on new rows because Tipo starts at 0.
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

            Public Property Descuento As Decimal
                Get
                    Return valor(Of Decimal)("Descuento")
                End Get
                Set(value As Decimal)
                    Me("Descuento") = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True until Descuento is assigned, because the column has no default.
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
            ''' Returns True until FechaSaldada is assigned.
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
            ''' Returns True on fresh rows because Recibo has no default in this table.
            ''' </summary>
            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

            ''' <summary>
            ''' EmpleadoID defaults to 0 on new rows.
            ''' </summary>
            Public Property EmpleadoID As Integer
                Get
                    Return valor(Of Integer)("EmpleadoID")
                End Get
                Set(value As Integer)
                    Me("EmpleadoID") = value
                End Set
            End Property

        End Class

        Partial Public Class spTipoDeCostosDataTable
            Inherits TablaTipada(Of spTipoDeCostosRow)

            ''' <summary>
            ''' This lookup table has no auto-increment, so TipoDeCostoID must be assigned before
            ''' the row is added. A DBNull key is rejected with NoNullAllowedException. TipoDeCosto
            ''' starts as an empty string.
            ''' </summary>
            Public Sub New()
                TableName = "spTipoDeCostos"
                ' spTipoDeCostosTableAdapter.Insert assigns IDs in the database as coalesce(max,
                ' 0) + 1. For example, existing IDs 1, 2 and 5 give 6, and an empty table gives 1.
                ' Insert returns that ID as a Short, matching this column's type.
                Columns.Add("TipoDeCostoID", GetType(Short))
                Columns.Add("TipoDeCosto", GetType(String)).DefaultValue = ""
                ' Making TipoDeCostoID the primary key also makes it non-nullable, which is why
                ' the ID must be set before adding.
                PrimaryKey = New DataColumn() {Columns("TipoDeCostoID")}
            End Sub

            ''' <summary>
            ''' The argument is a Short, like the key column. The method returns Nothing when the ID
            ''' is not loaded.
            ''' </summary>
            Public Function FindByTipoDeCostoID(TipoDeCostoID As Short) As spTipoDeCostosRow
                Return CType(Rows.Find(New Object() {TipoDeCostoID}), spTipoDeCostosRow)
            End Function

            ''' <summary>
            ''' Unlike the charge tables, this method sets no date and no key, so the returned row
            ''' has DBNull for TipoDeCostoID.
            ''' </summary>
            Public Function NewspTipoDeCostosRow() As spTipoDeCostosRow
                Return CType(NewRow(), spTipoDeCostosRow)
            End Function

            ''' <summary>
            ''' Throws NoNullAllowedException if TipoDeCostoID was never set, and
            ''' ConstraintException if the ID is already present.
            ''' </summary>
            Public Sub AddspTipoDeCostosRow(row As spTipoDeCostosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spTipoDeCostosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so rows come only from the table's NewRow path.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' The key is a Short, so IDs are limited to the Short range like the value Insert
            ''' returns.
            ''' </summary>
            Public Property TipoDeCostoID As Short
                Get
                    Return valor(Of Short)("TipoDeCostoID")
                End Get
                Set(value As Short)
                    Me("TipoDeCostoID") = value
                End Set
            End Property

            ''' <summary>
            ''' Starts as an empty string through the column default.
            ''' </summary>
            Public Property TipoDeCosto As String
                Get
                    Return valor(Of String)("TipoDeCosto")
                End Get
                Set(value As String)
                    Me("TipoDeCosto") = value
                End Set
            End Property

        End Class

        Partial Public Class spOtrosCobrosDataTable
            Inherits TablaTipada(Of spOtrosCobrosRow)

            ''' <summary>
            ''' Follows the charge-table pattern with OtroCobroID as the key and 8 as the
            ''' TipoDeCuota default. This table has no CuotaID or EmpleadoID, and Descuento,
            ''' FechaSaldada and Recibo start as DBNull.
            ''' </summary>
            Public Sub New()
                TableName = "spOtrosCobros"
                ' This table has its own counter, so new rows here count -1, -2, -3 regardless of
                ' the other tables.
                With Columns.Add("OtroCobroID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("PrestamoID", GetType(String))
                Columns.Add("Numero", GetType(Integer)).DefaultValue = 0
                ' TipoDeCuota defaults to 8 for rows of this table.
                Columns.Add("TipoDeCuota", GetType(Short)).DefaultValue = 8S
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Descuento", GetType(Decimal))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaSaldada", GetType(Date))
                Columns.Add("Recibo", GetType(String))
                ' The key on OtroCobroID makes it unique and non-null and enables
                ' FindByOtroCobroID.
                PrimaryKey = New DataColumn() {Columns("OtroCobroID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no attached row has this OtroCobroID.
            ''' </summary>
            Public Function FindByOtroCobroID(OtroCobroID As Long) As spOtrosCobrosRow
                Return CType(Rows.Find(New Object() {OtroCobroID}), spOtrosCobrosRow)
            End Function

            ''' <summary>
            ''' Stamps Fecha with the local Date.Now on a detached row. The row joins the table only
            ''' through AddspOtrosCobrosRow.
            ''' </summary>
            Public Function NewspOtrosCobrosRow() As spOtrosCobrosRow
                Dim row As spOtrosCobrosRow = CType(NewRow(), spOtrosCobrosRow)
                row.Fecha = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' A duplicate OtroCobroID raises ConstraintException, and a row already in a table
            ''' raises ArgumentException.
            ''' </summary>
            Public Sub AddspOtrosCobrosRow(row As spOtrosCobrosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spOtrosCobrosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so rows are created only through the table and the
            ''' builder links each row to spOtrosCobrosDataTable.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property OtroCobroID As Long
                Get
                    Return valor(Of Long)("OtroCobroID")
                End Get
                Set(value As Long)
                    Me("OtroCobroID") = value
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
            ''' Returns False for fresh rows because Tipo defaults to 0.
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
            ''' Returns True until Descuento is assigned.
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
            ''' Returns True until FechaSaldada is assigned.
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
            ''' Returns True on fresh rows because Recibo has no default here.
            ''' </summary>
            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

        End Class

        Partial Public Class spRecibosDataTable
            Inherits TablaTipada(Of spRecibosRow)

            ''' <summary>
            ''' Receipts use a string key with no auto-increment, so ReciboID must be set before the
            ''' row is added. PrestamoID starts empty, OficinaID and EmpleadoID start at 0, Monto at
            ''' 0D and Estado at 1.
            ''' </summary>
            Public Sub New()
                TableName = "spRecibos"
                Columns.Add("ReciboID", GetType(String))
                ' This is the only table where PrestamoID has a default, an empty string. The
                ' charge tables leave it DBNull.
                Columns.Add("PrestamoID", GetType(String)).DefaultValue = ""
                Columns.Add("OficinaID", GetType(Integer)).DefaultValue = 0
                Columns.Add("EmpleadoID", GetType(Integer)).DefaultValue = 0
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                ' Estado defaults to 1 here, as in spAbonos. The charge tables default it to 0.
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                ' The key column becomes non-nullable and unique. String comparison follows the
                ' table's CaseSensitive setting, which is inherited from the DataSet and is False
                ' unless changed, so "a1" and "A1" collide.
                PrimaryKey = New DataColumn() {Columns("ReciboID")}
            End Sub

            ''' <summary>
            ''' The search uses the same CaseSensitive comparison as the key and returns Nothing
            ''' when no receipt matches.
            ''' </summary>
            Public Function FindByReciboID(ReciboID As String) As spRecibosRow
                Return CType(Rows.Find(New Object() {ReciboID}), spRecibosRow)
            End Function

            ''' <summary>
            ''' Stamps Fecha with the local Date.Now but leaves ReciboID as DBNull, so the caller
            ''' must assign it before AddspRecibosRow.
            ''' </summary>
            Public Function NewspRecibosRow() As spRecibosRow
                Dim row As spRecibosRow = CType(NewRow(), spRecibosRow)
                row.Fecha = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Throws NoNullAllowedException when ReciboID is unset and ConstraintException when
            ''' another row has an equal ReciboID.
            ''' </summary>
            Public Sub AddspRecibosRow(row As spRecibosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spRecibosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so rows come only from the table's NewRow path.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Reads through valor(Of String). Changing the ReciboID of an attached row re-checks
            ''' the key's uniqueness.
            ''' </summary>
            Public Property ReciboID As String
                Get
                    Return valor(Of String)("ReciboID")
                End Get
                Set(value As String)
                    Me("ReciboID") = value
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

            Public Property OficinaID As Integer
                Get
                    Return valor(Of Integer)("OficinaID")
                End Get
                Set(value As Integer)
                    Me("OficinaID") = value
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

            ''' <summary>
            ''' Estado defaults to 1 on new receipts.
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

        Partial Public Class spTipoDeCobrosDataTable
            Inherits TablaTipada(Of spTipoDeCobrosRow)

            ''' <summary>
            ''' This lookup table has an Integer key with no auto-increment, so TipoDeCobroID must
            ''' be set before adding. TipoDeCobro starts empty and anotarTransaccion starts False.
            ''' </summary>
            Public Sub New()
                TableName = "spTipoDeCobros"
                Columns.Add("TipoDeCobroID", GetType(Integer))
                Columns.Add("TipoDeCobro", GetType(String)).DefaultValue = ""
                ' anotarTransaccion defaults to False, so a new row reads False unless the value
                ' is changed.
                Columns.Add("anotarTransaccion", GetType(Boolean)).DefaultValue = False
                ' The primary key makes TipoDeCobroID non-nullable and unique and enables
                ' FindByTipoDeCobroID.
                PrimaryKey = New DataColumn() {Columns("TipoDeCobroID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when the ID is not loaded into the table.
            ''' </summary>
            Public Function FindByTipoDeCobroID(TipoDeCobroID As Integer) As spTipoDeCobrosRow
                Return CType(Rows.Find(New Object() {TipoDeCobroID}), spTipoDeCobrosRow)
            End Function

            ''' <summary>
            ''' Sets no key, so the caller assigns TipoDeCobroID before AddspTipoDeCobrosRow.
            ''' </summary>
            Public Function NewspTipoDeCobrosRow() As spTipoDeCobrosRow
                Return CType(NewRow(), spTipoDeCobrosRow)
            End Function

            ''' <summary>
            ''' Throws NoNullAllowedException when TipoDeCobroID is unset and ConstraintException on
            ''' a duplicate ID.
            ''' </summary>
            Public Sub AddspTipoDeCobrosRow(row As spTipoDeCobrosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spTipoDeCobrosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The constructor is Friend, so rows are created only through the table's NewRow path.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Unlike TipoDeCostoID, which is a Short, this key is an Integer.
            ''' </summary>
            Public Property TipoDeCobroID As Integer
                Get
                    Return valor(Of Integer)("TipoDeCobroID")
                End Get
                Set(value As Integer)
                    Me("TipoDeCobroID") = value
                End Set
            End Property

            Public Property TipoDeCobro As String
                Get
                    Return valor(Of String)("TipoDeCobro")
                End Get
                Set(value As String)
                    Me("TipoDeCobro") = value
                End Set
            End Property

            ''' <summary>
            ''' Reads through valor(Of Boolean). New rows hold False from the column default.
            ''' </summary>
            Public Property anotarTransaccion As Boolean
                Get
                    Return valor(Of Boolean)("anotarTransaccion")
                End Get
                Set(value As Boolean)
                    Me("anotarTransaccion") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
