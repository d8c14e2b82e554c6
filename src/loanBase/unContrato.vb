Namespace Global.loanBase

    ''' <summary>Un contrato de préstamo con sus partes.</summary>
    Public Class unContrato
    End Class

    ''' <summary>Un préstamo en un informe.</summary>
    Public Class cLoan
    End Class

    ''' <summary>Los saldos de un préstamo.</summary>
    Public Class Saldos
    End Class

End Namespace

Namespace Global.loanBase

    ''' <summary>Los cobros de un préstamo.</summary>
    Public Class Cobros
    End Class

    ''' <summary>Una cartera de préstamos en una lista.</summary>
    Public Class carteraBox
    End Class

End Namespace

Namespace Global.loanBase

    ''' <summary>Una cuota en la lista de cuotas, con sus abonos.</summary>
    Public Class cuotasView
    End Class

End Namespace
