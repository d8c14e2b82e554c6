''' <summary>
''' Los límites del plan de esta instalación. Sin licencia rige el plan no licenciado.
''' </summary>
Public Class PlanControl

End Class
