Imports CoreDB

Namespace Global.loanBase

    ''' <summary>Los saldos de un préstamo a una fecha de corte (los calcula loanManager.calcularSaldo): lo cobrado, lo atrasado y lo que falta.</summary>
    Public Class Saldos

        ' Lo cobrado.
        Public rInteresCobrado As Decimal
        Public rCapitalCobrado As Decimal
        Public rCargosCobrado As Decimal
        Public rSegurosCobrado As Decimal
        Public rMorasCobradas As Decimal
        Public rImpuestoSaldados As Decimal
        Public rTotalCobrado As Decimal
        Public cuotasSaldadas As Integer

        ' Lo vencido y no pagado a la fecha de corte.
        Public montoEnPagosAtrasados As Decimal
        Public rCapitalAtrasado As Decimal
        Public retInteresesAtrasados As Decimal
        Public returnCostosVencidos As Decimal
        Public returnMorasVencidas As Decimal
        Public montoSeguroVencidos As Decimal
        Public rImpuestosAtrasados As Decimal
        Public cuotasAtrasadas As Integer
        Public cantidadDeCostosVencidos As Integer
        Public cantidadDeMorasVencidas As Integer
        Public cantidadDeSegurosVencidos As Integer
        ''' <summary>Las cuotas y los impuestos vencidos.</summary>
        Public rTotalVencido As Decimal
        ''' <summary>Todo lo vencido: cuotas, impuestos, moras, gastos y seguros.</summary>
        Public totalAtrasado As Decimal

        ' El capital.
        Public rCapitalPrestado As Decimal
        ''' <summary>El capital de las cuotas que vencen hasta la fecha de corte.</summary>
        Public rCapitalIncurrido As Decimal
        ''' <summary>El capital que falta por vencer.</summary>
        Public rCapitalNoIncurrido As Decimal
        ''' <summary>El capital prestado menos el cobrado.</summary>
        Public rCapitalPendiente As Decimal

        ''' <summary>Lo que salda el préstamo hoy: el capital pendiente y todo lo vencido que no es capital.</summary>
        Public curBalance As Decimal
        ''' <summary>Lo que falta por pagar de todos los cargos, vencidos o no.</summary>
        Public deudaAlTermino As Decimal

        ''' <summary>El préstamo de estos saldos (lo pone loanManager.calcularSaldo).</summary>
        Public curPrestamoRow As prestamosDS.spPrestamosRow

        Public Function copySaldos() As Saldos
            Return CType(MemberwiseClone(), Saldos)
        End Function

    End Class

End Namespace
