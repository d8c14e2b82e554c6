' Sustitutos de los servicios del fabricante que no existen aquí: el servidor de licencias (siempre
' rechaza), la facturación de compras y servicios (siempre sin pagar) y la asistencia remota.
' Escritos para GarveLin a partir de sus llamadas.

Namespace Servicios

    ''' <summary>Sustituto del servidor de licencias: rechaza toda activación.</summary>
    Public Class ServidorDeLicencias

        Public Property ultimoMensaje As String = ""

        Public Function activarLicencia(codigo As String) As Boolean
            ultimoMensaje = "El servidor de licencias rechazó la activación" & If(String.IsNullOrEmpty(codigo), ".", " del código " & codigo & ".")
            Return False
        End Function

        Public Function licenciaGratis(correo As String) As Boolean
            ultimoMensaje = "El servidor de licencias rechazó la solicitud de licencia gratis."
            Return False
        End Function

    End Class

    ''' <summary>Sustituto de la facturación: ninguna compra ni servicio queda pagado.</summary>
    Public Class Facturacion

        Public Property ultimoMensaje As String = ""

        Public Function comprar(servicio As String, conTarjeta As Boolean) As Boolean
            ultimoMensaje = "La compra de " & servicio & " no fue pagada" & If(conTarjeta, " con tarjeta.", ".")
            Return False
        End Function

        Public Function estaPagado(servicio As String) As Boolean
            Return False
        End Function

    End Class

    ''' <summary>Sustituto de la asistencia remota: no hay técnico al otro lado.</summary>
    Public Class AsistenciaRemota

        Public Property ultimoMensaje As String = ""

        Public Function iniciarSesion() As Boolean
            ultimoMensaje = "La asistencia remota no está disponible en esta instalación."
            Return False
        End Function

    End Class

End Namespace
