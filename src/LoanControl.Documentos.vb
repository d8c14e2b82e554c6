Imports coreTypes

Partial Public Class LoanControl

    ''' <summary>
    ''' Imprime el acto del préstamo enfocado como documento de contrato (tipoDeDocumento.contrato),
    ''' con los mismos pasos de notario y testigos que la forma de dos argumentos.
    ''' </summary>
    Public Sub imprimirContrato(ByVal tipoDeContrato As TipoDeActo)
        imprimirContrato(tipoDeContrato, tipoDeDocumento.contrato)
    End Sub

End Class
