Namespace Global.DocPortes

    ''' <summary>Los seguimientos de los préstamos por WhatsApp.</summary>
    Public Class Seguimientos

        Public Event actualizarEstatus(valor As Integer, mensaje As String)

    End Class

End Namespace
