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

        ''' <summary>Los empleados en ese estado (empleadoEstado), por nombre.</summary>
        Public Function spEmpleadosEstado(estado As Short) As RecursosHDS.spEmpleadosDataTable
            Return llenar(New RecursosHDS.spEmpleadosDataTable, "SELECT * FROM spEmpleados WHERE Estado = @p0 ORDER BY Nombre, Apellido, EmpleadoID", estado)
        End Function

        ''' <summary>Los empleados de la oficina en ese estado, por cargo y nombre.</summary>
        Public Function spEmpleadosOficinaIDEstado(oficinaID As Integer, estado As Short) As RecursosHDS.spEmpleadosDataTable
            Return llenar(New RecursosHDS.spEmpleadosDataTable, "SELECT * FROM spEmpleados WHERE OficinaID = @p0 AND Estado = @p1 ORDER BY Cargo, Nombre, Apellido, EmpleadoID", oficinaID, estado)
        End Function

        ''' <summary>Los empleados de la oficina con ese cargo y en ese estado, por nombre.</summary>
        Public Function spEmpleadosOficinaIDCargo(oficinaID As Integer, cargo As Integer, estado As Short) As RecursosHDS.spEmpleadosDataTable
            Return llenar(New RecursosHDS.spEmpleadosDataTable, "SELECT * FROM spEmpleados WHERE OficinaID = @p0 AND Cargo = @p1 AND Estado = @p2 ORDER BY Nombre, Apellido, EmpleadoID", oficinaID, cargo, estado)
        End Function

        ''' <summary>
        ''' Los empleados en ese estado que tienen uno de los siete cargos dados (los llamadores
        ''' repiten cargoInactivo cuando piden menos), por cargo y nombre.
        ''' </summary>
        Public Function spEmpleadosCargosEstado(estado As Short, cargo1 As Integer, cargo2 As Integer, cargo3 As Integer, cargo4 As Integer, cargo5 As Integer, cargo6 As Integer, cargo7 As Integer) As RecursosHDS.spEmpleadosDataTable
            Return llenar(New RecursosHDS.spEmpleadosDataTable, "SELECT * FROM spEmpleados WHERE Estado = @p0 AND Cargo IN (@p1, @p2, @p3, @p4, @p5, @p6, @p7) ORDER BY Cargo, Nombre, Apellido, EmpleadoID",
                          estado, cargo1, cargo2, cargo3, cargo4, cargo5, cargo6, cargo7)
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

    ''' <summary>Las oficinas (sucursales) de la empresa.</summary>
    Public Class spOficinasTableAdapter
        Inherits TableAdapterBase

        Public Function spOficinaID(oficinaID As Integer) As RecursosHDS.spOficinasDataTable
            Return llenar(New RecursosHDS.spOficinasDataTable, "SELECT * FROM spOficinas WHERE OficinaID = @p0", oficinaID)
        End Function

        ''' <summary>Las oficinas en ese estado (EstadoDeSucursal), por OficinaID.</summary>
        Public Function spOficinasEstado(estado As Short) As RecursosHDS.spOficinasDataTable
            Return llenar(New RecursosHDS.spOficinasDataTable, "SELECT * FROM spOficinas WHERE Estado = @p0 ORDER BY OficinaID", estado)
        End Function

        Public Function Update(row As RecursosHDS.spOficinasRow) As Integer
            Return actualizar("spOficinas", New DataRow() {row})
        End Function

    End Class

End Namespace
