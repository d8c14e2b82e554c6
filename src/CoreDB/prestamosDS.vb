' Typed DataSet prestamosDS: tables and rows of the company database (see schema.sql).
Namespace Global.CoreDB

    Partial Public Class prestamosDS
        Inherits Global.System.Data.DataSet

        Public Sub New()
            Tables.Add(New spPrestamosDataTable)
            Tables.Add(New spTiposDePrestamosDataTable)
            Tables.Add(New spGarantiasDataTable)
            Tables.Add(New spOtrosParametersDataTable)
        End Sub

        Partial Public Class spPrestamosDataTable
            Inherits TablaTipada(Of spPrestamosRow)

            Public Sub New()
                TableName = "spPrestamos"
                Columns.Add("PrestamoID", GetType(String))
                Columns.Add("ClienteID", GetType(Integer))
                Columns.Add("OficinaID", GetType(Integer))
                Columns.Add("Etapa", GetType(Short))
                Columns.Add("Estado", GetType(Short))
                PrimaryKey = New DataColumn() {Columns("PrestamoID")}
            End Sub

            Public Function FindByPrestamoID(PrestamoID As String) As spPrestamosRow
                Return CType(Rows.Find(New Object() {PrestamoID}), spPrestamosRow)
            End Function

            Public Function NewspPrestamosRow() As spPrestamosRow
                Return CType(NewRow(), spPrestamosRow)
            End Function

            Public Sub AddspPrestamosRow(row As spPrestamosRow)
                Rows.Add(row)
            End Sub

            Public Sub RemovespPrestamosRow(row As spPrestamosRow)
                Rows.Remove(row)
            End Sub

        End Class

        Partial Public Class spPrestamosRow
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

        End Class

        Partial Public Class spTiposDePrestamosDataTable
            Inherits TablaTipada(Of spTiposDePrestamosRow)

            Public Sub New()
                TableName = "spTiposDePrestamos"
                Columns.Add("TipoDePrestamoID", GetType(Short))
                Columns.Add("TipoDePrestamo", GetType(String))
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

        End Class

        Partial Public Class spGarantiasDataTable
            Inherits TablaTipada(Of spGarantiasRow)

            Public Sub New()
                TableName = "spGarantias"
                Columns.Add("GarantiaID", GetType(Long))
                Columns.Add("ClienteID", GetType(Integer))
                Columns.Add("Estado", GetType(Short))
                PrimaryKey = New DataColumn() {Columns("GarantiaID")}
            End Sub

            Public Function FindByGarantiaID(GarantiaID As Long) As spGarantiasRow
                Return CType(Rows.Find(New Object() {GarantiaID}), spGarantiasRow)
            End Function

            Public Function NewspGarantiasRow() As spGarantiasRow
                Return CType(NewRow(), spGarantiasRow)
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

        End Class

        Partial Public Class spOtrosParametersDataTable
            Inherits TablaTipada(Of spOtrosParametersRow)

            Public Sub New()
                TableName = "spOtrosParameters"
                Columns.Add("ParameterID", GetType(Integer))
                Columns.Add("Valor", GetType(String))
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

            Public Property Valor As String
                Get
                    Return valor(Of String)("Valor")
                End Get
                Set(value As String)
                    Me("Valor") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
