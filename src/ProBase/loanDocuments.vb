Namespace Global.ProBase

    ''' <summary>Los préstamos de la empresa: sus datos, documentos e informes.</summary>
    Public Class loanDocuments

    End Class

End Namespace
