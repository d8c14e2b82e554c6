Imports coreTypes

''' <summary>
''' Los límites del plan de esta instalación. Sin licencia rige el plan no licenciado: hasta
''' prestamosMaximos préstamos vigentes y cuentasMaximas cuentas abiertas.
''' </summary>
Public Class PlanControl

    Public Const prestamosMaximos As Integer = 25
    Public Const cuentasMaximas As Integer = 25

    Private oLoans As ProBase.loanDocuments

    Public Sub New(oLoans As ProBase.loanDocuments)
        Me.oLoans = oLoans
    End Sub

    Public ReadOnly Property licenciaCorriente As String
        Get
            Return "Sin licencia: plan de hasta " & prestamosMaximos & " préstamos vigentes y " & cuentasMaximas & " cuentas abiertas."
        End Get
    End Property

    ''' <summary>Falla si ya hay tantos préstamos vigentes como el plan permite.</summary>
    Public Sub checkMaxLoans()
        Dim etapas() As Short = {etapaDePrestamo.Activo, etapaDePrestamo.Legal, etapaDePrestamo.ventanillaDeCobranza, etapaDePrestamo.Por_Legalizar, etapaDePrestamo.DemandaPorlegalizar}
        If oLoans.spPrestamosTA.spPrestamosCountEtapas(etapas) >= prestamosMaximos Then
            Throw New InvalidOperationException("El plan sin licencia permite hasta " & prestamosMaximos & " préstamos vigentes.")
        End If
    End Sub

    ''' <summary>Falla si ya hay tantas cuentas abiertas como el plan permite.</summary>
    Public Sub checkMaxCuentas()
        Dim estados() As Short = {estadoDeCuenta.activa, estadoDeCuenta.EnApertura, estadoDeCuenta.estado_Congelado}
        If oLoans.spCuentasTA.spCuentasCountEstados(estados) >= cuentasMaximas Then
            Throw New InvalidOperationException("El plan sin licencia permite hasta " & cuentasMaximas & " cuentas abiertas.")
        End If
    End Sub

End Class
