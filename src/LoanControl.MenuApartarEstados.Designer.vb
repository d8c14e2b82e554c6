Partial Class LoanControl
    Inherits CoreBase.coreCredits

    Friend WithEvents CumpliendoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtrasadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IncumpliendoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActoEnProcesoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmitidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosCumpliendoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosPrematurosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosAtrasadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaldadosNotificadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosAdvertidosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosDemandadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaldadosIntimadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosEmbargadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldadosColectandoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LegalesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnEmbargoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmbargadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EnFijaciónDeEdictoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnSubastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnLegalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TérminoVencidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnTérminoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormaDePagoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SemanalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecenalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuincenalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MensualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CuotasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PagosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrestadoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FechaActivosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FechaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator66 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AñoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
