Imports System.Reflection

Namespace Global.CoreDB

    ''' <summary>Base de las tablas tipadas: filas del tipo TRow, por índice y por cuenta.</summary>
    Public MustInherit Class TablaTipada(Of TRow As Global.System.Data.DataRow)
        Inherits Global.System.Data.TypedTableBase(Of TRow)

        ''' <summary>
        ''' Counts every row in the collection, including rows marked Deleted whose deletion has not
        ''' yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As TRow
            Get
                ' Indexes that same collection, so a Deleted row can be returned here. An index
                ' out of range throws.
                Return CType(Rows(index), TRow)
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' DataTable calls this for each NewRow and during Fill. The binding flags let it reach
            ' the Friend constructors of the row classes, each of which must take a single
            ' DataRowBuilder.
            Return CType(Activator.CreateInstance(GetType(TRow), BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Object() {builder}, Nothing), TRow)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' Clone and Copy call this, so they build the concrete derived table, whose
            ' constructor recreates the columns.
            Return CType(Activator.CreateInstance(Me.GetType()), Global.System.Data.DataTable)
        End Function

    End Class

End Namespace

Namespace Global.CoreDB

    ''' <summary>Base de las filas tipadas: un valor nulo se lee como Nothing.</summary>
    Public MustInherit Class FilaTipada
        Inherits Global.System.Data.DataRow

        Protected Sub New(builder As Global.System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Protected Function valor(Of T)(columna As String) As T
            ' DBNull returns Nothing, the default of T: 0 for numbers, Nothing for strings,
            ' Date.MinValue for dates. Other values go through CType, so asking for a T the value
            ' cannot convert to throws.
            If IsDBNull(Me(columna)) Then Return Nothing
            Return CType(Me(columna), T)
        End Function

    End Class

End Namespace
