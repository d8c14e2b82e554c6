Namespace Global.coreTech

    ''' <summary>Un empleado y sus carteras de préstamos.</summary>
    Public Class Empleado
    End Class

End Namespace
