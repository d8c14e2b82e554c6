Namespace Global.ProBase

    ''' <summary>Los préstamos de la empresa: sus datos, documentos e informes.</summary>
    Public Class loanDocuments

        Public Event OnModificarPrestamo(prestamoID As String)
        Public Event prestamoGuardado()

    End Class

End Namespace
