Imports coreTypes

Namespace Global.Documentos

    ''' <summary>Un recibo de cobro de un préstamo para imprimir: lo escribe loanBase.Cobros.printRecibo con las configuraciones dadas.</summary>
    Public Class recibo

        Private oConfig As Config.curConf

        Public Sub New(oConfig As Config.curConf)
            Me.oConfig = oConfig
        End Sub

        ''' <summary>Imprime una copia del recibo con sus abonos (loanBase.Cobros.printRecibo).</summary>
        Public Sub imprimir(reciboID As String, Optional claseDeCopia As claseDeRecibo = claseDeRecibo.EXTADM,
                            Optional claseDeCobro As claseDeRecibo = claseDeRecibo.COB_INMEDIATOS)
            Call New loanBase.Cobros(New loanBase.loanManager).printRecibo(reciboID, claseDeCopia, claseDeCobro)
        End Sub

    End Class

End Namespace
