Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPresTent))
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(68, 61)
        Me.Button26.TabIndex = 16
        Me.Button26.UseVisualStyleBackColor = True
        Me.Button26.Visible = False
        Me.Button23.Image = CType(resources.GetObject("Button23.Image"), System.Drawing.Image)
        Me.Button23.Location = New System.Drawing.Point(554, 96)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(68, 66)
        Me.Button23.TabIndex = 15
        Me.Button23.UseVisualStyleBackColor = True
        Me.Button23.Visible = False
        Me.Button24.Image = CType(resources.GetObject("Button24.Image"), System.Drawing.Image)
        Me.Button24.Location = New System.Drawing.Point(554, 16)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(68, 61)
        Me.Button24.TabIndex = 14
        Me.Button24.UseVisualStyleBackColor = True
        Me.Button24.Visible = False
        Me.Button21.Image = CType(resources.GetObject("Button21.Image"), System.Drawing.Image)
        Me.Button21.Location = New System.Drawing.Point(463, 96)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(68, 66)
        Me.Button21.TabIndex = 13
        Me.Button21.UseVisualStyleBackColor = True
        Me.Button21.Visible = False
        Me.Button22.Image = CType(resources.GetObject("Button22.Image"), System.Drawing.Image)
        Me.Button22.Location = New System.Drawing.Point(463, 16)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(68, 61)
        Me.Button22.TabIndex = 12
        Me.Button22.UseVisualStyleBackColor = True
        Me.Button22.Visible = False
        Me.Button19.Image = CType(resources.GetObject("Button19.Image"), System.Drawing.Image)
        Me.Button19.Location = New System.Drawing.Point(373, 96)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(68, 66)
        Me.Button19.TabIndex = 11
        Me.Button19.UseVisualStyleBackColor = True
        Me.Button19.Visible = False
        Me.Button20.Image = CType(resources.GetObject("Button20.Image"), System.Drawing.Image)
        Me.Button20.Location = New System.Drawing.Point(373, 16)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(68, 61)
        Me.Button20.TabIndex = 10
        Me.Button20.UseVisualStyleBackColor = True
        Me.Button20.Visible = False
        Me.Button17.Image = My.Resources.Resources.chart25
        Me.Button17.Location = New System.Drawing.Point(279, 96)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(68, 66)
        Me.Button17.TabIndex = 9
        Me.Button17.UseVisualStyleBackColor = True
        Me.Button17.Visible = False
        Me.Button18.Image = CType(resources.GetObject("Button18.Image"), System.Drawing.Image)
        Me.Button18.Location = New System.Drawing.Point(279, 16)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(68, 61)
        Me.Button18.TabIndex = 8
        Me.Button18.UseVisualStyleBackColor = True
        Me.Button18.Visible = False
        Me.Button15.Image = My.Resources.Resources.chart25
        Me.Button15.Location = New System.Drawing.Point(195, 96)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(68, 66)
        Me.Button15.TabIndex = 7
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        Me.Button16.Image = My.Resources.Resources.chart25
        Me.Button16.Location = New System.Drawing.Point(195, 16)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(68, 61)
        Me.Button16.TabIndex = 6
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        Me.Button13.Image = My.Resources.Resources.chart25
        Me.Button13.Location = New System.Drawing.Point(105, 96)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(68, 66)
        Me.Button13.TabIndex = 5
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        Me.Button14.Image = My.Resources.Resources.chart25
        Me.Button14.Location = New System.Drawing.Point(105, 16)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(68, 61)
        Me.Button14.TabIndex = 4
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Visible = False
        Me.Button12.Image = My.Resources.Resources.chart25
        Me.Button12.Location = New System.Drawing.Point(16, 96)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(68, 66)
        Me.Button12.TabIndex = 3
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Visible = False
        Me.Button11.Image = My.Resources.Resources.chart25
        Me.Button11.Location = New System.Drawing.Point(16, 16)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(68, 61)
        Me.Button11.TabIndex = 2
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        Me.GroupBox4.Controls.Add(Me.Button29)
        Me.GroupBox4.Controls.Add(Me.cmdClaseProductos)
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.GroupBox4.Controls.Add(Me.Button8)
        Me.GroupBox4.Controls.Add(Me.cmdUnidades)
        Me.GroupBox4.Controls.Add(Me.Button6)
        Me.GroupBox4.Controls.Add(Me.cmdDesgloseFacturas)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(22, 196)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(830, 134)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Actividades  Adicionales"
        Me.Button29.BackColor = System.Drawing.SystemColors.Window
        Me.Button29.Enabled = False
        Me.Button29.Image = My.Resources.Resources.chart30
        Me.Button29.Location = New System.Drawing.Point(712, 26)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(100, 100)
        Me.Button29.TabIndex = 7
        Me.descriptionTip.SetToolTip(Me.Button29, "Manejo de Márgenes")
        Me.Button29.UseVisualStyleBackColor = False
        Me.Button29.Visible = False
        Me.cmdClaseProductos.BackColor = System.Drawing.SystemColors.Window
        Me.cmdClaseProductos.Image = My.Resources.Resources.Apliances100p
        Me.cmdClaseProductos.Location = New System.Drawing.Point(132, 26)
        Me.cmdClaseProductos.Name = "cmdClaseProductos"
        Me.cmdClaseProductos.Size = New System.Drawing.Size(100, 100)
        Me.cmdClaseProductos.TabIndex = 6
        Me.descriptionTip.SetToolTip(Me.cmdClaseProductos, "Tipo De Productos")
        Me.cmdClaseProductos.UseVisualStyleBackColor = False
        Me.Button9.BackColor = System.Drawing.SystemColors.Window
        Me.Button9.Enabled = False
        Me.Button9.Image = My.Resources.Resources.chart30
        Me.Button9.Location = New System.Drawing.Point(601, 26)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(100, 100)
        Me.Button9.TabIndex = 5
        Me.descriptionTip.SetToolTip(Me.Button9, "Manejo de Márgenes")
        Me.Button9.UseVisualStyleBackColor = False
        Me.Button9.Visible = False
        Me.Button8.BackColor = System.Drawing.SystemColors.Window
        Me.Button8.Enabled = False
        Me.Button8.Image = My.Resources.Resources.chart30
        Me.Button8.Location = New System.Drawing.Point(480, 26)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(100, 100)
        Me.Button8.TabIndex = 4
        Me.descriptionTip.SetToolTip(Me.Button8, "Devoluciones")
        Me.Button8.UseVisualStyleBackColor = False
        Me.Button8.Visible = False
        Me.cmdUnidades.BackColor = System.Drawing.SystemColors.Window
        Me.cmdUnidades.Image = My.Resources.Resources.truck
        Me.cmdUnidades.Location = New System.Drawing.Point(249, 26)
        Me.cmdUnidades.Name = "cmdUnidades"
        Me.cmdUnidades.Size = New System.Drawing.Size(100, 100)
        Me.cmdUnidades.TabIndex = 3
        Me.descriptionTip.SetToolTip(Me.cmdUnidades, "Tipos De Productos")
        Me.cmdUnidades.UseVisualStyleBackColor = False
        Me.Button6.BackColor = System.Drawing.SystemColors.Window
        Me.Button6.Enabled = False
        Me.Button6.Image = My.Resources.Resources.chart30
        Me.Button6.Location = New System.Drawing.Point(362, 26)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(100, 100)
        Me.Button6.TabIndex = 2
        Me.descriptionTip.SetToolTip(Me.Button6, "Cualidades Asignadas")
        Me.Button6.UseVisualStyleBackColor = False
        Me.Button6.Visible = False
        Me.cmdDesgloseFacturas.BackColor = System.Drawing.SystemColors.Window
        Me.cmdDesgloseFacturas.Image = My.Resources.Resources.PCcartjpg
        Me.cmdDesgloseFacturas.Location = New System.Drawing.Point(16, 26)
        Me.cmdDesgloseFacturas.Name = "cmdDesgloseFacturas"
        Me.cmdDesgloseFacturas.Size = New System.Drawing.Size(100, 100)
        Me.cmdDesgloseFacturas.TabIndex = 1
        Me.descriptionTip.SetToolTip(Me.cmdDesgloseFacturas, "Desglose de Facturas")
        Me.cmdDesgloseFacturas.UseVisualStyleBackColor = False
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.cmdCotizaciones)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.lblAgregarProductos)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.cmdVentas)
        Me.GroupBox3.Controls.Add(Me.cmdProductos)
        Me.GroupBox3.Controls.Add(Me.cmdAgregarProductos)
        Me.GroupBox3.Controls.Add(Me.cmdSuplidores)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(9, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(830, 172)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Actividades Principales"
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(512, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Cotizaciones"
        Me.cmdCotizaciones.BackColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCotizaciones.Image = My.Resources.Resources.Moto
        Me.cmdCotizaciones.Location = New System.Drawing.Point(500, 46)
        Me.cmdCotizaciones.Name = "cmdCotizaciones"
        Me.cmdCotizaciones.Size = New System.Drawing.Size(135, 106)
        Me.cmdCotizaciones.TabIndex = 8
        Me.cmdCotizaciones.UseVisualStyleBackColor = False
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label10.Location = New System.Drawing.Point(675, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Facturaciones"
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label9.Location = New System.Drawing.Point(371, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 20)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Productos"
        Me.lblAgregarProductos.AutoSize = True
        Me.lblAgregarProductos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgregarProductos.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblAgregarProductos.Location = New System.Drawing.Point(178, 21)
        Me.lblAgregarProductos.Name = "lblAgregarProductos"
        Me.lblAgregarProductos.Size = New System.Drawing.Size(142, 20)
        Me.lblAgregarProductos.TabIndex = 5
        Me.lblAgregarProductos.Text = "Agregar Productos"
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(48, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 20)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Suplidores"
        Me.cmdVentas.BackColor = System.Drawing.SystemColors.Window
        Me.cmdVentas.Image = My.Resources.Resources.Car
        Me.cmdVentas.Location = New System.Drawing.Point(658, 46)
        Me.cmdVentas.Name = "cmdVentas"
        Me.cmdVentas.Size = New System.Drawing.Size(135, 106)
        Me.cmdVentas.TabIndex = 3
        Me.cmdVentas.UseVisualStyleBackColor = False
        Me.cmdProductos.Image = My.Resources.Resources.Suplidores5_150
        Me.cmdProductos.Location = New System.Drawing.Point(342, 46)
        Me.cmdProductos.Name = "cmdProductos"
        Me.cmdProductos.Size = New System.Drawing.Size(135, 106)
        Me.cmdProductos.TabIndex = 2
        Me.cmdProductos.UseVisualStyleBackColor = True
        Me.cmdAgregarProductos.Image = My.Resources.Resources.Suplidores2_150
        Me.cmdAgregarProductos.Location = New System.Drawing.Point(182, 46)
        Me.cmdAgregarProductos.Name = "cmdAgregarProductos"
        Me.cmdAgregarProductos.Size = New System.Drawing.Size(135, 106)
        Me.cmdAgregarProductos.TabIndex = 1
        Me.cmdAgregarProductos.UseVisualStyleBackColor = True
        Me.cmdSuplidores.Image = My.Resources.Resources.SuplidoresTrucks2
        Me.cmdSuplidores.Location = New System.Drawing.Point(28, 46)
        Me.cmdSuplidores.Name = "cmdSuplidores"
        Me.cmdSuplidores.Size = New System.Drawing.Size(135, 106)
        Me.cmdSuplidores.TabIndex = 0
        Me.cmdSuplidores.UseVisualStyleBackColor = True
        Me.txtStatusLog7.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusLog7.Location = New System.Drawing.Point(874, 1)
        Me.txtStatusLog7.Multiline = True
        Me.txtStatusLog7.Name = "txtStatusLog7"
        Me.txtStatusLog7.ReadOnly = True
        Me.txtStatusLog7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatusLog7.Size = New System.Drawing.Size(260, 662)
        Me.txtStatusLog7.TabIndex = 14
        Me.TabInicio.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabInicio.Controls.Add(Me.oInicioControl)
        Me.TabInicio.Location = New System.Drawing.Point(4, 24)
        Me.TabInicio.Name = "TabInicio"
        Me.TabInicio.Size = New System.Drawing.Size(1134, 583)
        Me.TabInicio.TabIndex = 8
        Me.TabInicio.Text = "Inicio"
        Me.oInicioControl.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.oInicioControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oInicioControl.Location = New System.Drawing.Point(3, 3)
        Me.oInicioControl.Name = "oInicioControl"
        Me.oInicioControl.oConfig = Nothing
        Me.oInicioControl.oLoans = Nothing
        Me.oInicioControl.Size = New System.Drawing.Size(1125, 581)
        Me.oInicioControl.TabIndex = 0
        Me.PresTentImageList.ImageStream = CType(resources.GetObject("PresTentImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.PresTentImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.PresTentImageList.Images.SetKeyName(0, "")
        Me.PresTentImageList.Images.SetKeyName(1, "CLIP06.ICO")
        Me.PresTentImageList.Images.SetKeyName(2, "cash_pile1.jpg")
        Me.PresTentImageList.Images.SetKeyName(3, "billonline_ico.gif")
        Me.PresTentImageList.Images.SetKeyName(4, "ico_make_money_002.gif")
        Me.PresTentImageList.Images.SetKeyName(5, "ico_savethousands.gif")
        Me.PresTentImageList.Images.SetKeyName(6, "GRAPH14.ICO")
        Me.PresTentImageList.Images.SetKeyName(7, "shoulderFace3.JPG")
        Me.PresTentImageList.Images.SetKeyName(8, "EMPLY.ICO")
        Me.PresTentImageList.Images.SetKeyName(9, "globe calendar.ICO")
        Me.PresTentImageList.Images.SetKeyName(10, "NOTEL.ICO")
        Me.PresTentImageList.Images.SetKeyName(11, "NOTE18.ICO")
        Me.PresTentImageList.Images.SetKeyName(12, "100_141.ico")
        Me.PresTentImageList.Images.SetKeyName(13, "134_21.ico")
        Me.PresTentImageList.Images.SetKeyName(14, "NOTE13.ICO")
        Me.PresTentImageList.Images.SetKeyName(15, "c101.ico")
        Me.PresTentImageList.Images.SetKeyName(16, "CHECKMRK.ICO")
        Me.PresTentImageList.Images.SetKeyName(17, "DISTLSTL.ICO")
        Me.PresTentImageList.Images.SetKeyName(18, "DRAG2PG.ICO")
        Me.PresTentImageList.Images.SetKeyName(19, "HANDSHAK.ICO")
        Me.PresTentImageList.Images.SetKeyName(20, "c102.ico")
        Me.PresTentImageList.Images.SetKeyName(21, "DRAG2PG.ICO")
        Me.PresTentImageList.Images.SetKeyName(22, "FRIENDS.ICO")
        Me.PresTentImageList.Images.SetKeyName(23, "ShoulderFace48.ico")
        Me.PresTentImageList.Images.SetKeyName(24, "status_success.gif")
        Me.PresTentImageList.Images.SetKeyName(25, "status_outbid.gif")
        Me.PresTentImageList.Images.SetKeyName(26, "currency sign.jpg")
        Me.PresTentImageList.Images.SetKeyName(27, "Chat.ico")
        Me.PresTentImageList.Images.SetKeyName(28, "Chat_01.ico")
        Me.PresTentImageList.Images.SetKeyName(29, "User.ico")
        Me.PresTentImageList.Images.SetKeyName(30, "ERASE01.ICO")
        Me.descriptionTip.AutomaticDelay = 100
        Me.descriptionTip.AutoPopDelay = 3000
        Me.descriptionTip.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.descriptionTip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.descriptionTip.InitialDelay = 100
        Me.descriptionTip.IsBalloon = True
        Me.descriptionTip.ReshowDelay = 10
        Me.descriptionTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.presTentMenu.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.presTentMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.presTentMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InicioToolStripMenuItem, Me.EmpresaToolStripMenuItem, Me.PrestamosToolStripMenuItem, Me.InformesToolStripMenuItem, Me.Web, Me.EstadosToolStripMenuItem, Me.GruposToolStripMenuItem, Me.UsuarioToolStripMenuItem, Me.DatosToolStripMenuItem, Me.ImportarDatosMenuItem, Me.PresTentToolStripMenuItem, Me.AyudaToolStripMenuItem})
        Me.presTentMenu.Location = New System.Drawing.Point(0, 0)
        Me.presTentMenu.Name = "presTentMenu"
        Me.presTentMenu.Size = New System.Drawing.Size(1144, 43)
        Me.presTentMenu.TabIndex = 8
        Me.presTentMenu.Text = "PresTentMenu"
        Me.InicioToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.InicioToolStripMenuItem.Image = My.Resources.Resources.casa40
        Me.InicioToolStripMenuItem.Name = "InicioToolStripMenuItem"
        Me.InicioToolStripMenuItem.Size = New System.Drawing.Size(52, 39)
        Me.InicioToolStripMenuItem.Text = "           "
        Me.InicioToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.EmpresaToolStripMenuItem.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.EmpresaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmpresaDatosToolStripMenuItem, Me.DistribucionDeExcedentesToolStripMenuItem, Me.ToolStripSeparator59, Me.OpcionesToolStripMenuItem, Me.FormularioDeSolicitudToolStripMenuItem, Me.MonedasToolStripMenuItem, Me.CambioDeMonedaToolStripMenuItem, Me.ToolStripSeparator26, Me.OficinasToolStripMenuItem, Me.AutorizacionesToolStripMenuItem, Me.EncargadosToolStripMenuItem, Me.ToolStripSeparator53, Me.CajasToolStripMenuItem, Me.ToolStripSeparator27, Me.TiposDeCobrosToolStripMenuItem, Me.LimitarCobrosAEmpleadoToolStripMenuItem, Me.TipoDeCostosToolStripMenuItem, Me.ToolStripSeparator57, Me.ComprobantesFiscalesToolStripMenuItem, Me.OtrosIngresosToolStripMenuItem, Me.ToolStripSeparator76, Me.DiasFeriadosToolStripMenuItem, Me.FormatosDeIDsToolStripMenuItem, Me.ToolStripSeparator40, Me.MensajesToolStripMenuItem, Me.ToolStripSeparator54, Me.DocumentosToolStripMenuItem, Me.RecibosToolStripMenuItem, Me.ComprobantesToolStripMenuItem, Me.ToolStripSeparator29, Me.MantenimientosToolStripMenuItem, Me.AlertasSMSToolStripMenuItem, Me.ToolStripSeparator7, Me.AlcancePorWhatsAppToolStripMenuItem})
        Me.EmpresaToolStripMenuItem.Image = CType(resources.GetObject("EmpresaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EmpresaToolStripMenuItem.Name = "EmpresaToolStripMenuItem"
        Me.EmpresaToolStripMenuItem.Size = New System.Drawing.Size(64, 39)
        Me.EmpresaToolStripMenuItem.Text = "Empresa"
        Me.EmpresaToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EmpresaDatosToolStripMenuItem.AccessibleDescription = "Displays frmEmpresa.  Let update empresa info."
        Me.EmpresaDatosToolStripMenuItem.Enabled = False
        Me.EmpresaDatosToolStripMenuItem.Name = "EmpresaDatosToolStripMenuItem"
        Me.EmpresaDatosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.EmpresaDatosToolStripMenuItem.Text = "Información"
        Me.DistribucionDeExcedentesToolStripMenuItem.Enabled = False
        Me.DistribucionDeExcedentesToolStripMenuItem.Name = "DistribucionDeExcedentesToolStripMenuItem"
        Me.DistribucionDeExcedentesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.DistribucionDeExcedentesToolStripMenuItem.Text = "Distribución de Excedentes"
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(232, 6)
        Me.OpcionesToolStripMenuItem.Enabled = False
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        Me.OpcionesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.OpcionesToolStripMenuItem.Text = "Opciones"
        Me.FormularioDeSolicitudToolStripMenuItem.Name = "FormularioDeSolicitudToolStripMenuItem"
        Me.FormularioDeSolicitudToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.FormularioDeSolicitudToolStripMenuItem.Text = "Formulario de Solicitud"
        Me.MonedasToolStripMenuItem.Enabled = False
        Me.MonedasToolStripMenuItem.Name = "MonedasToolStripMenuItem"
        Me.MonedasToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.MonedasToolStripMenuItem.Text = "Monedas"
        Me.CambioDeMonedaToolStripMenuItem.Enabled = False
        Me.CambioDeMonedaToolStripMenuItem.Name = "CambioDeMonedaToolStripMenuItem"
        Me.CambioDeMonedaToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CambioDeMonedaToolStripMenuItem.Text = "Cambio de Moneda"
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(232, 6)
        Me.OficinasToolStripMenuItem.Enabled = False
        Me.OficinasToolStripMenuItem.Name = "OficinasToolStripMenuItem"
        Me.OficinasToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.OficinasToolStripMenuItem.Text = "Sucursales"
        Me.AutorizacionesToolStripMenuItem.Enabled = False
        Me.AutorizacionesToolStripMenuItem.Name = "AutorizacionesToolStripMenuItem"
        Me.AutorizacionesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.AutorizacionesToolStripMenuItem.Text = "Autorizaciones"
        Me.EncargadosToolStripMenuItem.Enabled = False
        Me.EncargadosToolStripMenuItem.Name = "EncargadosToolStripMenuItem"
        Me.EncargadosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.EncargadosToolStripMenuItem.Text = "Encargados"
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(232, 6)
        Me.CajasToolStripMenuItem.Enabled = False
        Me.CajasToolStripMenuItem.Name = "CajasToolStripMenuItem"
        Me.CajasToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CajasToolStripMenuItem.Text = "Cajas Chicas"
        Me.CajasToolStripMenuItem.Visible = False
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(232, 6)
        Me.ToolStripSeparator27.Visible = False
        Me.TiposDeCobrosToolStripMenuItem.Enabled = False
        Me.TiposDeCobrosToolStripMenuItem.Name = "TiposDeCobrosToolStripMenuItem"
        Me.TiposDeCobrosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.TiposDeCobrosToolStripMenuItem.Text = "Tipos De Cobros/Desembolsos"
        Me.LimitarCobrosAEmpleadoToolStripMenuItem.Enabled = False
        Me.LimitarCobrosAEmpleadoToolStripMenuItem.Name = "LimitarCobrosAEmpleadoToolStripMenuItem"
        Me.LimitarCobrosAEmpleadoToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.LimitarCobrosAEmpleadoToolStripMenuItem.Text = "Limitar Cobros A Empleado"
        Me.TipoDeCostosToolStripMenuItem.Enabled = False
        Me.TipoDeCostosToolStripMenuItem.Name = "TipoDeCostosToolStripMenuItem"
        Me.TipoDeCostosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.TipoDeCostosToolStripMenuItem.Text = "Tipo De Cargos"
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(232, 6)
        Me.ComprobantesFiscalesToolStripMenuItem.Enabled = False
        Me.ComprobantesFiscalesToolStripMenuItem.Name = "ComprobantesFiscalesToolStripMenuItem"
        Me.ComprobantesFiscalesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ComprobantesFiscalesToolStripMenuItem.Text = "Factura Fiscales"
        Me.OtrosIngresosToolStripMenuItem.Name = "OtrosIngresosToolStripMenuItem"
        Me.OtrosIngresosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.OtrosIngresosToolStripMenuItem.Text = "Otros Ingresos"
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(232, 6)
        Me.DiasFeriadosToolStripMenuItem.Enabled = False
        Me.DiasFeriadosToolStripMenuItem.Name = "DiasFeriadosToolStripMenuItem"
        Me.DiasFeriadosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.DiasFeriadosToolStripMenuItem.Text = "Dias Festivos"
        Me.FormatosDeIDsToolStripMenuItem.Enabled = False
        Me.FormatosDeIDsToolStripMenuItem.Name = "FormatosDeIDsToolStripMenuItem"
        Me.FormatosDeIDsToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.FormatosDeIDsToolStripMenuItem.Text = "Formatos de IDs"
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(232, 6)
        Me.MensajesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextosDeSMSToolStripMenuItem, Me.TextosDeEmailToolStripMenuItem, Me.TextosDeVozToolStripMenuItem})
        Me.MensajesToolStripMenuItem.Name = "MensajesToolStripMenuItem"
        Me.MensajesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.MensajesToolStripMenuItem.Text = "Mensajes"
        Me.MensajesToolStripMenuItem.Visible = False
        Me.TextosDeSMSToolStripMenuItem.Name = "TextosDeSMSToolStripMenuItem"
        Me.TextosDeSMSToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.TextosDeSMSToolStripMenuItem.Text = "Textos De SMS"
        Me.TextosDeSMSToolStripMenuItem.Visible = False
        Me.TextosDeEmailToolStripMenuItem.Name = "TextosDeEmailToolStripMenuItem"
        Me.TextosDeEmailToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.TextosDeEmailToolStripMenuItem.Text = "Textos De Email"
        Me.TextosDeEmailToolStripMenuItem.Visible = False
        Me.TextosDeVozToolStripMenuItem.Name = "TextosDeVozToolStripMenuItem"
        Me.TextosDeVozToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.TextosDeVozToolStripMenuItem.Text = "Textos de Voz"
        Me.TextosDeVozToolStripMenuItem.Visible = False
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(232, 6)
        Me.ToolStripSeparator54.Visible = False
        Me.DocumentosToolStripMenuItem.Enabled = False
        Me.DocumentosToolStripMenuItem.Name = "DocumentosToolStripMenuItem"
        Me.DocumentosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.DocumentosToolStripMenuItem.Text = "Documentos"
        Me.RecibosToolStripMenuItem.Enabled = False
        Me.RecibosToolStripMenuItem.Name = "RecibosToolStripMenuItem"
        Me.RecibosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.RecibosToolStripMenuItem.Text = "Recibos"
        Me.ComprobantesToolStripMenuItem.Enabled = False
        Me.ComprobantesToolStripMenuItem.Name = "ComprobantesToolStripMenuItem"
        Me.ComprobantesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ComprobantesToolStripMenuItem.Text = "Comprobantes"
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(232, 6)
        Me.MantenimientosToolStripMenuItem.Enabled = False
        Me.MantenimientosToolStripMenuItem.Name = "MantenimientosToolStripMenuItem"
        Me.MantenimientosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.MantenimientosToolStripMenuItem.Text = "Mantenimientos"
        Me.AlertasSMSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PromocionesToolStripMenuItem, Me.ProgramarSMSToolStripMenuItem, Me.ProcesarSMSToolStripMenuItem, Me.EstadoDeUsoSMSToolStripMenuItem})
        Me.AlertasSMSToolStripMenuItem.Enabled = False
        Me.AlertasSMSToolStripMenuItem.Name = "AlertasSMSToolStripMenuItem"
        Me.AlertasSMSToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.AlertasSMSToolStripMenuItem.Text = "Alertas SMS"
        Me.PromocionesToolStripMenuItem.Name = "PromocionesToolStripMenuItem"
        Me.PromocionesToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.PromocionesToolStripMenuItem.Text = "Envios Manuales"
        Me.ProgramarSMSToolStripMenuItem.Name = "ProgramarSMSToolStripMenuItem"
        Me.ProgramarSMSToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ProgramarSMSToolStripMenuItem.Text = "Programar SMS"
        Me.ProcesarSMSToolStripMenuItem.Name = "ProcesarSMSToolStripMenuItem"
        Me.ProcesarSMSToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ProcesarSMSToolStripMenuItem.Text = "Procesar SMS"
        Me.EstadoDeUsoSMSToolStripMenuItem.Name = "EstadoDeUsoSMSToolStripMenuItem"
        Me.EstadoDeUsoSMSToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.EstadoDeUsoSMSToolStripMenuItem.Text = "Estado De Uso SMS"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(232, 6)
        Me.AlcancePorWhatsAppToolStripMenuItem.Name = "AlcancePorWhatsAppToolStripMenuItem"
        Me.AlcancePorWhatsAppToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.AlcancePorWhatsAppToolStripMenuItem.Text = "Alcance Por WhatsApp"
        Me.PrestamosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AprobarPréstamoToolStripMenuItem, Me.PréstamoToolStripMenuItem, Me.ManejarSolicitudesToolStripMenuItem, Me.ToolStripSeparator50, Me.CalcularPréstamosToolStripMenuItem, Me.AgregarPréstamoToolStripMenuItem, Me.IngresarPagoToolStripMenuItem, Me.ToolStripSeparator58, Me.ManejarCréditosToolStripMenuItem, Me.ManejarPréstamoToolStripMenuItem, Me.ToolStripSeparator16, Me.ImplementarMorasToolStripMenuItem, Me.ModoDeGestionToolStripMenuItem, Me.TipoDePréstamosToolStripMenuItem, Me.ToolStripSeparator5, Me.ReasignarRepToolStripMenuItem, Me.ReasignarSuperiorToolStripMenuItem, Me.RecalcularMorasToolStripMenuItem})
        Me.PrestamosToolStripMenuItem.Image = My.Resources.Resources.NOTE16
        Me.PrestamosToolStripMenuItem.Name = "PrestamosToolStripMenuItem"
        Me.PrestamosToolStripMenuItem.Size = New System.Drawing.Size(74, 39)
        Me.PrestamosToolStripMenuItem.Text = "Préstamos"
        Me.PrestamosToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AprobarPréstamoToolStripMenuItem.Enabled = False
        Me.AprobarPréstamoToolStripMenuItem.Name = "AprobarPréstamoToolStripMenuItem"
        Me.AprobarPréstamoToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.AprobarPréstamoToolStripMenuItem.Text = "Aprobar Préstamo"
        Me.AprobarPréstamoToolStripMenuItem.Visible = False
        Me.PréstamoToolStripMenuItem.Enabled = False
        Me.PréstamoToolStripMenuItem.Name = "PréstamoToolStripMenuItem"
        Me.PréstamoToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.PréstamoToolStripMenuItem.Text = "Someter Solicitud de Préstamo"
        Me.ManejarSolicitudesToolStripMenuItem.Enabled = False
        Me.ManejarSolicitudesToolStripMenuItem.Name = "ManejarSolicitudesToolStripMenuItem"
        Me.ManejarSolicitudesToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ManejarSolicitudesToolStripMenuItem.Text = "Manejar Solicitudes de Préstamos"
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(274, 6)
        Me.CalcularPréstamosToolStripMenuItem.Name = "CalcularPréstamosToolStripMenuItem"
        Me.CalcularPréstamosToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.CalcularPréstamosToolStripMenuItem.Text = "Calcular Préstamos"
        Me.AgregarPréstamoToolStripMenuItem.Enabled = False
        Me.AgregarPréstamoToolStripMenuItem.Name = "AgregarPréstamoToolStripMenuItem"
        Me.AgregarPréstamoToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.AgregarPréstamoToolStripMenuItem.Text = "Agregar Préstamo"
        Me.IngresarPagoToolStripMenuItem.Enabled = False
        Me.IngresarPagoToolStripMenuItem.Name = "IngresarPagoToolStripMenuItem"
        Me.IngresarPagoToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.IngresarPagoToolStripMenuItem.Text = "Ingresar Pago"
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(274, 6)
        Me.ManejarCréditosToolStripMenuItem.Enabled = False
        Me.ManejarCréditosToolStripMenuItem.Name = "ManejarCréditosToolStripMenuItem"
        Me.ManejarCréditosToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ManejarCréditosToolStripMenuItem.Text = "Límite de Créditos"
        Me.ManejarPréstamoToolStripMenuItem.Name = "ManejarPréstamoToolStripMenuItem"
        Me.ManejarPréstamoToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ManejarPréstamoToolStripMenuItem.Text = "Manejar Préstamo"
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(274, 6)
        Me.ImplementarMorasToolStripMenuItem.Name = "ImplementarMorasToolStripMenuItem"
        Me.ImplementarMorasToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ImplementarMorasToolStripMenuItem.Text = "Implementar Moras"
        Me.ImplementarMorasToolStripMenuItem.Visible = False
        Me.ModoDeGestionToolStripMenuItem.Enabled = False
        Me.ModoDeGestionToolStripMenuItem.Name = "ModoDeGestionToolStripMenuItem"
        Me.ModoDeGestionToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ModoDeGestionToolStripMenuItem.Text = "Modo De Gestión"
        Me.TipoDePréstamosToolStripMenuItem.Name = "TipoDePréstamosToolStripMenuItem"
        Me.TipoDePréstamosToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.TipoDePréstamosToolStripMenuItem.Text = "Tipo De Préstamos"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(274, 6)
        Me.ReasignarRepToolStripMenuItem.Enabled = False
        Me.ReasignarRepToolStripMenuItem.Name = "ReasignarRepToolStripMenuItem"
        Me.ReasignarRepToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ReasignarRepToolStripMenuItem.Text = "Reasignar Préstamos entre Rep"
        Me.ReasignarSuperiorToolStripMenuItem.Enabled = False
        Me.ReasignarSuperiorToolStripMenuItem.Name = "ReasignarSuperiorToolStripMenuItem"
        Me.ReasignarSuperiorToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ReasignarSuperiorToolStripMenuItem.Text = "Reasignar Préstamos entre Encargados"
        Me.RecalcularMorasToolStripMenuItem.Name = "RecalcularMorasToolStripMenuItem"
        Me.RecalcularMorasToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.RecalcularMorasToolStripMenuItem.Text = "Recalcular Moras"
        Me.InformesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeguimientosPorWhatsAppToolStripMenuItem, Me.SeguimeintosPorWhatsAppEnToolStripMenuItem, Me.InformeParaCobrosToolStripMenuItem, Me.InformeDeCobroDeGrupoToolStripMenuItem, Me.ToolStripSeparator11, Me.InformeParaCobrosHastaToolStripMenuItem, Me.CobrableEnCarteraToolStripMenuItem, Me.InformeDeCobroHastaPorSucursalToolStripMenuItem, Me.ToolStripSeparator14, Me.InformesNóminasHastaToolStripMenuItem, Me.NóminasPorCarterasToolStripMenuItem, Me.ToolStripSeparator73, Me.SegumientosPendientesToolStripMenuItem, Me.SeguimientosDeGrupoToolStripMenuItem, Me.ToolStripSeparator30, Me.InformeDeCuotasVencidasToolStripMenuItem, Me.ListaDeClientesToolStripMenuItem, Me.ToolStripSeparator15, Me.TotalAtrasadosToolStripMenuItem, Me.MontoPorCobrarToolStripMenuItem, Me.InfoDeCobrosGeneralToolStripMenuItem, Me.ToolStripSeparator1, Me.CuadrarCajeroToolStripMenuItem, Me.InformeDeCobrosPotencialesToolStripMenuItem, Me.InformeDeCobrosOpcionesToolStripMenuItem})
        Me.InformesToolStripMenuItem.Enabled = False
        Me.InformesToolStripMenuItem.Image = CType(resources.GetObject("InformesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InformesToolStripMenuItem.Name = "InformesToolStripMenuItem"
        Me.InformesToolStripMenuItem.Size = New System.Drawing.Size(66, 39)
        Me.InformesToolStripMenuItem.Text = "Informes"
        Me.InformesToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SeguimientosPorWhatsAppToolStripMenuItem.Name = "SeguimientosPorWhatsAppToolStripMenuItem"
        Me.SeguimientosPorWhatsAppToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.SeguimientosPorWhatsAppToolStripMenuItem.Text = "Seguimientos Por WhatsApp"
        Me.SeguimeintosPorWhatsAppEnToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SegWhatsAppToolStripComboBox})
        Me.SeguimeintosPorWhatsAppEnToolStripMenuItem.Name = "SeguimeintosPorWhatsAppEnToolStripMenuItem"
        Me.SeguimeintosPorWhatsAppEnToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.SeguimeintosPorWhatsAppEnToolStripMenuItem.Text = "Seguimientos Por WhatsApp en"
        Me.SegWhatsAppToolStripComboBox.Name = "SegWhatsAppToolStripComboBox"
        Me.SegWhatsAppToolStripComboBox.Size = New System.Drawing.Size(200, 23)
        Me.InformeParaCobrosToolStripMenuItem.Name = "InformeParaCobrosToolStripMenuItem"
        Me.InformeParaCobrosToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformeParaCobrosToolStripMenuItem.Text = "Informe para Cobros Vencidos"
        Me.InformeDeCobroDeGrupoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.infoCobrosComboBox})
        Me.InformeDeCobroDeGrupoToolStripMenuItem.Name = "InformeDeCobroDeGrupoToolStripMenuItem"
        Me.InformeDeCobroDeGrupoToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformeDeCobroDeGrupoToolStripMenuItem.Text = "Informe de Cobro en Cartera"
        Me.infoCobrosComboBox.Name = "infoCobrosComboBox"
        Me.infoCobrosComboBox.Size = New System.Drawing.Size(200, 23)
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(266, 6)
        Me.InformeParaCobrosHastaToolStripMenuItem.Name = "InformeParaCobrosHastaToolStripMenuItem"
        Me.InformeParaCobrosHastaToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformeParaCobrosHastaToolStripMenuItem.Text = "Informe para Cobros Hasta"
        Me.CobrableEnCarteraToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.infoCobrosHastaComboBox})
        Me.CobrableEnCarteraToolStripMenuItem.Name = "CobrableEnCarteraToolStripMenuItem"
        Me.CobrableEnCarteraToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.CobrableEnCarteraToolStripMenuItem.Text = "Cobrable en Cartera"
        Me.infoCobrosHastaComboBox.Name = "infoCobrosHastaComboBox"
        Me.infoCobrosHastaComboBox.Size = New System.Drawing.Size(200, 23)
        Me.InformeDeCobroHastaPorSucursalToolStripMenuItem.Name = "InformeDeCobroHastaPorSucursalToolStripMenuItem"
        Me.InformeDeCobroHastaPorSucursalToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformeDeCobroHastaPorSucursalToolStripMenuItem.Text = "Informe de Cobro Hasta Por Sucursal"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(266, 6)
        Me.InformesNóminasHastaToolStripMenuItem.Name = "InformesNóminasHastaToolStripMenuItem"
        Me.InformesNóminasHastaToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformesNóminasHastaToolStripMenuItem.Text = "Informes Nóminas Hasta"
        Me.NóminasPorCarterasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.nominasCarterasComboBox})
        Me.NóminasPorCarterasToolStripMenuItem.Name = "NóminasPorCarterasToolStripMenuItem"
        Me.NóminasPorCarterasToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.NóminasPorCarterasToolStripMenuItem.Text = "Nóminas Por Carteras"
        Me.nominasCarterasComboBox.Name = "nominasCarterasComboBox"
        Me.nominasCarterasComboBox.Size = New System.Drawing.Size(200, 23)
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(266, 6)
        Me.SegumientosPendientesToolStripMenuItem.Name = "SegumientosPendientesToolStripMenuItem"
        Me.SegumientosPendientesToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.SegumientosPendientesToolStripMenuItem.Text = "Segumientos Pendientes"
        Me.SeguimientosDeGrupoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SegDeCarterasComboBox})
        Me.SeguimientosDeGrupoToolStripMenuItem.Name = "SeguimientosDeGrupoToolStripMenuItem"
        Me.SeguimientosDeGrupoToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.SeguimientosDeGrupoToolStripMenuItem.Text = "Seguimientos en Cartera"
        Me.SegDeCarterasComboBox.Name = "SegDeCarterasComboBox"
        Me.SegDeCarterasComboBox.Size = New System.Drawing.Size(200, 23)
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(266, 6)
        Me.InformeDeCuotasVencidasToolStripMenuItem.Name = "InformeDeCuotasVencidasToolStripMenuItem"
        Me.InformeDeCuotasVencidasToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformeDeCuotasVencidasToolStripMenuItem.Text = "Informe De Cuotas Vencidas"
        Me.ListaDeClientesToolStripMenuItem.Name = "ListaDeClientesToolStripMenuItem"
        Me.ListaDeClientesToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.ListaDeClientesToolStripMenuItem.Text = "Lista De Clientes"
        Me.ListaDeClientesToolStripMenuItem.Visible = False
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(266, 6)
        Me.ToolStripSeparator15.Visible = False
        Me.TotalAtrasadosToolStripMenuItem.Enabled = False
        Me.TotalAtrasadosToolStripMenuItem.Name = "TotalAtrasadosToolStripMenuItem"
        Me.TotalAtrasadosToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.TotalAtrasadosToolStripMenuItem.Text = "Total Atrasados"
        Me.TotalAtrasadosToolStripMenuItem.Visible = False
        Me.MontoPorCobrarToolStripMenuItem.Enabled = False
        Me.MontoPorCobrarToolStripMenuItem.Name = "MontoPorCobrarToolStripMenuItem"
        Me.MontoPorCobrarToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.MontoPorCobrarToolStripMenuItem.Text = "Monto por Cobrar"
        Me.MontoPorCobrarToolStripMenuItem.Visible = False
        Me.InfoDeCobrosGeneralToolStripMenuItem.Enabled = False
        Me.InfoDeCobrosGeneralToolStripMenuItem.Name = "InfoDeCobrosGeneralToolStripMenuItem"
        Me.InfoDeCobrosGeneralToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InfoDeCobrosGeneralToolStripMenuItem.Text = "Info de Cobros General"
        Me.InfoDeCobrosGeneralToolStripMenuItem.Visible = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(266, 6)
        Me.ToolStripSeparator1.Visible = False
        Me.CuadrarCajeroToolStripMenuItem.Enabled = False
        Me.CuadrarCajeroToolStripMenuItem.Name = "CuadrarCajeroToolStripMenuItem"
        Me.CuadrarCajeroToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.CuadrarCajeroToolStripMenuItem.Text = "Cuadrar Cajero"
        Me.CuadrarCajeroToolStripMenuItem.Visible = False
        Me.InformeDeCobrosPotencialesToolStripMenuItem.Name = "InformeDeCobrosPotencialesToolStripMenuItem"
        Me.InformeDeCobrosPotencialesToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformeDeCobrosPotencialesToolStripMenuItem.Text = "Informe de Cobros Potenciales"
        Me.InformeDeCobrosOpcionesToolStripMenuItem.Name = "InformeDeCobrosOpcionesToolStripMenuItem"
        Me.InformeDeCobrosOpcionesToolStripMenuItem.Size = New System.Drawing.Size(269, 22)
        Me.InformeDeCobrosOpcionesToolStripMenuItem.Text = "Informe de Cobros Por Opciones"
        Me.Web.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisitarWebToolStripMenuItem, Me.EnviarPorEmailToolStripMenuItem, Me.ToolStripSeparator39, Me.CrearWebToolStripMenuItem, Me.BorrarWebToolStripMenuItem, Me.ToolStripSeparator36, Me.CargarSolicitudesToolStripMenuItem, Me.WebDemoToolStripMenuItem, Me.LocalizarClienteToolStripMenuItem, Me.CambiarWebToolStripMenuItem})
        Me.Web.Image = My.Resources.Resources.Network
        Me.Web.Name = "Web"
        Me.Web.Size = New System.Drawing.Size(43, 39)
        Me.Web.Text = "Web"
        Me.Web.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.VisitarWebToolStripMenuItem.Name = "VisitarWebToolStripMenuItem"
        Me.VisitarWebToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.VisitarWebToolStripMenuItem.Text = "Visitar Página de Internet"
        Me.EnviarPorEmailToolStripMenuItem.Name = "EnviarPorEmailToolStripMenuItem"
        Me.EnviarPorEmailToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.EnviarPorEmailToolStripMenuItem.Text = "Enviar Enlace por Email"
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(202, 6)
        Me.CrearWebToolStripMenuItem.Enabled = False
        Me.CrearWebToolStripMenuItem.Name = "CrearWebToolStripMenuItem"
        Me.CrearWebToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CrearWebToolStripMenuItem.Text = "Crear Página de Internet"
        Me.BorrarWebToolStripMenuItem.Enabled = False
        Me.BorrarWebToolStripMenuItem.Name = "BorrarWebToolStripMenuItem"
        Me.BorrarWebToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.BorrarWebToolStripMenuItem.Text = "Borrar Página de Internet"
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(202, 6)
        Me.CargarSolicitudesToolStripMenuItem.Enabled = False
        Me.CargarSolicitudesToolStripMenuItem.Name = "CargarSolicitudesToolStripMenuItem"
        Me.CargarSolicitudesToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CargarSolicitudesToolStripMenuItem.Text = "Cargar Solicitudes"
        Me.WebDemoToolStripMenuItem.Name = "WebDemoToolStripMenuItem"
        Me.WebDemoToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.WebDemoToolStripMenuItem.Text = "Página de Internet Demo"
        Me.LocalizarClienteToolStripMenuItem.Enabled = False
        Me.LocalizarClienteToolStripMenuItem.Name = "LocalizarClienteToolStripMenuItem"
        Me.LocalizarClienteToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.LocalizarClienteToolStripMenuItem.Text = "Localizar Cliente"
        Me.LocalizarClienteToolStripMenuItem.Visible = False
        Me.CambiarWebToolStripMenuItem.Name = "CambiarWebToolStripMenuItem"
        Me.CambiarWebToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CambiarWebToolStripMenuItem.Text = "Cambiar Web"
        Me.EstadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeCuentasToolStripMenuItem, Me.ToolStripSeparator45, Me.IngresosCobradosToolStripMenuItem, Me.IngresosCobrablesToolStripMenuItem, Me.ToolStripSeparator55, Me.CobrosDeOficinaToolStripMenuItem, Me.CobradosPorEmpleadoToolStripMenuItem, Me.PruebaReporteDePrestamosToolStripMenuItem, Me.ToolStripSeparator3, Me.PrestamosPorMesToolStripMenuItem, Me.PrestamosSaldadosToolStripMenuItem, Me.ToolStripSeparator4, Me.DesgloseDePréstamosToolStripMenuItem, Me.DesgloseDeCobrosToolStripMenuItem, Me.DesglosesExcelToolStripMenuItem, Me.DesgloseCambioDeMonedaToolStripMenuItem, Me.ToolStripSeparator86, Me.ContabilidadToolStripMenuItem, Me.ToolStripSeparator6, Me.DesgloseDeCostosYGastosToolStripMenuItem, Me.reportarDataCredito, Me.HistorialDeCréditoCortoToolStripMenuItem, Me.ToolStripSeparator77, Me.EstadoDeEmpleadosToolStripMenuItem, Me.GarantíasToolStripMenuItem, Me.ReportesFiscalesToolStripMenuItem, Me.IndicesToolStripMenuItem, Me.EstadisticasToolStripMenuItem})
        Me.EstadosToolStripMenuItem.Enabled = False
        Me.EstadosToolStripMenuItem.Image = My.Resources.Resources.GRAPH11
        Me.EstadosToolStripMenuItem.Name = "EstadosToolStripMenuItem"
        Me.EstadosToolStripMenuItem.Size = New System.Drawing.Size(65, 39)
        Me.EstadosToolStripMenuItem.Text = "Reportes"
        Me.EstadosToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DeCuentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator46, Me.GeneralToolStripMenuItem2, Me.SucursalToolStripMenuItem2, Me.CajeroToolStripMenuItem, Me.DesglosesToolStripMenuItem})
        Me.DeCuentasToolStripMenuItem.Name = "DeCuentasToolStripMenuItem"
        Me.DeCuentasToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.DeCuentasToolStripMenuItem.Text = "De Cuentas"
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(123, 6)
        Me.GeneralToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransaccionesToolStripMenuItem, Me.ToolStripSeparator47, Me.PorCuentasToolStripMenuItem, Me.CuentasToolStripMenuItem, Me.ToolStripSeparator9, Me.BalancesCorrietnesToolStripMenuItem, Me.BalancesEnToolStripMenuItem})
        Me.GeneralToolStripMenuItem2.Name = "GeneralToolStripMenuItem2"
        Me.GeneralToolStripMenuItem2.Size = New System.Drawing.Size(126, 22)
        Me.GeneralToolStripMenuItem2.Text = "General"
        Me.TransaccionesToolStripMenuItem.Name = "TransaccionesToolStripMenuItem"
        Me.TransaccionesToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.TransaccionesToolStripMenuItem.Text = "Transacciones"
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(178, 6)
        Me.PorCuentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SociosToolStripMenuItem, Me.AhorrosToolStripMenuItem, Me.CorrienteToolStripMenuItem, Me.CertificadoDeDepósitosToolStripMenuItem})
        Me.PorCuentasToolStripMenuItem.Name = "PorCuentasToolStripMenuItem"
        Me.PorCuentasToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.PorCuentasToolStripMenuItem.Text = "Por Cuentas"
        Me.SociosToolStripMenuItem.Name = "SociosToolStripMenuItem"
        Me.SociosToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SociosToolStripMenuItem.Text = "Socios"
        Me.AhorrosToolStripMenuItem.Name = "AhorrosToolStripMenuItem"
        Me.AhorrosToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.AhorrosToolStripMenuItem.Text = "Ahorros"
        Me.CorrienteToolStripMenuItem.Name = "CorrienteToolStripMenuItem"
        Me.CorrienteToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.CorrienteToolStripMenuItem.Text = "Corriente"
        Me.CertificadoDeDepósitosToolStripMenuItem.Name = "CertificadoDeDepósitosToolStripMenuItem"
        Me.CertificadoDeDepósitosToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.CertificadoDeDepósitosToolStripMenuItem.Text = "Certificado de Depósitos"
        Me.CuentasToolStripMenuItem.Name = "CuentasToolStripMenuItem"
        Me.CuentasToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.CuentasToolStripMenuItem.Text = "Cuentas"
        Me.CuentasToolStripMenuItem.Visible = False
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(178, 6)
        Me.BalancesCorrietnesToolStripMenuItem.Name = "BalancesCorrietnesToolStripMenuItem"
        Me.BalancesCorrietnesToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.BalancesCorrietnesToolStripMenuItem.Text = "Balances Corriemtes"
        Me.BalancesEnToolStripMenuItem.Name = "BalancesEnToolStripMenuItem"
        Me.BalancesEnToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.BalancesEnToolStripMenuItem.Text = "Balances En..."
        Me.SucursalToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransaccionesToolStripMenuItem1, Me.ToolStripSeparator48, Me.ToolStripMenuItem1, Me.CuentasToolStripMenuItem1, Me.ToolStripSeparator10, Me.BalancesCorrientesToolStripMenuItem, Me.BalancesEnToolStripMenuItem1})
        Me.SucursalToolStripMenuItem2.Name = "SucursalToolStripMenuItem2"
        Me.SucursalToolStripMenuItem2.Size = New System.Drawing.Size(126, 22)
        Me.SucursalToolStripMenuItem2.Text = "Sucursal"
        Me.TransaccionesToolStripMenuItem1.Name = "TransaccionesToolStripMenuItem1"
        Me.TransaccionesToolStripMenuItem1.Size = New System.Drawing.Size(177, 22)
        Me.TransaccionesToolStripMenuItem1.Text = "Transacciones"
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(174, 6)
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SucursalSocio, Me.SucursalAhorros, Me.SucursalCorriente, Me.SucursalCertificado})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(177, 22)
        Me.ToolStripMenuItem1.Text = "Por Cuentas"
        Me.SucursalSocio.Name = "SucursalSocio"
        Me.SucursalSocio.Size = New System.Drawing.Size(203, 22)
        Me.SucursalSocio.Text = "Socios"
        Me.SucursalAhorros.Name = "SucursalAhorros"
        Me.SucursalAhorros.Size = New System.Drawing.Size(203, 22)

    End Sub
End Class
