Namespace Global.CoreBase

    ''' <summary>La pestaña de clientes.</summary>
    Public Class clientesControl
        Inherits System.Windows.Forms.UserControl

        Public oLoans As ProBase.loanDocuments
    End Class

    ''' <summary>La pestaña de inicio.</summary>
    Public Class InicioControl
        Inherits System.Windows.Forms.UserControl

        Public oConfig As Config.curConf
        Public oLoans As ProBase.loanDocuments
    End Class

    ''' <summary>La pestaña de contabilidad.</summary>
    Public Class ContabilidadControl
        Inherits System.Windows.Forms.UserControl

        Public oLoans As ProBase.loanDocuments
    End Class

    ''' <summary>La pestaña de seguros.</summary>
    Public Class segurosControl
        Inherits System.Windows.Forms.UserControl

        Public oLoansSeguros As ProBase.loanDocuments
    End Class

End Namespace
