Partial Class frmPresTent
    Inherits System.Windows.Forms.Form

    'Third part of InitializeComponent: properties and DropDownItems of the menu items created in
    'frmPresTent.designer.vb from SucursalAhorros to ToolStripMenuItem10 (the rest of Reportes, and
    'the Grupos, Usuario, Datos and Importar Datos menus).
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        'SucursalAhorros
        Me.SucursalAhorros.Text = "Ahorros"
        'SucursalCorriente
        Me.SucursalCorriente.Name = "SucursalCorriente"
        Me.SucursalCorriente.Size = New System.Drawing.Size(203, 22)
        Me.SucursalCorriente.Text = "Corriente"
        'SucursalCertificado
        Me.SucursalCertificado.Name = "SucursalCertificado"
        Me.SucursalCertificado.Size = New System.Drawing.Size(203, 22)
        Me.SucursalCertificado.Text = "Certificado de Depósitos"
        'CuentasToolStripMenuItem1
        Me.CuentasToolStripMenuItem1.Name = "CuentasToolStripMenuItem1"
        Me.CuentasToolStripMenuItem1.Size = New System.Drawing.Size(177, 22)
        Me.CuentasToolStripMenuItem1.Text = "Cuentas"
        Me.CuentasToolStripMenuItem1.Visible = False
        'ToolStripSeparator10
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(174, 6)
        'BalancesCorrientesToolStripMenuItem
        Me.BalancesCorrientesToolStripMenuItem.Name = "BalancesCorrientesToolStripMenuItem"
        Me.BalancesCorrientesToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.BalancesCorrientesToolStripMenuItem.Text = "Balances Corrientes"
        'BalancesEnToolStripMenuItem1
        Me.BalancesEnToolStripMenuItem1.Name = "BalancesEnToolStripMenuItem1"
        Me.BalancesEnToolStripMenuItem1.Size = New System.Drawing.Size(177, 22)
        Me.BalancesEnToolStripMenuItem1.Text = "Balances En..."
        'CajeroToolStripMenuItem
        Me.CajeroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransaccionesToolStripMenuItem2, Me.ToolStripSeparator49, Me.ToolStripMenuItem6})
        Me.CajeroToolStripMenuItem.Name = "CajeroToolStripMenuItem"
        Me.CajeroToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.CajeroToolStripMenuItem.Text = "Cajero"
        'TransaccionesToolStripMenuItem2
        Me.TransaccionesToolStripMenuItem2.Name = "TransaccionesToolStripMenuItem2"
        Me.TransaccionesToolStripMenuItem2.Size = New System.Drawing.Size(150, 22)
        Me.TransaccionesToolStripMenuItem2.Text = "Transacciones"
        'ToolStripSeparator49
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(147, 6)
        'ToolStripMenuItem6
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CajeroSocio, Me.CajeroAhorros, Me.CajeroCorriente, Me.CajeroCertificado})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(150, 22)
        Me.ToolStripMenuItem6.Text = "Por Cuentas"
        'CajeroSocio
        Me.CajeroSocio.Name = "CajeroSocio"
        Me.CajeroSocio.Size = New System.Drawing.Size(203, 22)
        Me.CajeroSocio.Text = "Socios"
        'CajeroAhorros
        Me.CajeroAhorros.Name = "CajeroAhorros"
        Me.CajeroAhorros.Size = New System.Drawing.Size(203, 22)
        Me.CajeroAhorros.Text = "Ahorros"
        'CajeroCorriente
        Me.CajeroCorriente.Name = "CajeroCorriente"
        Me.CajeroCorriente.Size = New System.Drawing.Size(203, 22)
        Me.CajeroCorriente.Text = "Corriente"
        'CajeroCertificado
        Me.CajeroCertificado.Name = "CajeroCertificado"
        Me.CajeroCertificado.Size = New System.Drawing.Size(203, 22)
        Me.CajeroCertificado.Text = "Certificado de Depósitos"
        'DesglosesToolStripMenuItem
        Me.DesglosesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CuentasToolStripMenuItem2, Me.TransaccionesToolStripMenuItem3})
        Me.DesglosesToolStripMenuItem.Name = "DesglosesToolStripMenuItem"
        Me.DesglosesToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.DesglosesToolStripMenuItem.Text = "Desgloses"
        'CuentasToolStripMenuItem2
        Me.CuentasToolStripMenuItem2.Name = "CuentasToolStripMenuItem2"
        Me.CuentasToolStripMenuItem2.Size = New System.Drawing.Size(150, 22)
        Me.CuentasToolStripMenuItem2.Text = "Cuentas"
        'TransaccionesToolStripMenuItem3
        Me.TransaccionesToolStripMenuItem3.Name = "TransaccionesToolStripMenuItem3"
        Me.TransaccionesToolStripMenuItem3.Size = New System.Drawing.Size(150, 22)
        Me.TransaccionesToolStripMenuItem3.Text = "Transacciones"
        'ToolStripSeparator45
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(241, 6)
        'IngresosCobradosToolStripMenuItem
        Me.IngresosCobradosToolStripMenuItem.Name = "IngresosCobradosToolStripMenuItem"
        Me.IngresosCobradosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.IngresosCobradosToolStripMenuItem.Text = "Ingresos Cobrados"
        'IngresosCobrablesToolStripMenuItem
        Me.IngresosCobrablesToolStripMenuItem.Name = "IngresosCobrablesToolStripMenuItem"
        Me.IngresosCobrablesToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.IngresosCobrablesToolStripMenuItem.Text = "Ingresos Cobrables"
        'ToolStripSeparator55
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(241, 6)
        'CobrosDeOficinaToolStripMenuItem
        Me.CobrosDeOficinaToolStripMenuItem.Name = "CobrosDeOficinaToolStripMenuItem"
        Me.CobrosDeOficinaToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.CobrosDeOficinaToolStripMenuItem.Text = "Cobros de Oficina"
        'CobradosPorEmpleadoToolStripMenuItem
        Me.CobradosPorEmpleadoToolStripMenuItem.Name = "CobradosPorEmpleadoToolStripMenuItem"
        Me.CobradosPorEmpleadoToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.CobradosPorEmpleadoToolStripMenuItem.Text = "Cobrados por Empleado"
        'PruebaReporteDePrestamosToolStripMenuItem
        Me.PruebaReporteDePrestamosToolStripMenuItem.Name = "PruebaReporteDePrestamosToolStripMenuItem"
        Me.PruebaReporteDePrestamosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.PruebaReporteDePrestamosToolStripMenuItem.Text = "Prueba Reporte de Préstamos"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(241, 6)
        'PrestamosPorMesToolStripMenuItem
        Me.PrestamosPorMesToolStripMenuItem.Name = "PrestamosPorMesToolStripMenuItem"
        Me.PrestamosPorMesToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.PrestamosPorMesToolStripMenuItem.Text = "Préstamos por Mes"
        'PrestamosSaldadosToolStripMenuItem
        Me.PrestamosSaldadosToolStripMenuItem.Name = "PrestamosSaldadosToolStripMenuItem"
        Me.PrestamosSaldadosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.PrestamosSaldadosToolStripMenuItem.Text = "Préstamos Saldados"
        'ToolStripSeparator4
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(241, 6)
        'DesgloseDePréstamosToolStripMenuItem
        Me.DesgloseDePréstamosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GestionadosToolStripMenuItem, Me.ToolStripSeparator41, Me.SaldadosToolStripMenuItem, Me.ToolStripSeparator43, Me.TodosToolStripMenuItem, Me.ToolStripSeparator51, Me.PréstamosAlCorteToolStripMenuItem, Me.SaldosCorrientesToolStripMenuItem, Me.DesactivadosToolStripMenuItem})
        Me.DesgloseDePréstamosToolStripMenuItem.Name = "DesgloseDePréstamosToolStripMenuItem"
        Me.DesgloseDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.DesgloseDePréstamosToolStripMenuItem.Text = "Desglose de Préstamos"
        'GestionadosToolStripMenuItem
        Me.GestionadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActivosToolStripMenuItem, Me.PorSucursalesToolStripMenuItem, Me.PorEncargadoToolStripMenuItem, Me.ToolStripSeparator56, Me.GeneralesToolStripMenuItem, Me.SucusalesToolStripMenuItem, Me.EncargadoToolStripMenuItem})
        Me.GestionadosToolStripMenuItem.Name = "GestionadosToolStripMenuItem"
        Me.GestionadosToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.GestionadosToolStripMenuItem.Text = "Gestionados"
        'ActivosToolStripMenuItem
        Me.ActivosToolStripMenuItem.Name = "ActivosToolStripMenuItem"
        Me.ActivosToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ActivosToolStripMenuItem.Text = "Activos"
        'PorSucursalesToolStripMenuItem
        Me.PorSucursalesToolStripMenuItem.Name = "PorSucursalesToolStripMenuItem"
        Me.PorSucursalesToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.PorSucursalesToolStripMenuItem.Text = "Por Sucursales"
        'PorEncargadoToolStripMenuItem
        Me.PorEncargadoToolStripMenuItem.Name = "PorEncargadoToolStripMenuItem"
        Me.PorEncargadoToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.PorEncargadoToolStripMenuItem.Text = "Por Encargado"
        'ToolStripSeparator56
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(157, 6)
        'GeneralesToolStripMenuItem
        Me.GeneralesToolStripMenuItem.Name = "GeneralesToolStripMenuItem"
        Me.GeneralesToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.GeneralesToolStripMenuItem.Text = "Generales"
        'SucusalesToolStripMenuItem
        Me.SucusalesToolStripMenuItem.Name = "SucusalesToolStripMenuItem"
        Me.SucusalesToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SucusalesToolStripMenuItem.Text = "Sucursales"
        'EncargadoToolStripMenuItem
        Me.EncargadoToolStripMenuItem.Name = "EncargadoToolStripMenuItem"
        Me.EncargadoToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.EncargadoToolStripMenuItem.Text = "Encargado"
        'ToolStripSeparator41
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(197, 6)
        'SaldadosToolStripMenuItem
        Me.SaldadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralesToolStripMenuItem1, Me.SucursalesToolStripMenuItem, Me.EncargadoToolStripMenuItem1})
        Me.SaldadosToolStripMenuItem.Name = "SaldadosToolStripMenuItem"
        Me.SaldadosToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SaldadosToolStripMenuItem.Text = "Saldados"
        'GeneralesToolStripMenuItem1
        Me.GeneralesToolStripMenuItem1.Name = "GeneralesToolStripMenuItem1"
        Me.GeneralesToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.GeneralesToolStripMenuItem1.Text = "Generales"
        'SucursalesToolStripMenuItem
        Me.SucursalesToolStripMenuItem.Name = "SucursalesToolStripMenuItem"
        Me.SucursalesToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SucursalesToolStripMenuItem.Text = "Sucursales"
        'EncargadoToolStripMenuItem1
        Me.EncargadoToolStripMenuItem1.Name = "EncargadoToolStripMenuItem1"
        Me.EncargadoToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.EncargadoToolStripMenuItem1.Text = "Encargado"
        'ToolStripSeparator43
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(197, 6)
        'TodosToolStripMenuItem
        Me.TodosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralesToolStripMenuItem2, Me.SucursalesToolStripMenuItem1, Me.EncargadoToolStripMenuItem2})
        Me.TodosToolStripMenuItem.Name = "TodosToolStripMenuItem"
        Me.TodosToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.TodosToolStripMenuItem.Text = "Todos"
        'GeneralesToolStripMenuItem2
        Me.GeneralesToolStripMenuItem2.Name = "GeneralesToolStripMenuItem2"
        Me.GeneralesToolStripMenuItem2.Size = New System.Drawing.Size(160, 22)
        Me.GeneralesToolStripMenuItem2.Text = "Generales"
        'SucursalesToolStripMenuItem1
        Me.SucursalesToolStripMenuItem1.Name = "SucursalesToolStripMenuItem1"
        Me.SucursalesToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.SucursalesToolStripMenuItem1.Text = "Sucursales"
        'EncargadoToolStripMenuItem2
        Me.EncargadoToolStripMenuItem2.Name = "EncargadoToolStripMenuItem2"
        Me.EncargadoToolStripMenuItem2.Size = New System.Drawing.Size(160, 22)
        Me.EncargadoToolStripMenuItem2.Text = "Encargado"
        'ToolStripSeparator51
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(197, 6)
        'PréstamosAlCorteToolStripMenuItem
        Me.PréstamosAlCorteToolStripMenuItem.Name = "PréstamosAlCorteToolStripMenuItem"
        Me.PréstamosAlCorteToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.PréstamosAlCorteToolStripMenuItem.Text = "Préstamos al Corte"
        'SaldosCorrientesToolStripMenuItem
        Me.SaldosCorrientesToolStripMenuItem.Name = "SaldosCorrientesToolStripMenuItem"
        Me.SaldosCorrientesToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SaldosCorrientesToolStripMenuItem.Text = "Saldos Corrientes"
        'DesactivadosToolStripMenuItem
        Me.DesactivadosToolStripMenuItem.Name = "DesactivadosToolStripMenuItem"
        Me.DesactivadosToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.DesactivadosToolStripMenuItem.Text = "Desactivados"
        'DesgloseDeCobrosToolStripMenuItem
        Me.DesgloseDeCobrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorRecibosToolStripMenuItem, Me.ToolStripSeparator42, Me.PorPréstamosToolStripMenuItem, Me.ToolStripSeparator52, Me.IngresosAlCorteToolStripMenuItem, Me.ToolStripSeparator74, Me.PorClientesToolStripMenuItem, Me.ToolStripSeparator91})
        Me.DesgloseDeCobrosToolStripMenuItem.Name = "DesgloseDeCobrosToolStripMenuItem"
        Me.DesgloseDeCobrosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.DesgloseDeCobrosToolStripMenuItem.Text = "Desglose de Cobros"
        'PorRecibosToolStripMenuItem
        Me.PorRecibosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralToolStripMenuItem, Me.SucursalToolStripMenuItem, Me.EmpleadoToolStripMenuItem, Me.ToolStripSeparator87, Me.EnCarteraToolStripMenuItem, Me.DesgloseExcelToolStripMenuItem, Me.AnuladosToolStripMenuItem})
        Me.PorRecibosToolStripMenuItem.Name = "PorRecibosToolStripMenuItem"
        Me.PorRecibosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PorRecibosToolStripMenuItem.Text = "Por Recibos"
        'GeneralToolStripMenuItem
        Me.GeneralToolStripMenuItem.Name = "GeneralToolStripMenuItem"
        Me.GeneralToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.GeneralToolStripMenuItem.Text = "General"
        'SucursalToolStripMenuItem
        Me.SucursalToolStripMenuItem.Name = "SucursalToolStripMenuItem"
        Me.SucursalToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SucursalToolStripMenuItem.Text = "Sucursal"
        'EmpleadoToolStripMenuItem
        Me.EmpleadoToolStripMenuItem.Name = "EmpleadoToolStripMenuItem"
        Me.EmpleadoToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.EmpleadoToolStripMenuItem.Text = "Empleado"
        'ToolStripSeparator87
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(157, 6)
        'EnCarteraToolStripMenuItem
        Me.EnCarteraToolStripMenuItem.Name = "EnCarteraToolStripMenuItem"
        Me.EnCarteraToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.EnCarteraToolStripMenuItem.Text = "En Cartera"
        'DesgloseExcelToolStripMenuItem
        Me.DesgloseExcelToolStripMenuItem.Name = "DesgloseExcelToolStripMenuItem"
        Me.DesgloseExcelToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.DesgloseExcelToolStripMenuItem.Text = "Desglose Excel"
        'AnuladosToolStripMenuItem
        Me.AnuladosToolStripMenuItem.Name = "AnuladosToolStripMenuItem"
        Me.AnuladosToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.AnuladosToolStripMenuItem.Text = "Anulados"
        'ToolStripSeparator42
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(177, 6)
        'PorPréstamosToolStripMenuItem
        Me.PorPréstamosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralToolStripMenuItem1, Me.SucursalToolStripMenuItem1, Me.EmpleadoToolStripMenuItem1})
        Me.PorPréstamosToolStripMenuItem.Name = "PorPréstamosToolStripMenuItem"
        Me.PorPréstamosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PorPréstamosToolStripMenuItem.Text = "Por Préstamos"
        'GeneralToolStripMenuItem1
        Me.GeneralToolStripMenuItem1.Name = "GeneralToolStripMenuItem1"
        Me.GeneralToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.GeneralToolStripMenuItem1.Text = "General"
        'SucursalToolStripMenuItem1
        Me.SucursalToolStripMenuItem1.Name = "SucursalToolStripMenuItem1"
        Me.SucursalToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.SucursalToolStripMenuItem1.Text = "Sucursal"
        'EmpleadoToolStripMenuItem1
        Me.EmpleadoToolStripMenuItem1.Name = "EmpleadoToolStripMenuItem1"
        Me.EmpleadoToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.EmpleadoToolStripMenuItem1.Text = "Empleado"
        'ToolStripSeparator52
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(177, 6)
        'IngresosAlCorteToolStripMenuItem
        Me.IngresosAlCorteToolStripMenuItem.Name = "IngresosAlCorteToolStripMenuItem"
        Me.IngresosAlCorteToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.IngresosAlCorteToolStripMenuItem.Text = "Ingresos al Corte"
        'ToolStripSeparator74
        Me.ToolStripSeparator74.Name = "ToolStripSeparator74"
        Me.ToolStripSeparator74.Size = New System.Drawing.Size(177, 6)
        'PorClientesToolStripMenuItem
        Me.PorClientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActivosToolStripMenuItem1, Me.EnExcelToolStripMenuItem, Me.TotalToolStripMenuItem})
        Me.PorClientesToolStripMenuItem.Name = "PorClientesToolStripMenuItem"
        Me.PorClientesToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PorClientesToolStripMenuItem.Text = "Por Clientes"
        'ActivosToolStripMenuItem1
        Me.ActivosToolStripMenuItem1.Name = "ActivosToolStripMenuItem1"
        Me.ActivosToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.ActivosToolStripMenuItem1.Text = "Activos"
        'EnExcelToolStripMenuItem
        Me.EnExcelToolStripMenuItem.Name = "EnExcelToolStripMenuItem"
        Me.EnExcelToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.EnExcelToolStripMenuItem.Text = "En Excel"
        'TotalToolStripMenuItem
        Me.TotalToolStripMenuItem.Name = "TotalToolStripMenuItem"
        Me.TotalToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.TotalToolStripMenuItem.Text = "Total"
        'ToolStripSeparator91
        Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
        Me.ToolStripSeparator91.Size = New System.Drawing.Size(177, 6)
        'DesglosesExcelToolStripMenuItem
        Me.DesglosesExcelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaldosCorrientesToolStripMenuItem1, Me.EstadosAlCorteToolStripMenuItem, Me.SaldosCorrientesHastaToolStripMenuItem, Me.ToolStripSeparator60, Me.RelaciónDePerfilesToolStripMenuItem, Me.RelaciónDePerfilesYCapitalToolStripMenuItem, Me.RelaciónDeValoresDeCuotasToolStripMenuItem, Me.ToolStripSeparator68, Me.MontosAlCorteToolStripMenuItem, Me.SaldosProyectadosPorPagosToolStripMenuItem, Me.SaldosAcumuladosAlCorteToolStripMenuItem, Me.InformeTrimestralPRToolStripMenuItem, Me.RecapitulationOfContractsToolStripMenuItem, Me.ToolStripSeparator90, Me.ReporteDeCarteraToolStripMenuItem})
        Me.DesglosesExcelToolStripMenuItem.Name = "DesglosesExcelToolStripMenuItem"
        Me.DesglosesExcelToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.DesglosesExcelToolStripMenuItem.Text = "Desgloses Excel"
        'SaldosCorrientesToolStripMenuItem1
        Me.SaldosCorrientesToolStripMenuItem1.Name = "SaldosCorrientesToolStripMenuItem1"
        Me.SaldosCorrientesToolStripMenuItem1.Size = New System.Drawing.Size(250, 22)
        Me.SaldosCorrientesToolStripMenuItem1.Text = "Saldos Corrientes"
        'EstadosAlCorteToolStripMenuItem
        Me.EstadosAlCorteToolStripMenuItem.Name = "EstadosAlCorteToolStripMenuItem"
        Me.EstadosAlCorteToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.EstadosAlCorteToolStripMenuItem.Text = "Estados al Corte"
        'SaldosCorrientesHastaToolStripMenuItem
        Me.SaldosCorrientesHastaToolStripMenuItem.Name = "SaldosCorrientesHastaToolStripMenuItem"
        Me.SaldosCorrientesHastaToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.SaldosCorrientesHastaToolStripMenuItem.Text = "Saldos Corrientes Hasta"
        'ToolStripSeparator60
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(247, 6)
        'RelaciónDePerfilesToolStripMenuItem
        Me.RelaciónDePerfilesToolStripMenuItem.Name = "RelaciónDePerfilesToolStripMenuItem"
        Me.RelaciónDePerfilesToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.RelaciónDePerfilesToolStripMenuItem.Text = "Relación de Perfiles"
        'RelaciónDePerfilesYCapitalToolStripMenuItem
        Me.RelaciónDePerfilesYCapitalToolStripMenuItem.Name = "RelaciónDePerfilesYCapitalToolStripMenuItem"
        Me.RelaciónDePerfilesYCapitalToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.RelaciónDePerfilesYCapitalToolStripMenuItem.Text = "Relación de Perfiles y Capital"
        'RelaciónDeValoresDeCuotasToolStripMenuItem
        Me.RelaciónDeValoresDeCuotasToolStripMenuItem.Name = "RelaciónDeValoresDeCuotasToolStripMenuItem"
        Me.RelaciónDeValoresDeCuotasToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.RelaciónDeValoresDeCuotasToolStripMenuItem.Text = "Relación de Valores de Cuotas"
        'ToolStripSeparator68
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(247, 6)
        'MontosAlCorteToolStripMenuItem
        Me.MontosAlCorteToolStripMenuItem.Name = "MontosAlCorteToolStripMenuItem"
        Me.MontosAlCorteToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.MontosAlCorteToolStripMenuItem.Text = "Montos al Corte"
        'SaldosProyectadosPorPagosToolStripMenuItem
        Me.SaldosProyectadosPorPagosToolStripMenuItem.Name = "SaldosProyectadosPorPagosToolStripMenuItem"
        Me.SaldosProyectadosPorPagosToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.SaldosProyectadosPorPagosToolStripMenuItem.Text = "Saldos Proyectados por Pagos"
        'SaldosAcumuladosAlCorteToolStripMenuItem
        Me.SaldosAcumuladosAlCorteToolStripMenuItem.Name = "SaldosAcumuladosAlCorteToolStripMenuItem"
        Me.SaldosAcumuladosAlCorteToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.SaldosAcumuladosAlCorteToolStripMenuItem.Text = "Saldos Acumulados al Corte"
        'InformeTrimestralPRToolStripMenuItem
        Me.InformeTrimestralPRToolStripMenuItem.Name = "InformeTrimestralPRToolStripMenuItem"
        Me.InformeTrimestralPRToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.InformeTrimestralPRToolStripMenuItem.Text = "Informe Trimestral PR"
        'RecapitulationOfContractsToolStripMenuItem
        Me.RecapitulationOfContractsToolStripMenuItem.Name = "RecapitulationOfContractsToolStripMenuItem"
        Me.RecapitulationOfContractsToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.RecapitulationOfContractsToolStripMenuItem.Text = "Recapitulation of Contracts"
        'ToolStripSeparator90
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(247, 6)
        'ReporteDeCarteraToolStripMenuItem
        Me.ReporteDeCarteraToolStripMenuItem.Name = "ReporteDeCarteraToolStripMenuItem"
        Me.ReporteDeCarteraToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ReporteDeCarteraToolStripMenuItem.Text = "Reporte de Cartera"
        'DesgloseCambioDeMonedaToolStripMenuItem
        Me.DesgloseCambioDeMonedaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralToolStripMenuItem3, Me.PorSucursalToolStripMenuItem1, Me.PorEmpleadoToolStripMenuItem})
        Me.DesgloseCambioDeMonedaToolStripMenuItem.Name = "DesgloseCambioDeMonedaToolStripMenuItem"
        Me.DesgloseCambioDeMonedaToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.DesgloseCambioDeMonedaToolStripMenuItem.Text = "Desglose Cambio de Moneda"
        'GeneralToolStripMenuItem3
        Me.GeneralToolStripMenuItem3.Name = "GeneralToolStripMenuItem3"
        Me.GeneralToolStripMenuItem3.Size = New System.Drawing.Size(150, 22)
        Me.GeneralToolStripMenuItem3.Text = "General"
        'PorSucursalToolStripMenuItem1
        Me.PorSucursalToolStripMenuItem1.Name = "PorSucursalToolStripMenuItem1"
        Me.PorSucursalToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.PorSucursalToolStripMenuItem1.Text = "Por Sucursal"
        'PorEmpleadoToolStripMenuItem
        Me.PorEmpleadoToolStripMenuItem.Name = "PorEmpleadoToolStripMenuItem"
        Me.PorEmpleadoToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.PorEmpleadoToolStripMenuItem.Text = "Por Empleado"
        'ToolStripSeparator86
        Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
        Me.ToolStripSeparator86.Size = New System.Drawing.Size(241, 6)
        'ContabilidadToolStripMenuItem
        Me.ContabilidadToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransaccionesDesglosadasToolStripMenuItem, Me.TransaccionesResumidasToolStripMenuItem, Me.ToolStripSeparator88, Me.EntradasDesglosadasToolStripMenuItem, Me.EntradasAutomatizablesToolStripMenuItem, Me.CatálogoDeCuentasToolStripMenuItem, Me.ToolStripSeparator89, Me.CatálogoDeBalancesToolStripMenuItem, Me.EstadoDeResultadosHastaToolStripMenuItem, Me.ToolStripSeparator92, Me.RelaciónDeInventarioCorrienteToolStripMenuItem})
        Me.ContabilidadToolStripMenuItem.Name = "ContabilidadToolStripMenuItem"
        Me.ContabilidadToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.ContabilidadToolStripMenuItem.Text = "Contabilidad"
        'TransaccionesDesglosadasToolStripMenuItem
        Me.TransaccionesDesglosadasToolStripMenuItem.Name = "TransaccionesDesglosadasToolStripMenuItem"
        Me.TransaccionesDesglosadasToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.TransaccionesDesglosadasToolStripMenuItem.Text = "Transacciones Desglosadas"
        'TransaccionesResumidasToolStripMenuItem
        Me.TransaccionesResumidasToolStripMenuItem.Name = "TransaccionesResumidasToolStripMenuItem"
        Me.TransaccionesResumidasToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.TransaccionesResumidasToolStripMenuItem.Text = "Transacciones Resumidas"
        'ToolStripSeparator88
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(242, 6)
        'EntradasDesglosadasToolStripMenuItem
        Me.EntradasDesglosadasToolStripMenuItem.Name = "EntradasDesglosadasToolStripMenuItem"
        Me.EntradasDesglosadasToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.EntradasDesglosadasToolStripMenuItem.Text = "Entradas Desglosadas"
        'EntradasAutomatizablesToolStripMenuItem
        Me.EntradasAutomatizablesToolStripMenuItem.Name = "EntradasAutomatizablesToolStripMenuItem"
        Me.EntradasAutomatizablesToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.EntradasAutomatizablesToolStripMenuItem.Text = "Entradas Automatizables"
        'CatálogoDeCuentasToolStripMenuItem
        Me.CatálogoDeCuentasToolStripMenuItem.Name = "CatálogoDeCuentasToolStripMenuItem"
        Me.CatálogoDeCuentasToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.CatálogoDeCuentasToolStripMenuItem.Text = "Catálogo de Cuentas"
        'ToolStripSeparator89
        Me.ToolStripSeparator89.Name = "ToolStripSeparator89"
        Me.ToolStripSeparator89.Size = New System.Drawing.Size(242, 6)
        'CatálogoDeBalancesToolStripMenuItem
        Me.CatálogoDeBalancesToolStripMenuItem.Name = "CatálogoDeBalancesToolStripMenuItem"
        Me.CatálogoDeBalancesToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.CatálogoDeBalancesToolStripMenuItem.Text = "Catálogo de Balances"
        'EstadoDeResultadosHastaToolStripMenuItem
        Me.EstadoDeResultadosHastaToolStripMenuItem.Name = "EstadoDeResultadosHastaToolStripMenuItem"
        Me.EstadoDeResultadosHastaToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.EstadoDeResultadosHastaToolStripMenuItem.Text = "Estado de Resultados Hasta"
        'ToolStripSeparator92
        Me.ToolStripSeparator92.Name = "ToolStripSeparator92"
        Me.ToolStripSeparator92.Size = New System.Drawing.Size(242, 6)
        'RelaciónDeInventarioCorrienteToolStripMenuItem
        Me.RelaciónDeInventarioCorrienteToolStripMenuItem.Name = "RelaciónDeInventarioCorrienteToolStripMenuItem"
        Me.RelaciónDeInventarioCorrienteToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.RelaciónDeInventarioCorrienteToolStripMenuItem.Text = "Relación de Inventario Corriente"
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(241, 6)
        'DesgloseDeCostosYGastosToolStripMenuItem
        Me.DesgloseDeCostosYGastosToolStripMenuItem.Name = "DesgloseDeCostosYGastosToolStripMenuItem"
        Me.DesgloseDeCostosYGastosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.DesgloseDeCostosYGastosToolStripMenuItem.Text = "Desglose de Costos y Gastos"
        'reportarDataCredito
        Me.reportarDataCredito.Enabled = False
        Me.reportarDataCredito.Name = "reportarDataCredito"
        Me.reportarDataCredito.Size = New System.Drawing.Size(244, 26)
        Me.reportarDataCredito.Text = "Reportar DataCrédito"
        'HistorialDeCréditoCortoToolStripMenuItem
        Me.HistorialDeCréditoCortoToolStripMenuItem.Name = "HistorialDeCréditoCortoToolStripMenuItem"
        Me.HistorialDeCréditoCortoToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.HistorialDeCréditoCortoToolStripMenuItem.Text = "Historial de Crédito Corto"
        'ToolStripSeparator77
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(241, 6)
        'EstadoDeEmpleadosToolStripMenuItem
        Me.EstadoDeEmpleadosToolStripMenuItem.Name = "EstadoDeEmpleadosToolStripMenuItem"
        Me.EstadoDeEmpleadosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.EstadoDeEmpleadosToolStripMenuItem.Text = "Estado de Empleados"
        'GarantíasToolStripMenuItem
        Me.GarantíasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.PorSucursalToolStripMenuItem, Me.PerfilesYGarantíasToolStripMenuItem})
        Me.GarantíasToolStripMenuItem.Name = "GarantíasToolStripMenuItem"
        Me.GarantíasToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.GarantíasToolStripMenuItem.Text = "Garantías"
        'ToolStripMenuItem5
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem5.Text = "General"
        'PorSucursalToolStripMenuItem
        Me.PorSucursalToolStripMenuItem.Name = "PorSucursalToolStripMenuItem"
        Me.PorSucursalToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.PorSucursalToolStripMenuItem.Text = "Por Sucursal"
        'PerfilesYGarantíasToolStripMenuItem
        Me.PerfilesYGarantíasToolStripMenuItem.Name = "PerfilesYGarantíasToolStripMenuItem"
        Me.PerfilesYGarantíasToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.PerfilesYGarantíasToolStripMenuItem.Text = "Perfiles y Garantías"
        'ReportesFiscalesToolStripMenuItem
        Me.ReportesFiscalesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReporteTrimestralSARToolStripMenuItem, Me.ReporteSARToolStripMenuItem})
        Me.ReportesFiscalesToolStripMenuItem.Name = "ReportesFiscalesToolStripMenuItem"
        Me.ReportesFiscalesToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.ReportesFiscalesToolStripMenuItem.Text = "Reportes Fiscales"
        'ReporteTrimestralSARToolStripMenuItem
        Me.ReporteTrimestralSARToolStripMenuItem.Name = "ReporteTrimestralSARToolStripMenuItem"
        Me.ReporteTrimestralSARToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ReporteTrimestralSARToolStripMenuItem.Text = "Reporte Trimestral SAR"
        'ReporteSARToolStripMenuItem
        Me.ReporteSARToolStripMenuItem.Name = "ReporteSARToolStripMenuItem"
        Me.ReporteSARToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ReporteSARToolStripMenuItem.Text = "Reporte SAR"
        'IndicesToolStripMenuItem
        Me.IndicesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndiceDeEficienciaToolStripMenuItem, Me.ToolStripSeparator22, Me.CobradosDeVencidosToolStripMenuItem, Me.SaldadosPrematurosToolStripMenuItem, Me.SaldadosDeVencidosToolStripMenuItem, Me.ToolStripSeparator12, Me.PromedioDePréstamosToolStripMenuItem, Me.PréstamosAtrasadosToolStripMenuItem, Me.PréstamosCumpliendoToolStripMenuItem, Me.ToolStripSeparator13, Me.AtrasosPorTérminoToolStripMenuItem, Me.AtrasosPorCuotasToolStripMenuItem, Me.AtrasosPorMontosToolStripMenuItem, Me.ToolStripSeparator2, Me.CumpliendoNetosToolStripMenuItem, Me.RendimientoEnCobrosToolStripMenuItem, Me.IndiceDeCobrosToolStripMenuItem, Me.ToolStripSeparator21})
        Me.IndicesToolStripMenuItem.Name = "IndicesToolStripMenuItem"
        Me.IndicesToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.IndicesToolStripMenuItem.Text = "Índices"
        'IndiceDeEficienciaToolStripMenuItem
        Me.IndiceDeEficienciaToolStripMenuItem.Name = "IndiceDeEficienciaToolStripMenuItem"
        Me.IndiceDeEficienciaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.IndiceDeEficienciaToolStripMenuItem.Text = "Índice de Eficiencia"
        'ToolStripSeparator22
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(207, 6)
        'CobradosDeVencidosToolStripMenuItem
        Me.CobradosDeVencidosToolStripMenuItem.Name = "CobradosDeVencidosToolStripMenuItem"
        Me.CobradosDeVencidosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CobradosDeVencidosToolStripMenuItem.Text = "Cobrados de Vencidos"
        'SaldadosPrematurosToolStripMenuItem
        Me.SaldadosPrematurosToolStripMenuItem.Name = "SaldadosPrematurosToolStripMenuItem"
        Me.SaldadosPrematurosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SaldadosPrematurosToolStripMenuItem.Text = "Saldados Prematuros"
        'SaldadosDeVencidosToolStripMenuItem
        Me.SaldadosDeVencidosToolStripMenuItem.Name = "SaldadosDeVencidosToolStripMenuItem"
        Me.SaldadosDeVencidosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SaldadosDeVencidosToolStripMenuItem.Text = "Saldados de Vencidos"
        'ToolStripSeparator12
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(207, 6)
        'PromedioDePréstamosToolStripMenuItem
        Me.PromedioDePréstamosToolStripMenuItem.Name = "PromedioDePréstamosToolStripMenuItem"
        Me.PromedioDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PromedioDePréstamosToolStripMenuItem.Text = "Promedio de Préstamos"
        'PréstamosAtrasadosToolStripMenuItem
        Me.PréstamosAtrasadosToolStripMenuItem.Name = "PréstamosAtrasadosToolStripMenuItem"
        Me.PréstamosAtrasadosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PréstamosAtrasadosToolStripMenuItem.Text = "Préstamos Atrasados"
        'PréstamosCumpliendoToolStripMenuItem
        Me.PréstamosCumpliendoToolStripMenuItem.Name = "PréstamosCumpliendoToolStripMenuItem"
        Me.PréstamosCumpliendoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PréstamosCumpliendoToolStripMenuItem.Text = "Préstamos Cumpliendo"
        'ToolStripSeparator13
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(207, 6)
        'AtrasosPorTérminoToolStripMenuItem
        Me.AtrasosPorTérminoToolStripMenuItem.Name = "AtrasosPorTérminoToolStripMenuItem"
        Me.AtrasosPorTérminoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AtrasosPorTérminoToolStripMenuItem.Text = "Atrasos por Término"
        'AtrasosPorCuotasToolStripMenuItem
        Me.AtrasosPorCuotasToolStripMenuItem.Name = "AtrasosPorCuotasToolStripMenuItem"
        Me.AtrasosPorCuotasToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AtrasosPorCuotasToolStripMenuItem.Text = "Atrasos por Cuotas"
        'AtrasosPorMontosToolStripMenuItem
        Me.AtrasosPorMontosToolStripMenuItem.Name = "AtrasosPorMontosToolStripMenuItem"
        Me.AtrasosPorMontosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AtrasosPorMontosToolStripMenuItem.Text = "Atrasos por Montos"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(207, 6)
        'CumpliendoNetosToolStripMenuItem
        Me.CumpliendoNetosToolStripMenuItem.Name = "CumpliendoNetosToolStripMenuItem"
        Me.CumpliendoNetosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CumpliendoNetosToolStripMenuItem.Text = "Cumpliendo Netos"
        'RendimientoEnCobrosToolStripMenuItem
        Me.RendimientoEnCobrosToolStripMenuItem.Name = "RendimientoEnCobrosToolStripMenuItem"
        Me.RendimientoEnCobrosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RendimientoEnCobrosToolStripMenuItem.Text = "Rendimiento en Cobros"
        'IndiceDeCobrosToolStripMenuItem
        Me.IndiceDeCobrosToolStripMenuItem.Name = "IndiceDeCobrosToolStripMenuItem"
        Me.IndiceDeCobrosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.IndiceDeCobrosToolStripMenuItem.Text = "Índice de Cobros"
        'ToolStripSeparator21
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(207, 6)
        'EstadisticasToolStripMenuItem
        Me.EstadisticasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PéstamosAtrasadosToolStripMenuItem, Me.PréstamosVencidosToolStripMenuItem, Me.PréstmosEnColecciónToolStripMenuItem, Me.ToolStripSeparator19, Me.PréstamosRenegociadosToolStripMenuItem, Me.PréstamosSaldadosToolStripMenuItem, Me.PréstamosSPrematurosToolStripMenuItem, Me.ToolStripSeparator20, Me.PréstamosCumpliendoToolStripMenuItem1})
        Me.EstadisticasToolStripMenuItem.Name = "EstadisticasToolStripMenuItem"
        Me.EstadisticasToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.EstadisticasToolStripMenuItem.Text = "Estadísticas"
        'PéstamosAtrasadosToolStripMenuItem
        Me.PéstamosAtrasadosToolStripMenuItem.Name = "PéstamosAtrasadosToolStripMenuItem"
        Me.PéstamosAtrasadosToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.PéstamosAtrasadosToolStripMenuItem.Text = "Préstamos Atrasados"
        'PréstamosVencidosToolStripMenuItem
        Me.PréstamosVencidosToolStripMenuItem.Name = "PréstamosVencidosToolStripMenuItem"
        Me.PréstamosVencidosToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.PréstamosVencidosToolStripMenuItem.Text = "Préstamos Vencidos"
        'PréstmosEnColecciónToolStripMenuItem
        Me.PréstmosEnColecciónToolStripMenuItem.Name = "PréstmosEnColecciónToolStripMenuItem"
        Me.PréstmosEnColecciónToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.PréstmosEnColecciónToolStripMenuItem.Text = "Préstamos en Colección"
        'ToolStripSeparator19
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(212, 6)
        'PréstamosRenegociadosToolStripMenuItem
        Me.PréstamosRenegociadosToolStripMenuItem.Name = "PréstamosRenegociadosToolStripMenuItem"
        Me.PréstamosRenegociadosToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.PréstamosRenegociadosToolStripMenuItem.Text = "Préstamos Renegociados"
        'PréstamosSaldadosToolStripMenuItem
        Me.PréstamosSaldadosToolStripMenuItem.Name = "PréstamosSaldadosToolStripMenuItem"
        Me.PréstamosSaldadosToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.PréstamosSaldadosToolStripMenuItem.Text = "Préstamos Saldados"
        'PréstamosSPrematurosToolStripMenuItem
        Me.PréstamosSPrematurosToolStripMenuItem.Name = "PréstamosSPrematurosToolStripMenuItem"
        Me.PréstamosSPrematurosToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.PréstamosSPrematurosToolStripMenuItem.Text = "Préstamos S. Prematuros"
        'ToolStripSeparator20
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(212, 6)
        'PréstamosCumpliendoToolStripMenuItem1
        Me.PréstamosCumpliendoToolStripMenuItem1.Name = "PréstamosCumpliendoToolStripMenuItem1"
        Me.PréstamosCumpliendoToolStripMenuItem1.Size = New System.Drawing.Size(215, 22)
        Me.PréstamosCumpliendoToolStripMenuItem1.Text = "Préstamos Cumpliendo"
        'GruposToolStripMenuItem
        Me.GruposToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrearGrupoToolStripMenuItem, Me.BorrarGrupoToolStripMenuItem1, Me.RenombrarGrupoToolStripMenuItem, Me.CompartirGrupoToolStripMenuItem, Me.CopiarGrupoToolStripMenuItem})
        Me.GruposToolStripMenuItem.Name = "GruposToolStripMenuItem"
        Me.GruposToolStripMenuItem.Size = New System.Drawing.Size(52, 39)
        Me.GruposToolStripMenuItem.Text = "Grupos"
        Me.GruposToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'CrearGrupoToolStripMenuItem
        Me.CrearGrupoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripCrearGrupoTxt, Me.GuardarToolStripMenuItem})
        Me.CrearGrupoToolStripMenuItem.Name = "CrearGrupoToolStripMenuItem"
        Me.CrearGrupoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CrearGrupoToolStripMenuItem.Text = "Crear Grupo"
        'ToolStripCrearGrupoTxt
        Me.ToolStripCrearGrupoTxt.Name = "ToolStripCrearGrupoTxt"
        Me.ToolStripCrearGrupoTxt.Size = New System.Drawing.Size(200, 23)
        'GuardarToolStripMenuItem
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.GuardarToolStripMenuItem.Text = "Guardar"
        'BorrarGrupoToolStripMenuItem1
        Me.BorrarGrupoToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStriBorrarGrupoBox})
        Me.BorrarGrupoToolStripMenuItem1.Name = "BorrarGrupoToolStripMenuItem1"
        Me.BorrarGrupoToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.BorrarGrupoToolStripMenuItem1.Text = "Borrar Grupo"
        'ToolStriBorrarGrupoBox
        Me.ToolStriBorrarGrupoBox.Name = "ToolStriBorrarGrupoBox"
        Me.ToolStriBorrarGrupoBox.Size = New System.Drawing.Size(200, 23)
        'RenombrarGrupoToolStripMenuItem
        Me.RenombrarGrupoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripRenombrarBox, Me.ToolStripRenombrarTxt, Me.RenombrarToolStripMenuItem})
        Me.RenombrarGrupoToolStripMenuItem.Name = "RenombrarGrupoToolStripMenuItem"
        Me.RenombrarGrupoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.RenombrarGrupoToolStripMenuItem.Text = "Renombrar Grupo"
        'ToolStripRenombrarBox
        Me.ToolStripRenombrarBox.Name = "ToolStripRenombrarBox"
        Me.ToolStripRenombrarBox.Size = New System.Drawing.Size(200, 23)
        'ToolStripRenombrarTxt
        Me.ToolStripRenombrarTxt.Name = "ToolStripRenombrarTxt"
        Me.ToolStripRenombrarTxt.Size = New System.Drawing.Size(200, 23)
        'RenombrarToolStripMenuItem
        Me.RenombrarToolStripMenuItem.Name = "RenombrarToolStripMenuItem"
        Me.RenombrarToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.RenombrarToolStripMenuItem.Text = "Renombrar"
        'CompartirGrupoToolStripMenuItem
        Me.CompartirGrupoToolStripMenuItem.Name = "CompartirGrupoToolStripMenuItem"
        Me.CompartirGrupoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CompartirGrupoToolStripMenuItem.Text = "Compartir Grupo"
        'CopiarGrupoToolStripMenuItem
        Me.CopiarGrupoToolStripMenuItem.Name = "CopiarGrupoToolStripMenuItem"
        Me.CopiarGrupoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CopiarGrupoToolStripMenuItem.Text = "Copiar Grupo"
        'UsuarioToolStripMenuItem
        Me.UsuarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TrancarSistemaToolStripMenuItem, Me.CambiarUsuarioToolStripMenuItem1, Me.cerrarSesionToolStripMenuItem, Me.ToolStripSeparator38, Me.CambiarUsuarioToolStripMenuItem, Me.CambiarClaveToolStripMenuItem, Me.EmailParaClaveToolStripMenuItem, Me.ToolStripSeparator37, Me.AgregarUsuarioToolStripMenuItem, Me.BorrarUsuarioToolStripMenuItem, Me.ToolStripSeparator24})
        Me.UsuarioToolStripMenuItem.Name = "UsuarioToolStripMenuItem"
        Me.UsuarioToolStripMenuItem.Size = New System.Drawing.Size(59, 39)
        Me.UsuarioToolStripMenuItem.Text = "Usuario"
        Me.UsuarioToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'TrancarSistemaToolStripMenuItem
        Me.TrancarSistemaToolStripMenuItem.Name = "TrancarSistemaToolStripMenuItem"
        Me.TrancarSistemaToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.TrancarSistemaToolStripMenuItem.Text = "Trancar Sistema"
        'CambiarUsuarioToolStripMenuItem1
        Me.CambiarUsuarioToolStripMenuItem1.Name = "CambiarUsuarioToolStripMenuItem1"
        Me.CambiarUsuarioToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.CambiarUsuarioToolStripMenuItem1.Text = "Cambiar Usuario"
        'cerrarSesionToolStripMenuItem
        Me.cerrarSesionToolStripMenuItem.Name = "cerrarSesionToolStripMenuItem"
        Me.cerrarSesionToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.cerrarSesionToolStripMenuItem.Text = "Cerrar Sesión"
        'ToolStripSeparator38
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(167, 6)
        'CambiarUsuarioToolStripMenuItem
        Me.CambiarUsuarioToolStripMenuItem.Name = "CambiarUsuarioToolStripMenuItem"
        Me.CambiarUsuarioToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CambiarUsuarioToolStripMenuItem.Text = "Cambiar Usuario"
        'CambiarClaveToolStripMenuItem
        Me.CambiarClaveToolStripMenuItem.Name = "CambiarClaveToolStripMenuItem"
        Me.CambiarClaveToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CambiarClaveToolStripMenuItem.Text = "Cambiar Clave"
        'EmailParaClaveToolStripMenuItem
        Me.EmailParaClaveToolStripMenuItem.Name = "EmailParaClaveToolStripMenuItem"
        Me.EmailParaClaveToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.EmailParaClaveToolStripMenuItem.Text = "Email para Clave"
        'ToolStripSeparator37
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(167, 6)
        'AgregarUsuarioToolStripMenuItem
        Me.AgregarUsuarioToolStripMenuItem.Enabled = False
        Me.AgregarUsuarioToolStripMenuItem.Name = "AgregarUsuarioToolStripMenuItem"
        Me.AgregarUsuarioToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AgregarUsuarioToolStripMenuItem.Text = "Agregar Usuario"
        'BorrarUsuarioToolStripMenuItem
        Me.BorrarUsuarioToolStripMenuItem.Enabled = False
        Me.BorrarUsuarioToolStripMenuItem.Name = "BorrarUsuarioToolStripMenuItem"
        Me.BorrarUsuarioToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.BorrarUsuarioToolStripMenuItem.Text = "Borrar Usuario"
        'ToolStripSeparator24
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(167, 6)
        'DatosToolStripMenuItem
        Me.DatosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportarDatosMenuItem, Me.ToolStripSeparator66, Me.RespaldarDatosToolStripMenuItem, Me.RestaurarDatosToolStripMenuItem, Me.ToolStripSeparator8, Me.RespaldosCreadosToolStripMenuItem, Me.ArchivosGuardadosToolStripMenuItem, Me.ToolStripSeparator69, Me.NóminaGobiernoToolStripMenuItem, Me.ConfirmarNóminaToolStripMenuItem, Me.DescuentoPorClavesToolStripMenuItem})
        Me.DatosToolStripMenuItem.Enabled = False
        Me.DatosToolStripMenuItem.Name = "DatosToolStripMenuItem"
        Me.DatosToolStripMenuItem.Size = New System.Drawing.Size(47, 39)
        Me.DatosToolStripMenuItem.Text = "Datos"
        Me.DatosToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ExportarDatosMenuItem
        Me.ExportarDatosMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntegrarPagosToolStripMenuItem, Me.CajaMaestraToolStripMenuItem, Me.VendedoresToolStripMenuItem, Me.ClientesToolStripMenuItem, Me.ToolStripSeparator67, Me.PrestamosToolStripMenuItem1, Me.CobrarCuotasToolStripMenuItem})
        Me.ExportarDatosMenuItem.Name = "ExportarDatosMenuItem"
        Me.ExportarDatosMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExportarDatosMenuItem.Text = "Exportar Datos"
        'IntegrarPagosToolStripMenuItem
        Me.IntegrarPagosToolStripMenuItem.Name = "IntegrarPagosToolStripMenuItem"
        Me.IntegrarPagosToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.IntegrarPagosToolStripMenuItem.Text = "Integrar Pagos"
        'CajaMaestraToolStripMenuItem
        Me.CajaMaestraToolStripMenuItem.Name = "CajaMaestraToolStripMenuItem"
        Me.CajaMaestraToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CajaMaestraToolStripMenuItem.Text = "Caja Maestra"
        'VendedoresToolStripMenuItem
        Me.VendedoresToolStripMenuItem.Name = "VendedoresToolStripMenuItem"
        Me.VendedoresToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.VendedoresToolStripMenuItem.Text = "Vendedores"
        'ClientesToolStripMenuItem
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ClientesToolStripMenuItem.Text = "Clientes"
        'ToolStripSeparator67
        Me.ToolStripSeparator67.Name = "ToolStripSeparator67"
        Me.ToolStripSeparator67.Size = New System.Drawing.Size(147, 6)
        'PrestamosToolStripMenuItem1
        Me.PrestamosToolStripMenuItem1.Name = "PrestamosToolStripMenuItem1"
        Me.PrestamosToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.PrestamosToolStripMenuItem1.Text = "Préstamos"
        'CobrarCuotasToolStripMenuItem
        Me.CobrarCuotasToolStripMenuItem.Name = "CobrarCuotasToolStripMenuItem"
        Me.CobrarCuotasToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CobrarCuotasToolStripMenuItem.Text = "Cobrar Cuotas"
        'ToolStripSeparator66
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(177, 6)
        'RespaldarDatosToolStripMenuItem
        Me.RespaldarDatosToolStripMenuItem.Enabled = False
        Me.RespaldarDatosToolStripMenuItem.Name = "RespaldarDatosToolStripMenuItem"
        Me.RespaldarDatosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RespaldarDatosToolStripMenuItem.Text = "Respaldar Datos"
        'RestaurarDatosToolStripMenuItem
        Me.RestaurarDatosToolStripMenuItem.Enabled = False
        Me.RestaurarDatosToolStripMenuItem.Name = "RestaurarDatosToolStripMenuItem"
        Me.RestaurarDatosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RestaurarDatosToolStripMenuItem.Text = "Restaurar Datos"
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(177, 6)
        'RespaldosCreadosToolStripMenuItem
        Me.RespaldosCreadosToolStripMenuItem.Name = "RespaldosCreadosToolStripMenuItem"
        Me.RespaldosCreadosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RespaldosCreadosToolStripMenuItem.Text = "Respaldos Creados"
        'ArchivosGuardadosToolStripMenuItem
        Me.ArchivosGuardadosToolStripMenuItem.Name = "ArchivosGuardadosToolStripMenuItem"
        Me.ArchivosGuardadosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ArchivosGuardadosToolStripMenuItem.Text = "Archivos Guardados"
        'ToolStripSeparator69
        Me.ToolStripSeparator69.Name = "ToolStripSeparator69"
        Me.ToolStripSeparator69.Size = New System.Drawing.Size(177, 6)
        'NóminaGobiernoToolStripMenuItem
        Me.NóminaGobiernoToolStripMenuItem.Name = "NóminaGobiernoToolStripMenuItem"
        Me.NóminaGobiernoToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.NóminaGobiernoToolStripMenuItem.Text = "Nómina Gobierno"
        'ConfirmarNóminaToolStripMenuItem
        Me.ConfirmarNóminaToolStripMenuItem.Name = "ConfirmarNóminaToolStripMenuItem"
        Me.ConfirmarNóminaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ConfirmarNóminaToolStripMenuItem.Text = "Confirmar Nómina"
        'DescuentoPorClavesToolStripMenuItem
        Me.DescuentoPorClavesToolStripMenuItem.Name = "DescuentoPorClavesToolStripMenuItem"
        Me.DescuentoPorClavesToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DescuentoPorClavesToolStripMenuItem.Text = "Descuento por Claves"
        'ImportarDatosMenuItem
        Me.ImportarDatosMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem39, Me.ToolStripMenuItem42, Me.ToolStripSeparator84, Me.ToolStripMenuItem3, Me.ToolStripSeparator78, Me.ToolStripMenuItem8, Me.ToolStripSeparator79, Me.ToolStripMenuItem15, Me.ProcesarPréstamosToolStripMenuItem, Me.ToolStripMenuItem18, Me.ToolStripSeparator80, Me.ToolStripMenuItem21, Me.ToolStripMenuItem24, Me.ToolStripMenuItem27, Me.ToolStripSeparator81, Me.ToolStripMenuItem30, Me.ToolStripMenuItem31, Me.ToolStripMenuItem32, Me.ToolStripSeparator82, Me.ToolStripMenuItem33, Me.ToolStripMenuItem36, Me.ToolStripSeparator83, Me.ToolStripMenuItem45, Me.ToolStripSeparator85, Me.DeGarantíasToolStripMenuItem})
        Me.ImportarDatosMenuItem.Enabled = False
        Me.ImportarDatosMenuItem.Name = "ImportarDatosMenuItem"
        Me.ImportarDatosMenuItem.Size = New System.Drawing.Size(93, 39)
        Me.ImportarDatosMenuItem.Text = "Importar Datos"
        Me.ImportarDatosMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ToolStripMenuItem39
        Me.ToolStripMenuItem39.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem40, Me.ToolStripMenuItem41})
        Me.ToolStripMenuItem39.Name = "ToolStripMenuItem39"
        Me.ToolStripMenuItem39.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem39.Text = "De Sucursales"
        'ToolStripMenuItem40
        Me.ToolStripMenuItem40.Name = "ToolStripMenuItem40"
        Me.ToolStripMenuItem40.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem40.Text = "Sucursales Excel"
        'ToolStripMenuItem41
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        Me.ToolStripMenuItem41.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem41.Text = "Importar Sucursales"
        'ToolStripMenuItem42
        Me.ToolStripMenuItem42.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem43, Me.ToolStripMenuItem44})
        Me.ToolStripMenuItem42.Name = "ToolStripMenuItem42"
        Me.ToolStripMenuItem42.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem42.Text = "De Empleados"
        'ToolStripMenuItem43
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.ToolStripMenuItem43.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem43.Text = "Empleados Excel"
        'ToolStripMenuItem44
        Me.ToolStripMenuItem44.Name = "ToolStripMenuItem44"
        Me.ToolStripMenuItem44.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem44.Text = "Importar Empleados"
        'ToolStripSeparator84
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(226, 6)
        'ToolStripMenuItem3
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ToolStripMenuItem7})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem3.Text = "De Clientes"
        'ToolStripMenuItem4
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem4.Text = "Clientes Excel"
        'ToolStripMenuItem7
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem7.Text = "Importar Clientes"
        'ToolStripSeparator78
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(226, 6)
        'ToolStripMenuItem8
        Me.ToolStripMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem8.Text = "De Codeudores"
        'ToolStripMenuItem9
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem9.Text = "Codeudores Excel"
        'ToolStripMenuItem10
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem10.Text = "Importar Codeudores"
    End Sub

End Class
