Partial Class frmPresTent
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BalancesCorrientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BalancesEnToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InformeParaCobrosHastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CobrableEnCarteraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents infoCobrosHastaComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelaciónDePerfilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator68 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaldosProyectadosPorPagosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldosAcumuladosAlCorteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DescuentoPorClavesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator69 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IntegrarPagosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdquirirLicenciaGratisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SerDistribuidorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator71 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator70 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator72 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RelaciónDePerfilesYCapitalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformesNóminasHastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NóminasPorCarterasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nominasCarterasComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator73 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormularioDeSolicitudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldosCorrientesHastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IniciarSesiónDeAsistenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator74 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PorClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TotalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformeDeCuotasVencidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecalcularMorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualizarConParcheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivarServicioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator75 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExtenderSoporteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivarRespaldoRemotoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivarHospedajeDeDatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IngresarPagoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistorialDeCréditoCortoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivarEquipoMóvilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
