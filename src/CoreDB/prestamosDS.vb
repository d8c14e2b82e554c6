' Typed DataSet prestamosDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class prestamosDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' Registers the eleven typed tables in the Tables collection, so a new prestamosDS can be
        ''' used at once, with each table reachable by name (Tables("spCuotas")) or by position in
        ''' this order. Each table's constructor sets its columns, defaults and primary key before
        ''' the table is added. No DataRelation or foreign-key constraint is created, so links such
        ''' as spCuotas.PrestamoID to spPrestamos.PrestamoID, or spGarantias.Tipo to
        ''' spGarantiasTipo.GarantiaTipoID, are not enforced inside the DataSet and must be followed
        ''' by hand with the Find methods. Adding a second table with an existing name would throw.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spPrestamosDataTable)
            Tables.Add(New spTiposDePrestamosDataTable)
            Tables.Add(New spSolicitudesDataTable)
            Tables.Add(New spGarantiasDataTable)
            Tables.Add(New spGarantiasTipoDataTable)
            Tables.Add(New spOtrosParametersDataTable)
            Tables.Add(New spGruposDataTable)
            Tables.Add(New spGruposPrestamosDataTable)
            Tables.Add(New spImpuestoPrestamosDataTable)
            Tables.Add(New spCuotasDataTable)
            Tables.Add(New spPagosViewDataTable)
        End Sub

        Partial Public Class spPrestamosDataTable
            Inherits TablaTipada(Of spPrestamosRow)

            ''' <summary>
            ''' Builds the spPrestamos schema: one column per field with its .NET type, and a
            ''' DefaultValue on the columns that must not start empty. Columns without a default
            ''' (GaranteID, PrestamoGID, NotarioID, the witness ids, TipoDeCargo, CheckNumber,
            ''' desembolsoTrans, the dates, Placa, Chasis) hold DBNull in a fresh row until
            ''' something sets them. spPrestamosConAtrasos and spPrestamosEnCarteras return this
            ''' table type filled from SELECT p.*, so its columns are the shape those results land
            ''' in.
            ''' </summary>
            Public Sub New()
                TableName = "spPrestamos"
                Columns.Add("PrestamoID", GetType(String))
                Columns.Add("ClienteID", GetType(Integer))
                ' A new loan starts with OficinaID 1 and Etapa 1. Stage 1 is one of the live
                ' stages (1, 4, 5, 8, 9) that the informes filter on. A row stored with these
                ' defaults is therefore counted as live by the spCargosPendientes queries,
                ' spCuotasDeVivos, spPerfilesDeClientes and spPrestamosConAtrasos.
                Columns.Add("OficinaID", GetType(Integer)).DefaultValue = 1
                Columns.Add("Etapa", GetType(Short)).DefaultValue = 1S
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("GaranteID", GetType(Integer))
                Columns.Add("PrestamoGID", GetType(String))
                Columns.Add("SolicitudID", GetType(Integer)).DefaultValue = 0
                Columns.Add("EmpleadoID", GetType(Integer)).DefaultValue = 0
                Columns.Add("DirectorID", GetType(Integer)).DefaultValue = 0
                Columns.Add("EjecutivoID", GetType(Integer)).DefaultValue = 0
                Columns.Add("EmitidoPorEID", GetType(Integer)).DefaultValue = 0
                Columns.Add("NotarioID", GetType(Integer))
                Columns.Add("FirmaLegalID", GetType(Integer))
                Columns.Add("AlguacilID", GetType(Integer))
                Columns.Add("TestigoUnoID", GetType(Integer))
                Columns.Add("TestigoDosID", GetType(Integer))
                Columns.Add("TipoDePrestamo", GetType(Short)).DefaultValue = 0S
                Columns.Add("TipoDeActo", GetType(Short)).DefaultValue = 0S
                Columns.Add("modoDePrestamo", GetType(Short)).DefaultValue = 0S
                ' Moneda is text that holds a culture name and defaults to "es-DO", not a numeric
                ' code. spCobrosDetalle and selectPrestamos pass p.Moneda through unchanged, so
                ' whatever is stored here is what the reports receive.
                Columns.Add("Moneda", GetType(String)).DefaultValue = "es-DO"
                ' The amount columns are Decimal with a default of 0D, so sums and comparisons on
                ' a fresh row never meet DBNull. spPerfilesDeClientes adds MontoPrestamo up as
                ' Prestado, and spCuotasDeVivos returns it beside each cuota.
                Columns.Add("MontoPrestamo", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("MontoAprobado", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("MontoPorPagos", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("MontoCobrado", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("MontoEstimadoAlTermino", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("CostosDeCierre", GetType(Decimal)).DefaultValue = 0D
                ' TipoDeCargo is the only Short column of spPrestamos left without a default, so
                ' it can be DBNull. IsTipoDeCargoNull tells that case apart from a stored value.
                Columns.Add("TipoDeCargo", GetType(Short))
                Columns.Add("Interes", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Termino", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("CantidadDeCuotas", GetType(Integer)).DefaultValue = 0
                Columns.Add("FrecuenciaDePagos", GetType(Integer)).DefaultValue = 0
                Columns.Add("Incurrimiento", GetType(Short)).DefaultValue = 0S
                Columns.Add("excluirDiasFestivos", GetType(Boolean)).DefaultValue = False
                Columns.Add("perdonMoratorioTermino", GetType(Short)).DefaultValue = 0S
                Columns.Add("FrecuenciaMoratoria", GetType(Integer)).DefaultValue = 0
                Columns.Add("PorcentajeMoratorio", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("PorcionMoratoriaPorCuota", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("CheckNumber", GetType(Integer))
                Columns.Add("desembolsoTrans", GetType(String))
                ' None of the date columns has a default. NewspPrestamosRow stamps Fecha and
                ' FechaInicioDeIncurrimiento, while FechaSaldado and EstadoModificado stay DBNull.
                ' The informes read a NULL FechaSaldado as "not settled": spPrestamosAlCorte keeps
                ' a loan when FechaSaldado IS NULL OR FechaSaldado >= desde.
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("FechaInicioDeIncurrimiento", GetType(Date))
                Columns.Add("FechaSaldado", GetType(Date))
                Columns.Add("EstadoModificado", GetType(Date))
                Columns.Add("enProid", GetType(Boolean)).DefaultValue = False
                Columns.Add("Placa", GetType(String))
                Columns.Add("Chasis", GetType(String))
                ' Setting PrimaryKey makes PrestamoID unique and non-nullable within this table.
                ' Rows.Add throws for a row that has no PrestamoID or repeats one already present,
                ' and the key is the index FindByPrestamoID searches. Because PrestamoID is a
                ' String, keys are compared as text.
                PrimaryKey = New DataColumn() {Columns("PrestamoID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no row has that key, and CType keeps Nothing as Nothing, so the
            ''' result must be tested before use. The search uses the table's string comparison,
            ''' which ignores case unless CaseSensitive has been switched on.
            ''' </summary>
            Public Function FindByPrestamoID(PrestamoID As String) As spPrestamosRow
                Return CType(Rows.Find(New Object() {PrestamoID}), spPrestamosRow)
            End Function

            ''' <summary>
            ''' NewRow gives a detached row already carrying the column defaults (Etapa 1, OficinaID
            ''' 1, Moneda "es-DO", zero amounts). The row joins the table only through
            ''' AddspPrestamosRow; until then it is not found by FindByPrestamoID and no key check
            ''' has run.
            ''' </summary>
            Public Function NewspPrestamosRow() As spPrestamosRow
                Dim row As spPrestamosRow = CType(NewRow(), spPrestamosRow)
                ' Date.Now is local time and includes the time of day. A loan made at 15:30 falls
                ' inside spPrestamosGestionados for that day when desde is that day at 00:00 and
                ' hastaExclusive is the next day at 00:00. If hastaExclusive were the same day at
                ' 00:00, the loan would be excluded.
                row.Fecha = Date.Now
                row.FechaInicioDeIncurrimiento = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Rows.Add attaches the row with RowState Added and checks the constraints at that
            ''' moment. A missing or repeated PrestamoID therefore fails here, not when the row was
            ''' built. A row that already belongs to another table cannot be added and throws.
            ''' </summary>
            Public Sub AddspPrestamosRow(row As spPrestamosRow)
                Rows.Add(row)
            End Sub

            ''' <summary>
            ''' Rows.Remove detaches the row outright instead of marking it Deleted. No pending
            ''' deletion is left for a later update to act on, and RejectChanges cannot bring the
            ''' row back. Among these tables, only spPrestamos offers such a remove method.
            ''' </summary>
            Public Sub RemovespPrestamosRow(row As spPrestamosRow)
                Rows.Remove(row)
            End Sub

        End Class

        Partial Public Class spPrestamosRow
            Inherits FilaTipada

            ''' <summary>
            ''' The framework passes the DataRowBuilder when the table creates a row through NewRow.
            ''' Making the constructor Friend keeps code outside this assembly from creating rows of
            ''' this type any other way.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Each property maps one-to-one onto the column of the same name. The getter reads
            ''' through the inherited valor helper as the property's type, and the setter writes
            ''' through the row indexer. The indexer checks the value against the column type and,
            ''' for this key column, against uniqueness once the row is in the table.
            ''' </summary>
            Public Property PrestamoID As String
                Get
                    Return valor(Of String)("PrestamoID")
                End Get
                Set(value As String)
                    Me("PrestamoID") = value
                End Set
            End Property

            Public Property ClienteID As Integer
                Get
                    Return valor(Of Integer)("ClienteID")
                End Get
                Set(value As Integer)
                    Me("ClienteID") = value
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

            Public Property Etapa As Short
                Get
                    Return valor(Of Short)("Etapa")
                End Get
                Set(value As Short)
                    Me("Etapa") = value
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

            ''' <summary>
            ''' GaranteID has no default, so a loan without a codeudor keeps DBNull here, and
            ''' IsGaranteIDNull tells that apart from an id. spPrestamosCliente gives the Rol
            ''' "Codeudor" when p.GaranteID equals the client, but only if the client is not also
            ''' the deudor, because its CASE tests ClienteID first.
            ''' </summary>
            Public Property GaranteID As Integer
                Get
                    Return valor(Of Integer)("GaranteID")
                End Get
                Set(value As Integer)
                    Me("GaranteID") = value
                End Set
            End Property

            Public Function IsGaranteIDNull() As Boolean
                Return IsNull("GaranteID")
            End Function

            ''' <summary>
            ''' PrestamoGID is text even though it names a client. spPrestamosCliente finds the
            ''' "Segundo codeudor" by comparing it with CAST(clienteID AS text). Client 25 therefore
            ''' matches only the exact string "25", not " 25" or "025".
            ''' </summary>
            Public Property PrestamoGID As String
                Get
                    Return valor(Of String)("PrestamoGID")
                End Get
                Set(value As String)
                    Me("PrestamoGID") = value
                End Set
            End Property

            Public Function IsPrestamoGIDNull() As Boolean
                Return IsNull("PrestamoGID")
            End Function

            ''' <summary>
            ''' SolicitudID defaults to 0 rather than DBNull. A loan not tied to a request carries
            ''' 0, which finds a spSolicitudes row through FindBySolicitudID only if a request with
            ''' id 0 has been loaded.
            ''' </summary>
            Public Property SolicitudID As Integer
                Get
                    Return valor(Of Integer)("SolicitudID")
                End Get
                Set(value As Integer)
                    Me("SolicitudID") = value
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

            Public Property DirectorID As Integer
                Get
                    Return valor(Of Integer)("DirectorID")
                End Get
                Set(value As Integer)
                    Me("DirectorID") = value
                End Set
            End Property

            Public Property EjecutivoID As Integer
                Get
                    Return valor(Of Integer)("EjecutivoID")
                End Get
                Set(value As Integer)
                    Me("EjecutivoID") = value
                End Set
            End Property

            Public Property EmitidoPorEID As Integer
                Get
                    Return valor(Of Integer)("EmitidoPorEID")
                End Get
                Set(value As Integer)
                    Me("EmitidoPorEID") = value
                End Set
            End Property

            ''' <summary>
            ''' NotarioID and the role ids after it (FirmaLegalID, AlguacilID, TestigoUnoID,
            ''' TestigoDosID) have no default and can be DBNull. NotarioID is the only one of these
            ''' with a Set…Null helper, which writes DBNull.Value through the indexer. The others
            ''' can be cleared the same way with Me(columnName) = DBNull.Value.
            ''' </summary>
            Public Property NotarioID As Integer
                Get
                    Return valor(Of Integer)("NotarioID")
                End Get
                Set(value As Integer)
                    Me("NotarioID") = value
                End Set
            End Property

            Public Function IsNotarioIDNull() As Boolean
                Return IsNull("NotarioID")
            End Function

            Public Sub SetNotarioIDNull()
                Me("NotarioID") = DBNull.Value
            End Sub

            Public Property FirmaLegalID As Integer
                Get
                    Return valor(Of Integer)("FirmaLegalID")
                End Get
                Set(value As Integer)
                    Me("FirmaLegalID") = value
                End Set
            End Property

            Public Function IsFirmaLegalIDNull() As Boolean
                Return IsNull("FirmaLegalID")
            End Function

            Public Property AlguacilID As Integer
                Get
                    Return valor(Of Integer)("AlguacilID")
                End Get
                Set(value As Integer)
                    Me("AlguacilID") = value
                End Set
            End Property

            Public Function IsAlguacilIDNull() As Boolean
                Return IsNull("AlguacilID")
            End Function

            Public Property TestigoUnoID As Integer
                Get
                    Return valor(Of Integer)("TestigoUnoID")
                End Get
                Set(value As Integer)
                    Me("TestigoUnoID") = value
                End Set
            End Property

            Public Function IsTestigoUnoIDNull() As Boolean
                Return IsNull("TestigoUnoID")
            End Function

            Public Property TestigoDosID As Integer
                Get
                    Return valor(Of Integer)("TestigoDosID")
                End Get
                Set(value As Integer)
                    Me("TestigoDosID") = value
                End Set
            End Property

            Public Function IsTestigoDosIDNull() As Boolean
                Return IsNull("TestigoDosID")
            End Function

            ''' <summary>
            ''' TipoDePrestamo is a Short, like spTiposDePrestamos.TipoDePrestamoID, so its value
            ''' can be passed straight to FindByTipoDePrestamoID. The default 0 finds a row only if
            ''' a type 0 has been loaded.
            ''' </summary>
            Public Property TipoDePrestamo As Short
                Get
                    Return valor(Of Short)("TipoDePrestamo")
                End Get
                Set(value As Short)
                    Me("TipoDePrestamo") = value
                End Set
            End Property

            Public Property TipoDeActo As Short
                Get
                    Return valor(Of Short)("TipoDeActo")
                End Get
                Set(value As Short)
                    Me("TipoDeActo") = value
                End Set
            End Property

            Public Property modoDePrestamo As Short
                Get
                    Return valor(Of Short)("modoDePrestamo")
                End Get
                Set(value As Short)
                    Me("modoDePrestamo") = value
                End Set
            End Property

            Public Property Moneda As String
                Get
                    Return valor(Of String)("Moneda")
                End Get
                Set(value As String)
                    Me("Moneda") = value
                End Set
            End Property

            Public Property MontoPrestamo As Decimal
                Get
                    Return valor(Of Decimal)("MontoPrestamo")
                End Get
                Set(value As Decimal)
                    Me("MontoPrestamo") = value
                End Set
            End Property

            Public Property MontoAprobado As Decimal
                Get
                    Return valor(Of Decimal)("MontoAprobado")
                End Get
                Set(value As Decimal)
                    Me("MontoAprobado") = value
                End Set
            End Property

            Public Property MontoPorPagos As Decimal
                Get
                    Return valor(Of Decimal)("MontoPorPagos")
                End Get
                Set(value As Decimal)
                    Me("MontoPorPagos") = value
                End Set
            End Property

            Public Property MontoCobrado As Decimal
                Get
                    Return valor(Of Decimal)("MontoCobrado")
                End Get
                Set(value As Decimal)
                    Me("MontoCobrado") = value
                End Set
            End Property

            Public Property MontoEstimadoAlTermino As Decimal
                Get
                    Return valor(Of Decimal)("MontoEstimadoAlTermino")
                End Get
                Set(value As Decimal)
                    Me("MontoEstimadoAlTermino") = value
                End Set
            End Property

            Public Property CostosDeCierre As Decimal
                Get
                    Return valor(Of Decimal)("CostosDeCierre")
                End Get
                Set(value As Decimal)
                    Me("CostosDeCierre") = value
                End Set
            End Property

            Public Property TipoDeCargo As Short
                Get
                    Return valor(Of Short)("TipoDeCargo")
                End Get
                Set(value As Short)
                    Me("TipoDeCargo") = value
                End Set
            End Property

            Public Function IsTipoDeCargoNull() As Boolean
                Return IsNull("TipoDeCargo")
            End Function

            Public Property Interes As Decimal
                Get
                    Return valor(Of Decimal)("Interes")
                End Get
                Set(value As Decimal)
                    Me("Interes") = value
                End Set
            End Property

            Public Property Termino As Decimal
                Get
                    Return valor(Of Decimal)("Termino")
                End Get
                Set(value As Decimal)
                    Me("Termino") = value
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

            Public Property FrecuenciaDePagos As Integer
                Get
                    Return valor(Of Integer)("FrecuenciaDePagos")
                End Get
                Set(value As Integer)
                    Me("FrecuenciaDePagos") = value
                End Set
            End Property

            Public Property Incurrimiento As Short
                Get
                    Return valor(Of Short)("Incurrimiento")
                End Get
                Set(value As Short)
                    Me("Incurrimiento") = value
                End Set
            End Property

            Public Property excluirDiasFestivos As Boolean
                Get
                    Return valor(Of Boolean)("excluirDiasFestivos")
                End Get
                Set(value As Boolean)
                    Me("excluirDiasFestivos") = value
                End Set
            End Property

            Public Property perdonMoratorioTermino As Short
                Get
                    Return valor(Of Short)("perdonMoratorioTermino")
                End Get
                Set(value As Short)
                    Me("perdonMoratorioTermino") = value
                End Set
            End Property

            Public Property FrecuenciaMoratoria As Integer
                Get
                    Return valor(Of Integer)("FrecuenciaMoratoria")
                End Get
                Set(value As Integer)
                    Me("FrecuenciaMoratoria") = value
                End Set
            End Property

            Public Property PorcentajeMoratorio As Decimal
                Get
                    Return valor(Of Decimal)("PorcentajeMoratorio")
                End Get
                Set(value As Decimal)
                    Me("PorcentajeMoratorio") = value
                End Set
            End Property

            Public Property PorcionMoratoriaPorCuota As Decimal
                Get
                    Return valor(Of Decimal)("PorcionMoratoriaPorCuota")
                End Get
                Set(value As Decimal)
                    Me("PorcionMoratoriaPorCuota") = value
                End Set
            End Property

            Public Property CheckNumber As Integer
                Get
                    Return valor(Of Integer)("CheckNumber")
                End Get
                Set(value As Integer)
                    Me("CheckNumber") = value
                End Set
            End Property

            Public Function IsCheckNumberNull() As Boolean
                Return IsNull("CheckNumber")
            End Function

            Public Property desembolsoTrans As String
                Get
                    Return valor(Of String)("desembolsoTrans")
                End Get
                Set(value As String)
                    Me("desembolsoTrans") = value
                End Set
            End Property

            Public Function IsdesembolsoTransNull() As Boolean
                Return IsNull("desembolsoTrans")
            End Function

            ''' <summary>
            ''' The informes treat Fecha as the date the loan was made. spPrestamosGestionados keeps
            ''' Fecha in [desde, hastaExclusive), and spPrestamosAlCorte requires Fecha &lt; corte.
            ''' The time of day stamped by NewspPrestamosRow counts in both comparisons.
            ''' </summary>
            Public Property Fecha As Date
                Get
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
                End Set
            End Property

            Public Property FechaInicioDeIncurrimiento As Date
                Get
                    Return valor(Of Date)("FechaInicioDeIncurrimiento")
                End Get
                Set(value As Date)
                    Me("FechaInicioDeIncurrimiento") = value
                End Set
            End Property

            ''' <summary>
            ''' spPrestamosSaldados uses FechaSaldado only for stages 2 and 7, keeping a loan when
            ''' it falls in [desde, hastaExclusive). spPrestamosAlCorte drops a loan settled before
            ''' desde. A fresh row leaves this column DBNull.
            ''' </summary>
            Public Property FechaSaldado As Date
                Get
                    Return valor(Of Date)("FechaSaldado")
                End Get
                Set(value As Date)
                    Me("FechaSaldado") = value
                End Set
            End Property

            Public Property EstadoModificado As Date
                Get
                    Return valor(Of Date)("EstadoModificado")
                End Get
                Set(value As Date)
                    Me("EstadoModificado") = value
                End Set
            End Property

            Public Property enProid As Boolean
                Get
                    Return valor(Of Boolean)("enProid")
                End Get
                Set(value As Boolean)
                    Me("enProid") = value
                End Set
            End Property

            Public Property Placa As String
                Get
                    Return valor(Of String)("Placa")
                End Get
                Set(value As String)
                    Me("Placa") = value
                End Set
            End Property

            Public Property Chasis As String
                Get
                    Return valor(Of String)("Chasis")
                End Get
                Set(value As String)
                    Me("Chasis") = value
                End Set
            End Property

        End Class

        Partial Public Class spTiposDePrestamosDataTable
            Inherits TablaTipada(Of spTiposDePrestamosRow)

            ''' <summary>
            ''' Lookup table of loan types keyed by the Short TipoDePrestamoID, which is neither
            ''' auto-incremented nor defaulted, so the id must be set before the row is added.
            ''' TipoDePrestamo defaults to "" and Estado to 1, whereas loans, guarantees and cuotas
            ''' default Estado to 0.
            ''' </summary>
            Public Sub New()
                TableName = "spTiposDePrestamos"
                Columns.Add("TipoDePrestamoID", GetType(Short))
                Columns.Add("TipoDePrestamo", GetType(String)).DefaultValue = ""
                Columns.Add("Descripcion", GetType(String))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                PrimaryKey = New DataColumn() {Columns("TipoDePrestamoID")}
            End Sub

            Public Function FindByTipoDePrestamoID(TipoDePrestamoID As Short) As spTiposDePrestamosRow
                Return CType(Rows.Find(New Object() {TipoDePrestamoID}), spTiposDePrestamosRow)
            End Function

            Public Function NewspTiposDePrestamosRow() As spTiposDePrestamosRow
                Return CType(NewRow(), spTiposDePrestamosRow)
            End Function

            Public Sub AddspTiposDePrestamosRow(row As spTiposDePrestamosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spTiposDePrestamosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property TipoDePrestamoID As Short
                Get
                    Return valor(Of Short)("TipoDePrestamoID")
                End Get
                Set(value As Short)
                    Me("TipoDePrestamoID") = value
                End Set
            End Property

            Public Property TipoDePrestamo As String
                Get
                    Return valor(Of String)("TipoDePrestamo")
                End Get
                Set(value As String)
                    Me("TipoDePrestamo") = value
                End Set
            End Property

            Public Property Descripcion As String
                Get
                    Return valor(Of String)("Descripcion")
                End Get
                Set(value As String)
                    Me("Descripcion") = value
                End Set
            End Property

            Public Function IsDescripcionNull() As Boolean
                Return IsNull("Descripcion")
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

        Partial Public Class spSolicitudesDataTable
            Inherits TablaTipada(Of spSolicitudesRow)

            ''' <summary>
            ''' SolicitudID has neither AutoIncrement nor a default. A new request needs its id set
            ''' before AddspSolicitudesRow, otherwise the primary key's non-null rule rejects it.
            ''' spGarantias, spGrupos and spCuotas, by contrast, number new rows themselves.
            ''' </summary>
            Public Sub New()
                TableName = "spSolicitudes"
                Columns.Add("SolicitudID", GetType(Integer))
                Columns.Add("ClienteID", GetType(Integer)).DefaultValue = 0
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("SolicitudCliente", GetType(String)).DefaultValue = ""
                Columns.Add("SolicitudGarante", GetType(String))
                Columns.Add("Transaccion", GetType(String))
                Columns.Add("TipoDePrestamo", GetType(Short)).DefaultValue = 0S
                Columns.Add("SometidoPorEmpleadoID", GetType(Integer)).DefaultValue = 0
                ' AprobadoPorEmpleadoID has no default, unlike SometidoPorEmpleadoID (0), so it
                ' stays DBNull until someone sets it. FechaProcesada likewise starts empty.
                Columns.Add("AprobadoPorEmpleadoID", GetType(Integer))
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("FechaProcesada", GetType(Date))
                Columns.Add("Estatus", GetType(Short)).DefaultValue = 0S
                PrimaryKey = New DataColumn() {Columns("SolicitudID")}
            End Sub

            Public Function FindBySolicitudID(SolicitudID As Integer) As spSolicitudesRow
                Return CType(Rows.Find(New Object() {SolicitudID}), spSolicitudesRow)
            End Function

            ''' <summary>
            ''' Only Fecha is stamped with Date.Now; FechaProcesada is left DBNull, and Estatus
            ''' starts at its default 0.
            ''' </summary>
            Public Function NewspSolicitudesRow() As spSolicitudesRow
                Dim row As spSolicitudesRow = CType(NewRow(), spSolicitudesRow)
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspSolicitudesRow(row As spSolicitudesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spSolicitudesRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property SolicitudID As Integer
                Get
                    Return valor(Of Integer)("SolicitudID")
                End Get
                Set(value As Integer)
                    Me("SolicitudID") = value
                End Set
            End Property

            Public Property ClienteID As Integer
                Get
                    Return valor(Of Integer)("ClienteID")
                End Get
                Set(value As Integer)
                    Me("ClienteID") = value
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

            Public Property SolicitudCliente As String
                Get
                    Return valor(Of String)("SolicitudCliente")
                End Get
                Set(value As String)
                    Me("SolicitudCliente") = value
                End Set
            End Property

            Public Property SolicitudGarante As String
                Get
                    Return valor(Of String)("SolicitudGarante")
                End Get
                Set(value As String)
                    Me("SolicitudGarante") = value
                End Set
            End Property

            Public Function IsSolicitudGaranteNull() As Boolean
                Return IsNull("SolicitudGarante")
            End Function

            Public Property Transaccion As String
                Get
                    Return valor(Of String)("Transaccion")
                End Get
                Set(value As String)
                    Me("Transaccion") = value
                End Set
            End Property

            Public Function IsTransaccionNull() As Boolean
                Return IsNull("Transaccion")
            End Function

            Public Property TipoDePrestamo As Short
                Get
                    Return valor(Of Short)("TipoDePrestamo")
                End Get
                Set(value As Short)
                    Me("TipoDePrestamo") = value
                End Set
            End Property

            Public Property SometidoPorEmpleadoID As Integer
                Get
                    Return valor(Of Integer)("SometidoPorEmpleadoID")
                End Get
                Set(value As Integer)
                    Me("SometidoPorEmpleadoID") = value
                End Set
            End Property

            Public Property AprobadoPorEmpleadoID As Integer
                Get
                    Return valor(Of Integer)("AprobadoPorEmpleadoID")
                End Get
                Set(value As Integer)
                    Me("AprobadoPorEmpleadoID") = value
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

            Public Property FechaProcesada As Date
                Get
                    Return valor(Of Date)("FechaProcesada")
                End Get
                Set(value As Date)
                    Me("FechaProcesada") = value
                End Set
            End Property

            Public Property Estatus As Short
                Get
                    Return valor(Of Short)("Estatus")
                End Get
                Set(value As Short)
                    Me("Estatus") = value
                End Set
            End Property

        End Class

        Partial Public Class spGarantiasDataTable
            Inherits TablaTipada(Of spGarantiasRow)

            ''' <summary>
            ''' Schema of the guarantees pledged by a client: each row belongs to a ClienteID, not
            ''' to a loan. spGarantiasInforme joins it to spClientes and spGarantiasTipo.
            ''' </summary>
            Public Sub New()
                TableName = "spGarantias"
                With Columns.Add("GarantiaID", GetType(Long))
                    ' GarantiaID counts downward from -1, so the first three new rows get -1, -2
                    ' and -3. Negative ids cannot clash with keys from the database as long as
                    ' those are positive. This lets new rows and loaded rows share the table under
                    ' one primary key.
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("ClienteID", GetType(Integer))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("Condicion", GetType(Short)).DefaultValue = 0S
                ' Cantidad defaults to 1 and ValorUnidad to 0. spGarantiasInforme reports Valor as
                ' Cantidad * ValorUnidad, so a new guarantee is worth 0 until a unit value is set.
                ' Three units at 250 give 750.
                Columns.Add("Cantidad", GetType(Integer)).DefaultValue = 1
                Columns.Add("Articulo", GetType(String)).DefaultValue = ""
                Columns.Add("ValorUnidad", GetType(Decimal)).DefaultValue = 0D
                ' Tipo is an Integer matching spGarantiasTipo.GarantiaTipoID. spGarantiasInforme
                ' LEFT JOINs on it and shows '' as the type when Tipo is NULL or names no type.
                Columns.Add("Tipo", GetType(Integer))
                Columns.Add("Marca", GetType(String))
                Columns.Add("Modelo", GetType(String))
                Columns.Add("Serie", GetType(String))
                Columns.Add("Descripcion", GetType(String))
                Columns.Add("Fecha", GetType(Date))
                PrimaryKey = New DataColumn() {Columns("GarantiaID")}
            End Sub

            Public Function FindByGarantiaID(GarantiaID As Long) As spGarantiasRow
                Return CType(Rows.Find(New Object() {GarantiaID}), spGarantiasRow)
            End Function

            Public Function NewspGarantiasRow() As spGarantiasRow
                Dim row As spGarantiasRow = CType(NewRow(), spGarantiasRow)
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspGarantiasRow(row As spGarantiasRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spGarantiasRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property GarantiaID As Long
                Get
                    Return valor(Of Long)("GarantiaID")
                End Get
                Set(value As Long)
                    Me("GarantiaID") = value
                End Set
            End Property

            Public Property ClienteID As Integer
                Get
                    Return valor(Of Integer)("ClienteID")
                End Get
                Set(value As Integer)
                    Me("ClienteID") = value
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

            Public Property Condicion As Short
                Get
                    Return valor(Of Short)("Condicion")
                End Get
                Set(value As Short)
                    Me("Condicion") = value
                End Set
            End Property

            Public Property Cantidad As Integer
                Get
                    Return valor(Of Integer)("Cantidad")
                End Get
                Set(value As Integer)
                    Me("Cantidad") = value
                End Set
            End Property

            Public Property Articulo As String
                Get
                    Return valor(Of String)("Articulo")
                End Get
                Set(value As String)
                    Me("Articulo") = value
                End Set
            End Property

            Public Property ValorUnidad As Decimal
                Get
                    Return valor(Of Decimal)("ValorUnidad")
                End Get
                Set(value As Decimal)
                    Me("ValorUnidad") = value
                End Set
            End Property

            Public Property Tipo As Integer
                Get
                    Return valor(Of Integer)("Tipo")
                End Get
                Set(value As Integer)
                    Me("Tipo") = value
                End Set
            End Property

            Public Function IsTipoNull() As Boolean
                Return IsNull("Tipo")
            End Function

            Public Property Marca As String
                Get
                    Return valor(Of String)("Marca")
                End Get
                Set(value As String)
                    Me("Marca") = value
                End Set
            End Property

            Public Function IsMarcaNull() As Boolean
                Return IsNull("Marca")
            End Function

            Public Property Modelo As String
                Get
                    Return valor(Of String)("Modelo")
                End Get
                Set(value As String)
                    Me("Modelo") = value
                End Set
            End Property

            Public Function IsModeloNull() As Boolean
                Return IsNull("Modelo")
            End Function

            Public Property Serie As String
                Get
                    Return valor(Of String)("Serie")
                End Get
                Set(value As String)
                    Me("Serie") = value
                End Set
            End Property

            Public Function IsSerieNull() As Boolean
                Return IsNull("Serie")
            End Function

            Public Property Descripcion As String
                Get
                    Return valor(Of String)("Descripcion")
                End Get
                Set(value As String)
                    Me("Descripcion") = value
                End Set
            End Property

            Public Function IsDescripcionNull() As Boolean
                Return IsNull("Descripcion")
            End Function

            Public Property Fecha As Date
                Get
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
                End Set
            End Property

        End Class

        Partial Public Class spGarantiasTipoDataTable
            Inherits TablaTipada(Of spGarantiasTipoRow)

            ''' <summary>
            ''' Lookup of guarantee types keyed by GarantiaTipoID, which is not auto-incremented.
            ''' The id must be given before Add. GarantiaTipo defaults to "", which is also what
            ''' spGarantiasInforme shows when a guarantee has no matching type.
            ''' </summary>
            Public Sub New()
                TableName = "spGarantiasTipo"
                Columns.Add("GarantiaTipoID", GetType(Integer))
                Columns.Add("GarantiaTipo", GetType(String)).DefaultValue = ""
                PrimaryKey = New DataColumn() {Columns("GarantiaTipoID")}
            End Sub

            Public Function FindByGarantiaTipoID(GarantiaTipoID As Integer) As spGarantiasTipoRow
                Return CType(Rows.Find(New Object() {GarantiaTipoID}), spGarantiasTipoRow)
            End Function

            Public Function NewspGarantiasTipoRow() As spGarantiasTipoRow
                Return CType(NewRow(), spGarantiasTipoRow)
            End Function

            Public Sub AddspGarantiasTipoRow(row As spGarantiasTipoRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spGarantiasTipoRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property GarantiaTipoID As Integer
                Get
                    Return valor(Of Integer)("GarantiaTipoID")
                End Get
                Set(value As Integer)
                    Me("GarantiaTipoID") = value
                End Set
            End Property

            Public Property GarantiaTipo As String
                Get
                    Return valor(Of String)("GarantiaTipo")
                End Get
                Set(value As String)
                    Me("GarantiaTipo") = value
                End Set
            End Property

        End Class

        Partial Public Class spOtrosParametersDataTable
            Inherits TablaTipada(Of spOtrosParametersRow)

            ''' <summary>
            ''' Key-value table: ParameterID is the unique key and Valor is plain text defaulting to
            ''' "". Turning Valor into a number or a date is left to whoever reads it.
            ''' </summary>
            Public Sub New()
                TableName = "spOtrosParameters"
                Columns.Add("ParameterID", GetType(Integer))
                Columns.Add("Valor", GetType(String)).DefaultValue = ""
                PrimaryKey = New DataColumn() {Columns("ParameterID")}
            End Sub

            Public Function FindByParameterID(ParameterID As Integer) As spOtrosParametersRow
                Return CType(Rows.Find(New Object() {ParameterID}), spOtrosParametersRow)
            End Function

            Public Function NewspOtrosParametersRow() As spOtrosParametersRow
                Return CType(NewRow(), spOtrosParametersRow)
            End Function

            Public Sub AddspOtrosParametersRow(row As spOtrosParametersRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spOtrosParametersRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property ParameterID As Integer
                Get
                    Return valor(Of Integer)("ParameterID")
                End Get
                Set(value As Integer)
                    Me("ParameterID") = value
                End Set
            End Property

            ''' <summary>
            ''' VB identifiers ignore case, so a property named Valor, after its column, collides
            ''' with the inherited valor helper. Shadows hides the base member under that name in
            ''' this class, which is why the getter calls MyBase.valor explicitly. A plain valor(Of
            ''' String) here would resolve to this property, which takes no type argument.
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

        Partial Public Class spGruposDataTable
            Inherits TablaTipada(Of spGruposRow)

            Public Sub New()
                TableName = "spGrupos"
                With Columns.Add("GrupoID", GetType(Integer))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("Grupo", GetType(String)).DefaultValue = ""
                Columns.Add("EmpleadoID", GetType(Integer)).DefaultValue = 0
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                Columns.Add("Fecha", GetType(Date))
                PrimaryKey = New DataColumn() {Columns("GrupoID")}
            End Sub

            Public Function FindByGrupoID(GrupoID As Integer) As spGruposRow
                Return CType(Rows.Find(New Object() {GrupoID}), spGruposRow)
            End Function

            ''' <summary>
            ''' Stamps Fecha with Date.Now. Tipo (0) and Estado (1) come from the column defaults,
            ''' so IsTipoNull is False on a fresh row.
            ''' </summary>
            Public Function NewspGruposRow() As spGruposRow
                Dim row As spGruposRow = CType(NewRow(), spGruposRow)
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspGruposRow(row As spGruposRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spGruposRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property GrupoID As Integer
                Get
                    Return valor(Of Integer)("GrupoID")
                End Get
                Set(value As Integer)
                    Me("GrupoID") = value
                End Set
            End Property

            Public Property Grupo As String
                Get
                    Return valor(Of String)("Grupo")
                End Get
                Set(value As String)
                    Me("Grupo") = value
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

            Public Property Tipo As Short
                Get
                    Return valor(Of Short)("Tipo")
                End Get
                Set(value As Short)
                    Me("Tipo") = value
                End Set
            End Property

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

            Public Property Fecha As Date
                Get
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
                End Set
            End Property

        End Class

        Partial Public Class spGruposPrestamosDataTable
            Inherits TablaTipada(Of spGruposPrestamosRow)

            ''' <summary>
            ''' Link table between groups and loans with a composite key (GrupoID, PrestamoID). A
            ''' loan can sit in several groups, but adding the same pair twice fails.
            ''' FindByGrupoIDPrestamoID needs both parts, in key order. spPrestamosEnCarteras reads
            ''' the links through IN, so a loan in two groups of one employee appears once.
            ''' </summary>
            Public Sub New()
                TableName = "spGruposPrestamos"
                Columns.Add("GrupoID", GetType(Integer))
                Columns.Add("PrestamoID", GetType(String))
                PrimaryKey = New DataColumn() {Columns("GrupoID"), Columns("PrestamoID")}
            End Sub

            Public Function FindByGrupoIDPrestamoID(GrupoID As Integer, PrestamoID As String) As spGruposPrestamosRow
                Return CType(Rows.Find(New Object() {GrupoID, PrestamoID}), spGruposPrestamosRow)
            End Function

            Public Function NewspGruposPrestamosRow() As spGruposPrestamosRow
                Return CType(NewRow(), spGruposPrestamosRow)
            End Function

            Public Sub AddspGruposPrestamosRow(row As spGruposPrestamosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spGruposPrestamosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property GrupoID As Integer
                Get
                    Return valor(Of Integer)("GrupoID")
                End Get
                Set(value As Integer)
                    Me("GrupoID") = value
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

        End Class

        Partial Public Class spImpuestoPrestamosDataTable
            Inherits TablaTipada(Of spImpuestoPrestamosRow)

            ''' <summary>
            ''' Keyed on PrestamoID alone, so the table holds at most one tax row per loan; a second
            ''' row for the same loan is rejected as a duplicate. PrestamoID is text, matching
            ''' spPrestamos.PrestamoID.
            ''' </summary>
            Public Sub New()
                TableName = "spImpuestoPrestamos"
                Columns.Add("PrestamoID", GetType(String))
                Columns.Add("TipoDeImpuesto", GetType(Short)).DefaultValue = 0S
                Columns.Add("ImpuestoPorcentaje", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("MontoMinimo", GetType(Decimal)).DefaultValue = 0D
                PrimaryKey = New DataColumn() {Columns("PrestamoID")}
            End Sub

            Public Function FindByPrestamoID(PrestamoID As String) As spImpuestoPrestamosRow
                Return CType(Rows.Find(New Object() {PrestamoID}), spImpuestoPrestamosRow)
            End Function

            Public Function NewspImpuestoPrestamosRow() As spImpuestoPrestamosRow
                Return CType(NewRow(), spImpuestoPrestamosRow)
            End Function

            Public Sub AddspImpuestoPrestamosRow(row As spImpuestoPrestamosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spImpuestoPrestamosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property PrestamoID As String
                Get
                    Return valor(Of String)("PrestamoID")
                End Get
                Set(value As String)
                    Me("PrestamoID") = value
                End Set
            End Property

            Public Property TipoDeImpuesto As Short
                Get
                    Return valor(Of Short)("TipoDeImpuesto")
                End Get
                Set(value As Short)
                    Me("TipoDeImpuesto") = value
                End Set
            End Property

            Public Property ImpuestoPorcentaje As Decimal
                Get
                    Return valor(Of Decimal)("ImpuestoPorcentaje")
                End Get
                Set(value As Decimal)
                    Me("ImpuestoPorcentaje") = value
                End Set
            End Property

            Public Property MontoMinimo As Decimal
                Get
                    Return valor(Of Decimal)("MontoMinimo")
                End Get
                Set(value As Decimal)
                    Me("MontoMinimo") = value
                End Set
            End Property

        End Class

        Partial Public Class spCuotasDataTable
            Inherits TablaTipada(Of spCuotasRow)

            ''' <summary>
            ''' Schema of the cuotas. CuotaID is a Long that counts down from -1 for new rows, like
            ''' GarantiaID. TipoDeCuota defaults to 4, so a new row carries type 4 unless set.
            ''' spCostosYGastos keeps only charges of type 6 and 8, so such a row is never listed
            ''' there.
            ''' </summary>
            Public Sub New()
                TableName = "spCuotas"
                With Columns.Add("CuotaID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("PrestamoID", GetType(String))
                ' Numero defaults to 0. spCuotasDeVivos orders by PrestamoID, Numero and then
                ' CuotaID, so several cuotas of one loan left at 0 come out in the order of their
                ' ids, ahead of the numbered ones.
                Columns.Add("Numero", GetType(Integer)).DefaultValue = 0
                Columns.Add("TipoDeCuota", GetType(Short)).DefaultValue = 4S
                Columns.Add("Tipo", GetType(Short)).DefaultValue = 0S
                Columns.Add("FechaInicio", GetType(Date))
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Principal", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Interes", GetType(Decimal)).DefaultValue = 0D
                ' Descuento has no default and can be DBNull. The informes always read it as
                ' coalesce(Descuento, 0), so DBNull and 0 give the same net amount: Monto 1,000
                ' with no discount nets 1,000, and with 100 it nets 900.
                Columns.Add("Descuento", GetType(Decimal))
                ' Estado starts at 0. spPrestamosConAtrasos treats Estado 0 as an open charge, 4
                ' marks it settled, and rows in 5 or 8 are left out of every sum and count in
                ' selectPrestamos, spCuotasDeVivos and spHistorialCliente.
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                ' spHistorialCliente counts a cuota with Estado 4 as on time when the date of
                ' FechaSaldada is on or before the date of Fecha, and as late otherwise. A cuota
                ' in Estado 4 with no FechaSaldada falls in neither count. MaxAtraso measures
                ' FechaSaldada minus Fecha in days, using the day before corte when unpaid. With a
                ' due date on the 10th and corte on the 20th, an unpaid cuota gives 19 - 10 = 9
                ' days, and one paid on the 13th gives 3.
                Columns.Add("FechaSaldada", GetType(Date))
                Columns.Add("Recibo", GetType(String))
                PrimaryKey = New DataColumn() {Columns("CuotaID")}
            End Sub

            Public Function FindByCuotaID(CuotaID As Long) As spCuotasRow
                Return CType(Rows.Find(New Object() {CuotaID}), spCuotasRow)
            End Function

            ''' <summary>
            ''' Fecha and FechaInicio are both stamped with Date.Now. Fecha is the due date the
            ''' informes compare with the cutoff (Fecha &lt; corte), so it has to be replaced with
            ''' the real due date before the cuota is stored.
            ''' </summary>
            Public Function NewspCuotasRow() As spCuotasRow
                Dim row As spCuotasRow = CType(NewRow(), spCuotasRow)
                row.FechaInicio = Date.Now
                row.Fecha = Date.Now
                Return row
            End Function

            Public Sub AddspCuotasRow(row As spCuotasRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spCuotasRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property CuotaID As Long
                Get
                    Return valor(Of Long)("CuotaID")
                End Get
                Set(value As Long)
                    Me("CuotaID") = value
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

            Public Function IsTipoNull() As Boolean
                Return IsNull("Tipo")
            End Function

            Public Property FechaInicio As Date
                Get
                    Return valor(Of Date)("FechaInicio")
                End Get
                Set(value As Date)
                    Me("FechaInicio") = value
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

            Public Property Principal As Decimal
                Get
                    Return valor(Of Decimal)("Principal")
                End Get
                Set(value As Decimal)
                    Me("Principal") = value
                End Set
            End Property

            Public Property Interes As Decimal
                Get
                    Return valor(Of Decimal)("Interes")
                End Get
                Set(value As Decimal)
                    Me("Interes") = value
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

            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

        End Class

        Partial Public Class spPagosViewDataTable
            Inherits TablaTipada(Of spPagosViewRow)

            ''' <summary>
            ''' Schema of the spPagosView rows the informes query as v: one row per charge, cuotas
            ''' and other charges together. No column has a default and PagoID does not
            ''' auto-increment, so every value must come from what is loaded. PagoID is what abonos
            ''' point to through spAbonos.CuotaID, and spCostosYGastos also joins spCostosLegales on
            ''' it.
            ''' </summary>
            Public Sub New()
                TableName = "spPagosView"
                Columns.Add("PagoID", GetType(Long))
                Columns.Add("PrestamoID", GetType(String))
                ' spCobrosDetalle reports TipoDeCuota as TipoDeCargo and falls back to the abono's
                ' TipoDeAbono when the abono has no matching row here (its LEFT JOIN gives NULL).
                ' spCostosYGastos keeps only types 6 and 8.
                Columns.Add("TipoDeCuota", GetType(Short))
                Columns.Add("Tipo", GetType(Short))
                Columns.Add("Numero", GetType(Integer))
                Columns.Add("Monto", GetType(Decimal))
                ' spCobrosDetalle derives the capital part of an abono from these columns:
                ' round(Abono * Principal / Monto, 2), only when Orden = 0 and Monto > 0. For
                ' Monto 1,200, Principal 1,000 and an abono of 600, it gives 500.00. A charge with
                ' Monto 0 yields 0 instead of dividing by zero.
                Columns.Add("Principal", GetType(Decimal))
                ' In selectPrestamos, Vencido adds per charge greatest(Monto - Descuento - abonos
                ' before corte, 0). For Monto 1,000, Descuento 100 and 300 paid, it adds 600. If
                ' 950 had been paid, the result -50 becomes 0, so overpaying one charge never
                ' lowers what another still owes.
                Columns.Add("Descuento", GetType(Decimal))
                ' Vencido and CuotasVencidas skip charges with Estado 4 whose FechaSaldada is
                ' missing or before corte. A charge with Estado 4 settled on or after corte still
                ' counts, because it was open at the cutoff. A charge due on the 5th and settled
                ' on the 25th is still vencido for a corte on the 20th.
                Columns.Add("Estado", GetType(Short))
                Columns.Add("Fecha", GetType(Date))
                Columns.Add("FechaSaldada", GetType(Date))
                Columns.Add("Recibo", GetType(String))
                ' Orden 0 marks a cuota (EsCuota in spCobrosDetalle). In selectPrestamos, Cargos
                ' includes every Orden 0 row whatever its date, and other charges only when Fecha
                ' < corte. CuotasVencidas counts Orden 0 rows only. For a loan with twelve cuotas
                ' of 1,000 and a fee of 500 dated after corte, Cargos is 12,000.
                Columns.Add("Orden", GetType(Short))
                PrimaryKey = New DataColumn() {Columns("PagoID")}
            End Sub

            Public Function FindByPagoID(PagoID As Long) As spPagosViewRow
                Return CType(Rows.Find(New Object() {PagoID}), spPagosViewRow)
            End Function

            Public Function NewspPagosViewRow() As spPagosViewRow
                Return CType(NewRow(), spPagosViewRow)
            End Function

            Public Sub AddspPagosViewRow(row As spPagosViewRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spPagosViewRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property PagoID As Long
                Get
                    Return valor(Of Long)("PagoID")
                End Get
                Set(value As Long)
                    Me("PagoID") = value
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

            Public Function IsTipoNull() As Boolean
                Return IsNull("Tipo")
            End Function

            Public Property Numero As Integer
                Get
                    Return valor(Of Integer)("Numero")
                End Get
                Set(value As Integer)
                    Me("Numero") = value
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

            Public Property Principal As Decimal
                Get
                    Return valor(Of Decimal)("Principal")
                End Get
                Set(value As Decimal)
                    Me("Principal") = value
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

            Public Property Fecha As Date
                Get
                    Return valor(Of Date)("Fecha")
                End Get
                Set(value As Date)
                    Me("Fecha") = value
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

            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

            Public Property Orden As Short
                Get
                    Return valor(Of Short)("Orden")
                End Get
                Set(value As Short)
                    Me("Orden") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
