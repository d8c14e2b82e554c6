' Typed DataSet CuentasDS: tables and rows of the company database (see schema.sql).
Namespace Global.CoreDB

    Partial Public Class CuentasDS
        Inherits Global.System.Data.DataSet

        Public Sub New()
            Tables.Add(New spCuentasDataTable)
            Tables.Add(New spTransaccionesDataTable)
        End Sub

        Partial Public Class spCuentasDataTable
            Inherits TablaTipada(Of spCuentasRow)

            Public Sub New()
                TableName = "spCuentas"
                Columns.Add("CuentaID", GetType(String))
                Columns.Add("ClienteID", GetType(Integer))
                Columns.Add("Estado", GetType(Short))
                PrimaryKey = New DataColumn() {Columns("CuentaID")}
            End Sub

            Public Function FindByCuentaID(CuentaID As String) As spCuentasRow
                Return CType(Rows.Find(New Object() {CuentaID}), spCuentasRow)
            End Function

            Public Function NewspCuentasRow() As spCuentasRow
                Return CType(NewRow(), spCuentasRow)
            End Function

            Public Sub AddspCuentasRow(row As spCuentasRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spCuentasRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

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

            Public Property Estado As Short
                Get
                    Return valor(Of Short)("Estado")
                End Get
                Set(value As Short)
                    Me("Estado") = value
                End Set
            End Property

        End Class

        Partial Public Class spTransaccionesDataTable
            Inherits TablaTipada(Of spTransaccionesRow)

            Public Sub New()
                TableName = "spTransacciones"
                Columns.Add("TransaccionID", GetType(Long))
                Columns.Add("CuentaID", GetType(String))
                Columns.Add("Monto", GetType(Decimal))
                Columns.Add("Estado", GetType(Short))
                PrimaryKey = New DataColumn() {Columns("TransaccionID")}
            End Sub

            Public Function FindByTransaccionID(TransaccionID As Long) As spTransaccionesRow
                Return CType(Rows.Find(New Object() {TransaccionID}), spTransaccionesRow)
            End Function

            Public Function NewspTransaccionesRow() As spTransaccionesRow
                Return CType(NewRow(), spTransaccionesRow)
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

        End Class

    End Class

End Namespace
