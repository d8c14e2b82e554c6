Partial Class LoanControl
    Inherits CoreBase.coreCredits

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()

        Me.CobradoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SinPagarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SinSaldarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator65 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConGaranteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpatadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdTipoDeMoneda = New System.Windows.Forms.ToolStripSplitButton()
        Me.cmdMonedaNacional = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdMonedaExtragera = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoansToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CodeudorToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegundoCodeudorToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.busquedaComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.txtBuscadoToolStrip = New System.Windows.Forms.ToolStripTextBox()
        Me.buscarPrestamoToolStrip = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnGestionToolStripButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.SometidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AprobadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeclinadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClieteCuotasToolStripB = New System.Windows.Forms.ToolStripButton()
        Me.allContractsToolStripB = New System.Windows.Forms.ToolStripButton()
        Me.TodoConToolStripB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSaldados = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripRenegociado = New System.Windows.Forms.ToolStripButton()
        Me.EstadosSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.EnColeciconToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrCancelado = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrAnulados = New System.Windows.Forms.ToolStripButton()
        Me.RefinanciadosToolStrip = New System.Windows.Forms.ToolStripButton()
        Me.incobrablesMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.CastigadosMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.GruoposPrestamosToolStripBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tipoDePrestamosBtn = New System.Windows.Forms.ToolStripButton()
        Me.cuotasBox = New System.Windows.Forms.GroupBox()
        Me.ListCuotas = New System.Windows.Forms.ListView()
        Me.listCuotaID = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaPagada = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaPrestamoID = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaTipoDeCobro = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaNumero = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaMonto = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaVence = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaSaldada = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaMoras = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listRecibo = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaCobrado = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaImpuesto = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaPrincipal = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaIntereses = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaSeguro = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaTotal = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.prestamosBox = New System.Windows.Forms.GroupBox()
        Me.lnkDetallesDeImportes = New System.Windows.Forms.LinkLabel()
        Me.ListPrestamos = New System.Windows.Forms.ListView()
        Me.listPrestamosCodigo = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.EquiposMenu = New System.Windows.Forms.MenuStrip()
        Me.EquipoMenuStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.TodosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerentesEjecutivosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EjecutivosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DirectivosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbogadosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerentesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabCrearPrestamo = New System.Windows.Forms.TabPage()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtDesembolsoTrans = New System.Windows.Forms.TextBox()
        Me.lnkFormaDesembolso = New System.Windows.Forms.LinkLabel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GarantiaGaranteBox = New System.Windows.Forms.GroupBox()
        Me.lnkGaratiasDeGarante = New System.Windows.Forms.LinkLabel()
        Me.garantiaListGarante = New System.Windows.Forms.ListView()
        Me.garantiaGaranteGarantiaID = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.garantiaGaranteUnidad = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GarantiaArticulo = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GarantiaGaranteCondicion = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GarantiaValor = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.garantiaGaranteTotal = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.cuotasNuevasBox = New System.Windows.Forms.GroupBox()
        Me.listCuotasNuevas = New System.Windows.Forms.ListView()
        Me.listCuotaNuevaNumero = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaNuevaPagos = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaNuevaVencimiento = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaNuevaCapital = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaNuevaIntereses = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.listCuotaNuevaImpuesto = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.lnkMoneda = New System.Windows.Forms.LinkLabel()
        Me.GarantiaClienteBox = New System.Windows.Forms.GroupBox()
        Me.lnkGarantiasDeCliente = New System.Windows.Forms.LinkLabel()
        Me.garantiaList = New System.Windows.Forms.ListView()
        Me.garantiaListGarantiaID = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.garantiaListUnidad = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GarantiaArticulollll = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GarantiaListCondicion = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GarantiaValorllll = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.garantiaListTotal = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.TerminosMoratoriosBox = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lnkOpcionesMoratorias = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMontoCuotaMoratoria = New System.Windows.Forms.TextBox()
        Me.lnkCalcularMoras = New System.Windows.Forms.LinkLabel()
        Me.txtPorcentageMoratorio = New System.Windows.Forms.TextBox()
        Me.txtGraciaMoratoria = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMontoMesMoratorio = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.prestamoBox = New System.Windows.Forms.GroupBox()
        Me.lnkTipoDePrestamos = New System.Windows.Forms.LinkLabel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbxModoDePrestamo = New System.Windows.Forms.ComboBox()
        Me.cbxTipoDePrestamo = New System.Windows.Forms.ComboBox()
        Me.cbxTipoActo = New System.Windows.Forms.ComboBox()
        Me.PrestamoToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NuevoPrestamoButton = New System.Windows.Forms.ToolStripButton()
        Me.ClienteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GaranteToolStripButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.PrimeroCoDeudorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegundoCoDeudorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MúltiplesCodeudoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SuspenderToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.CalcularToolStripBtn = New System.Windows.Forms.ToolStripButton()
        Me.lnkSwitchCuotas = New System.Windows.Forms.LinkLabel()
        Me.TerminosBox = New System.Windows.Forms.GroupBox()
        Me.chkExcluirDiasFestivos = New System.Windows.Forms.CheckBox()
        Me.lblInteres = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMontoPorPago = New System.Windows.Forms.Label()
        Me.txtPagos = New System.Windows.Forms.TextBox()
        Me.lnkFormula = New System.Windows.Forms.LinkLabel()
        Me.txtSeguros = New System.Windows.Forms.TextBox()
        Me.lnkFormaDePago = New System.Windows.Forms.LinkLabel()
        Me.lnkSeguros = New System.Windows.Forms.LinkLabel()
        Me.lnkCostosDeTramites = New System.Windows.Forms.LinkLabel()
        Me.txtTermino = New System.Windows.Forms.TextBox()
        Me.lblTermino = New System.Windows.Forms.Label()
        Me.txtMontoPrestamo = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txtMontoTotal = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtMontoAprobado = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cbxIncurrimiento = New System.Windows.Forms.ComboBox()
        Me.lnkCalcular = New System.Windows.Forms.LinkLabel()
        Me.ContextMenuCuotas.SuspendLayout
        Me.ContextMenuPrestamos.SuspendLayout
        Me.ContextMenuGarantia.SuspendLayout
        Me.FormaDePagoContextMenu.SuspendLayout
        Me.FormulasContextMenu.SuspendLayout
        Me.MonedasContextMenu.SuspendLayout
        Me.estiloDeImportesContextMenu.SuspendLayout
        Me.TabLoanTech.SuspendLayout
        Me.TabPrestamos.SuspendLayout
        Me.grpAtrasado.SuspendLayout
        Me.grpDetallesBox.SuspendLayout
        Me.grpCobros.SuspendLayout
        Me.grpCapital.SuspendLayout
        Me.ToolStripContainer1.ContentPanel.SuspendLayout
        Me.ToolStripContainer1.SuspendLayout
        Me.DirectoresToolStrip.SuspendLayout
        Me.LoansToolStrip.SuspendLayout
        Me.cuotasBox.SuspendLayout
        Me.prestamosBox.SuspendLayout
        Me.EquiposMenu.SuspendLayout
        Me.TabCrearPrestamo.SuspendLayout
        Me.GarantiaGaranteBox.SuspendLayout
        Me.cuotasNuevasBox.SuspendLayout
        Me.GarantiaClienteBox.SuspendLayout
        Me.TerminosMoratoriosBox.SuspendLayout
        Me.prestamoBox.SuspendLayout
        Me.PrestamoToolStrip.SuspendLayout
        Me.TerminosBox.SuspendLayout
        Me.SuspendLayout
        '
        'ContextMenuCuotas
        '
        Me.ContextMenuCuotas.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuCuotas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.VerCopiaDeReciboToolStripMenuItem, Me.MnuEnviarReciboPorWhatsApp, Me.CopiadeTransToolStripMenuItem, Me.VerCopiaDeChequeToolStripMenuItem, Me.ImprimirReciboToolStripMenuItem, Me.ToolStripSeparator17, Me.ReciboPorEmailToolStripMenuItem, Me.ToolStripSeparator59, Me.DesgloseMoratorioToolStripMenuItem, Me.DesgloseDeRecibosToolStripMenuItem, Me.ExportarDatosAExcelToolStripMenuItem, Me.EliminarMoraToolStripMenuItem, Me.DescuentoManualToolStripMenuItem, Me.ToolStripSeparator29, Me.FechaDeVencimientoCortaToolStripMenuItem, Me.FechaDeSaldoCortaToolStripMenuItem, Me.ToolStripSeparator35, Me.ModificarMontoToolStripMenuItem, Me.ReducirCapitalToolStripMenuItem, Me.ReacreditarCuotaToolStripMenuItem, Me.ToolStripSeparator97, Me.AnularCuotaDeSeguroToolStripMenuItem, Me.EliminarPagoToolStripMenuItem, Me.ToolStripSeparator109, Me.EliminarCostoToolStripMenuItem, Me.DesactivarGastoToolStripMenuItem, Me.ToolStripSeparator116, Me.RectificarPagoToolStripMenuItem, Me.ToolStripSeparator117})
        Me.ContextMenuCuotas.Name = "ContextMenuCuotas"
        Me.ContextMenuCuotas.Size = New System.Drawing.Size(225, 520)
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(221, 6)
        '
        'VerCopiaDeReciboToolStripMenuItem
        '
        Me.VerCopiaDeReciboToolStripMenuItem.Name = "VerCopiaDeReciboToolStripMenuItem"
        Me.VerCopiaDeReciboToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.VerCopiaDeReciboToolStripMenuItem.Text = "Copia de Recibo"
        '
        'MnuEnviarReciboPorWhatsApp
        '
        Me.MnuEnviarReciboPorWhatsApp.Name = "MnuEnviarReciboPorWhatsApp"
        Me.MnuEnviarReciboPorWhatsApp.Size = New System.Drawing.Size(224, 22)
        Me.MnuEnviarReciboPorWhatsApp.Text = "Enviar Recibo Por WhatsApp"
        '
        'CopiadeTransToolStripMenuItem
        '
        Me.CopiadeTransToolStripMenuItem.Name = "CopiadeTransToolStripMenuItem"
        Me.CopiadeTransToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.CopiadeTransToolStripMenuItem.Text = "Copia De Comprobante"
        Me.CopiadeTransToolStripMenuItem.Visible = false
        '
        'VerCopiaDeChequeToolStripMenuItem
        '
        Me.VerCopiaDeChequeToolStripMenuItem.Name = "VerCopiaDeChequeToolStripMenuItem"
        Me.VerCopiaDeChequeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.VerCopiaDeChequeToolStripMenuItem.Text = "Copia de Comprobante"
        '
        'ImprimirReciboToolStripMenuItem
        '
        Me.ImprimirReciboToolStripMenuItem.Name = "ImprimirReciboToolStripMenuItem"
        Me.ImprimirReciboToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ImprimirReciboToolStripMenuItem.Text = "Imprimir Recibo"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(221, 6)
        '
        'ReciboPorEmailToolStripMenuItem
        '
        Me.ReciboPorEmailToolStripMenuItem.Name = "ReciboPorEmailToolStripMenuItem"
        Me.ReciboPorEmailToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ReciboPorEmailToolStripMenuItem.Text = "Recibo Por Email"
        Me.ReciboPorEmailToolStripMenuItem.Visible = false
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(221, 6)
        '
        'DesgloseMoratorioToolStripMenuItem
        '
        Me.DesgloseMoratorioToolStripMenuItem.Name = "DesgloseMoratorioToolStripMenuItem"
        Me.DesgloseMoratorioToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.DesgloseMoratorioToolStripMenuItem.Text = "Manejar Moras"
        '
        'DesgloseDeRecibosToolStripMenuItem
        '
        Me.DesgloseDeRecibosToolStripMenuItem.Name = "DesgloseDeRecibosToolStripMenuItem"
        Me.DesgloseDeRecibosToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.DesgloseDeRecibosToolStripMenuItem.Text = "Manejar Recibos (Pagos)"
        '
        'ExportarDatosAExcelToolStripMenuItem
        '
        Me.ExportarDatosAExcelToolStripMenuItem.Name = "ExportarDatosAExcelToolStripMenuItem"
        Me.ExportarDatosAExcelToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ExportarDatosAExcelToolStripMenuItem.Text = "Exportar Datos a Excel"
        '
        'EliminarMoraToolStripMenuItem
        '
        Me.EliminarMoraToolStripMenuItem.Enabled = false
        Me.EliminarMoraToolStripMenuItem.Name = "EliminarMoraToolStripMenuItem"
        Me.EliminarMoraToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.EliminarMoraToolStripMenuItem.Text = "Eliminar Mora"
        Me.EliminarMoraToolStripMenuItem.Visible = false
        '
        'DescuentoManualToolStripMenuItem
        '
        Me.DescuentoManualToolStripMenuItem.Name = "DescuentoManualToolStripMenuItem"
        Me.DescuentoManualToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.DescuentoManualToolStripMenuItem.Text = "Descuento Manual"
        Me.DescuentoManualToolStripMenuItem.Visible = false
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(221, 6)
        '
        'FechaDeVencimientoCortaToolStripMenuItem
        '
        Me.FechaDeVencimientoCortaToolStripMenuItem.Name = "FechaDeVencimientoCortaToolStripMenuItem"
        Me.FechaDeVencimientoCortaToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FechaDeVencimientoCortaToolStripMenuItem.Text = "Fecha De Vencimiento Corta"
        '
        'FechaDeSaldoCortaToolStripMenuItem
        '
        Me.FechaDeSaldoCortaToolStripMenuItem.Name = "FechaDeSaldoCortaToolStripMenuItem"
        Me.FechaDeSaldoCortaToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FechaDeSaldoCortaToolStripMenuItem.Text = "Fecha de Saldo Corta"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(221, 6)
        '
        'ModificarMontoToolStripMenuItem
        '
        Me.ModificarMontoToolStripMenuItem.Enabled = false
        Me.ModificarMontoToolStripMenuItem.Name = "ModificarMontoToolStripMenuItem"
        Me.ModificarMontoToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ModificarMontoToolStripMenuItem.Text = "Modificar Monto"
        '
        'ReducirCapitalToolStripMenuItem
        '
        Me.ReducirCapitalToolStripMenuItem.Enabled = false
        Me.ReducirCapitalToolStripMenuItem.Name = "ReducirCapitalToolStripMenuItem"
        Me.ReducirCapitalToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ReducirCapitalToolStripMenuItem.Text = "Descontar Capital"
        '
        'ReacreditarCuotaToolStripMenuItem
        '
        Me.ReacreditarCuotaToolStripMenuItem.Enabled = false
        Me.ReacreditarCuotaToolStripMenuItem.Name = "ReacreditarCuotaToolStripMenuItem"
        Me.ReacreditarCuotaToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ReacreditarCuotaToolStripMenuItem.Text = "Reacreditar Cuota"
        '
        'ToolStripSeparator97
        '
        Me.ToolStripSeparator97.Name = "ToolStripSeparator97"
        Me.ToolStripSeparator97.Size = New System.Drawing.Size(221, 6)
        '
        'AnularCuotaDeSeguroToolStripMenuItem
        '
        Me.AnularCuotaDeSeguroToolStripMenuItem.Enabled = false
        Me.AnularCuotaDeSeguroToolStripMenuItem.Name = "AnularCuotaDeSeguroToolStripMenuItem"
        Me.AnularCuotaDeSeguroToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AnularCuotaDeSeguroToolStripMenuItem.Text = "Anular Cuota De Seguro"
        Me.AnularCuotaDeSeguroToolStripMenuItem.Visible = false
        '
        'EliminarPagoToolStripMenuItem
        '
        Me.EliminarPagoToolStripMenuItem.Enabled = false
        Me.EliminarPagoToolStripMenuItem.Name = "EliminarPagoToolStripMenuItem"
        Me.EliminarPagoToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.EliminarPagoToolStripMenuItem.Text = "Anular Cuota de Pago"
        Me.EliminarPagoToolStripMenuItem.Visible = false
        '
        'ToolStripSeparator109
        '
        Me.ToolStripSeparator109.Name = "ToolStripSeparator109"
        Me.ToolStripSeparator109.Size = New System.Drawing.Size(221, 6)
        '
        'EliminarCostoToolStripMenuItem
        '
        Me.EliminarCostoToolStripMenuItem.Enabled = false
        Me.EliminarCostoToolStripMenuItem.Name = "EliminarCostoToolStripMenuItem"
        Me.EliminarCostoToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.EliminarCostoToolStripMenuItem.Text = "Eliminar Gasto/Cargo"
        '
        'DesactivarGastoToolStripMenuItem
        '
        Me.DesactivarGastoToolStripMenuItem.Enabled = false
        Me.DesactivarGastoToolStripMenuItem.Name = "DesactivarGastoToolStripMenuItem"
        Me.DesactivarGastoToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.DesactivarGastoToolStripMenuItem.Text = "Desactivar Gasto/Cargo"
        '
        'ToolStripSeparator116
        '
        Me.ToolStripSeparator116.Name = "ToolStripSeparator116"
        Me.ToolStripSeparator116.Size = New System.Drawing.Size(221, 6)
        '
        'RectificarPagoToolStripMenuItem
        '
        Me.RectificarPagoToolStripMenuItem.Name = "RectificarPagoToolStripMenuItem"
        Me.RectificarPagoToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RectificarPagoToolStripMenuItem.Text = "Rectificar Pago"
        '
        'ToolStripSeparator117
        '
        Me.ToolStripSeparator117.Name = "ToolStripSeparator117"
        Me.ToolStripSeparator117.Size = New System.Drawing.Size(221, 6)
        '
        'ContextMenuPrestamos
        '
        Me.ContextMenuPrestamos.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ContextMenuPrestamos.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuPrestamos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TramitarToolStripMenuItem, Me.ToolStripSeparator85, Me.PrestamoToolStripMenuItem, Me.DocumentosToolStripMenuItem, Me.ContratoToolStripMenuItem, Me.mnuWhatsApp, Me.ToolStripSeparator1, Me.ClienteToolStripMenuItem1, Me.CoDeudorToolStripMenuItem, Me.SegundoCoDeudorToolStripMenuItem1, Me.OtrosDeudoresToolStripMenuItem, Me.ToolStripSeparator14, Me.NotificacionesPorEmailToolStripMenuItem, Me.NotifcacionesToolStripMenuItem, Me.ActosToolStripMenuItem, Me.ToolStripSeparator20, Me.GruposToolStripMenuItem, Me.ApartarToolStripMenuItem, Me.ToolStripSeparator11, Me.ManejoToolStripMenuItem, Me.ModificarToolStripMenuItem, Me.ModificarEstadoToolStripMenuItem, Me.ToolStripSeparator15, Me.MensajeDeTextoToolStripMenuItem, Me.ToolStripSeparator57, Me.MorasToolStripMenuItem, Me.ColecciónToolStripMenuItem})
        Me.ContextMenuPrestamos.Name = "prestamosContextMenu"
        Me.ContextMenuPrestamos.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuPrestamos.Size = New System.Drawing.Size(204, 486)
        '
        'TramitarToolStripMenuItem
        '
        Me.TramitarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AprobarToolStripMenuItem, Me.AprobarYDesembolsarToolStripMenuItem, Me.DesembolsarToolStripMenuItem, Me.ToolStripSeparator84, Me.RevisarToolStripMenuItem, Me.DeclinarToolStripMenuItem})
        Me.TramitarToolStripMenuItem.Enabled = false
        Me.TramitarToolStripMenuItem.Name = "TramitarToolStripMenuItem"
        Me.TramitarToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.TramitarToolStripMenuItem.Text = "Tramitar"
        '
        'AprobarToolStripMenuItem
        '
        Me.AprobarToolStripMenuItem.Enabled = false
        Me.AprobarToolStripMenuItem.Name = "AprobarToolStripMenuItem"
        Me.AprobarToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.AprobarToolStripMenuItem.Text = "Aprobar"
        '
        'AprobarYDesembolsarToolStripMenuItem
        '
        Me.AprobarYDesembolsarToolStripMenuItem.Enabled = false
        Me.AprobarYDesembolsarToolStripMenuItem.Name = "AprobarYDesembolsarToolStripMenuItem"
        Me.AprobarYDesembolsarToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.AprobarYDesembolsarToolStripMenuItem.Text = "Aprobar y Desembolsar"
        '
        'DesembolsarToolStripMenuItem
        '
        Me.DesembolsarToolStripMenuItem.Enabled = false
        Me.DesembolsarToolStripMenuItem.Name = "DesembolsarToolStripMenuItem"
        Me.DesembolsarToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DesembolsarToolStripMenuItem.Text = "Desembolsar"
        '
        'ToolStripSeparator84
        '
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(194, 6)
        '
        'RevisarToolStripMenuItem
        '
        Me.RevisarToolStripMenuItem.Enabled = false
        Me.RevisarToolStripMenuItem.Name = "RevisarToolStripMenuItem"
        Me.RevisarToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RevisarToolStripMenuItem.Text = "Revisar"
        '
        'DeclinarToolStripMenuItem
        '
        Me.DeclinarToolStripMenuItem.Enabled = false
        Me.DeclinarToolStripMenuItem.Name = "DeclinarToolStripMenuItem"
        Me.DeclinarToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DeclinarToolStripMenuItem.Text = "Declinar"
        '
        'ToolStripSeparator85
        '
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(200, 6)
        '
        'PrestamoToolStripMenuItem
        '
        Me.PrestamoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoCorrienteToolStripMenuItem, Me.CalcularSaldoToolStripMenuItem, Me.ToolStripSeparator101, Me.CobrarToolStripMenuItem, Me.ToolStripSeparator112, Me.SeleccionarTodosToolStripMenuItem, Me.ToolStripSeparator113, Me.DesgloseDeRecibosToolStripMenuItem1, Me.RecalcularMontosToolStripMenuItem, Me.ToolStripSeparator6, Me.DescripciónMoratoriaToolStripMenuItem, Me.AgregarSeguroToolStripMenuItem, Me.CostoLegalToolStripMenuItem, Me.ToolStripSeparator60, Me.administrarPrestamoGarantiaMenuItem, Me.AgregarChequeToolStripMenuItem, Me.ReAmortizarToolStripMenuItem, Me.ToolStripSeparator54, Me.AnotacionesToolStripMenuItem, Me.FacturasRelacionadasToolStripMenuItem, Me.ToolStripSeparator77, Me.ExpedienteDelPréstamoToolStripMenuItem, Me.ExcluirDíasFeriadosToolStripMenuItem, Me.ToolStripSeparator98, Me.CambiarTipoDePréstamoToolStripMenuItem, Me.ReasignarSucursalToolStripMenuItem, Me.CiclosDeInteresesToolStripMenuItem, Me.ToolStripSeparator131, Me.ActualizarPlacaToolStripMenuItem, Me.ActualizarChasisToolStripMenuItem})
        Me.PrestamoToolStripMenuItem.Name = "PrestamoToolStripMenuItem"
        Me.PrestamoToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.PrestamoToolStripMenuItem.Text = "Préstamo"
        '
        'InfoCorrienteToolStripMenuItem
        '
        Me.InfoCorrienteToolStripMenuItem.Name = "InfoCorrienteToolStripMenuItem"
        Me.InfoCorrienteToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.InfoCorrienteToolStripMenuItem.Text = "Detalle De Saldos"
        '
        'CalcularSaldoToolStripMenuItem
        '
        Me.CalcularSaldoToolStripMenuItem.Name = "CalcularSaldoToolStripMenuItem"
        Me.CalcularSaldoToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CalcularSaldoToolStripMenuItem.Text = "Calcular Deuda"
        '
        'ToolStripSeparator101
        '
        Me.ToolStripSeparator101.Name = "ToolStripSeparator101"
        Me.ToolStripSeparator101.Size = New System.Drawing.Size(231, 6)
        '
        'CobrarToolStripMenuItem
        '
        Me.CobrarToolStripMenuItem.Enabled = false
        Me.CobrarToolStripMenuItem.Name = "CobrarToolStripMenuItem"
        Me.CobrarToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CobrarToolStripMenuItem.Text = "Registrar Pago"
        '
        'ToolStripSeparator112
        '
        Me.ToolStripSeparator112.Name = "ToolStripSeparator112"
        Me.ToolStripSeparator112.Size = New System.Drawing.Size(231, 6)
        '
        'SeleccionarTodosToolStripMenuItem
        '
        Me.SeleccionarTodosToolStripMenuItem.Name = "SeleccionarTodosToolStripMenuItem"
        Me.SeleccionarTodosToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.SeleccionarTodosToolStripMenuItem.Text = "Seleccionar Todos"
        '
        'ToolStripSeparator113
        '
        Me.ToolStripSeparator113.Name = "ToolStripSeparator113"
        Me.ToolStripSeparator113.Size = New System.Drawing.Size(231, 6)
        '
        'DesgloseDeRecibosToolStripMenuItem1
        '
        Me.DesgloseDeRecibosToolStripMenuItem1.Name = "DesgloseDeRecibosToolStripMenuItem1"
        Me.DesgloseDeRecibosToolStripMenuItem1.Size = New System.Drawing.Size(234, 22)
        Me.DesgloseDeRecibosToolStripMenuItem1.Text = "Desglose de Recibos (Pagos)"
        '
        'RecalcularMontosToolStripMenuItem
        '
        Me.RecalcularMontosToolStripMenuItem.Name = "RecalcularMontosToolStripMenuItem"
        Me.RecalcularMontosToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.RecalcularMontosToolStripMenuItem.Text = "Recalcular Montos"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(231, 6)
        '
        'DescripciónMoratoriaToolStripMenuItem
        '
        Me.DescripciónMoratoriaToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DescripciónMoratoriaToolStripMenuItem.Name = "DescripciónMoratoriaToolStripMenuItem"
        Me.DescripciónMoratoriaToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.DescripciónMoratoriaToolStripMenuItem.Text = "Descripción Moratoria"
        Me.DescripciónMoratoriaToolStripMenuItem.Visible = false
        '
        'AgregarSeguroToolStripMenuItem
        '
        Me.AgregarSeguroToolStripMenuItem.Enabled = false
        Me.AgregarSeguroToolStripMenuItem.Name = "AgregarSeguroToolStripMenuItem"
        Me.AgregarSeguroToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.AgregarSeguroToolStripMenuItem.Text = "Agregar Seguro"
        '
        'CostoLegalToolStripMenuItem
        '
        Me.CostoLegalToolStripMenuItem.Enabled = false
        Me.CostoLegalToolStripMenuItem.Name = "CostoLegalToolStripMenuItem"
        Me.CostoLegalToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CostoLegalToolStripMenuItem.Text = "Agregar Costos o Cargos"
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(231, 6)
        '
        'administrarPrestamoGarantiaMenuItem
        '
        Me.administrarPrestamoGarantiaMenuItem.Name = "administrarPrestamoGarantiaMenuItem"
        Me.administrarPrestamoGarantiaMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.administrarPrestamoGarantiaMenuItem.Text = "Administrar Garantías"
        '
        'AgregarChequeToolStripMenuItem
        '
        Me.AgregarChequeToolStripMenuItem.Name = "AgregarChequeToolStripMenuItem"
        Me.AgregarChequeToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.AgregarChequeToolStripMenuItem.Text = "Registrar Desembolso/Cheque"
        '
        'ReAmortizarToolStripMenuItem
        '
        Me.ReAmortizarToolStripMenuItem.Name = "ReAmortizarToolStripMenuItem"
        Me.ReAmortizarToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ReAmortizarToolStripMenuItem.Text = "ReAmortizar"
        Me.ReAmortizarToolStripMenuItem.Visible = false
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(231, 6)
        Me.ToolStripSeparator54.Visible = false
        '
        'AnotacionesToolStripMenuItem
        '
        Me.AnotacionesToolStripMenuItem.Name = "AnotacionesToolStripMenuItem"
        Me.AnotacionesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.AnotacionesToolStripMenuItem.Text = "Anotaciones"
        Me.AnotacionesToolStripMenuItem.ToolTipText = "Anotaciones"
        Me.AnotacionesToolStripMenuItem.Visible = false
        '
        'FacturasRelacionadasToolStripMenuItem
        '
        Me.FacturasRelacionadasToolStripMenuItem.Name = "FacturasRelacionadasToolStripMenuItem"
        Me.FacturasRelacionadasToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.FacturasRelacionadasToolStripMenuItem.Text = "Facturas Relacionadas"
        Me.FacturasRelacionadasToolStripMenuItem.ToolTipText = "Facturas relacionadas al Contrato o línea de crédito"
        Me.FacturasRelacionadasToolStripMenuItem.Visible = false
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(231, 6)
        Me.ToolStripSeparator77.Visible = false
        '
        'ExpedienteDelPréstamoToolStripMenuItem
        '
        Me.ExpedienteDelPréstamoToolStripMenuItem.Name = "ExpedienteDelPréstamoToolStripMenuItem"
        Me.ExpedienteDelPréstamoToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ExpedienteDelPréstamoToolStripMenuItem.Text = "Expediente del Contrato"
        Me.ExpedienteDelPréstamoToolStripMenuItem.Visible = false
        '
        'ExcluirDíasFeriadosToolStripMenuItem
        '
        Me.ExcluirDíasFeriadosToolStripMenuItem.Enabled = false
        Me.ExcluirDíasFeriadosToolStripMenuItem.Name = "ExcluirDíasFeriadosToolStripMenuItem"
        Me.ExcluirDíasFeriadosToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ExcluirDíasFeriadosToolStripMenuItem.Text = "Excluir Días Festivos"
        '
        'ToolStripSeparator98
        '
        Me.ToolStripSeparator98.Name = "ToolStripSeparator98"
        Me.ToolStripSeparator98.Size = New System.Drawing.Size(231, 6)
        '
        'CambiarTipoDePréstamoToolStripMenuItem
        '
        Me.CambiarTipoDePréstamoToolStripMenuItem.Enabled = false
        Me.CambiarTipoDePréstamoToolStripMenuItem.Name = "CambiarTipoDePréstamoToolStripMenuItem"
        Me.CambiarTipoDePréstamoToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CambiarTipoDePréstamoToolStripMenuItem.Text = "Cambiar Tipo De Préstamo"
        '
        'ReasignarSucursalToolStripMenuItem
        '
        Me.ReasignarSucursalToolStripMenuItem.Enabled = false
        Me.ReasignarSucursalToolStripMenuItem.Name = "ReasignarSucursalToolStripMenuItem"
        Me.ReasignarSucursalToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ReasignarSucursalToolStripMenuItem.Text = "Reasignar Sucursal"
        '
        'CiclosDeInteresesToolStripMenuItem
        '
        Me.CiclosDeInteresesToolStripMenuItem.Enabled = false
        Me.CiclosDeInteresesToolStripMenuItem.Name = "CiclosDeInteresesToolStripMenuItem"
        Me.CiclosDeInteresesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CiclosDeInteresesToolStripMenuItem.Text = "Ciclos de Intereses"
        '
        'ToolStripSeparator131
        '
        Me.ToolStripSeparator131.Name = "ToolStripSeparator131"
        Me.ToolStripSeparator131.Size = New System.Drawing.Size(231, 6)
        '
        'ActualizarPlacaToolStripMenuItem
        '
        Me.ActualizarPlacaToolStripMenuItem.Name = "ActualizarPlacaToolStripMenuItem"
        Me.ActualizarPlacaToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ActualizarPlacaToolStripMenuItem.Text = "Actualizar Placa"
        '
        'ActualizarChasisToolStripMenuItem
        '
        Me.ActualizarChasisToolStripMenuItem.Name = "ActualizarChasisToolStripMenuItem"
        Me.ActualizarChasisToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ActualizarChasisToolStripMenuItem.Text = "Actualizar Chasis"
        '
        'DocumentosToolStripMenuItem
        '
        Me.DocumentosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EstadoDePréstamosToolStripMenuItem, Me.EstadoDePréstamosEnToolStripMenuItem, Me.ToolStripSeparator103, Me.EstadoDePréstamoYDesgloseToolStripMenuItem, Me.EstadoDePréstamosYDesgloseEnToolStripMenuItem, Me.ToolStripSeparator58, Me.ItinerarioDePagosSimpleToolStripMenuItem, Me.CalendarioDePagosToolStripMenuItem, Me.ItinerarioDePagosImpuestosToolStripMenuItem, Me.DescripciónDePréstamoToolStripMenuItem, Me.ToolStripSeparator7, Me.CertificaciónDeSaldoToolStripMenuItem, Me.CartaDeRutaToolStripMenuItem44, Me.CartaRecuperacionVehiculoToolStripMenuItem44, Me.ToolStripSeparator55, Me.PerfilDePréstamosToolStripMenuItem, Me.PerfilDePréstamoPorEmailToolStripMenuItem, Me.ToolStripSeparator115, Me.ResumenDePréstamoToolStripMenuItem, Me.InformeDeCobrosToolStripMenuItem, Me.SeguimientosDePréstamosToolStripMenuItem, Me.SeguimientosPorWhatsAppToolStripMenuItem, Me.ToolStripSeparator122, Me.DocumentoPersonalizadoUnoToolStripMenuItem44, Me.DocumentoPersonalizadoDosToolStripMenuItem44, Me.DocumentoPersonalizadoTresToolStripMenuItem44, Me.ToolStripSeparator56, Me.AgregarCopiaDeDocumentoToolStripMenuItem, Me.VerCopiasDeDocumentosToolStripMenuItem1, Me.ToolStripSeparator79})
        Me.DocumentosToolStripMenuItem.Name = "DocumentosToolStripMenuItem"
        Me.DocumentosToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.DocumentosToolStripMenuItem.Text = "Documentos"
        '
        'EstadoDePréstamosToolStripMenuItem
        '
        Me.EstadoDePréstamosToolStripMenuItem.Name = "EstadoDePréstamosToolStripMenuItem"
        Me.EstadoDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.EstadoDePréstamosToolStripMenuItem.Text = "Estado de Préstamos"
        '
        'EstadoDePréstamosEnToolStripMenuItem
        '
        Me.EstadoDePréstamosEnToolStripMenuItem.Name = "EstadoDePréstamosEnToolStripMenuItem"
        Me.EstadoDePréstamosEnToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.EstadoDePréstamosEnToolStripMenuItem.Text = "Estado de Préstamos En..."
        '
        'ToolStripSeparator103
        '
        Me.ToolStripSeparator103.Name = "ToolStripSeparator103"
        Me.ToolStripSeparator103.Size = New System.Drawing.Size(264, 6)
        '
        'EstadoDePréstamoYDesgloseToolStripMenuItem
        '
        Me.EstadoDePréstamoYDesgloseToolStripMenuItem.Name = "EstadoDePréstamoYDesgloseToolStripMenuItem"
        Me.EstadoDePréstamoYDesgloseToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.EstadoDePréstamoYDesgloseToolStripMenuItem.Text = "Estado De Préstamo Y Desglose"
        '
        'EstadoDePréstamosYDesgloseEnToolStripMenuItem
        '
        Me.EstadoDePréstamosYDesgloseEnToolStripMenuItem.Name = "EstadoDePréstamosYDesgloseEnToolStripMenuItem"
        Me.EstadoDePréstamosYDesgloseEnToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.EstadoDePréstamosYDesgloseEnToolStripMenuItem.Text = "Estado de Préstamos y Desglose En..."
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(264, 6)
        '
        'ItinerarioDePagosSimpleToolStripMenuItem
        '
        Me.ItinerarioDePagosSimpleToolStripMenuItem.Name = "ItinerarioDePagosSimpleToolStripMenuItem"
        Me.ItinerarioDePagosSimpleToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ItinerarioDePagosSimpleToolStripMenuItem.Text = "Cronograma de Pagos Simple"
        '
        'CalendarioDePagosToolStripMenuItem
        '
        Me.CalendarioDePagosToolStripMenuItem.Name = "CalendarioDePagosToolStripMenuItem"
        Me.CalendarioDePagosToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.CalendarioDePagosToolStripMenuItem.Text = "Cronograma de Pagos Detallado"
        '
        'ItinerarioDePagosImpuestosToolStripMenuItem
        '
        Me.ItinerarioDePagosImpuestosToolStripMenuItem.Name = "ItinerarioDePagosImpuestosToolStripMenuItem"
        Me.ItinerarioDePagosImpuestosToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ItinerarioDePagosImpuestosToolStripMenuItem.Text = "Cronograma de Pagos Impuestos"
        '
        'DescripciónDePréstamoToolStripMenuItem
        '
        Me.DescripciónDePréstamoToolStripMenuItem.Name = "DescripciónDePréstamoToolStripMenuItem"
        Me.DescripciónDePréstamoToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.DescripciónDePréstamoToolStripMenuItem.Text = "Historial de Préstamo"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(264, 6)
        '
        'CertificaciónDeSaldoToolStripMenuItem
        '
        Me.CertificaciónDeSaldoToolStripMenuItem.Name = "CertificaciónDeSaldoToolStripMenuItem"
        Me.CertificaciónDeSaldoToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.CertificaciónDeSaldoToolStripMenuItem.Text = "Carta de Saldo y Paz"
        '
        'CartaDeRutaToolStripMenuItem44
        '
        Me.CartaDeRutaToolStripMenuItem44.Name = "CartaDeRutaToolStripMenuItem44"
        Me.CartaDeRutaToolStripMenuItem44.Size = New System.Drawing.Size(267, 22)
        Me.CartaDeRutaToolStripMenuItem44.Text = "Carta de Ruta"
        '
        'CartaRecuperacionVehiculoToolStripMenuItem44
        '
        Me.CartaRecuperacionVehiculoToolStripMenuItem44.Name = "CartaRecuperacionVehiculoToolStripMenuItem44"
        Me.CartaRecuperacionVehiculoToolStripMenuItem44.Size = New System.Drawing.Size(267, 22)
        Me.CartaRecuperacionVehiculoToolStripMenuItem44.Text = "Carta de Recuperación de Vehículo"
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(264, 6)
        '
        'PerfilDePréstamosToolStripMenuItem
        '
        Me.PerfilDePréstamosToolStripMenuItem.Name = "PerfilDePréstamosToolStripMenuItem"
        Me.PerfilDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.PerfilDePréstamosToolStripMenuItem.Text = "Perfil de Préstamos"
        '
        'PerfilDePréstamoPorEmailToolStripMenuItem
        '
        Me.PerfilDePréstamoPorEmailToolStripMenuItem.Name = "PerfilDePréstamoPorEmailToolStripMenuItem"
        Me.PerfilDePréstamoPorEmailToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.PerfilDePréstamoPorEmailToolStripMenuItem.Text = "Perfil de Préstamo Por Email"
        '
        'ToolStripSeparator115
        '
        Me.ToolStripSeparator115.Name = "ToolStripSeparator115"
        Me.ToolStripSeparator115.Size = New System.Drawing.Size(264, 6)
        '
        'ResumenDePréstamoToolStripMenuItem
        '
        Me.ResumenDePréstamoToolStripMenuItem.Name = "ResumenDePréstamoToolStripMenuItem"
        Me.ResumenDePréstamoToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ResumenDePréstamoToolStripMenuItem.Text = "Resumen De Préstamo"
        '
        'InformeDeCobrosToolStripMenuItem
        '
        Me.InformeDeCobrosToolStripMenuItem.Name = "InformeDeCobrosToolStripMenuItem"
        Me.InformeDeCobrosToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.InformeDeCobrosToolStripMenuItem.Text = "Informe De Cobros"
        '
        'SeguimientosDePréstamosToolStripMenuItem
        '
        Me.SeguimientosDePréstamosToolStripMenuItem.Name = "SeguimientosDePréstamosToolStripMenuItem"
        Me.SeguimientosDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.SeguimientosDePréstamosToolStripMenuItem.Text = "Seguimientos de Préstamos"
        '
        'SeguimientosPorWhatsAppToolStripMenuItem
        '
        Me.SeguimientosPorWhatsAppToolStripMenuItem.Name = "SeguimientosPorWhatsAppToolStripMenuItem"
        Me.SeguimientosPorWhatsAppToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.SeguimientosPorWhatsAppToolStripMenuItem.Text = "Seguimientos Por WhatsApp"
        '
        'ToolStripSeparator122
        '
        Me.ToolStripSeparator122.Name = "ToolStripSeparator122"
        Me.ToolStripSeparator122.Size = New System.Drawing.Size(264, 6)
        '
        'DocumentoPersonalizadoUnoToolStripMenuItem44
        '
        Me.DocumentoPersonalizadoUnoToolStripMenuItem44.Name = "DocumentoPersonalizadoUnoToolStripMenuItem44"
        Me.DocumentoPersonalizadoUnoToolStripMenuItem44.Size = New System.Drawing.Size(267, 22)
        Me.DocumentoPersonalizadoUnoToolStripMenuItem44.Text = "Documento Personalizado Uno"
        '
        'DocumentoPersonalizadoDosToolStripMenuItem44
        '
        Me.DocumentoPersonalizadoDosToolStripMenuItem44.Name = "DocumentoPersonalizadoDosToolStripMenuItem44"
        Me.DocumentoPersonalizadoDosToolStripMenuItem44.Size = New System.Drawing.Size(267, 22)
        Me.DocumentoPersonalizadoDosToolStripMenuItem44.Text = "Documento Personalizado Dos"
        '
        'DocumentoPersonalizadoTresToolStripMenuItem44
        '
        Me.DocumentoPersonalizadoTresToolStripMenuItem44.Name = "DocumentoPersonalizadoTresToolStripMenuItem44"
        Me.DocumentoPersonalizadoTresToolStripMenuItem44.Size = New System.Drawing.Size(267, 22)
        Me.DocumentoPersonalizadoTresToolStripMenuItem44.Text = "Documento Personalizado Tres"
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(264, 6)
        '
        'AgregarCopiaDeDocumentoToolStripMenuItem
        '
        Me.AgregarCopiaDeDocumentoToolStripMenuItem.Name = "AgregarCopiaDeDocumentoToolStripMenuItem"
        Me.AgregarCopiaDeDocumentoToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.AgregarCopiaDeDocumentoToolStripMenuItem.Text = "Agregar Copia de Documento"
        '
        'VerCopiasDeDocumentosToolStripMenuItem1
        '
        Me.VerCopiasDeDocumentosToolStripMenuItem1.Name = "VerCopiasDeDocumentosToolStripMenuItem1"
        Me.VerCopiasDeDocumentosToolStripMenuItem1.Size = New System.Drawing.Size(267, 22)
        Me.VerCopiasDeDocumentosToolStripMenuItem1.Text = "Ver Copias De Documentos"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(264, 6)
        Me.ToolStripSeparator79.Visible = false
        '
        'ContratoToolStripMenuItem
        '
        Me.ContratoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContratoSimpleToolStripMenuItem, Me.ContratoDePréstamoToolStripMenuItem, Me.ContratoDeAlquilerToolStripMenuItem44, Me.ToolStripSeparator51, Me.PagaréNotarialToolStripMenuItem, Me.CompulsaDePagareNotarialToolStripMenuItem, Me.RegisraciónDeActoToolStripMenuItem, Me.ActoNotarialToolStripMenuItem, Me.ToolStripSeparator102, Me.PagaréSimpleToolStripMenuItem, Me.PagaréSimpleCapitalToolStripMenuItem, Me.ToolStripSeparator34, Me.ActoHipotecarioToolStripMenuItem, Me.ContratoPrendarioToolStripMenuItem, Me.EntregaVoluntariaToolStripMenuItem, Me.FinanciamientoDeVehículoToolStripMenuItem, Me.ToolStripSeparator81, Me.ContratoPersonalizadoUnoToolStripMenuItem44, Me.ContratoPersonalizadoDosToolStripMenuItem44, Me.ContratoPersonalizadoTresToolStripMenuItem44, Me.ToolStripSeparator123, Me.AgregarCopiaDeContratoToolStripMenuItem, Me.VerCopiasDeContratosToolStripMenuItem})
        Me.ContratoToolStripMenuItem.Enabled = false
        Me.ContratoToolStripMenuItem.Name = "ContratoToolStripMenuItem"
        Me.ContratoToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ContratoToolStripMenuItem.Text = "Contrato"
        '
        'ContratoSimpleToolStripMenuItem
        '
        Me.ContratoSimpleToolStripMenuItem.Name = "ContratoSimpleToolStripMenuItem"
        Me.ContratoSimpleToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ContratoSimpleToolStripMenuItem.Text = "Contrato De Préstamo"
        '
        'ContratoDePréstamoToolStripMenuItem
        '
        Me.ContratoDePréstamoToolStripMenuItem.Name = "ContratoDePréstamoToolStripMenuItem"
        Me.ContratoDePréstamoToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ContratoDePréstamoToolStripMenuItem.Text = "Contrato De Préstamo Con Testigos"
        '
        'ContratoDeAlquilerToolStripMenuItem44
        '
        Me.ContratoDeAlquilerToolStripMenuItem44.Name = "ContratoDeAlquilerToolStripMenuItem44"
        Me.ContratoDeAlquilerToolStripMenuItem44.Size = New System.Drawing.Size(261, 22)
        Me.ContratoDeAlquilerToolStripMenuItem44.Text = "Contrato De Alquiler"
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(258, 6)
        '
        'PagaréNotarialToolStripMenuItem
        '
        Me.PagaréNotarialToolStripMenuItem.Name = "PagaréNotarialToolStripMenuItem"
        Me.PagaréNotarialToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.PagaréNotarialToolStripMenuItem.Text = "Pagaré Notarial"
        '
        'CompulsaDePagareNotarialToolStripMenuItem
        '
        Me.CompulsaDePagareNotarialToolStripMenuItem.Name = "CompulsaDePagareNotarialToolStripMenuItem"
        Me.CompulsaDePagareNotarialToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.CompulsaDePagareNotarialToolStripMenuItem.Text = "Compulsa de Pagare "
        Me.CompulsaDePagareNotarialToolStripMenuItem.Visible = false
        '
        'RegisraciónDeActoToolStripMenuItem
        '
        Me.RegisraciónDeActoToolStripMenuItem.Name = "RegisraciónDeActoToolStripMenuItem"
        Me.RegisraciónDeActoToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.RegisraciónDeActoToolStripMenuItem.Text = "Registración de Pagaré Notarial"
        Me.RegisraciónDeActoToolStripMenuItem.Visible = false
        '
        'ActoNotarialToolStripMenuItem
        '
        Me.ActoNotarialToolStripMenuItem.Name = "ActoNotarialToolStripMenuItem"
        Me.ActoNotarialToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ActoNotarialToolStripMenuItem.Text = "Acto Notarial"
        '
        'ToolStripSeparator102
        '
        Me.ToolStripSeparator102.Name = "ToolStripSeparator102"
        Me.ToolStripSeparator102.Size = New System.Drawing.Size(258, 6)
        '
        'PagaréSimpleToolStripMenuItem
        '
        Me.PagaréSimpleToolStripMenuItem.Name = "PagaréSimpleToolStripMenuItem"
        Me.PagaréSimpleToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.PagaréSimpleToolStripMenuItem.Text = "Pagaré Simple"
        '
        'PagaréSimpleCapitalToolStripMenuItem
        '
        Me.PagaréSimpleCapitalToolStripMenuItem.Name = "PagaréSimpleCapitalToolStripMenuItem"
        Me.PagaréSimpleCapitalToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.PagaréSimpleCapitalToolStripMenuItem.Text = "Pagaré Simple - Capital"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(258, 6)
        '
        'ActoHipotecarioToolStripMenuItem
        '
        Me.ActoHipotecarioToolStripMenuItem.Name = "ActoHipotecarioToolStripMenuItem"
        Me.ActoHipotecarioToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ActoHipotecarioToolStripMenuItem.Text = "Acto Hipotecario"
        '
        'ContratoPrendarioToolStripMenuItem
        '
        Me.ContratoPrendarioToolStripMenuItem.Name = "ContratoPrendarioToolStripMenuItem"
        Me.ContratoPrendarioToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ContratoPrendarioToolStripMenuItem.Text = "Contrato Prendario"
        '
        'EntregaVoluntariaToolStripMenuItem
        '
        Me.EntregaVoluntariaToolStripMenuItem.Name = "EntregaVoluntariaToolStripMenuItem"
        Me.EntregaVoluntariaToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.EntregaVoluntariaToolStripMenuItem.Text = "Entrega Voluntaria"
        '
        'FinanciamientoDeVehículoToolStripMenuItem
        '
        Me.FinanciamientoDeVehículoToolStripMenuItem.Name = "FinanciamientoDeVehículoToolStripMenuItem"
        Me.FinanciamientoDeVehículoToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.FinanciamientoDeVehículoToolStripMenuItem.Text = "Financiamiento De Vehículo"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(258, 6)
        '
        'ContratoPersonalizadoUnoToolStripMenuItem44
        '
        Me.ContratoPersonalizadoUnoToolStripMenuItem44.Name = "ContratoPersonalizadoUnoToolStripMenuItem44"
        Me.ContratoPersonalizadoUnoToolStripMenuItem44.Size = New System.Drawing.Size(261, 22)
        Me.ContratoPersonalizadoUnoToolStripMenuItem44.Text = "Contrato Personalizado Uno"
        '
        'ContratoPersonalizadoDosToolStripMenuItem44
        '
        Me.ContratoPersonalizadoDosToolStripMenuItem44.Name = "ContratoPersonalizadoDosToolStripMenuItem44"
        Me.ContratoPersonalizadoDosToolStripMenuItem44.Size = New System.Drawing.Size(261, 22)
        Me.ContratoPersonalizadoDosToolStripMenuItem44.Text = "Contrato Personalizado Dos"
        '
        'ContratoPersonalizadoTresToolStripMenuItem44
        '
        Me.ContratoPersonalizadoTresToolStripMenuItem44.Name = "ContratoPersonalizadoTresToolStripMenuItem44"
        Me.ContratoPersonalizadoTresToolStripMenuItem44.Size = New System.Drawing.Size(261, 22)
        Me.ContratoPersonalizadoTresToolStripMenuItem44.Text = "Contrato Personalizado Tres"
        '
        'ToolStripSeparator123
        '
        Me.ToolStripSeparator123.Name = "ToolStripSeparator123"
        Me.ToolStripSeparator123.Size = New System.Drawing.Size(258, 6)
        '
        'AgregarCopiaDeContratoToolStripMenuItem
        '
        Me.AgregarCopiaDeContratoToolStripMenuItem.Name = "AgregarCopiaDeContratoToolStripMenuItem"
        Me.AgregarCopiaDeContratoToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.AgregarCopiaDeContratoToolStripMenuItem.Text = "Agregar Copia De Contrato"
        '
        'VerCopiasDeContratosToolStripMenuItem
        '
        Me.VerCopiasDeContratosToolStripMenuItem.Name = "VerCopiasDeContratosToolStripMenuItem"
        Me.VerCopiasDeContratosToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.VerCopiasDeContratosToolStripMenuItem.Text = "Ver Copias De Contratos"
        '
        'mnuWhatsApp
        '
        Me.mnuWhatsApp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem56, Me.MnuWhatsAppPagoAtrasado, Me.MnuWhatsAppEstadoPrestamo, Me.MnuWhatsAppSaldosCorrietes, Me.ToolStripSeparator128, Me.MnuWhatsAppCartaDeSaldo, Me.MnuWhatsAppHistorialPrestamo, Me.ToolStripSeparator129, Me.MnuWhatsAppCronogramaDeta, Me.MnuWhatsAppCronogramaImpuestos})
        Me.mnuWhatsApp.Name = "mnuWhatsApp"
        Me.mnuWhatsApp.Size = New System.Drawing.Size(203, 22)
        Me.mnuWhatsApp.Text = "WhatsApp"
        '
        'ToolStripMenuItem56
        '
        Me.ToolStripMenuItem56.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NotificaciónDeCobrosToolStripMenuItem, Me.PagoAtrasadoToolStripMenuItem, Me.ToolStripSeparator133, Me.AlertasDeRecargosToolStripMenuItem, Me.ToolStripSeparator134, Me.AdvertenciaLegalToolStripMenuItem1, Me.NotificaciónLegalToolStripMenuItem, Me.ToolStripSeparator135})
        Me.ToolStripMenuItem56.Name = "ToolStripMenuItem56"
        Me.ToolStripMenuItem56.Size = New System.Drawing.Size(251, 22)
        Me.ToolStripMenuItem56.Text = "Mensajes De Cobros"
        '
        'NotificaciónDeCobrosToolStripMenuItem
        '
        Me.NotificaciónDeCobrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ATodosLosAtrasadosToolStripMenuItem})
        Me.NotificaciónDeCobrosToolStripMenuItem.Name = "NotificaciónDeCobrosToolStripMenuItem"
        Me.NotificaciónDeCobrosToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.NotificaciónDeCobrosToolStripMenuItem.Text = "Notificación de Cobros"
        '
        'ATodosLosAtrasadosToolStripMenuItem
        '
        Me.ATodosLosAtrasadosToolStripMenuItem.Name = "ATodosLosAtrasadosToolStripMenuItem"
        Me.ATodosLosAtrasadosToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ATodosLosAtrasadosToolStripMenuItem.Text = "A todos los Atrasados"
        '
        'PagoAtrasadoToolStripMenuItem
        '
        Me.PagoAtrasadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ATodosLosAtrasadosToolStripMenuItem1})
        Me.PagoAtrasadoToolStripMenuItem.Name = "PagoAtrasadoToolStripMenuItem"
        Me.PagoAtrasadoToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.PagoAtrasadoToolStripMenuItem.Text = "Notificación de Atraso"
        '
        'ATodosLosAtrasadosToolStripMenuItem1
        '
        Me.ATodosLosAtrasadosToolStripMenuItem1.Name = "ATodosLosAtrasadosToolStripMenuItem1"
        Me.ATodosLosAtrasadosToolStripMenuItem1.Size = New System.Drawing.Size(188, 22)
        Me.ATodosLosAtrasadosToolStripMenuItem1.Text = "A todos los Atrasados"
        '
        'ToolStripSeparator133
        '
        Me.ToolStripSeparator133.Name = "ToolStripSeparator133"
        Me.ToolStripSeparator133.Size = New System.Drawing.Size(193, 6)
        '
        'AlertasDeRecargosToolStripMenuItem
        '
        Me.AlertasDeRecargosToolStripMenuItem.Name = "AlertasDeRecargosToolStripMenuItem"
        Me.AlertasDeRecargosToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.AlertasDeRecargosToolStripMenuItem.Text = "Alertas de Recargos"
        Me.AlertasDeRecargosToolStripMenuItem.Visible = false
        '
        'ToolStripSeparator134
        '
        Me.ToolStripSeparator134.Name = "ToolStripSeparator134"
        Me.ToolStripSeparator134.Size = New System.Drawing.Size(193, 6)
        Me.ToolStripSeparator134.Visible = false
        '
        'AdvertenciaLegalToolStripMenuItem1
        '
        Me.AdvertenciaLegalToolStripMenuItem1.Name = "AdvertenciaLegalToolStripMenuItem1"
        Me.AdvertenciaLegalToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.AdvertenciaLegalToolStripMenuItem1.Text = "Advertencia Legal"
        '
        'NotificaciónLegalToolStripMenuItem
        '
        Me.NotificaciónLegalToolStripMenuItem.Name = "NotificaciónLegalToolStripMenuItem"
        Me.NotificaciónLegalToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.NotificaciónLegalToolStripMenuItem.Text = "Notificación Legal"
        '
        'ToolStripSeparator135
        '
        Me.ToolStripSeparator135.Name = "ToolStripSeparator135"
        Me.ToolStripSeparator135.Size = New System.Drawing.Size(193, 6)
        '
        'MnuWhatsAppPagoAtrasado
        '
        Me.MnuWhatsAppPagoAtrasado.Name = "MnuWhatsAppPagoAtrasado"
        Me.MnuWhatsAppPagoAtrasado.Size = New System.Drawing.Size(251, 22)
        Me.MnuWhatsAppPagoAtrasado.Text = "Pago Atrasado"
        Me.MnuWhatsAppPagoAtrasado.Visible = false
        '
        'MnuWhatsAppEstadoPrestamo
        '
        Me.MnuWhatsAppEstadoPrestamo.Name = "MnuWhatsAppEstadoPrestamo"
        Me.MnuWhatsAppEstadoPrestamo.Size = New System.Drawing.Size(251, 22)
        Me.MnuWhatsAppEstadoPrestamo.Text = "Estado De Cuenta"
        '
        'MnuWhatsAppSaldosCorrietes
        '
        Me.MnuWhatsAppSaldosCorrietes.Name = "MnuWhatsAppSaldosCorrietes"
        Me.MnuWhatsAppSaldosCorrietes.Size = New System.Drawing.Size(251, 22)
        Me.MnuWhatsAppSaldosCorrietes.Text = "Saldos Corrientes"
        Me.MnuWhatsAppSaldosCorrietes.Visible = false
        '
        'ToolStripSeparator128
        '
        Me.ToolStripSeparator128.Name = "ToolStripSeparator128"
        Me.ToolStripSeparator128.Size = New System.Drawing.Size(248, 6)
        Me.ToolStripSeparator128.Visible = false
        '
        'MnuWhatsAppCartaDeSaldo
        '
        Me.MnuWhatsAppCartaDeSaldo.Name = "MnuWhatsAppCartaDeSaldo"
        Me.MnuWhatsAppCartaDeSaldo.Size = New System.Drawing.Size(251, 22)
        Me.MnuWhatsAppCartaDeSaldo.Text = "Carta de Saldo y Paz"
        Me.MnuWhatsAppCartaDeSaldo.Visible = false
        '
        'MnuWhatsAppHistorialPrestamo
        '
        Me.MnuWhatsAppHistorialPrestamo.Name = "MnuWhatsAppHistorialPrestamo"
        Me.MnuWhatsAppHistorialPrestamo.Size = New System.Drawing.Size(251, 22)
        Me.MnuWhatsAppHistorialPrestamo.Text = "Historial De Préstamo"
        Me.MnuWhatsAppHistorialPrestamo.Visible = false
        '
        'ToolStripSeparator129
        '
        Me.ToolStripSeparator129.Name = "ToolStripSeparator129"
        Me.ToolStripSeparator129.Size = New System.Drawing.Size(248, 6)
        Me.ToolStripSeparator129.Visible = false
        '
        'MnuWhatsAppCronogramaDeta
        '
        Me.MnuWhatsAppCronogramaDeta.Name = "MnuWhatsAppCronogramaDeta"
        Me.MnuWhatsAppCronogramaDeta.Size = New System.Drawing.Size(251, 22)
        Me.MnuWhatsAppCronogramaDeta.Text = "Cronograma Detallado"
        Me.MnuWhatsAppCronogramaDeta.Visible = false
        '
        'MnuWhatsAppCronogramaImpuestos
        '
        Me.MnuWhatsAppCronogramaImpuestos.Name = "MnuWhatsAppCronogramaImpuestos"
        Me.MnuWhatsAppCronogramaImpuestos.Size = New System.Drawing.Size(251, 22)
        Me.MnuWhatsAppCronogramaImpuestos.Text = "Cronograma De Pagos Impuestos"
        Me.MnuWhatsAppCronogramaImpuestos.Visible = false
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'ClienteToolStripMenuItem1
        '
        Me.ClienteToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TodosLosPréstamosToolStripMenuItem, Me.MásInformaciónToolStripMenuItem, Me.AgregarToolStripMenuItem, Me.ReporteDeCobrosActivosToolStripMenuItem, Me.ToolStripSeparator73, Me.MostrarGarantíasToolStripMenuItem, Me.VerImágenesDeGarantíaToolStripMenuItem, Me.VerDocumentosDeGarantíasToolStripMenuItem, Me.ToolStripMenuItem43, Me.ToolStripSeparator78, Me.VerCopiaDeSolicitudToolStripMenuItem, Me.ToolStripSeparator82, Me.VerCopiasDeDocumentosToolStripMenuItem, Me.AgregarDocumentosToolStripMenuItem})
        Me.ClienteToolStripMenuItem1.Name = "ClienteToolStripMenuItem1"
        Me.ClienteToolStripMenuItem1.Size = New System.Drawing.Size(203, 22)
        Me.ClienteToolStripMenuItem1.Text = "Cliente"
        '
        'TodosLosPréstamosToolStripMenuItem
        '
        Me.TodosLosPréstamosToolStripMenuItem.Name = "TodosLosPréstamosToolStripMenuItem"
        Me.TodosLosPréstamosToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.TodosLosPréstamosToolStripMenuItem.Text = "Mostrar Préstamo"
        '
        'MásInformaciónToolStripMenuItem
        '
        Me.MásInformaciónToolStripMenuItem.Name = "MásInformaciónToolStripMenuItem"
        Me.MásInformaciónToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.MásInformaciónToolStripMenuItem.Text = "Más Información"
        '
        'AgregarToolStripMenuItem
        '
        Me.AgregarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DirecciónToolStripMenuItem, Me.TeléfonoToolStripMenuItem, Me.EmailCuentaSocialToolStripMenuItem, Me.ToolStripSeparator141, Me.FormaDeIngresoToolStripMenuItem, Me.ReferenciaToolStripMenuItem})
        Me.AgregarToolStripMenuItem.Name = "AgregarToolStripMenuItem"
        Me.AgregarToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.AgregarToolStripMenuItem.Text = "Agregar"
        '
        'DirecciónToolStripMenuItem
        '
        Me.DirecciónToolStripMenuItem.Name = "DirecciónToolStripMenuItem"
        Me.DirecciónToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.DirecciónToolStripMenuItem.Text = "Dirección"
        '
        'TeléfonoToolStripMenuItem
        '
        Me.TeléfonoToolStripMenuItem.Name = "TeléfonoToolStripMenuItem"
        Me.TeléfonoToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.TeléfonoToolStripMenuItem.Text = "Teléfono"
        '
        'EmailCuentaSocialToolStripMenuItem
        '
        Me.EmailCuentaSocialToolStripMenuItem.Name = "EmailCuentaSocialToolStripMenuItem"
        Me.EmailCuentaSocialToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.EmailCuentaSocialToolStripMenuItem.Text = "Email - Cuenta Social"
        '
        'ToolStripSeparator141
        '
        Me.ToolStripSeparator141.Name = "ToolStripSeparator141"
        Me.ToolStripSeparator141.Size = New System.Drawing.Size(183, 6)
        '
        'FormaDeIngresoToolStripMenuItem
        '
        Me.FormaDeIngresoToolStripMenuItem.Name = "FormaDeIngresoToolStripMenuItem"
        Me.FormaDeIngresoToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.FormaDeIngresoToolStripMenuItem.Text = "Forma de Ingreso"
        '
        'ReferenciaToolStripMenuItem
        '
        Me.ReferenciaToolStripMenuItem.Name = "ReferenciaToolStripMenuItem"
        Me.ReferenciaToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ReferenciaToolStripMenuItem.Text = "Referencia"
        '
        'ReporteDeCobrosActivosToolStripMenuItem
        '
        Me.ReporteDeCobrosActivosToolStripMenuItem.Name = "ReporteDeCobrosActivosToolStripMenuItem"
        Me.ReporteDeCobrosActivosToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.ReporteDeCobrosActivosToolStripMenuItem.Text = "Reporte de Préstamos Activos"
        '
        'ToolStripSeparator73
        '
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(228, 6)
        '
        'MostrarGarantíasToolStripMenuItem
        '
        Me.MostrarGarantíasToolStripMenuItem.Name = "MostrarGarantíasToolStripMenuItem"
        Me.MostrarGarantíasToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.MostrarGarantíasToolStripMenuItem.Text = "Administrar Garantías"
        '
        'VerImágenesDeGarantíaToolStripMenuItem
        '
        Me.VerImágenesDeGarantíaToolStripMenuItem.Name = "VerImágenesDeGarantíaToolStripMenuItem"
        Me.VerImágenesDeGarantíaToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.VerImágenesDeGarantíaToolStripMenuItem.Text = "Ver Imágenes de Garantía"
        '
        'VerDocumentosDeGarantíasToolStripMenuItem
        '
        Me.VerDocumentosDeGarantíasToolStripMenuItem.Name = "VerDocumentosDeGarantíasToolStripMenuItem"
        Me.VerDocumentosDeGarantíasToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.VerDocumentosDeGarantíasToolStripMenuItem.Text = "Ver Documentos de Garantías"
        '
        'ToolStripMenuItem43
        '
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.ToolStripMenuItem43.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripMenuItem43.Text = "Reporte de Garantías"
        Me.ToolStripMenuItem43.Visible = false
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(228, 6)
        '
        'VerCopiaDeSolicitudToolStripMenuItem
        '
        Me.VerCopiaDeSolicitudToolStripMenuItem.Name = "VerCopiaDeSolicitudToolStripMenuItem"
        Me.VerCopiaDeSolicitudToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.VerCopiaDeSolicitudToolStripMenuItem.Text = "Ver Copia De Solicitud"
    End Sub

End Class
