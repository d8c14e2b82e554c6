' Typed DataSet cobrosDS: tables and rows of the company database (see schema.sql).
Namespace Global.CoreDB

    Partial Public Class cobrosDS
        Inherits Global.System.Data.DataSet

        Public Sub New()
            Tables.Add(New spAbonosDataTable)
        End Sub

        Partial Public Class spAbonosDataTable
            Inherits TablaTipada(Of spAbonosRow)

            Public Sub New()
                TableName = "spAbonos"
                Columns.Add("AbonoID", GetType(Long))
                Columns.Add("CuotaID", GetType(Long))
                Columns.Add("Abono", GetType(Decimal))
                Columns.Add("Estado", GetType(Short))
                PrimaryKey = New DataColumn() {Columns("AbonoID")}
            End Sub

            Public Function FindByAbonoID(AbonoID As Long) As spAbonosRow
                Return CType(Rows.Find(New Object() {AbonoID}), spAbonosRow)
            End Function

            Public Function NewspAbonosRow() As spAbonosRow
                Return CType(NewRow(), spAbonosRow)
            End Function

            Public Sub AddspAbonosRow(row As spAbonosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spAbonosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property AbonoID As Long
                Get
                    Return valor(Of Long)("AbonoID")
                End Get
                Set(value As Long)
                    Me("AbonoID") = value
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

            Public Property Abono As Decimal
                Get
                    Return valor(Of Decimal)("Abono")
                End Get
                Set(value As Decimal)
                    Me("Abono") = value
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
