' Typed DataSet RecursosHDS: tables and rows of the company database (see schema.sql).
Namespace Global.CoreDB

    Partial Public Class RecursosHDS
        Inherits Global.System.Data.DataSet

        Public Sub New()
            Tables.Add(New spEmpleadosDataTable)
        End Sub

        Partial Public Class spEmpleadosDataTable
            Inherits TablaTipada(Of spEmpleadosRow)

            Public Sub New()
                TableName = "spEmpleados"
                Columns.Add("EmpleadoID", GetType(Integer))
                Columns.Add("Nombre", GetType(String))
                Columns.Add("Apellido", GetType(String))
                Columns.Add("Cargo", GetType(Integer))
                Columns.Add("OficinaID", GetType(Integer))
                Columns.Add("Correo", GetType(String))
                Columns.Add("Estado", GetType(Short))
                PrimaryKey = New DataColumn() {Columns("EmpleadoID")}
            End Sub

            Public Function FindByEmpleadoID(EmpleadoID As Integer) As spEmpleadosRow
                Return CType(Rows.Find(New Object() {EmpleadoID}), spEmpleadosRow)
            End Function

            Public Function NewspEmpleadosRow() As spEmpleadosRow
                Return CType(NewRow(), spEmpleadosRow)
            End Function

            Public Sub AddspEmpleadosRow(row As spEmpleadosRow)
                Rows.Add(row)
            End Sub

        End Class

        Partial Public Class spEmpleadosRow
            Inherits FilaTipada

            Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property EmpleadoID As Integer
                Get
                    Return valor(Of Integer)("EmpleadoID")
                End Get
                Set(value As Integer)
                    Me("EmpleadoID") = value
                End Set
            End Property

            Public Property Nombre As String
                Get
                    Return valor(Of String)("Nombre")
                End Get
                Set(value As String)
                    Me("Nombre") = value
                End Set
            End Property

            Public Property Apellido As String
                Get
                    Return valor(Of String)("Apellido")
                End Get
                Set(value As String)
                    Me("Apellido") = value
                End Set
            End Property

            Public Property Cargo As Integer
                Get
                    Return valor(Of Integer)("Cargo")
                End Get
                Set(value As Integer)
                    Me("Cargo") = value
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

            Public Property Correo As String
                Get
                    Return valor(Of String)("Correo")
                End Get
                Set(value As String)
                    Me("Correo") = value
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
