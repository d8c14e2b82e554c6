' Typed DataSet CuentasDS: tables and rows of the company database (generated from schema.sql).
Namespace Global.CoreDB

    Partial Public Class CuentasDS
        Inherits Global.System.Data.DataSet

        ''' <summary>
        ''' Registers the five typed tables, and each table's own constructor sets its TableName and
        ''' columns. The order here fixes their positions in Tables, so Tables(0) is spCuentas and
        ''' Tables(4) is spTransRelaciones. This constructor adds no DataRelation, so the DataSet
        ''' does not check a CuentaID held in spTransacciones or spLibretas against spCuentas.
        ''' </summary>
        Public Sub New()
            Tables.Add(New spCuentasDataTable)
            Tables.Add(New spTransaccionesDataTable)
            Tables.Add(New spCuentasCertificadoDepositosDataTable)
            Tables.Add(New spLibretasDataTable)
            Tables.Add(New spTransRelacionesDataTable)
        End Sub

        Partial Public Class spCuentasDataTable
            Inherits TablaTipada(Of spCuentasRow)

            ''' <summary>
            ''' Builds the account schema column by column. Columns given a DefaultValue start with
            ''' it in every new row. Those without one, such as CuentaID, ClienteID, CoTituladoID,
            ''' ApoderadoID, TipoDePlazo and all five dates, start as DBNull until set.
            ''' </summary>
            Public Sub New()
                TableName = "spCuentas"
                Columns.Add("CuentaID", GetType(String))
                Columns.Add("ClienteID", GetType(Integer))
                ' The S suffix makes the default a Short, matching the column type. The Decimal
                ' and Boolean columns below get 0D and False in the same way.
                Columns.Add("Estado", GetType(Short)).DefaultValue = 0S
                Columns.Add("CoTituladoID", GetType(Integer))
                Columns.Add("ApoderadoID", GetType(Integer))
                Columns.Add("TipoDeCuenta", GetType(Integer)).DefaultValue = 0
                Columns.Add("TipoDeRetiro", GetType(Integer)).DefaultValue = 0
                Columns.Add("CicloIncurrimiento", GetType(Integer)).DefaultValue = 0
                Columns.Add("Tasa", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("InteresCapitalizable", GetType(Boolean)).DefaultValue = False
                ' New accounts default to the culture name es-DO, stored as a plain string.
                Columns.Add("MonedaCulture", GetType(String)).DefaultValue = "es-DO"
                ' SucursalID is the one numeric column in this table that defaults to 1 instead of
                ' 0.
                Columns.Add("SucursalID", GetType(Short)).DefaultValue = 1S
                Columns.Add("GestionadaPorEmpleadoID", GetType(Integer)).DefaultValue = 0
                Columns.Add("FechaCreada", GetType(Date))
                Columns.Add("FechaEstado", GetType(Date))
                Columns.Add("UltimoIncurrimiento", GetType(Date))
                Columns.Add("FechaCerrada", GetType(Date))
                Columns.Add("TipoDePlazo", GetType(Integer))
                Columns.Add("FechaPlazo", GetType(Date))
                ' Making CuentaID the primary key lets Rows.Find look rows up. By the ADO.NET rule
                ' it also makes the column unique and non-null, so two rows with the same CuentaID
                ' cannot both be in the table.
                PrimaryKey = New DataColumn() {Columns("CuentaID")}
            End Sub

            ''' <summary>
            ''' Rows.Find returns Nothing when no row has that CuentaID, and CType passes Nothing
            ''' through, so callers must test the result before using it.
            ''' </summary>
            Public Function FindByCuentaID(CuentaID As String) As spCuentasRow
                Return CType(Rows.Find(New Object() {CuentaID}), spCuentasRow)
            End Function

            ''' <summary>
            ''' Creates a detached row, not yet in Rows, with the column defaults applied, and
            ''' stamps three dates with the local clock. Each Date.Now is read separately, so the
            ''' three values can differ by a few ticks. CuentaID, FechaCerrada and FechaPlazo stay
            ''' DBNull, and CuentaID must be set before AddspCuentasRow or the add fails on the
            ''' non-null key.
            ''' </summary>
            Public Function NewspCuentasRow() As spCuentasRow
                Dim row As spCuentasRow = CType(NewRow(), spCuentasRow)
                row.FechaCreada = Date.Now
                row.FechaEstado = Date.Now
                row.UltimoIncurrimiento = Date.Now
                Return row
            End Function

            ''' <summary>
            ''' Rows.Add enforces the key. A duplicate CuentaID raises ConstraintException and a
            ''' missing one raises NoNullAllowedException; either way the table is left unchanged.
            ''' </summary>
            Public Sub AddspCuentasRow(row As spCuentasRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spCuentasRow
            Inherits FilaTipada

            ''' <summary>
            ''' Friend keeps this constructor out of reach outside the assembly. Callers get rows
            ''' from the table through NewspCuentasRow.
            ''' </summary>
            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' CuentaID is the primary key, so assigning a value already held by another row in the
            ''' same table raises ConstraintException.
            ''' </summary>
            Public Property CuentaID As String
                Get
                    Return valor(Of String)("CuentaID")
                End Get
                Set(value As String)
                    Me("CuentaID") = value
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

            ''' <summary>
            ''' Estado defaults to 0 here, while spTransacciones and spLibretas default their Estado
            ''' to 1.
            ''' </summary>
            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

            Public Property CoTituladoID As Integer
                Get
                    Return valor(Of Integer)("CoTituladoID")
                End Get
                Set(value As Integer)
                    Me("CoTituladoID") = value
                End Set
            End Property

            ''' <summary>
            ''' CoTituladoID has no default, so check this before reading the property. It stays
            ''' true until CoTituladoID is assigned.
            ''' </summary>
            Public Function IsCoTituladoIDNull() As Boolean
                Return IsNull("CoTituladoID")
            End Function

            ''' <summary>
            ''' Writes DBNull back, returning the column to the state a new row starts in.
            ''' </summary>
            Public Sub SetCoTituladoIDNull()
                Me("CoTituladoID") = DBNull.Value
            End Sub

            Public Property ApoderadoID As Integer
                Get
                    Return valor(Of Integer)("ApoderadoID")
                End Get
                Set(value As Integer)
                    Me("ApoderadoID") = value
                End Set
            End Property

            ''' <summary>
            ''' Follows the same pattern as CoTituladoID: ApoderadoID starts as DBNull, so test here
            ''' before reading.
            ''' </summary>
            Public Function IsApoderadoIDNull() As Boolean
                Return IsNull("ApoderadoID")
            End Function

            Public Sub SetApoderadoIDNull()
                Me("ApoderadoID") = DBNull.Value
            End Sub

            Public Property TipoDeCuenta As Integer
                Get
                    Return valor(Of Integer)("TipoDeCuenta")
                End Get
                Set(value As Integer)
                    Me("TipoDeCuenta") = value
                End Set
            End Property

            Public Property TipoDeRetiro As Integer
                Get
                    Return valor(Of Integer)("TipoDeRetiro")
                End Get
                Set(value As Integer)
                    Me("TipoDeRetiro") = value
                End Set
            End Property

            Public Property CicloIncurrimiento As Integer
                Get
                    Return valor(Of Integer)("CicloIncurrimiento")
                End Get
                Set(value As Integer)
                    Me("CicloIncurrimiento") = value
                End Set
            End Property

            Public Property Tasa As Decimal
                Get
                    Return valor(Of Decimal)("Tasa")
                End Get
                Set(value As Decimal)
                    Me("Tasa") = value
                End Set
            End Property

            ''' <summary>
            ''' Defaults to False, so a new account has InteresCapitalizable off until a caller sets
            ''' it.
            ''' </summary>
            Public Property InteresCapitalizable As Boolean
                Get
                    Return valor(Of Boolean)("InteresCapitalizable")
                End Get
                Set(value As Boolean)
                    Me("InteresCapitalizable") = value
                End Set
            End Property

            Public Property MonedaCulture As String
                Get
                    Return valor(Of String)("MonedaCulture")
                End Get
                Set(value As String)
                    Me("MonedaCulture") = value
                End Set
            End Property

            Public Property SucursalID As Short
                Get
                    Return valor(Of Short)("SucursalID")
                End Get
                Set(value As Short)
                    Me("SucursalID") = value
                End Set
            End Property

            ''' <summary>
            ''' Defaults to 0 rather than DBNull, so an account reads 0 here until an employee id is
            ''' assigned.
            ''' </summary>
            Public Property GestionadaPorEmpleadoID As Integer
                Get
                    Return valor(Of Integer)("GestionadaPorEmpleadoID")
                End Get
                Set(value As Integer)
                    Me("GestionadaPorEmpleadoID") = value
                End Set
            End Property

            ''' <summary>
            ''' NewspCuentasRow fills FechaCreada, FechaEstado and UltimoIncurrimiento. A row taken
            ''' from plain NewRow leaves them DBNull, and so does a row loaded with NULLs in these
            ''' columns.
            ''' </summary>
            Public Property FechaCreada As Date
                Get
                    Return valor(Of Date)("FechaCreada")
                End Get
                Set(value As Date)
                    Me("FechaCreada") = value
                End Set
            End Property

            Public Property FechaEstado As Date
                Get
                    Return valor(Of Date)("FechaEstado")
                End Get
                Set(value As Date)
                    Me("FechaEstado") = value
                End Set
            End Property

            Public Property UltimoIncurrimiento As Date
                Get
                    Return valor(Of Date)("UltimoIncurrimiento")
                End Get
                Set(value As Date)
                    Me("UltimoIncurrimiento") = value
                End Set
            End Property

            Public Property FechaCerrada As Date
                Get
                    Return valor(Of Date)("FechaCerrada")
                End Get
                Set(value As Date)
                    Me("FechaCerrada") = value
                End Set
            End Property

            ''' <summary>
            ''' Clears the closing date. FechaCerrada has no default, so a new row already starts
            ''' this way.
            ''' </summary>
            Public Sub SetFechaCerradaNull()
                Me("FechaCerrada") = DBNull.Value
            End Sub

            ''' <summary>
            ''' TipoDePlazo and FechaPlazo are both nullable with no default. Each has its own
            ''' Is...Null and Set...Null pair, so one can be null while the other holds a value.
            ''' </summary>
            Public Property TipoDePlazo As Integer
                Get
                    Return valor(Of Integer)("TipoDePlazo")
                End Get
                Set(value As Integer)
                    Me("TipoDePlazo") = value
                End Set
            End Property

            Public Function IsTipoDePlazoNull() As Boolean
                Return IsNull("TipoDePlazo")
            End Function

            Public Sub SetTipoDePlazoNull()
                Me("TipoDePlazo") = DBNull.Value
            End Sub

            Public Property FechaPlazo As Date
                Get
                    Return valor(Of Date)("FechaPlazo")
                End Get
                Set(value As Date)
                    Me("FechaPlazo") = value
                End Set
            End Property

            Public Function IsFechaPlazoNull() As Boolean
                Return IsNull("FechaPlazo")
            End Function

            Public Sub SetFechaPlazoNull()
                Me("FechaPlazo") = DBNull.Value
            End Sub

            ''' <summary>
            ''' TituladoID is a second name for the ClienteID column, not a column of its own.
            ''' Setting TituladoID = 42 makes ClienteID read 42, and the reverse also holds.
            ''' </summary>
            Public Property TituladoID As Integer
                Get
                    Return valor(Of Integer)("ClienteID")
                End Get
                Set(value As Integer)
                    Me("ClienteID") = value
                End Set
            End Property

        End Class

        Partial Public Class spTransaccionesDataTable
            Inherits TablaTipada(Of spTransaccionesRow)

            ''' <summary>
            ''' Builds the transaction schema. TransaccionID counts down from -1, so rows added
            ''' locally get -1, -2, -3 and so on, values kept apart from zero and any positive key.
            ''' Each value is assigned when NewRow creates the row.
            ''' </summary>
            Public Sub New()
                TableName = "spTransacciones"
                With Columns.Add("TransaccionID", GetType(Long))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("CuentaID", GetType(String))
                ' Monto, Balance and the two Ingreso columns are Decimal with 0D defaults, so a
                ' new transaction carries zero amounts until set.
                Columns.Add("Monto", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                Columns.Add("Numero", GetType(Integer)).DefaultValue = 0
                Columns.Add("EsRetiro", GetType(Boolean)).DefaultValue = False
                Columns.Add("Balance", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("Tipo", GetType(Integer)).DefaultValue = 0
                Columns.Add("Razon", GetType(Integer)).DefaultValue = 0
                Columns.Add("IngresoDevengado", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("IngresoIncurrido", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("FechaIniciada", GetType(Date))
                ' EmpleadoID defaults to 0, not DBNull, so a transaction with no employee assigned
                ' reads 0.
                Columns.Add("EmpleadoID", GetType(Integer)).DefaultValue = 0
                Columns.Add("Recibo", GetType(String))
                PrimaryKey = New DataColumn() {Columns("TransaccionID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing on a miss, like FindByCuentaID. A locally added row is found by its
            ''' negative id until that id is replaced.
            ''' </summary>
            Public Function FindByTransaccionID(TransaccionID As Long) As spTransaccionesRow
                Return CType(Rows.Find(New Object() {TransaccionID}), spTransaccionesRow)
            End Function

            ''' <summary>
            ''' Stamps only FechaIniciada. CuentaID and Recibo stay DBNull until set, and
            ''' TransaccionID already holds its next negative value.
            ''' </summary>
            Public Function NewspTransaccionesRow() As spTransaccionesRow
                Dim row As spTransaccionesRow = CType(NewRow(), spTransaccionesRow)
                row.FechaIniciada = Date.Now
                Return row
            End Function

            Public Sub AddspTransaccionesRow(row As spTransaccionesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spTransaccionesRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Setting TransaccionID replaces the generated negative value. A value already used by
            ''' another row in the table raises ConstraintException.
            ''' </summary>
            Public Property TransaccionID As Long
                Get
                    Return valor(Of Long)("TransaccionID")
                End Get
                Set(value As Long)
                    Me("TransaccionID") = value
                End Set
            End Property

            Public Property CuentaID As String
                Get
                    Return valor(Of String)("CuentaID")
                End Get
                Set(value As String)
                    Me("CuentaID") = value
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

            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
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

            Public Property EsRetiro As Boolean
                Get
                    Return valor(Of Boolean)("EsRetiro")
                End Get
                Set(value As Boolean)
                    Me("EsRetiro") = value
                End Set
            End Property

            Public Property Balance As Decimal
                Get
                    Return valor(Of Decimal)("Balance")
                End Get
                Set(value As Decimal)
                    Me("Balance") = value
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

            ''' <summary>
            ''' Tipo defaults to 0, so a freshly created row never reports null here. It does so
            ''' only once DBNull is written or arrives with loaded data.
            ''' </summary>
            Public Function IsTipoNull() As Boolean
                Return IsNull("Tipo")
            End Function

            Public Property Razon As Integer
                Get
                    Return valor(Of Integer)("Razon")
                End Get
                Set(value As Integer)
                    Me("Razon") = value
                End Set
            End Property

            Public Property IngresoDevengado As Decimal
                Get
                    Return valor(Of Decimal)("IngresoDevengado")
                End Get
                Set(value As Decimal)
                    Me("IngresoDevengado") = value
                End Set
            End Property

            Public Property IngresoIncurrido As Decimal
                Get
                    Return valor(Of Decimal)("IngresoIncurrido")
                End Get
                Set(value As Decimal)
                    Me("IngresoIncurrido") = value
                End Set
            End Property

            Public Property FechaIniciada As Date
                Get
                    Return valor(Of Date)("FechaIniciada")
                End Get
                Set(value As Date)
                    Me("FechaIniciada") = value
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

            Public Property Recibo As String
                Get
                    Return valor(Of String)("Recibo")
                End Get
                Set(value As String)
                    Me("Recibo") = value
                End Set
            End Property

            ''' <summary>
            ''' Recibo has no default, so this is true for every new row until Recibo is assigned.
            ''' </summary>
            Public Function IsReciboNull() As Boolean
                Return IsNull("Recibo")
            End Function

        End Class

        Partial Public Class spCuentasCertificadoDepositosDataTable
            Inherits TablaTipada(Of spCuentasCertificadoDepositosRow)

            ''' <summary>
            ''' The certificate table is keyed by an account id string that is not generated, so
            ''' each row needs CertificadoDeDepositosCuentaID set before it is added.
            ''' CuentaIDparaDevengarIntereses defaults to an empty string rather than DBNull.
            ''' </summary>
            Public Sub New()
                TableName = "spCuentasCertificadoDepositos"
                Columns.Add("CertificadoDeDepositosCuentaID", GetType(String))
                Columns.Add("CuentaIDparaDevengarIntereses", GetType(String)).DefaultValue = ""
                PrimaryKey = New DataColumn() {Columns("CertificadoDeDepositosCuentaID")}
            End Sub

            ''' <summary>
            ''' Returns Nothing when no certificate row has that id, so test the result before use.
            ''' </summary>
            Public Function FindByCertificadoDeDepositosCuentaID(CertificadoDeDepositosCuentaID As String) As spCuentasCertificadoDepositosRow
                Return CType(Rows.Find(New Object() {CertificadoDeDepositosCuentaID}), spCuentasCertificadoDepositosRow)
            End Function

            ''' <summary>
            ''' Stamps nothing. The row carries only its column defaults, and its key is DBNull
            ''' until assigned.
            ''' </summary>
            Public Function NewspCuentasCertificadoDepositosRow() As spCuentasCertificadoDepositosRow
                Return CType(NewRow(), spCuentasCertificadoDepositosRow)
            End Function

            Public Sub AddspCuentasCertificadoDepositosRow(row As spCuentasCertificadoDepositosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spCuentasCertificadoDepositosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' This is the primary key, so changing it to a value another row already holds raises
            ''' ConstraintException.
            ''' </summary>
            Public Property CertificadoDeDepositosCuentaID As String
                Get
                    Return valor(Of String)("CertificadoDeDepositosCuentaID")
                End Get
                Set(value As String)
                    Me("CertificadoDeDepositosCuentaID") = value
                End Set
            End Property

            Public Property CuentaIDparaDevengarIntereses As String
                Get
                    Return valor(Of String)("CuentaIDparaDevengarIntereses")
                End Get
                Set(value As String)
                    Me("CuentaIDparaDevengarIntereses") = value
                End Set
            End Property

        End Class

        Partial Public Class spLibretasDataTable
            Inherits TablaTipada(Of spLibretasRow)

            ''' <summary>
            ''' Libretas use the same countdown key scheme as transactions, but LibretaID is an
            ''' Integer. TransReciente is a Long, the same type as spTransacciones.TransaccionID,
            ''' and its default of 0 lies outside the -1, -2, ... range generated locally.
            ''' </summary>
            Public Sub New()
                TableName = "spLibretas"
                With Columns.Add("LibretaID", GetType(Integer))
                    .AutoIncrement = True
                    .AutoIncrementSeed = -1
                    .AutoIncrementStep = -1
                End With
                Columns.Add("CuentaID", GetType(String))
                Columns.Add("Estado", GetType(Short)).DefaultValue = 1S
                Columns.Add("LineaReciente", GetType(Integer)).DefaultValue = 0
                Columns.Add("TransReciente", GetType(Long)).DefaultValue = 0L
                Columns.Add("MontoReciente", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("FechaTransReciente", GetType(Date))
                Columns.Add("TipoDeTransReciente", GetType(Short)).DefaultValue = 0S
                Columns.Add("SaldoReciente", GetType(Decimal)).DefaultValue = 0D
                Columns.Add("EmpleadoIDReciente", GetType(Integer)).DefaultValue = 0
                PrimaryKey = New DataColumn() {Columns("LibretaID")}
            End Sub

            Public Function FindByLibretaID(LibretaID As Integer) As spLibretasRow
                Return CType(Rows.Find(New Object() {LibretaID}), spLibretasRow)
            End Function

            ''' <summary>
            ''' Stamps FechaTransReciente with the local clock. LineaReciente, TransReciente,
            ''' MontoReciente, TipoDeTransReciente, SaldoReciente and EmpleadoIDReciente start at
            ''' their 0 defaults, Estado starts at 1, and CuentaID stays DBNull.
            ''' </summary>
            Public Function NewspLibretasRow() As spLibretasRow
                Dim row As spLibretasRow = CType(NewRow(), spLibretasRow)
                row.FechaTransReciente = Date.Now
                Return row
            End Function

            Public Sub AddspLibretasRow(row As spLibretasRow)
                ' A duplicate LibretaID raises ConstraintException here. Generated ids avoid that
                ' unless LibretaID has been overwritten by hand.
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spLibretasRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property LibretaID As Integer
                Get
                    Return valor(Of Integer)("LibretaID")
                End Get
                Set(value As Integer)
                    Me("LibretaID") = value
                End Set
            End Property

            Public Property CuentaID As String
                Get
                    Return valor(Of String)("CuentaID")
                End Get
                Set(value As String)
                    Me("CuentaID") = value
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

            Public Property LineaReciente As Integer
                Get
                    Return valor(Of Integer)("LineaReciente")
                End Get
                Set(value As Integer)
                    Me("LineaReciente") = value
                End Set
            End Property

            Public Property TransReciente As Long
                Get
                    Return valor(Of Long)("TransReciente")
                End Get
                Set(value As Long)
                    Me("TransReciente") = value
                End Set
            End Property

            Public Property MontoReciente As Decimal
                Get
                    Return valor(Of Decimal)("MontoReciente")
                End Get
                Set(value As Decimal)
                    Me("MontoReciente") = value
                End Set
            End Property

            Public Property FechaTransReciente As Date
                Get
                    Return valor(Of Date)("FechaTransReciente")
                End Get
                Set(value As Date)
                    Me("FechaTransReciente") = value
                End Set
            End Property

            Public Property TipoDeTransReciente As Short
                Get
                    Return valor(Of Short)("TipoDeTransReciente")
                End Get
                Set(value As Short)
                    Me("TipoDeTransReciente") = value
                End Set
            End Property

            Public Property SaldoReciente As Decimal
                Get
                    Return valor(Of Decimal)("SaldoReciente")
                End Get
                Set(value As Decimal)
                    Me("SaldoReciente") = value
                End Set
            End Property

            Public Property EmpleadoIDReciente As Integer
                Get
                    Return valor(Of Integer)("EmpleadoIDReciente")
                End Get
                Set(value As Integer)
                    Me("EmpleadoIDReciente") = value
                End Set
            End Property

        End Class

        Partial Public Class spTransRelacionesDataTable
            Inherits TablaTipada(Of spTransRelacionesRow)

            ''' <summary>
            ''' TransRelacionID is a plain Integer key without autoincrement, so the caller must
            ''' assign it. Adding a row without it raises NoNullAllowedException, and a repeated
            ''' value raises ConstraintException. Relacion defaults to an empty string.
            ''' </summary>
            Public Sub New()
                TableName = "spTransRelaciones"
                Columns.Add("TransRelacionID", GetType(Integer))
                Columns.Add("Relacion", GetType(String)).DefaultValue = ""
                PrimaryKey = New DataColumn() {Columns("TransRelacionID")}
            End Sub

            Public Function FindByTransRelacionID(TransRelacionID As Integer) As spTransRelacionesRow
                Return CType(Rows.Find(New Object() {TransRelacionID}), spTransRelacionesRow)
            End Function

            ''' <summary>
            ''' Returns a detached row whose TransRelacionID is still DBNull, so it must be set
            ''' before AddspTransRelacionesRow.
            ''' </summary>
            Public Function NewspTransRelacionesRow() As spTransRelacionesRow
                Return CType(NewRow(), spTransRelacionesRow)
            End Function

            Public Sub AddspTransRelacionesRow(row As spTransRelacionesRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spTransRelacionesRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Changing this on a row already in the table re-checks the key, so a clash with
            ''' another row raises ConstraintException.
            ''' </summary>
            Public Property TransRelacionID As Integer
                Get
                    Return valor(Of Integer)("TransRelacionID")
                End Get
                Set(value As Integer)
                    Me("TransRelacionID") = value
                End Set
            End Property

            ''' <summary>
            ''' Relacion starts with its empty-string default, so on a new row the column holds a
            ''' value rather than DBNull.
            ''' </summary>
            Public Property Relacion As String
                Get
                    Return valor(Of String)("Relacion")
                End Get
                Set(value As String)
                    Me("Relacion") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
