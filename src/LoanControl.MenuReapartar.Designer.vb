Partial Class LoanControl
    Inherits CoreBase.coreCredits

    Friend WithEvents ReapartarToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents SucursalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MesToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AñoToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FechaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrestadoToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PréstamoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenorDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MayorDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BalancesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenorDeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MayorDeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MontoVencidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenorDeToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MayorDeToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator63 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CobradoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SinPagarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SinSaldarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator65 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConGaranteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmpatadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnNotificacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnNotificaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnAdvertenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnDemandaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnInticaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PendientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvertidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DemandadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntimadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmadasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnulacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificaciónAnuladaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvertenciaAnuladaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DemandaAnuladaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntimaciónAnuladaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnuladasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CorrientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
