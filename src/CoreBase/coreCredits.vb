Namespace Global.CoreBase

    ''' <summary>Base del control de préstamos: cálculo de los términos de un préstamo.</summary>
    Public Class coreCredits
        Inherits System.Windows.Forms.UserControl

        Protected components As System.ComponentModel.IContainer

        ''' <summary>Los términos (las cuotas) del préstamo están calculados.</summary>
        Public Event completedTermsCalculation()

    End Class

End Namespace
