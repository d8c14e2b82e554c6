Partial Class LoanControl
    Inherits CoreBase.coreCredits

    Friend WithEvents ReporteDeCobrosActivosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReporteDeCobrosActivosToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaltarFechaDeCuotaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator114 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CálculosPersonalizadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMontoPorPago As System.Windows.Forms.Label
    Friend WithEvents ModificarMorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManejarMorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarMorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecalcularMorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator83 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PorcentajeMoratorioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecalcularFechaInicialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PerfilDePréstamosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator115 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PerfilDePréstamoPorEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CapitalSinTérminoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MúltiplesCodeudoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtrosDeudoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator116 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator117 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InfoCorrienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCostoDeCierrePercent As System.Windows.Forms.TextBox
    Friend WithEvents ReducirCapitalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CuotasAtrasadasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MayorDeToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenorDeToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MétodoDeCálculoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmortizadoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmortizadoCompToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator120 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CapitalLinealToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldoInsolutoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator121 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CapitalAlTérminoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CapitalSinTérminoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator119 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PersonalizadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator118 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AlquilerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItinerarioDePagosImpuestosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinanciamientoDeVehículoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
