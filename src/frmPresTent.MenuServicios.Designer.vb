Partial Class frmPresTent
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator84 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator85 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents picRemoteServer As System.Windows.Forms.PictureBox
    Friend WithEvents tmrBackup As System.Windows.Forms.Timer
    Friend WithEvents SoporteTécnicoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RetirarEquiposMóvilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeGarantíasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GarantíasExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarGarantíasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GarantíasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorSucursalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformeDeCobroHastaPorSucursalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPOS As System.Windows.Forms.TabPage
    Friend WithEvents PerfilesYGarantíasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComprobantesFiscalesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents oWebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents SeguimientosPorWhatsAppToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeguimeintosPorWhatsAppEnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SegWhatsAppToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents InformeDeCobrosPotencialesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesgloseDeCostosYGastosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaciónDeValoresDeCuotasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformeTrimestralPRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TiposDeCobrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformeDeCobrosOpcionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambioDeMonedaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecapitulationOfContractsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesgloseCambioDeMonedaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GeneralToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents PorSucursalToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents PorEmpleadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EnExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator61 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator62 As ToolStripSeparator
    Friend WithEvents ActivarWebAPIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RetiarWebAPIsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExtenderCapacidadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator64 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator63 As ToolStripSeparator
    Friend WithEvents ActivarSoporteEquiposToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ActivarSoporteAPIToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator65 As ToolStripSeparator
End Class
