' Typed DataSet segurosDS: tables and rows of the company database (see schema.sql).
Namespace Global.CoreDB

    Partial Public Class segurosDS
        Inherits Global.System.Data.DataSet

        Public Sub New()
            Tables.Add(New spSegurosDataTable)
        End Sub

        Partial Public Class spSegurosDataTable
            Inherits TablaTipada(Of spSegurosRow)

            Public Sub New()
                TableName = "spSeguros"
                Columns.Add("SeguroID", GetType(Long))
                Columns.Add("PrestamoID", GetType(String))
                PrimaryKey = New DataColumn() {Columns("SeguroID")}
            End Sub

            Public Function FindBySeguroID(SeguroID As Long) As spSegurosRow
                Return CType(Rows.Find(New Object() {SeguroID}), spSegurosRow)
            End Function

            Public Function NewspSegurosRow() As spSegurosRow
                Return CType(NewRow(), spSegurosRow)
            End Function

            Public Sub AddspSegurosRow(row As spSegurosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spSegurosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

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

        End Class

    End Class

End Namespace
