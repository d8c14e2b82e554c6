Namespace Global.CoreDB

    ''' <summary>Los parámetros de la empresa: un valor por ParametroID.</summary>
    Public Class spParametrosTableAdapter
        Inherits TableAdapterBase

        Public Function spParametroID(parametroID As Integer) As String
            Return CStr(escalar("SELECT Valor FROM spParametros WHERE ParametroID = @p0", parametroID))
        End Function

        Public Function spParametroIDCount(parametroID As Integer) As Integer
            Return CInt(escalar("SELECT count(*) FROM spParametros WHERE ParametroID = @p0", parametroID))
        End Function

        Public Function Insert(parametroID As Integer, valor As String) As Integer
            Return ejecutar("INSERT INTO spParametros (ParametroID, Valor) VALUES (@p0, @p1)", parametroID, valor)
        End Function

        Public Function spActualizarParametro(valor As String, parametroID As Integer) As Integer
            Return ejecutar("UPDATE spParametros SET Valor = @p0 WHERE ParametroID = @p1", valor, parametroID)
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.PresTentDSTableAdapters

    Public Class spInstalacionTableAdapter
        Inherits TableAdapterBase

        Public Function spInstalacion() As PresTentDS.spInstalacionDataTable
            Return llenar(New PresTentDS.spInstalacionDataTable, "SELECT * FROM spInstalacion")
        End Function

        Public Function Insert(instalacionID As String, pais As String, fecha As Date) As Integer
            Return ejecutar("INSERT INTO spInstalacion (InstalacionID, Pais, Fecha) VALUES (@p0, @p1, @p2)", instalacionID, pais, fecha)
        End Function

    End Class

    Public Class spUsuariosTableAdapter
        Inherits TableAdapterBase

        Public Function spUsuario(usuario As String) As PresTentDS.spUsuariosDataTable
            Return llenar(New PresTentDS.spUsuariosDataTable, "SELECT * FROM spUsuarios WHERE lower(Usuario) = lower(@p0)", usuario)
        End Function

        Public Function Insert(usuario As String, clave As String, empleadoID As Integer, correo As String) As Integer
            Return ejecutar("INSERT INTO spUsuarios (Usuario, Clave, EmpleadoID, Correo) VALUES (@p0, @p1, @p2, @p3)", usuario, clave, empleadoID, correo)
        End Function

    End Class

    Public Class spVersionesTableAdapter
        Inherits TableAdapterBase

        Public Function spVersionesID(versionID As Integer) As PresTentDS.spVersionesDataTable
            Return llenar(New PresTentDS.spVersionesDataTable, "SELECT * FROM spVersiones WHERE VersionID = @p0", versionID)
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.RecursosHDSTableAdapters

    Public Class spEmpleadosTableAdapter
        Inherits TableAdapterBase

        Public Function spEmpleadoID(empleadoID As Integer) As RecursosHDS.spEmpleadosDataTable
            Return llenar(New RecursosHDS.spEmpleadosDataTable, "SELECT * FROM spEmpleados WHERE EmpleadoID = @p0", empleadoID)
        End Function

        ''' <summary>Agrega el empleado y devuelve su EmpleadoID.</summary>
        Public Function InsertEmpleado(nombre As String, apellido As String, cargo As Integer, oficinaID As Integer, correo As String) As Integer
            Return CInt(escalar("INSERT INTO spEmpleados (Nombre, Apellido, Cargo, OficinaID, Correo) VALUES (@p0, @p1, @p2, @p3, @p4) RETURNING EmpleadoID", nombre, apellido, cargo, oficinaID, correo))
        End Function

    End Class

End Namespace
