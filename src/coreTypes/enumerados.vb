Namespace Global.coreTypes

    Public Enum modoDeUsos
        Servidor = 1
        Terminal = 2
    End Enum

    Public Enum apartaciones
        Todas = 0
    End Enum

    Public Enum tipoDeBusqueda
        porClienteID = 0
        porPrestamoID = 1
        porTitulo = 2
    End Enum

    Public Enum tipoDeGestion
        Tradicional = 0
        crearPrestamo = 1
    End Enum

    Public Enum tipoDeImpuesto
        Impuesto = 0
    End Enum

    Public Enum OpcionesEnLineaDeImportes
        Ninguno = 0
    End Enum

    ''' <summary>Credenciales de una licencia.</summary>
    Public Class credentias
    End Class

    Public Module MdlEnumerations

        ''' <summary>Los parámetros de la empresa en la tabla spParametros.</summary>
        Public Enum ParametrosSistemaEnum
            spPresTentEmpresaRes = 1
            spPresTentEmpresaNombre = 2
            spPresTentEmpresaApellido = 3
            spPresTentEmpresaDireccion = 4
            spPresTentEmpresaTelefono = 5
            spPresTentEmpresaCelular = 6
            spPresTentEmpresaCorreo = 7
            spPresTentEmpresaWebSite = 8
        End Enum

    End Module

End Namespace
