Partial Class LoanControl
  Inherits CoreBase.coreCredits

  Friend WithEvents MnuWhatsAppCartaDeSaldo As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents MnuWhatsAppHistorialPrestamo As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator129 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents MnuWhatsAppCronogramaDeta As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents MnuWhatsAppCronogramaImpuestos As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents MnuEnviarReciboPorWhatsApp As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents AgregarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DirecciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TeléfonoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents EmailCuentaSocialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator141 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents FormaDeIngresoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ReferenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem50 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator130 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator127 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator131 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ActualizarPlacaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ActualizarChasisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents LoansToolStrip As System.Windows.Forms.ToolStrip
  Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
  Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
  Friend WithEvents ClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents CodeudorToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents SegundoCodeudorToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents busquedaComboBox As System.Windows.Forms.ToolStripComboBox
  Friend WithEvents txtBuscadoToolStrip As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents buscarPrestamoToolStrip As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents EnGestionToolStripButton As System.Windows.Forms.ToolStripSplitButton
  Friend WithEvents SometidosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents AprobadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DeclinadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClieteCuotasToolStripB As System.Windows.Forms.ToolStripButton
  Friend WithEvents allContractsToolStripB As System.Windows.Forms.ToolStripButton
  Friend WithEvents TodoConToolStripB As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSaldados As System.Windows.Forms.ToolStripButton

End Class
