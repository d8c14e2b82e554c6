''' <summary>Lo que la pestaña de cuentas recibe de la ventana principal.</summary>
Partial Public Class DepositsControl

    ''' <summary>Los datos de la empresa; la ventana principal lo pasa junto con PTent.</summary>
    Public oLoans As ProBase.loanDocuments

End Class
