Namespace Global.coreTypes

    ' Las enumeraciones de coreTypes están dentro del módulo parcial enumerados, repartido en
    ' varios archivos de esta carpeta (préstamos, cobros, documentos, parámetros, personas y
    ' cuentas). Así se alcanzan de tres formas: coreTypes.X (VB promueve los tipos de un módulo a
    ' su espacio de nombres), Imports coreTypes e Imports coreTypes.enumerados (LoanControl.AjustesDeCuotas usa
    ' TipoDeCuota sin calificar y sólo importa coreTypes.enumerados).
    '
    ' Muchos valores se guardan en la base de datos (columnas Byte/smallint) o se comparan con
    ' números escritos en el código; cada enumeración indica de dónde sale un valor fijado. Los
    ' nombres repetidos con el mismo valor son alias: el código usa varias familias de nombres para
    ' una misma cosa y todas deben coincidir. Con alias, [Enum].GetName puede devolver cualquiera
    ' de los nombres de ese valor.

    ''' <summary>Credenciales de una licencia.</summary>
    Public Class credentias
    End Class

    Partial Public Module enumerados

        ''' <summary>Modo de uso de la instalación: servidor o terminal.</summary>
        Public Enum modoDeUsos
            Servidor = 1
            Terminal = 2
        End Enum

    End Module

    Public Module MdlEnumerations

        ''' <summary>Los parámetros de la empresa en la tabla spParametros.</summary>
        ''' <remarks>
        ''' Comparten la tabla spParametros con Parametros, ParametrosID, parametroID y
        ''' parametrosDelSistema (ver parametros.vb), así que ningún otro parámetro usa 1 a 8.
        ''' </remarks>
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
