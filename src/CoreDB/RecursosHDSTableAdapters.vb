Namespace Global.CoreDB.RecursosHDSTableAdapters

    Public Class spEmpleadosTableAdapter
        Inherits TableAdapterBase

        Public Function spEmpleadoID(empleadoID As Integer) As RecursosHDS.spEmpleadosDataTable
            Return llenar(New RecursosHDS.spEmpleadosDataTable, "SELECT * FROM spEmpleados WHERE EmpleadoID = @p0", empleadoID)
        End Function

        ''' <summary>Nombre y apellido del empleado, o Nothing si no existe.</summary>
        Public Function spEmpleadoNombre(empleadoID As Integer) As String
            Return CStr(escalar("SELECT trim(Nombre || ' ' || Apellido) FROM spEmpleados WHERE EmpleadoID = @p0", empleadoID))
        End Function

        ''' <summary>Agrega el empleado y devuelve su EmpleadoID.</summary>
        Public Function InsertEmpleado(nombre As String, apellido As String, cargo As Integer, oficinaID As Integer, correo As String) As Integer
            Return CInt(escalar("INSERT INTO spEmpleados (Nombre, Apellido, Cargo, OficinaID, Correo) VALUES (@p0, @p1, @p2, @p3, @p4) RETURNING EmpleadoID", nombre, apellido, cargo, oficinaID, correo))
        End Function

    End Class

    ''' <summary>Las funciones que cada empleado tiene autorizadas.</summary>
    Public Class spAutorizacionesTableAdapter
        Inherits TableAdapterBase

        Public Function spAutorizacionesEmpleadoID(empleadoID As Integer) As RecursosHDS.spAutorizacionesDataTable
            Return llenar(New RecursosHDS.spAutorizacionesDataTable, "SELECT * FROM spAutorizaciones WHERE EmpleadoID = @p0 ORDER BY Funcion", empleadoID)
        End Function

        Public Function Update(row As RecursosHDS.spAutorizacionesRow) As Integer
            Return actualizar("spAutorizaciones", New DataRow() {row})
        End Function

        Public Function Update(tabla As RecursosHDS.spAutorizacionesDataTable) As Integer
            Return actualizar("spAutorizaciones", filasDe(tabla))
        End Function

    End Class

End Namespace
