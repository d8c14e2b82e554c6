Namespace Global.DocPortes

    ''' <summary>Las notificaciones legales de un préstamo.</summary>
    Public Class Notificaciones
    End Class

    ''' <summary>Los datos de un acto de embargo.</summary>
    Public Class embargoSet
    End Class

    ''' <summary>Los datos de un acto de fuerza pública.</summary>
    Public Class fuerzaPublicaSet
    End Class

    ''' <summary>Los datos de un edicto.</summary>
    Public Class edictoSet
    End Class

    ''' <summary>Los datos de una subasta.</summary>
    Public Class subastaSet
    End Class

    ''' <summary>Los datos de una dación en pago.</summary>
    Public Class dacionEnPagoSet
    End Class

End Namespace
