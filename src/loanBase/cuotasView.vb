Namespace Global.loanBase

    ''' <summary>Una cuota en la lista de cuotas, con sus abonos, sus moras, sus gastos y su seguro.</summary>
    Public Class cuotasView

        ' La cuota (spPagosView.PagoID de la cuota), su número y su estado.
        Public cuotaID As Long
        Public cuotaNumero As Integer
        Public cuotaEstado As Short
        Public montoPago As Decimal
        Public cuotaAbono As Decimal
        Public cuotaDescuento As Decimal
        Public pagoCobrado As Decimal
        Public totalCobrado As Decimal
        Public showAbono As Boolean
        Public recibo As String
        Public fechaSaldado As Date

        ' Un gasto (costo legal) pendiente y lo abonado a él.
        Public costoCuotaID As Long
        Public abonoACosto As Decimal

        ' Las moras de la cuota y lo abonado a ellas.
        Public moraCuotaID As Long
        Public abonoMoratorio As Decimal
        Public abonosAMoras As Decimal
        Public montoMoratorio As Decimal
        Public DescuentosMoratorios As Decimal

        ' La cuota del seguro y lo abonado a ella.
        Public seguroCuotaID As Long
        Public seguroCuotaNumero As Integer
        Public abonoASeguros As Decimal

    End Class

End Namespace
