' Métodos de TableAdapter que las ventanas de CoreBase y ProBase piden y que CoreDB aún no tenía.
' Quedan aquí, como clases parciales, para que el dueño de CoreDB los revise y los mueva a sus archivos.

Namespace Global.CoreDB.ClientesDSTableAdapters

    Partial Public Class spClientesTableAdapter

        ''' <summary>Todos los clientes, por apellidos y nombres.</summary>
        Public Function spClientes() As ClientesDS.spClientesDataTable
            Return llenar(New ClientesDS.spClientesDataTable, "SELECT * FROM spClientes ORDER BY Apellidos, Nombres")
        End Function

        ''' <summary>Agrega el cliente y devuelve su ClienteID.</summary>
        Public Function InsertCliente(nombres As String, apellidos As String, apodo As String, genero As Short, estadoCivil As Short, fechaDeNacimiento As Date, paisNacimiento As String, profesion As String, oficinaID As Integer) As Integer
            Return CInt(escalar("INSERT INTO spClientes (Nombres, Apellidos, Apodo, Genero, EstadoCivil, FechaDeNacimiento, PaisNacimiento, Profesion, OficinaID) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8) RETURNING ClienteID", nombres, apellidos, apodo, genero, estadoCivil, fechaDeNacimiento, paisNacimiento, profesion, oficinaID))
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.RecursosHDSTableAdapters

    Partial Public Class spEmpleadosTableAdapter

        ''' <summary>Todos los empleados, por apellido y nombre.</summary>
        Public Function spEmpleados() As RecursosHDS.spEmpleadosDataTable
            Return llenar(New RecursosHDS.spEmpleadosDataTable, "SELECT * FROM spEmpleados ORDER BY Apellido, Nombre")
        End Function



        Public Function Update(row As RecursosHDS.spEmpleadosRow) As Integer
            Return actualizar("spEmpleados", New DataRow() {row})
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.PresTentDSTableAdapters

    Partial Public Class spUsuariosTableAdapter

        ''' <summary>Cambia la clave del usuario.</summary>
        Public Function spUsuarioCambiarClave(usuario As String, clave As String) As Integer
            Return ejecutar("UPDATE spUsuarios SET Clave = @p1 WHERE lower(Usuario) = lower(@p0)", usuario, clave)
        End Function

    End Class

End Namespace
