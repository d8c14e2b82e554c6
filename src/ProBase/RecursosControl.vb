Namespace Global.ProBase

    ''' <summary>La pestaña de recursos humanos.</summary>
    Public Class RecursosControl
        Inherits System.Windows.Forms.UserControl

        Public referenteCel As String
        Public referenteNombre As String
        Public referenteTel As String
        Public referenteTelefono As String

    End Class

End Namespace
