Partial Class frmPresTent
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPresTent))
        Me.tabFrame = New System.Windows.Forms.TabControl()
        Me.TabPrestamos = New System.Windows.Forms.TabPage()
        Me.txtStatusLog = New System.Windows.Forms.TextBox()
        Me.ManageLoan = New GarveLin.LoanControl()
        Me.TabClientes = New System.Windows.Forms.TabPage()
        Me.txtStatusLog2 = New System.Windows.Forms.TextBox()
        Me.oClientes = New CoreBase.clientesControl()
        Me.TabReHumanos = New System.Windows.Forms.TabPage()
        Me.txtStatusLog3 = New System.Windows.Forms.TextBox()
        Me.oRecursosControl = New ProBase.RecursosControl()
        Me.TabCuentas = New System.Windows.Forms.TabPage()
        Me.txtStatusLog8 = New System.Windows.Forms.TextBox()
        Me.oCuentasControl = New GarveLin.DepositsControl()
        Me.TabSeguros = New System.Windows.Forms.TabPage()
        Me.txtStatusLog5 = New System.Windows.Forms.TextBox()
        Me.oSeguros = New CoreBase.segurosControl()
        Me.TabContabilidad = New System.Windows.Forms.TabPage()
        Me.txtStatusLog6 = New System.Windows.Forms.TextBox()
        Me.oContabilidadControl = New CoreBase.ContabilidadControl()
        Me.TabPOS = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.cmdClaseProductos = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.cmdUnidades = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.cmdDesgloseFacturas = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdCotizaciones = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblAgregarProductos = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdVentas = New System.Windows.Forms.Button()
        Me.cmdProductos = New System.Windows.Forms.Button()
        Me.cmdAgregarProductos = New System.Windows.Forms.Button()
        Me.cmdSuplidores = New System.Windows.Forms.Button()
        Me.txtStatusLog7 = New System.Windows.Forms.TextBox()
        Me.TabInicio = New System.Windows.Forms.TabPage()
        Me.oInicioControl = New CoreBase.InicioControl()
        Me.PresTentImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.descriptionTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.presTentMenu = New System.Windows.Forms.MenuStrip()
        Me.InicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpresaDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DistribucionDeExcedentesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormularioDeSolicitudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonedasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambioDeMonedaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.OficinasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutorizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncargadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.CajasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.TiposDeCobrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LimitarCobrosAEmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeCostosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.ComprobantesFiscalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtrosIngresosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator76 = New System.Windows.Forms.ToolStripSeparator()
        Me.DiasFeriadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatosDeIDsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.MensajesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextosDeSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextosDeEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextosDeVozToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.DocumentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecibosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprobantesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.MantenimientosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertasSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PromocionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgramarSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoDeUsoSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlcancePorWhatsAppToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrestamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AprobarPréstamoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstamoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManejarSolicitudesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalcularPréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarPréstamoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IngresarPagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManejarCréditosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManejarPréstamoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImplementarMorasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModoDeGestionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDePréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReasignarRepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReasignarSuperiorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecalcularMorasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeguimientosPorWhatsAppToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeguimeintosPorWhatsAppEnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegWhatsAppToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.InformeParaCobrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeDeCobroDeGrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.infoCobrosComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformeParaCobrosHastaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CobrableEnCarteraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.infoCobrosHastaComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.InformeDeCobroHastaPorSucursalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformesNóminasHastaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NóminasPorCarterasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.nominasCarterasComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator73 = New System.Windows.Forms.ToolStripSeparator()
        Me.SegumientosPendientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeguimientosDeGrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegDeCarterasComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformeDeCuotasVencidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaDeClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.TotalAtrasadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MontoPorCobrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoDeCobrosGeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CuadrarCajeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeDeCobrosPotencialesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeDeCobrosOpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Web = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisitarWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviarPorEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.CrearWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.CargarSolicitudesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebDemoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocalizarClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeCuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.GeneralToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.PorCuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SociosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AhorrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CertificadoDeDepósitosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.BalancesCorrietnesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalancesEnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalSocio = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalAhorros = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalCorriente = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalCertificado = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.BalancesCorrientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalancesEnToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajeroSocio = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajeroAhorros = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajeroCorriente = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajeroCertificado = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesglosesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.IngresosCobradosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IngresosCobrablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.CobrosDeOficinaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CobradosPorEmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PruebaReporteDePrestamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrestamosPorMesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrestamosSaldadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DesgloseDePréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestionadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorSucursalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorEncargadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.GeneralesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucusalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncargadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaldadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncargadoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.TodosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralesToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncargadoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.PréstamosAlCorteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldosCorrientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesactivadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesgloseDeCobrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorRecibosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnCarteraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesgloseExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnuladosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.PorPréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpleadoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.IngresosAlCorteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator74 = New System.Windows.Forms.ToolStripSeparator()
        Me.PorClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TotalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator91 = New System.Windows.Forms.ToolStripSeparator()
        Me.DesglosesExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldosCorrientesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadosAlCorteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldosCorrientesHastaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelaciónDePerfilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaciónDePerfilesYCapitalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelaciónDeValoresDeCuotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator68 = New System.Windows.Forms.ToolStripSeparator()
        Me.MontosAlCorteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldosProyectadosPorPagosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldosAcumuladosAlCorteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeTrimestralPRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecapitulationOfContractsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator90 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReporteDeCarteraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesgloseCambioDeMonedaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorSucursalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorEmpleadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator86 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContabilidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesDesglosadasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransaccionesResumidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator88 = New System.Windows.Forms.ToolStripSeparator()
        Me.EntradasDesglosadasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EntradasAutomatizablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatálogoDeCuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator89 = New System.Windows.Forms.ToolStripSeparator()
        Me.CatálogoDeBalancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoDeResultadosHastaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator92 = New System.Windows.Forms.ToolStripSeparator()
        Me.RelaciónDeInventarioCorrienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DesgloseDeCostosYGastosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.reportarDataCredito = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistorialDeCréditoCortoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.EstadoDeEmpleadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarantíasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorSucursalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PerfilesYGarantíasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesFiscalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReporteTrimestralSARToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReporteSARToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndiceDeEficienciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.CobradosDeVencidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldadosPrematurosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldadosDeVencidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.PromedioDePréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstamosAtrasadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstamosCumpliendoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.AtrasosPorTérminoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtrasosPorCuotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtrasosPorMontosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CumpliendoNetosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RendimientoEnCobrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndiceDeCobrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.EstadisticasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PéstamosAtrasadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstamosVencidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstmosEnColecciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.PréstamosRenegociadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstamosSaldadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PréstamosSPrematurosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.PréstamosCumpliendoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GruposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrearGrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripCrearGrupoTxt = New System.Windows.Forms.ToolStripTextBox()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarGrupoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStriBorrarGrupoBox = New System.Windows.Forms.ToolStripComboBox()
        Me.RenombrarGrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripRenombrarBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripRenombrarTxt = New System.Windows.Forms.ToolStripTextBox()
        Me.RenombrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompartirGrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiarGrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrancarSistemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarUsuarioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cerrarSesionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.CambiarUsuarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarClaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailParaClaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.AgregarUsuarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarUsuarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarDatosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntegrarPagosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CajaMaestraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VendedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator67 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrestamosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CobrarCuotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator66 = New System.Windows.Forms.ToolStripSeparator()
        Me.RespaldarDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestaurarDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.RespaldosCreadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchivosGuardadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator69 = New System.Windows.Forms.ToolStripSeparator()
        Me.NóminaGobiernoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfirmarNóminaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescuentoPorClavesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarDatosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem40 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator84 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarPréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator82 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem34 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem37 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator83 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem45 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem47 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator85 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeGarantíasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarantíasExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarGarantíasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PresTentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtrosPlanesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdquirirLicenciaGratisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator72 = New System.Windows.Forms.ToolStripSeparator()
        Me.PlanCorrienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistrarPresTentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ServiciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RespaldosFTPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SoporteTécnicoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HospedajeDeDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SolicitudesWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServiciosWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivarServicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtenderCapacidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator64 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExtenderSoporteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivarHospedajeDeDatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator65 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActivarSoporteEquiposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivarSoporteAPIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActivarEquipoMóvilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetirarEquiposMóvilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActivarWebAPIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetiarWebAPIsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator63 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActivarRespaldoRemotoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator71 = New System.Windows.Forms.ToolStripSeparator()
        Me.CambiarTamañoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomatizaciónDeOfficeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.EncapsularToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesEncapsularToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActualizarPresTentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarConParcheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.DemostracionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AñadirRecursosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AñadirClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManejarSolicitudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmitirPréstamoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManejarPréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalizarPréstamosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManejarNotificacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActosLegalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManejarCostosLegalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManejarCobrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManejarRecursosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrearReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManejarSeguimientosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SerDistribuidorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator75 = New System.Windows.Forms.ToolStripSeparator()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideosDeEntrenamientosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualDeUsoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.IniciarSesiónDeAsistenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsistenciaRemotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContactarnosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ParticiparEnMejorarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ACercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator70 = New System.Windows.Forms.ToolStripSeparator()
        Me.statusBar = New System.Windows.Forms.StatusStrip()
        Me.statusText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.tmrAutoClose = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCloseSplash = New System.Windows.Forms.Timer(Me.components)
        Me.ldrTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblHistorialAlertasInformativas = New System.Windows.Forms.Label()
        Me.tmrMessages = New System.Windows.Forms.Timer(Me.components)
        Me.picRemoteServer = New System.Windows.Forms.PictureBox()
        Me.tmrBackup = New System.Windows.Forms.Timer(Me.components)
        Me.oWebBrowser = New System.Windows.Forms.WebBrowser()
        Me.logoPictureBox = New System.Windows.Forms.PictureBox()
        Me.RelaciónDeVentasDelInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabFrame.SuspendLayout()
        Me.TabPrestamos.SuspendLayout()
        Me.TabClientes.SuspendLayout()
        Me.TabReHumanos.SuspendLayout()
        Me.TabCuentas.SuspendLayout()
        Me.TabSeguros.SuspendLayout()
        Me.TabContabilidad.SuspendLayout()
        Me.TabPOS.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabInicio.SuspendLayout()
        Me.presTentMenu.SuspendLayout()
        Me.statusBar.SuspendLayout()
        CType(Me.picRemoteServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.logoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabFrame
        '
        Me.tabFrame.Controls.Add(Me.TabPrestamos)
        Me.tabFrame.Controls.Add(Me.TabClientes)
        Me.tabFrame.Controls.Add(Me.TabReHumanos)
        Me.tabFrame.Controls.Add(Me.TabCuentas)
        Me.tabFrame.Controls.Add(Me.TabSeguros)
        Me.tabFrame.Controls.Add(Me.TabContabilidad)
        Me.tabFrame.Controls.Add(Me.TabPOS)
        Me.tabFrame.Controls.Add(Me.TabInicio)
        Me.tabFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabFrame.HotTrack = True
        Me.tabFrame.ItemSize = New System.Drawing.Size(50, 20)
        Me.tabFrame.Location = New System.Drawing.Point(0, 46)
        Me.tabFrame.Name = "tabFrame"
        Me.tabFrame.SelectedIndex = 0
        Me.tabFrame.Size = New System.Drawing.Size(1142, 611)
        Me.tabFrame.TabIndex = 0
        '
        'TabPrestamos
        '
        Me.TabPrestamos.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPrestamos.Controls.Add(Me.txtStatusLog)
        Me.TabPrestamos.Controls.Add(Me.ManageLoan)
        Me.TabPrestamos.Location = New System.Drawing.Point(4, 24)
        Me.TabPrestamos.Name = "TabPrestamos"
        Me.TabPrestamos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPrestamos.Size = New System.Drawing.Size(1134, 583)
        Me.TabPrestamos.TabIndex = 0
        Me.TabPrestamos.Text = "Préstamos/Alquiler"
        '
        'txtStatusLog
        '
        Me.txtStatusLog.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusLog.Location = New System.Drawing.Point(854, 8)
        Me.txtStatusLog.Multiline = True
        Me.txtStatusLog.Name = "txtStatusLog"
        Me.txtStatusLog.ReadOnly = True
        Me.txtStatusLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatusLog.Size = New System.Drawing.Size(265, 175)
        Me.txtStatusLog.TabIndex = 13
        '
        'ManageLoan
        '
        Me.ManageLoan.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ManageLoan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ManageLoan.Location = New System.Drawing.Point(0, 0)
        Me.ManageLoan.Margin = New System.Windows.Forms.Padding(4)
        Me.ManageLoan.Name = "ManageLoan"
        Me.ManageLoan.Size = New System.Drawing.Size(1129, 589)
        Me.ManageLoan.TabIndex = 0
        '
        'TabClientes
        '
        Me.TabClientes.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabClientes.Controls.Add(Me.txtStatusLog2)
        Me.TabClientes.Controls.Add(Me.oClientes)
        Me.TabClientes.Location = New System.Drawing.Point(4, 24)
        Me.TabClientes.Name = "TabClientes"
        Me.TabClientes.Size = New System.Drawing.Size(1134, 583)
        Me.TabClientes.TabIndex = 3
        Me.TabClientes.Text = "Clientes"
        '
        'txtStatusLog2
        '
        Me.txtStatusLog2.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusLog2.Location = New System.Drawing.Point(874, 2)
        Me.txtStatusLog2.Multiline = True
        Me.txtStatusLog2.Name = "txtStatusLog2"
        Me.txtStatusLog2.ReadOnly = True
        Me.txtStatusLog2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatusLog2.Size = New System.Drawing.Size(256, 585)
        Me.txtStatusLog2.TabIndex = 14
        '
        'oClientes
        '
        Me.oClientes.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.oClientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.7!)
        Me.oClientes.Location = New System.Drawing.Point(-2, 3)
        Me.oClientes.Margin = New System.Windows.Forms.Padding(4)
        Me.oClientes.Name = "oClientes"
        Me.oClientes.oLoans = Nothing
        Me.oClientes.Size = New System.Drawing.Size(869, 586)
        Me.oClientes.TabIndex = 0
        '
        'TabReHumanos
        '
        Me.TabReHumanos.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabReHumanos.Controls.Add(Me.txtStatusLog3)
        Me.TabReHumanos.Controls.Add(Me.oRecursosControl)
        Me.TabReHumanos.Location = New System.Drawing.Point(4, 24)
        Me.TabReHumanos.Name = "TabReHumanos"
        Me.TabReHumanos.Size = New System.Drawing.Size(1134, 583)
        Me.TabReHumanos.TabIndex = 2
        Me.TabReHumanos.Text = "Recursos Humano"
        '
        'txtStatusLog3
        '
        Me.txtStatusLog3.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusLog3.Location = New System.Drawing.Point(876, 1)
        Me.txtStatusLog3.Multiline = True
        Me.txtStatusLog3.Name = "txtStatusLog3"
        Me.txtStatusLog3.ReadOnly = True
        Me.txtStatusLog3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatusLog3.Size = New System.Drawing.Size(255, 583)
        Me.txtStatusLog3.TabIndex = 14
        '
        'oRecursosControl
        '
        Me.oRecursosControl.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.oRecursosControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oRecursosControl.Location = New System.Drawing.Point(0, 0)
        Me.oRecursosControl.Margin = New System.Windows.Forms.Padding(4)
        Me.oRecursosControl.Name = "oRecursosControl"
        Me.oRecursosControl.referenteCel = Nothing
        Me.oRecursosControl.referenteNombre = Nothing
        Me.oRecursosControl.referenteTel = Nothing
        Me.oRecursosControl.referenteTelefono = Nothing
        Me.oRecursosControl.Size = New System.Drawing.Size(869, 591)
        Me.oRecursosControl.TabIndex = 0
        '
        'TabCuentas
        '
        Me.TabCuentas.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabCuentas.Controls.Add(Me.txtStatusLog8)
        Me.TabCuentas.Controls.Add(Me.oCuentasControl)
        Me.TabCuentas.Location = New System.Drawing.Point(4, 24)
        Me.TabCuentas.Name = "TabCuentas"
        Me.TabCuentas.Size = New System.Drawing.Size(1134, 583)
        Me.TabCuentas.TabIndex = 4
        Me.TabCuentas.Text = "Cuentas de Aportes"
        '
        'txtStatusLog8
        '
        Me.txtStatusLog8.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusLog8.Location = New System.Drawing.Point(863, 12)
        Me.txtStatusLog8.Multiline = True
        Me.txtStatusLog8.Name = "txtStatusLog8"
        Me.txtStatusLog8.ReadOnly = True
        Me.txtStatusLog8.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatusLog8.Size = New System.Drawing.Size(260, 216)
        Me.txtStatusLog8.TabIndex = 14
        '
        'oCuentasControl
        '
        Me.oCuentasControl.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.oCuentasControl.Enabled = False
        Me.oCuentasControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oCuentasControl.Location = New System.Drawing.Point(0, 0)
        Me.oCuentasControl.Margin = New System.Windows.Forms.Padding(4)
        Me.oCuentasControl.Name = "oCuentasControl"
        Me.oCuentasControl.Size = New System.Drawing.Size(1134, 589)
        Me.oCuentasControl.TabIndex = 0
        '
        'TabSeguros
        '
        Me.TabSeguros.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabSeguros.Controls.Add(Me.txtStatusLog5)
        Me.TabSeguros.Controls.Add(Me.oSeguros)
        Me.TabSeguros.Location = New System.Drawing.Point(4, 24)
        Me.TabSeguros.Name = "TabSeguros"
        Me.TabSeguros.Size = New System.Drawing.Size(1134, 583)
        Me.TabSeguros.TabIndex = 5
        Me.TabSeguros.Text = "Seguros"
        '
        'txtStatusLog5
        '
        Me.txtStatusLog5.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusLog5.Location = New System.Drawing.Point(879, 3)
        Me.txtStatusLog5.Multiline = True
        Me.txtStatusLog5.Name = "txtStatusLog5"
        Me.txtStatusLog5.ReadOnly = True
        Me.txtStatusLog5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatusLog5.Size = New System.Drawing.Size(252, 584)
        Me.txtStatusLog5.TabIndex = 14
        '
        'oSeguros
        '
        Me.oSeguros.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.oSeguros.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oSeguros.Location = New System.Drawing.Point(1, 2)
        Me.oSeguros.Margin = New System.Windows.Forms.Padding(4)
        Me.oSeguros.Name = "oSeguros"
        Me.oSeguros.oLoansSeguros = Nothing
        Me.oSeguros.Size = New System.Drawing.Size(871, 587)
        Me.oSeguros.TabIndex = 0
        '
        'TabContabilidad
        '
        Me.TabContabilidad.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabContabilidad.Controls.Add(Me.txtStatusLog6)
        Me.TabContabilidad.Controls.Add(Me.oContabilidadControl)
        Me.TabContabilidad.Location = New System.Drawing.Point(4, 24)
        Me.TabContabilidad.Name = "TabContabilidad"
        Me.TabContabilidad.Size = New System.Drawing.Size(1134, 583)
        Me.TabContabilidad.TabIndex = 6
        Me.TabContabilidad.Text = "Contabilidad"
        '
        'txtStatusLog6
        '
        Me.txtStatusLog6.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusLog6.Location = New System.Drawing.Point(871, 1)
        Me.txtStatusLog6.Multiline = True
        Me.txtStatusLog6.Name = "txtStatusLog6"
        Me.txtStatusLog6.ReadOnly = True
        Me.txtStatusLog6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatusLog6.Size = New System.Drawing.Size(263, 586)
        Me.txtStatusLog6.TabIndex = 14
        '
        'oContabilidadControl
        '
        Me.oContabilidadControl.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.oContabilidadControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oContabilidadControl.Location = New System.Drawing.Point(0, 0)
        Me.oContabilidadControl.Margin = New System.Windows.Forms.Padding(4)
        Me.oContabilidadControl.Name = "oContabilidadControl"
        Me.oContabilidadControl.oLoans = Nothing
        Me.oContabilidadControl.Size = New System.Drawing.Size(864, 589)
        Me.oContabilidadControl.TabIndex = 0
        '
        'TabPOS
        '
        Me.TabPOS.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPOS.Controls.Add(Me.GroupBox5)
        Me.TabPOS.Controls.Add(Me.GroupBox4)
        Me.TabPOS.Controls.Add(Me.GroupBox3)
        Me.TabPOS.Controls.Add(Me.txtStatusLog7)
        Me.TabPOS.Location = New System.Drawing.Point(4, 24)
        Me.TabPOS.Name = "TabPOS"
        Me.TabPOS.Size = New System.Drawing.Size(1134, 583)
        Me.TabPOS.TabIndex = 7
        Me.TabPOS.Text = "Inventario"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button27)
        Me.GroupBox5.Controls.Add(Me.Button28)
        Me.GroupBox5.Controls.Add(Me.Button25)
        Me.GroupBox5.Controls.Add(Me.Button26)
        Me.GroupBox5.Controls.Add(Me.Button23)
        Me.GroupBox5.Controls.Add(Me.Button24)
        Me.GroupBox5.Controls.Add(Me.Button21)
        Me.GroupBox5.Controls.Add(Me.Button22)
        Me.GroupBox5.Controls.Add(Me.Button19)
        Me.GroupBox5.Controls.Add(Me.Button20)
        Me.GroupBox5.Controls.Add(Me.Button17)
        Me.GroupBox5.Controls.Add(Me.Button18)
        Me.GroupBox5.Controls.Add(Me.Button15)
        Me.GroupBox5.Controls.Add(Me.Button16)
        Me.GroupBox5.Controls.Add(Me.Button13)
        Me.GroupBox5.Controls.Add(Me.Button14)
        Me.GroupBox5.Controls.Add(Me.Button12)
        Me.GroupBox5.Controls.Add(Me.Button11)
        Me.GroupBox5.Enabled = False
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(22, 345)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(830, 218)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Reportes"
        '
        'Button27
        '
        Me.Button27.Image = CType(resources.GetObject("Button27.Image"), System.Drawing.Image)
        Me.Button27.Location = New System.Drawing.Point(737, 96)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(68, 66)
        Me.Button27.TabIndex = 19
        Me.Button27.UseVisualStyleBackColor = True
        Me.Button27.Visible = False
        '
        'Button28
        '
        Me.Button28.Image = CType(resources.GetObject("Button28.Image"), System.Drawing.Image)
        Me.Button28.Location = New System.Drawing.Point(737, 16)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(68, 61)
        Me.Button28.TabIndex = 18
        Me.Button28.UseVisualStyleBackColor = True
        Me.Button28.Visible = False
        '
        'Button25
        '
        Me.Button25.Image = CType(resources.GetObject("Button25.Image"), System.Drawing.Image)
        Me.Button25.Location = New System.Drawing.Point(645, 96)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(68, 66)
        Me.Button25.TabIndex = 17
        Me.Button25.UseVisualStyleBackColor = True
        Me.Button25.Visible = False
        '
        'Button26
        '
        Me.Button26.Image = CType(resources.GetObject("Button26.Image"), System.Drawing.Image)
        Me.Button26.Location = New System.Drawing.Point(645, 16)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
