Partial Class frmPresTent
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPresTent))
        'ToolStripSeparator79
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(226, 6)
        'ToolStripMenuItem15
        Me.ToolStripMenuItem15.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem16, Me.ToolStripMenuItem17})
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem15.Text = "De Préstamos"
        'ToolStripMenuItem16
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItem16.Text = "Préstamos Excel"
        'ToolStripMenuItem17
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItem17.Text = "Importar Préstamos"
        'ProcesarPréstamosToolStripMenuItem
        Me.ProcesarPréstamosToolStripMenuItem.Name = "ProcesarPréstamosToolStripMenuItem"
        Me.ProcesarPréstamosToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.ProcesarPréstamosToolStripMenuItem.Text = "Procesar Préstamos"
        'ToolStripMenuItem18
        Me.ToolStripMenuItem18.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem19, Me.ToolStripMenuItem20})
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem18.Text = "De Cuotas"
        'ToolStripMenuItem19
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem19.Text = "Cuotas Excel"
        'ToolStripMenuItem20
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem20.Text = "Importar Cuotas"
        'ToolStripSeparator80
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(226, 6)
        'ToolStripMenuItem21
        Me.ToolStripMenuItem21.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem22, Me.ToolStripMenuItem23})
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem21.Text = "De Moras"
        'ToolStripMenuItem22
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem22.Text = "Moras Excel"
        'ToolStripMenuItem23
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem23.Text = "Importar Moras"
        'ToolStripMenuItem24
        Me.ToolStripMenuItem24.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem25, Me.ToolStripMenuItem26})
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem24.Text = "De Costos o Cargos"
        'ToolStripMenuItem25
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem25.Text = "Costos Excel"
        'ToolStripMenuItem26
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem26.Text = "Importar Costos o Cargos"
        'ToolStripMenuItem27
        Me.ToolStripMenuItem27.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem28, Me.ToolStripMenuItem29})
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem27.Text = "De Seguros"
        'ToolStripMenuItem28
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuItem28.Text = "Seguros Excel"
        'ToolStripMenuItem29
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuItem29.Text = "Importar Seguros"
        'ToolStripSeparator81
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(226, 6)
        'ToolStripMenuItem30
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem30.Text = "De Seguimientos"
        Me.ToolStripMenuItem30.Visible = False
        'ToolStripMenuItem31
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem31.Text = "De Grupos"
        Me.ToolStripMenuItem31.Visible = False
        'ToolStripMenuItem32
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem32.Text = "De Agrupaciones"
        Me.ToolStripMenuItem32.Visible = False
        'ToolStripSeparator82
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(226, 6)
        Me.ToolStripSeparator82.Visible = False
        'ToolStripMenuItem33
        Me.ToolStripMenuItem33.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem34, Me.ToolStripMenuItem35})
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem33.Text = "De Cuentas de Aportes"
        'ToolStripMenuItem34
        Me.ToolStripMenuItem34.Name = "ToolStripMenuItem34"
        Me.ToolStripMenuItem34.Size = New System.Drawing.Size(226, 22)
        Me.ToolStripMenuItem34.Text = "Cuentas de Aportes Excel"
        'ToolStripMenuItem35
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(226, 22)
        Me.ToolStripMenuItem35.Text = "Importar Cuentas de Aportes"
        'ToolStripMenuItem36
        Me.ToolStripMenuItem36.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem37, Me.ToolStripMenuItem38})
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.ToolStripMenuItem36.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem36.Text = "De Transacciones de Aportes"
        'ToolStripMenuItem37
        Me.ToolStripMenuItem37.Name = "ToolStripMenuItem37"
        Me.ToolStripMenuItem37.Size = New System.Drawing.Size(256, 22)
        Me.ToolStripMenuItem37.Text = "Transacciones de Aportes Excel"
        'ToolStripMenuItem38
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        Me.ToolStripMenuItem38.Size = New System.Drawing.Size(256, 22)
        Me.ToolStripMenuItem38.Text = "Importar Transacciones de Aportes"
        'ToolStripSeparator83
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(226, 6)
        'ToolStripMenuItem45
        Me.ToolStripMenuItem45.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem46, Me.ToolStripMenuItem47})
        Me.ToolStripMenuItem45.Name = "ToolStripMenuItem45"
        Me.ToolStripMenuItem45.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem45.Text = "De Pagos Por Desglose"
        'ToolStripMenuItem46
        Me.ToolStripMenuItem46.Name = "ToolStripMenuItem46"
        Me.ToolStripMenuItem46.Size = New System.Drawing.Size(226, 22)
        Me.ToolStripMenuItem46.Text = "Pagos por Desglose Excel"
        'ToolStripMenuItem47
        Me.ToolStripMenuItem47.Name = "ToolStripMenuItem47"
        Me.ToolStripMenuItem47.Size = New System.Drawing.Size(226, 22)
        Me.ToolStripMenuItem47.Text = "Importar Pagos Por Desglose"
        'ToolStripSeparator85
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(226, 6)
        'DeGarantíasToolStripMenuItem
        Me.DeGarantíasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GarantíasExcelToolStripMenuItem, Me.ImportarGarantíasToolStripMenuItem})
        Me.DeGarantíasToolStripMenuItem.Name = "DeGarantíasToolStripMenuItem"
        Me.DeGarantíasToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.DeGarantíasToolStripMenuItem.Text = "De Garantías"
        'GarantíasExcelToolStripMenuItem
        Me.GarantíasExcelToolStripMenuItem.Name = "GarantíasExcelToolStripMenuItem"
        Me.GarantíasExcelToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GarantíasExcelToolStripMenuItem.Text = "Garantías Excel"
        'ImportarGarantíasToolStripMenuItem
        Me.ImportarGarantíasToolStripMenuItem.Name = "ImportarGarantíasToolStripMenuItem"
        Me.ImportarGarantíasToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ImportarGarantíasToolStripMenuItem.Text = "Importar Garantías"
        'PresTentToolStripMenuItem
        Me.PresTentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OtrosPlanesToolStripMenuItem, Me.AdquirirLicenciaGratisToolStripMenuItem, Me.ToolStripSeparator72, Me.PlanCorrienteToolStripMenuItem, Me.ActivarToolStripMenuItem, Me.RegistrarPresTentToolStripMenuItem, Me.ToolStripSeparator17, Me.ServiciosToolStripMenuItem, Me.ActivarServicioToolStripMenuItem, Me.ToolStripSeparator71, Me.CambiarTamañoToolStripMenuItem, Me.AutomatizaciónDeOfficeToolStripMenuItem, Me.ToolStripSeparator44, Me.EncapsularToolStripMenuItem, Me.DesEncapsularToolStripMenuItem, Me.ToolStripSeparator18, Me.ActualizarPresTentToolStripMenuItem, Me.ActualizarConParcheToolStripMenuItem, Me.ToolStripSeparator35, Me.DemostracionesToolStripMenuItem, Me.SerDistribuidorToolStripMenuItem, Me.ToolStripSeparator75})
        Me.PresTentToolStripMenuItem.Image = My.Resources.Resources.c101
        Me.PresTentToolStripMenuItem.Name = "PresTentToolStripMenuItem"
        Me.PresTentToolStripMenuItem.Size = New System.Drawing.Size(60, 39)
        Me.PresTentToolStripMenuItem.Text = "Sistema"
        Me.PresTentToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'OtrosPlanesToolStripMenuItem
        Me.OtrosPlanesToolStripMenuItem.Enabled = False
        Me.OtrosPlanesToolStripMenuItem.Name = "OtrosPlanesToolStripMenuItem"
        Me.OtrosPlanesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.OtrosPlanesToolStripMenuItem.Text = "Ver Precios"
        Me.OtrosPlanesToolStripMenuItem.Visible = False
        'AdquirirLicenciaGratisToolStripMenuItem
        Me.AdquirirLicenciaGratisToolStripMenuItem.Name = "AdquirirLicenciaGratisToolStripMenuItem"
        Me.AdquirirLicenciaGratisToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AdquirirLicenciaGratisToolStripMenuItem.Text = "Adquirir Licencia Gratis"
        Me.AdquirirLicenciaGratisToolStripMenuItem.Visible = False
        'ToolStripSeparator72
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(207, 6)
        'PlanCorrienteToolStripMenuItem
        Me.PlanCorrienteToolStripMenuItem.Enabled = False
        Me.PlanCorrienteToolStripMenuItem.Name = "PlanCorrienteToolStripMenuItem"
        Me.PlanCorrienteToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PlanCorrienteToolStripMenuItem.Text = "Licencia Corriente"
        'ActivarToolStripMenuItem
        Me.ActivarToolStripMenuItem.Enabled = False
        Me.ActivarToolStripMenuItem.Name = "ActivarToolStripMenuItem"
        Me.ActivarToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ActivarToolStripMenuItem.Text = "Activar Licencia"
        'RegistrarPresTentToolStripMenuItem
        Me.RegistrarPresTentToolStripMenuItem.Enabled = False
        Me.RegistrarPresTentToolStripMenuItem.Name = "RegistrarPresTentToolStripMenuItem"
        Me.RegistrarPresTentToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RegistrarPresTentToolStripMenuItem.Text = "Registrar Garvelin"
        'ToolStripSeparator17
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(207, 6)
        'ServiciosToolStripMenuItem
        Me.ServiciosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RespaldosFTPToolStripMenuItem, Me.SoporteTécnicoToolStripMenuItem, Me.HospedajeDeDatosToolStripMenuItem, Me.SolicitudesWebToolStripMenuItem, Me.ServiciosWebToolStripMenuItem})
        Me.ServiciosToolStripMenuItem.Name = "ServiciosToolStripMenuItem"
        Me.ServiciosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ServiciosToolStripMenuItem.Text = "Servicios"
        'RespaldosFTPToolStripMenuItem
        Me.RespaldosFTPToolStripMenuItem.Name = "RespaldosFTPToolStripMenuItem"
        Me.RespaldosFTPToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.RespaldosFTPToolStripMenuItem.Text = "Seguridad De Backups"
        Me.RespaldosFTPToolStripMenuItem.Visible = False
        'SoporteTécnicoToolStripMenuItem
        Me.SoporteTécnicoToolStripMenuItem.Name = "SoporteTécnicoToolStripMenuItem"
        Me.SoporteTécnicoToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SoporteTécnicoToolStripMenuItem.Text = "Soporte Técnico"
        'HospedajeDeDatosToolStripMenuItem
        Me.HospedajeDeDatosToolStripMenuItem.Name = "HospedajeDeDatosToolStripMenuItem"
        Me.HospedajeDeDatosToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.HospedajeDeDatosToolStripMenuItem.Text = "Datos En Nube"
        'SolicitudesWebToolStripMenuItem
        Me.SolicitudesWebToolStripMenuItem.Name = "SolicitudesWebToolStripMenuItem"
        Me.SolicitudesWebToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SolicitudesWebToolStripMenuItem.Text = "Solicitudes Web"
        'ServiciosWebToolStripMenuItem
        Me.ServiciosWebToolStripMenuItem.Name = "ServiciosWebToolStripMenuItem"
        Me.ServiciosWebToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ServiciosWebToolStripMenuItem.Text = "Servicios Web"
        'ActivarServicioToolStripMenuItem
        Me.ActivarServicioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtenderCapacidadToolStripMenuItem, Me.ToolStripSeparator64, Me.ExtenderSoporteToolStripMenuItem, Me.ActivarHospedajeDeDatosToolStripMenuItem, Me.ToolStripSeparator65, Me.ActivarSoporteEquiposToolStripMenuItem, Me.ActivarSoporteAPIToolStripMenuItem, Me.ToolStripSeparator61, Me.ActivarEquipoMóvilToolStripMenuItem, Me.RetirarEquiposMóvilToolStripMenuItem, Me.ToolStripSeparator62, Me.ActivarWebAPIToolStripMenuItem, Me.RetiarWebAPIsToolStripMenuItem, Me.ToolStripSeparator63, Me.ActivarRespaldoRemotoToolStripMenuItem})
        Me.ActivarServicioToolStripMenuItem.Name = "ActivarServicioToolStripMenuItem"
        Me.ActivarServicioToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ActivarServicioToolStripMenuItem.Text = "Activar Servicio"
        'ExtenderCapacidadToolStripMenuItem
        Me.ExtenderCapacidadToolStripMenuItem.Name = "ExtenderCapacidadToolStripMenuItem"
        Me.ExtenderCapacidadToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ExtenderCapacidadToolStripMenuItem.Text = "Extender Capacidad"
        'ToolStripSeparator64
        Me.ToolStripSeparator64.Name = "ToolStripSeparator64"
        Me.ToolStripSeparator64.Size = New System.Drawing.Size(217, 6)
        'ExtenderSoporteToolStripMenuItem
        Me.ExtenderSoporteToolStripMenuItem.Name = "ExtenderSoporteToolStripMenuItem"
        Me.ExtenderSoporteToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ExtenderSoporteToolStripMenuItem.Text = "Activar Soporte Técnico"
        'ActivarHospedajeDeDatosToolStripMenuItem
        Me.ActivarHospedajeDeDatosToolStripMenuItem.Name = "ActivarHospedajeDeDatosToolStripMenuItem"
        Me.ActivarHospedajeDeDatosToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ActivarHospedajeDeDatosToolStripMenuItem.Text = "Activar Hospedaje De Datos"
        'ToolStripSeparator65
        Me.ToolStripSeparator65.Name = "ToolStripSeparator65"
        Me.ToolStripSeparator65.Size = New System.Drawing.Size(217, 6)
        'ActivarSoporteEquiposToolStripMenuItem
        Me.ActivarSoporteEquiposToolStripMenuItem.Name = "ActivarSoporteEquiposToolStripMenuItem"
        Me.ActivarSoporteEquiposToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ActivarSoporteEquiposToolStripMenuItem.Text = "Activar Soporte Equipos"
        'ActivarSoporteAPIToolStripMenuItem
        Me.ActivarSoporteAPIToolStripMenuItem.Name = "ActivarSoporteAPIToolStripMenuItem"
        Me.ActivarSoporteAPIToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ActivarSoporteAPIToolStripMenuItem.Text = "Activar Soporte API"
        'ToolStripSeparator61
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(217, 6)
        'ActivarEquipoMóvilToolStripMenuItem
        Me.ActivarEquipoMóvilToolStripMenuItem.Name = "ActivarEquipoMóvilToolStripMenuItem"
        Me.ActivarEquipoMóvilToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ActivarEquipoMóvilToolStripMenuItem.Text = "Activar Equipo Móvil"
        'RetirarEquiposMóvilToolStripMenuItem
        Me.RetirarEquiposMóvilToolStripMenuItem.Name = "RetirarEquiposMóvilToolStripMenuItem"
        Me.RetirarEquiposMóvilToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.RetirarEquiposMóvilToolStripMenuItem.Text = "Retirar Equipos Móvil"
        'ToolStripSeparator62
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        Me.ToolStripSeparator62.Size = New System.Drawing.Size(217, 6)
        'ActivarWebAPIToolStripMenuItem
        Me.ActivarWebAPIToolStripMenuItem.Name = "ActivarWebAPIToolStripMenuItem"
        Me.ActivarWebAPIToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ActivarWebAPIToolStripMenuItem.Text = "Activar Web API"
        'RetiarWebAPIsToolStripMenuItem
        Me.RetiarWebAPIsToolStripMenuItem.Name = "RetiarWebAPIsToolStripMenuItem"
        Me.RetiarWebAPIsToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.RetiarWebAPIsToolStripMenuItem.Text = "Retiar Web APIs"
        'ToolStripSeparator63
        Me.ToolStripSeparator63.Name = "ToolStripSeparator63"
        Me.ToolStripSeparator63.Size = New System.Drawing.Size(217, 6)
        'ActivarRespaldoRemotoToolStripMenuItem
        Me.ActivarRespaldoRemotoToolStripMenuItem.Name = "ActivarRespaldoRemotoToolStripMenuItem"
        Me.ActivarRespaldoRemotoToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ActivarRespaldoRemotoToolStripMenuItem.Text = "Activar Respaldo Remoto"
        Me.ActivarRespaldoRemotoToolStripMenuItem.Visible = False
        'ToolStripSeparator71
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(207, 6)
        'CambiarTamañoToolStripMenuItem
        Me.CambiarTamañoToolStripMenuItem.Name = "CambiarTamañoToolStripMenuItem"
        Me.CambiarTamañoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CambiarTamañoToolStripMenuItem.Text = "Cambiar Tamaño"
        'AutomatizaciónDeOfficeToolStripMenuItem
        Me.AutomatizaciónDeOfficeToolStripMenuItem.Name = "AutomatizaciónDeOfficeToolStripMenuItem"
        Me.AutomatizaciónDeOfficeToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AutomatizaciónDeOfficeToolStripMenuItem.Text = "Automatización De Office"
        'ToolStripSeparator44
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(207, 6)
        'EncapsularToolStripMenuItem
        Me.EncapsularToolStripMenuItem.Name = "EncapsularToolStripMenuItem"
        Me.EncapsularToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.EncapsularToolStripMenuItem.Text = "Encapsular"
        'DesEncapsularToolStripMenuItem
        Me.DesEncapsularToolStripMenuItem.Name = "DesEncapsularToolStripMenuItem"
        Me.DesEncapsularToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.DesEncapsularToolStripMenuItem.Text = "DesEncapsular"
        'ToolStripSeparator18
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(207, 6)
        'ActualizarPresTentToolStripMenuItem
        Me.ActualizarPresTentToolStripMenuItem.Name = "ActualizarPresTentToolStripMenuItem"
        Me.ActualizarPresTentToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ActualizarPresTentToolStripMenuItem.Text = "Actualizar Presteretavia"
        Me.ActualizarPresTentToolStripMenuItem.Visible = False
        'ActualizarConParcheToolStripMenuItem
        Me.ActualizarConParcheToolStripMenuItem.Name = "ActualizarConParcheToolStripMenuItem"
        Me.ActualizarConParcheToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ActualizarConParcheToolStripMenuItem.Text = "Actualizar Con Parche"
        'ToolStripSeparator35
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(207, 6)
        'DemostracionesToolStripMenuItem
        Me.DemostracionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AñadirRecursosToolStripMenuItem, Me.AñadirClienteToolStripMenuItem, Me.ToolStripSeparator31, Me.ManejarSolicitudToolStripMenuItem, Me.ToolStripSeparator32, Me.EmitirPréstamoToolStripMenuItem, Me.ManejarPréstamosToolStripMenuItem, Me.AnalizarPréstamosToolStripMenuItem, Me.ToolStripSeparator28, Me.ManejarNotificacionesToolStripMenuItem, Me.ActosLegalesToolStripMenuItem, Me.ManejarCostosLegalesToolStripMenuItem, Me.ToolStripSeparator33, Me.ManejarCobrosToolStripMenuItem, Me.ManejarRecursosToolStripMenuItem, Me.CrearReportesToolStripMenuItem, Me.ToolStripSeparator34, Me.ManejarSeguimientosToolStripMenuItem})
        Me.DemostracionesToolStripMenuItem.Name = "DemostracionesToolStripMenuItem"
        Me.DemostracionesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.DemostracionesToolStripMenuItem.Text = "Demostraciones"
        Me.DemostracionesToolStripMenuItem.Visible = False
        'AñadirRecursosToolStripMenuItem
        Me.AñadirRecursosToolStripMenuItem.Name = "AñadirRecursosToolStripMenuItem"
        Me.AñadirRecursosToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AñadirRecursosToolStripMenuItem.Text = "Añadir Recursos"
        'AñadirClienteToolStripMenuItem
        Me.AñadirClienteToolStripMenuItem.Name = "AñadirClienteToolStripMenuItem"
        Me.AñadirClienteToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AñadirClienteToolStripMenuItem.Text = "Añadir Cliente"
        'ToolStripSeparator31
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(195, 6)
        'ManejarSolicitudToolStripMenuItem
        Me.ManejarSolicitudToolStripMenuItem.Name = "ManejarSolicitudToolStripMenuItem"
        Me.ManejarSolicitudToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManejarSolicitudToolStripMenuItem.Text = "Manejar Solicitud"
        'ToolStripSeparator32
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(195, 6)
        'EmitirPréstamoToolStripMenuItem
        Me.EmitirPréstamoToolStripMenuItem.Name = "EmitirPréstamoToolStripMenuItem"
        Me.EmitirPréstamoToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.EmitirPréstamoToolStripMenuItem.Text = "Gestionar Préstamos"
        'ManejarPréstamosToolStripMenuItem
        Me.ManejarPréstamosToolStripMenuItem.Name = "ManejarPréstamosToolStripMenuItem"
        Me.ManejarPréstamosToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManejarPréstamosToolStripMenuItem.Text = "Manejar Préstamos"
        Me.ManejarPréstamosToolStripMenuItem.Visible = False
        'AnalizarPréstamosToolStripMenuItem
        Me.AnalizarPréstamosToolStripMenuItem.Name = "AnalizarPréstamosToolStripMenuItem"
        Me.AnalizarPréstamosToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AnalizarPréstamosToolStripMenuItem.Text = "Analizar Préstamos"
        Me.AnalizarPréstamosToolStripMenuItem.Visible = False
        'ToolStripSeparator28
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(195, 6)
        'ManejarNotificacionesToolStripMenuItem
        Me.ManejarNotificacionesToolStripMenuItem.Name = "ManejarNotificacionesToolStripMenuItem"
        Me.ManejarNotificacionesToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManejarNotificacionesToolStripMenuItem.Text = "Manejar Notificaciones"
        Me.ManejarNotificacionesToolStripMenuItem.Visible = False
        'ActosLegalesToolStripMenuItem
        Me.ActosLegalesToolStripMenuItem.Name = "ActosLegalesToolStripMenuItem"
        Me.ActosLegalesToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ActosLegalesToolStripMenuItem.Text = "Actos Legales"
        Me.ActosLegalesToolStripMenuItem.Visible = False
        'ManejarCostosLegalesToolStripMenuItem
        Me.ManejarCostosLegalesToolStripMenuItem.Name = "ManejarCostosLegalesToolStripMenuItem"
        Me.ManejarCostosLegalesToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManejarCostosLegalesToolStripMenuItem.Text = "Manejar Costos/Cargos"
        'ToolStripSeparator33
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(195, 6)
        'ManejarCobrosToolStripMenuItem
        Me.ManejarCobrosToolStripMenuItem.Name = "ManejarCobrosToolStripMenuItem"
        Me.ManejarCobrosToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManejarCobrosToolStripMenuItem.Text = "Manejar Cobros"
        'ManejarRecursosToolStripMenuItem
        Me.ManejarRecursosToolStripMenuItem.Name = "ManejarRecursosToolStripMenuItem"
        Me.ManejarRecursosToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManejarRecursosToolStripMenuItem.Text = "Manejar Recursos"
        Me.ManejarRecursosToolStripMenuItem.Visible = False
        'CrearReportesToolStripMenuItem
        Me.CrearReportesToolStripMenuItem.Name = "CrearReportesToolStripMenuItem"
        Me.CrearReportesToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CrearReportesToolStripMenuItem.Text = "Crear Reportes"
        Me.CrearReportesToolStripMenuItem.Visible = False
        'ToolStripSeparator34
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(195, 6)
        'ManejarSeguimientosToolStripMenuItem
        Me.ManejarSeguimientosToolStripMenuItem.Name = "ManejarSeguimientosToolStripMenuItem"
        Me.ManejarSeguimientosToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ManejarSeguimientosToolStripMenuItem.Text = "Manejar Seguimientos"
        Me.ManejarSeguimientosToolStripMenuItem.Visible = False
        'SerDistribuidorToolStripMenuItem
        Me.SerDistribuidorToolStripMenuItem.Name = "SerDistribuidorToolStripMenuItem"
        Me.SerDistribuidorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SerDistribuidorToolStripMenuItem.Text = "Ser Distribuidor"
        Me.SerDistribuidorToolStripMenuItem.Visible = False
        'ToolStripSeparator75
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(207, 6)
        'AyudaToolStripMenuItem
        Me.AyudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VideosDeEntrenamientosToolStripMenuItem, Me.ManualDeUsoToolStripMenuItem, Me.ToolStripSeparator23, Me.IniciarSesiónDeAsistenciaToolStripMenuItem, Me.AsistenciaRemotaToolStripMenuItem, Me.ContactarnosToolStripMenuItem, Me.ToolStripSeparator25, Me.ParticiparEnMejorarToolStripMenuItem, Me.ACercaDeToolStripMenuItem, Me.ToolStripSeparator70})
        Me.AyudaToolStripMenuItem.Image = My.Resources.Resources.help
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(53, 39)
        Me.AyudaToolStripMenuItem.Text = "Ayuda"
        Me.AyudaToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'VideosDeEntrenamientosToolStripMenuItem
        Me.VideosDeEntrenamientosToolStripMenuItem.Name = "VideosDeEntrenamientosToolStripMenuItem"
        Me.VideosDeEntrenamientosToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.VideosDeEntrenamientosToolStripMenuItem.Text = "Videos de Entrenamientos"
        'ManualDeUsoToolStripMenuItem
        Me.ManualDeUsoToolStripMenuItem.Name = "ManualDeUsoToolStripMenuItem"
        Me.ManualDeUsoToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ManualDeUsoToolStripMenuItem.Text = "Manual de Uso"
        'ToolStripSeparator23
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(208, 6)
        'IniciarSesiónDeAsistenciaToolStripMenuItem
        Me.IniciarSesiónDeAsistenciaToolStripMenuItem.Name = "IniciarSesiónDeAsistenciaToolStripMenuItem"
        Me.IniciarSesiónDeAsistenciaToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.IniciarSesiónDeAsistenciaToolStripMenuItem.Text = "Crear Petición de Soporte"
        'AsistenciaRemotaToolStripMenuItem
        Me.AsistenciaRemotaToolStripMenuItem.Name = "AsistenciaRemotaToolStripMenuItem"
        Me.AsistenciaRemotaToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.AsistenciaRemotaToolStripMenuItem.Text = "Asistencia Remota"
        'ContactarnosToolStripMenuItem
        Me.ContactarnosToolStripMenuItem.Name = "ContactarnosToolStripMenuItem"
        Me.ContactarnosToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ContactarnosToolStripMenuItem.Text = "Contactarnos"
        'ToolStripSeparator25
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(208, 6)
        'ParticiparEnMejorarToolStripMenuItem
        Me.ParticiparEnMejorarToolStripMenuItem.Name = "ParticiparEnMejorarToolStripMenuItem"
        Me.ParticiparEnMejorarToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ParticiparEnMejorarToolStripMenuItem.Text = "Participar en Mejorar"
        'ACercaDeToolStripMenuItem
        Me.ACercaDeToolStripMenuItem.Name = "ACercaDeToolStripMenuItem"
        Me.ACercaDeToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ACercaDeToolStripMenuItem.Text = "Info de Sistema"
        'ToolStripSeparator70
        Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
        Me.ToolStripSeparator70.Size = New System.Drawing.Size(208, 6)
        'statusBar
        Me.statusBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.statusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusText, Me.statusProgressBar})
        Me.statusBar.Location = New System.Drawing.Point(0, 658)
        Me.statusBar.Name = "statusBar"
        Me.statusBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.statusBar.Size = New System.Drawing.Size(1144, 26)
        Me.statusBar.TabIndex = 9
        'statusText
        Me.statusText.AutoSize = False
        Me.statusText.AutoToolTip = True
        Me.statusText.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.statusText.Name = "statusText"
        Me.statusText.Size = New System.Drawing.Size(935, 21)
        Me.statusText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'statusProgressBar
        Me.statusProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.statusProgressBar.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.statusProgressBar.ForeColor = System.Drawing.SystemColors.InactiveCaption
        Me.statusProgressBar.Name = "statusProgressBar"
        Me.statusProgressBar.Size = New System.Drawing.Size(160, 20)
        Me.statusProgressBar.Step = 1
        'tmrAutoClose
        Me.tmrAutoClose.Interval = 2000
        'tmrCloseSplash
        Me.tmrCloseSplash.Interval = 4000
        'ldrTimer
        Me.ldrTimer.Interval = 120000
        'lblHistorialAlertasInformativas
        Me.lblHistorialAlertasInformativas.AutoSize = True
        Me.lblHistorialAlertasInformativas.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistorialAlertasInformativas.Location = New System.Drawing.Point(864, 43)
        Me.lblHistorialAlertasInformativas.Name = "lblHistorialAlertasInformativas"
        Me.lblHistorialAlertasInformativas.Size = New System.Drawing.Size(240, 17)
        Me.lblHistorialAlertasInformativas.TabIndex = 13
        Me.lblHistorialAlertasInformativas.Text = "Historial de Alertas Informativas"
        'picRemoteServer
        Me.picRemoteServer.Image = My.Resources.Resources._3Towers
        Me.picRemoteServer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picRemoteServer.Location = New System.Drawing.Point(1122, 40)
        Me.picRemoteServer.Name = "picRemoteServer"
        Me.picRemoteServer.Size = New System.Drawing.Size(20, 20)
        Me.picRemoteServer.TabIndex = 28
        Me.picRemoteServer.TabStop = False
        'tmrBackup
        Me.tmrBackup.Interval = 60000
        'oWebBrowser
        Me.oWebBrowser.Location = New System.Drawing.Point(1100, 40)
        Me.oWebBrowser.MinimumSize = New System.Drawing.Size(1, 1)
        Me.oWebBrowser.Name = "oWebBrowser"
        Me.oWebBrowser.ScriptErrorsSuppressed = True
        Me.oWebBrowser.ScrollBarsEnabled = False
        Me.oWebBrowser.Size = New System.Drawing.Size(20, 20)
        Me.oWebBrowser.TabIndex = 33
        Me.oWebBrowser.Visible = False
        'logoPictureBox
        Me.logoPictureBox.Image = My.Resources.Resources.Evrifen_Name_Logo_278x39_12_30_2015
        Me.logoPictureBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.logoPictureBox.Location = New System.Drawing.Point(863, 0)
        Me.logoPictureBox.Name = "logoPictureBox"
        Me.logoPictureBox.Size = New System.Drawing.Size(281, 40)
        Me.logoPictureBox.TabIndex = 34
        Me.logoPictureBox.TabStop = False
        'RelaciónDeVentasDelInventarioToolStripMenuItem
        Me.RelaciónDeVentasDelInventarioToolStripMenuItem.Name = "RelaciónDeVentasDelInventarioToolStripMenuItem"
        Me.RelaciónDeVentasDelInventarioToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.RelaciónDeVentasDelInventarioToolStripMenuItem.Text = "Relación De Ventas del Inventario"
        'frmPresTent
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ClientSize = New System.Drawing.Size(1144, 684)
        Me.Controls.Add(Me.logoPictureBox)
        Me.Controls.Add(Me.oWebBrowser)
        Me.Controls.Add(Me.picRemoteServer)
        Me.Controls.Add(Me.lblHistorialAlertasInformativas)
        Me.Controls.Add(Me.statusBar)
        Me.Controls.Add(Me.presTentMenu)
        Me.Controls.Add(Me.tabFrame)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.presTentMenu
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1160, 860)
        Me.Name = "frmPresTent"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Garvelin"
        Me.tabFrame.ResumeLayout(False)
        Me.TabPrestamos.ResumeLayout(False)
        Me.TabPrestamos.PerformLayout()
        Me.TabClientes.ResumeLayout(False)
        Me.TabClientes.PerformLayout()
        Me.TabReHumanos.ResumeLayout(False)
        Me.TabReHumanos.PerformLayout()
        Me.TabCuentas.ResumeLayout(False)
        Me.TabCuentas.PerformLayout()
        Me.TabSeguros.ResumeLayout(False)
        Me.TabSeguros.PerformLayout()
        Me.TabContabilidad.ResumeLayout(False)
        Me.TabContabilidad.PerformLayout()
        Me.TabPOS.ResumeLayout(False)
        Me.TabPOS.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabInicio.ResumeLayout(False)
        Me.presTentMenu.ResumeLayout(False)
        Me.presTentMenu.PerformLayout()
        Me.statusBar.ResumeLayout(False)
        Me.statusBar.PerformLayout()
        CType(Me.picRemoteServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.logoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
