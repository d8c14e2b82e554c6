Partial Class DepositsControl
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de componentes requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de componentes.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DepositsControl))
        Me.PresTentImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TabDeposits = New System.Windows.Forms.TabPage()
        Me.lnkLast = New System.Windows.Forms.LinkLabel()
        Me.lnkFirst = New System.Windows.Forms.LinkLabel()
        Me.CuentasToolStrip = New System.Windows.Forms.ToolStrip()
        Me.CrearCuentaToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.busquedaComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.txtBuscadoToolStrip = New System.Windows.Forms.ToolStripTextBox()
        Me.buscarPrestamoToolStrip = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClieteCuotasToolStripB = New System.Windows.Forms.ToolStripButton()
        Me.EnAperturaToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.cuetnasButton = New System.Windows.Forms.ToolStripButton()
        Me.TodoConToolStripB = New System.Windows.Forms.ToolStripButton()
        Me.CongeladasToolStrip = New System.Windows.Forms.ToolStripButton()
        Me.SuspendidasToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CuentasCerradas = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripElegirPlazos = New System.Windows.Forms.ToolStripButton()
        Me.CuentasAnuladas = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.GruoposPrestamosToolStripBox = New System.Windows.Forms.ToolStripComboBox()
        Me.lnkPrevias = New System.Windows.Forms.LinkLabel()
        Me.lnkRecientes = New System.Windows.Forms.LinkLabel()
        Me.lblstatus = New System.Windows.Forms.Label()
        Me.transaccionesBox = New System.Windows.Forms.GroupBox()
        Me.ListTransacciones = New System.Windows.Forms.ListView()
        Me.listTransaccionID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listFecha = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listRetiro = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listDeposito = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listBalance = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listTipo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listRelacionado = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listNumero = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Devengado = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listIntIncurrido = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TransContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VerComprobanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirComprobanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnularTransacciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasBox = New System.Windows.Forms.GroupBox()
        Me.lnkRetiros = New System.Windows.Forms.LinkLabel()
        Me.lnkDepositos = New System.Windows.Forms.LinkLabel()
        Me.ListCuentas = New System.Windows.Forms.ListView()
        Me.listPrestamosCodigo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cuentaContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CertificaciónDeCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoDeCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnotacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarEstadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CongelarCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReactivarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CerrarCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuspenderCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnularCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MicroLibretaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrearNuevaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CrearContratoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrearContratoDeTitularToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContratoCertificadoFinancieroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgregarCopiaDeDocumentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerCopiasDeDocumentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TituladoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoTituladoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApoderadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CongelarCuentaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.TabLoanTech = New System.Windows.Forms.TabControl()
        Me.DepositoControlToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabDeposits.SuspendLayout()
        Me.CuentasToolStrip.SuspendLayout()
        Me.transaccionesBox.SuspendLayout()
        Me.TransContextMenu.SuspendLayout()
        Me.CuentasBox.SuspendLayout()
        Me.cuentaContextMenu.SuspendLayout()
        Me.TabLoanTech.SuspendLayout()
        Me.SuspendLayout()
        '
        'PresTentImageList
        '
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
        Me.PresTentImageList.Images.SetKeyName(31, "checkbook.gif")
        Me.PresTentImageList.Images.SetKeyName(32, "apps.ico")
        Me.PresTentImageList.Images.SetKeyName(33, "CLASSLIB.ICO")
        Me.PresTentImageList.Images.SetKeyName(34, "NOTE14.ICO")
        Me.PresTentImageList.Images.SetKeyName(35, "21_19.ico")
        '
        'TabDeposits
        '
        Me.TabDeposits.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabDeposits.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabDeposits.Controls.Add(Me.lnkLast)
        Me.TabDeposits.Controls.Add(Me.lnkFirst)
        Me.TabDeposits.Controls.Add(Me.CuentasToolStrip)
        Me.TabDeposits.Controls.Add(Me.lnkPrevias)
        Me.TabDeposits.Controls.Add(Me.lnkRecientes)
        Me.TabDeposits.Controls.Add(Me.lblstatus)
        Me.TabDeposits.Controls.Add(Me.transaccionesBox)
        Me.TabDeposits.Controls.Add(Me.CuentasBox)
        Me.TabDeposits.Controls.Add(Me.ProgressBar)
        Me.TabDeposits.Location = New System.Drawing.Point(4, 4)
        Me.TabDeposits.Name = "TabDeposits"
        Me.TabDeposits.Size = New System.Drawing.Size(1087, 564)
        Me.TabDeposits.TabIndex = 2
        Me.TabDeposits.Text = "Cuentas"
        '
        'lnkLast
        '
        Me.lnkLast.AutoSize = True
        Me.lnkLast.Enabled = False
        Me.lnkLast.Location = New System.Drawing.Point(1039, 538)
        Me.lnkLast.Name = "lnkLast"
        Me.lnkLast.Size = New System.Drawing.Size(19, 13)
        Me.lnkLast.TabIndex = 15
        Me.lnkLast.TabStop = True
        Me.lnkLast.Text = ">>"
        Me.DepositoControlToolTip.SetToolTip(Me.lnkLast, "Los Depósitos Más Recientes")
        '
        'lnkFirst
        '
        Me.lnkFirst.AutoSize = True
        Me.lnkFirst.Enabled = False
        Me.lnkFirst.Location = New System.Drawing.Point(843, 539)
        Me.lnkFirst.Name = "lnkFirst"
        Me.lnkFirst.Size = New System.Drawing.Size(19, 13)
        Me.lnkFirst.TabIndex = 14
        Me.lnkFirst.TabStop = True
        Me.lnkFirst.Text = "<<"
        Me.DepositoControlToolTip.SetToolTip(Me.lnkFirst, "Depósitos en la apertura de la cuenta.")
        '
        'CuentasToolStrip
        '
        Me.CuentasToolStrip.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CuentasToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.CuentasToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CuentasToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrearCuentaToolButton, Me.ToolStripSeparator4, Me.ToolStripLabel2, Me.busquedaComboBox, Me.txtBuscadoToolStrip, Me.buscarPrestamoToolStrip, Me.ToolStripSeparator26, Me.ClieteCuotasToolStripB, Me.EnAperturaToolStripButton1, Me.cuetnasButton, Me.TodoConToolStripB, Me.CongeladasToolStrip, Me.SuspendidasToolStripButton, Me.CuentasCerradas, Me.ToolStripElegirPlazos, Me.CuentasAnuladas, Me.ToolStripSeparator27, Me.GruoposPrestamosToolStripBox})
        Me.CuentasToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.CuentasToolStrip.Name = "CuentasToolStrip"
        Me.CuentasToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.CuentasToolStrip.Size = New System.Drawing.Size(708, 25)
        Me.CuentasToolStrip.TabIndex = 4
        '
        'CrearCuentaToolButton
        '
        Me.CrearCuentaToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CrearCuentaToolButton.Enabled = False
        Me.CrearCuentaToolButton.Image = CType(resources.GetObject("CrearCuentaToolButton.Image"), System.Drawing.Image)
        Me.CrearCuentaToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CrearCuentaToolButton.Name = "CrearCuentaToolButton"
        Me.CrearCuentaToolButton.Size = New System.Drawing.Size(23, 22)
        Me.CrearCuentaToolButton.Text = "Crear nueva cuenta."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(42, 22)
        Me.ToolStripLabel2.Text = "Buscar"
        '
        'busquedaComboBox
        '
        Me.busquedaComboBox.Items.AddRange(New Object() {"Número de Cédula", "Cuenta(Préstamo, Código)"})
        Me.busquedaComboBox.Name = "busquedaComboBox"
        Me.busquedaComboBox.Size = New System.Drawing.Size(140, 25)
        '
        'txtBuscadoToolStrip
        '
        Me.txtBuscadoToolStrip.AutoToolTip = True
        Me.txtBuscadoToolStrip.MaxLength = 32
        Me.txtBuscadoToolStrip.Name = "txtBuscadoToolStrip"
        Me.txtBuscadoToolStrip.Size = New System.Drawing.Size(140, 25)
        Me.txtBuscadoToolStrip.ToolTipText = "Entre el parámetro para ser buscado"
        '
        'buscarPrestamoToolStrip
        '
        Me.buscarPrestamoToolStrip.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buscarPrestamoToolStrip.Image = CType(resources.GetObject("buscarPrestamoToolStrip.Image"), System.Drawing.Image)
        Me.buscarPrestamoToolStrip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buscarPrestamoToolStrip.Name = "buscarPrestamoToolStrip"
        Me.buscarPrestamoToolStrip.Size = New System.Drawing.Size(23, 22)
        Me.buscarPrestamoToolStrip.Text = "Buscar Cuenta"
        Me.buscarPrestamoToolStrip.ToolTipText = "Buscar Préstamo"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'ClieteCuotasToolStripB
        '
        Me.ClieteCuotasToolStripB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClieteCuotasToolStripB.Image = CType(resources.GetObject("ClieteCuotasToolStripB.Image"), System.Drawing.Image)
        Me.ClieteCuotasToolStripB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClieteCuotasToolStripB.Name = "ClieteCuotasToolStripB"
        Me.ClieteCuotasToolStripB.Size = New System.Drawing.Size(23, 22)
        Me.ClieteCuotasToolStripB.ToolTipText = "Titulado"
        '
        'EnAperturaToolStripButton1
        '
        Me.EnAperturaToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EnAperturaToolStripButton1.Enabled = False
        Me.EnAperturaToolStripButton1.Image = My.Resources.Resources.DISTLSTL
        Me.EnAperturaToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EnAperturaToolStripButton1.Name = "EnAperturaToolStripButton1"
        Me.EnAperturaToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.EnAperturaToolStripButton1.Text = "Cuentas En Apertura"
        '
        'cuetnasButton
        '
        Me.cuetnasButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cuetnasButton.Enabled = False
        Me.cuetnasButton.Image = My.Resources.Resources.NOTE14
        Me.cuetnasButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cuetnasButton.Name = "cuetnasButton"
        Me.cuetnasButton.Size = New System.Drawing.Size(23, 22)
        Me.cuetnasButton.ToolTipText = "Cuentas Activas"
        '
        'TodoConToolStripB
        '
        Me.TodoConToolStripB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TodoConToolStripB.Enabled = False
        Me.TodoConToolStripB.Image = CType(resources.GetObject("TodoConToolStripB.Image"), System.Drawing.Image)
        Me.TodoConToolStripB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TodoConToolStripB.Name = "TodoConToolStripB"
        Me.TodoConToolStripB.Size = New System.Drawing.Size(23, 22)
        Me.TodoConToolStripB.Text = "Cargar Todas las cuentas"
        Me.TodoConToolStripB.ToolTipText = "Cargar Todas las cuentas"
        '
        'CongeladasToolStrip
        '
        Me.CongeladasToolStrip.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CongeladasToolStrip.Enabled = False
        Me.CongeladasToolStrip.Image = My.Resources.Resources._327
        Me.CongeladasToolStrip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CongeladasToolStrip.Name = "CongeladasToolStrip"
        Me.CongeladasToolStrip.Size = New System.Drawing.Size(23, 22)
        Me.CongeladasToolStrip.Text = "Cuentas Congeladas"
        '
        'SuspendidasToolStripButton
        '
        Me.SuspendidasToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SuspendidasToolStripButton.Enabled = False
        Me.SuspendidasToolStripButton.Image = My.Resources.Resources.DRAG2PG
        Me.SuspendidasToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SuspendidasToolStripButton.Name = "SuspendidasToolStripButton"
        Me.SuspendidasToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SuspendidasToolStripButton.Text = "Cuentas Suspendidas"
        '
        'CuentasCerradas
        '
        Me.CuentasCerradas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CuentasCerradas.Enabled = False
        Me.CuentasCerradas.Image = My.Resources.Resources.BOOKS04
        Me.CuentasCerradas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CuentasCerradas.Name = "CuentasCerradas"
        Me.CuentasCerradas.Size = New System.Drawing.Size(23, 22)
        Me.CuentasCerradas.Text = "Cuentas Cerradas"
        '
        'ToolStripElegirPlazos
        '
        Me.ToolStripElegirPlazos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripElegirPlazos.Enabled = False
        Me.ToolStripElegirPlazos.Image = My.Resources.Resources.globe_calendar
        Me.ToolStripElegirPlazos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripElegirPlazos.Name = "ToolStripElegirPlazos"
        Me.ToolStripElegirPlazos.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripElegirPlazos.Text = "Elegir Plazos"
        '
        'CuentasAnuladas
        '
        Me.CuentasAnuladas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CuentasAnuladas.Enabled = False
        Me.CuentasAnuladas.Image = CType(resources.GetObject("CuentasAnuladas.Image"), System.Drawing.Image)
        Me.CuentasAnuladas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CuentasAnuladas.Name = "CuentasAnuladas"
        Me.CuentasAnuladas.Size = New System.Drawing.Size(23, 22)
        Me.CuentasAnuladas.Text = "Cuentas Anuladas"
        Me.CuentasAnuladas.ToolTipText = "Cuentas Anuladas"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 25)
        '
        'GruoposPrestamosToolStripBox
        '
        Me.GruoposPrestamosToolStripBox.Name = "GruoposPrestamosToolStripBox"
        Me.GruoposPrestamosToolStripBox.Size = New System.Drawing.Size(75, 25)
        Me.GruoposPrestamosToolStripBox.ToolTipText = "Elegir préstamos correspondientes a un grupo"
        Me.GruoposPrestamosToolStripBox.Visible = False
        '
        'lnkPrevias
        '
        Me.lnkPrevias.AutoSize = True
        Me.lnkPrevias.Enabled = False
        Me.lnkPrevias.Location = New System.Drawing.Point(882, 538)
        Me.lnkPrevias.Name = "lnkPrevias"
        Me.lnkPrevias.Size = New System.Drawing.Size(51, 13)
        Me.lnkPrevias.TabIndex = 13
        Me.lnkPrevias.TabStop = True
        Me.lnkPrevias.Text = "< Previas"
        Me.DepositoControlToolTip.SetToolTip(Me.lnkPrevias, "Depósitos Previos")
        '
        'lnkRecientes
        '
        Me.lnkRecientes.AutoSize = True
        Me.lnkRecientes.Enabled = False
        Me.lnkRecientes.Location = New System.Drawing.Point(955, 538)
        Me.lnkRecientes.Name = "lnkRecientes"
        Me.lnkRecientes.Size = New System.Drawing.Size(64, 13)
        Me.lnkRecientes.TabIndex = 12
        Me.lnkRecientes.TabStop = True
        Me.lnkRecientes.Text = "Recientes >"
        Me.DepositoControlToolTip.SetToolTip(Me.lnkRecientes, "Recientes")
        '
        'lblstatus
        '
        Me.lblstatus.AutoSize = True
        Me.lblstatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblstatus.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstatus.Location = New System.Drawing.Point(16, 560)
        Me.lblstatus.Name = "lblstatus"
        Me.lblstatus.Size = New System.Drawing.Size(2, 15)
        Me.lblstatus.TabIndex = 11
        '
        'transaccionesBox
        '
        Me.transaccionesBox.Controls.Add(Me.ListTransacciones)
        Me.transaccionesBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.transaccionesBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.transaccionesBox.Location = New System.Drawing.Point(10, 230)
        Me.transaccionesBox.Name = "transaccionesBox"
        Me.transaccionesBox.Size = New System.Drawing.Size(1061, 305)
        Me.transaccionesBox.TabIndex = 2
        Me.transaccionesBox.TabStop = False
        Me.transaccionesBox.Text = "Transacciones"
        '
        'ListTransacciones
        '
        Me.ListTransacciones.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListTransacciones.BackColor = System.Drawing.Color.White
        Me.ListTransacciones.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.listTransaccionID, Me.listFecha, Me.listRetiro, Me.listDeposito, Me.listBalance, Me.listTipo, Me.listRelacionado, Me.listNumero, Me.Devengado, Me.listIntIncurrido})
        Me.ListTransacciones.ContextMenuStrip = Me.TransContextMenu
        Me.ListTransacciones.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListTransacciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListTransacciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListTransacciones.FullRowSelect = True
        Me.ListTransacciones.GridLines = True
        Me.ListTransacciones.HideSelection = False
        Me.ListTransacciones.HotTracking = True
        Me.ListTransacciones.HoverSelection = True
        Me.ListTransacciones.LabelWrap = False
        Me.ListTransacciones.Location = New System.Drawing.Point(3, 17)
        Me.ListTransacciones.Name = "ListTransacciones"
        Me.ListTransacciones.Size = New System.Drawing.Size(1055, 285)
        Me.ListTransacciones.TabIndex = 0
        Me.ListTransacciones.UseCompatibleStateImageBehavior = False
        Me.ListTransacciones.View = System.Windows.Forms.View.Details
        Me.ListTransacciones.VirtualListSize = 52
        '
        'listTransaccionID
        '
        Me.listTransaccionID.Text = "   Transacción"
        Me.listTransaccionID.Width = 90
        '
        'listFecha
        '
        Me.listFecha.Text = "Fecha"
        Me.listFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.listFecha.Width = 80
        '
        'listRetiro
        '
        Me.listRetiro.Text = "Retiros           "
        Me.listRetiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.listRetiro.Width = 110
        '
        'listDeposito
        '
        Me.listDeposito.Text = "Depósitos        "
        Me.listDeposito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.listDeposito.Width = 110
        '
        'listBalance
        '
        Me.listBalance.Text = "Balance          "
        Me.listBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.listBalance.Width = 115
        '
        'listTipo
        '
        Me.listTipo.Text = "          Método"
        Me.listTipo.Width = 105
        '
        'listRelacionado
        '
        Me.listRelacionado.Text = "Concepto"
        Me.listRelacionado.Width = 125
        '
        'listNumero
        '
        Me.listNumero.Text = "Número"
        Me.listNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Devengado
        '
        Me.Devengado.Text = "Devengado"
        Me.Devengado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Devengado.Width = 75
        '
        'listIntIncurrido
        '
        Me.listIntIncurrido.Text = "Incurrido"
        Me.listIntIncurrido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.listIntIncurrido.Width = 75
        '
        'TransContextMenu
        '
        Me.TransContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerComprobanteToolStripMenuItem, Me.ImprimirComprobanteToolStripMenuItem, Me.AnularTransacciónToolStripMenuItem})
        Me.TransContextMenu.Name = "TransContextMenu"
        Me.TransContextMenu.Size = New System.Drawing.Size(198, 70)
        '
        'VerComprobanteToolStripMenuItem
        '
        Me.VerComprobanteToolStripMenuItem.Name = "VerComprobanteToolStripMenuItem"
        Me.VerComprobanteToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.VerComprobanteToolStripMenuItem.Text = "Ver Comprobante"
        '
        'ImprimirComprobanteToolStripMenuItem
        '
        Me.ImprimirComprobanteToolStripMenuItem.Name = "ImprimirComprobanteToolStripMenuItem"
        Me.ImprimirComprobanteToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ImprimirComprobanteToolStripMenuItem.Text = "Imprimir Comprobante"
        '
        'AnularTransacciónToolStripMenuItem
        '
        Me.AnularTransacciónToolStripMenuItem.Name = "AnularTransacciónToolStripMenuItem"
        Me.AnularTransacciónToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.AnularTransacciónToolStripMenuItem.Text = "Anular Transacción"
        '
        'CuentasBox
        '
        Me.CuentasBox.Controls.Add(Me.lnkRetiros)
        Me.CuentasBox.Controls.Add(Me.lnkDepositos)
        Me.CuentasBox.Controls.Add(Me.ListCuentas)
        Me.CuentasBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CuentasBox.Location = New System.Drawing.Point(10, 33)
        Me.CuentasBox.Name = "CuentasBox"
        Me.CuentasBox.Size = New System.Drawing.Size(824, 191)
        Me.CuentasBox.TabIndex = 1
        Me.CuentasBox.TabStop = False
        Me.CuentasBox.Text = "Cuentas"
        '
        'lnkRetiros
        '
        Me.lnkRetiros.AutoSize = True
        Me.lnkRetiros.Enabled = False
        Me.lnkRetiros.Location = New System.Drawing.Point(104, 63)
        Me.lnkRetiros.Name = "lnkRetiros"
        Me.lnkRetiros.Size = New System.Drawing.Size(15, 13)
        Me.lnkRetiros.TabIndex = 15
        Me.lnkRetiros.TabStop = True
        Me.lnkRetiros.Text = "R"
        Me.DepositoControlToolTip.SetToolTip(Me.lnkRetiros, "Retiro")
        Me.lnkRetiros.Visible = False
        '
        'lnkDepositos
        '
        Me.lnkDepositos.AutoSize = True
        Me.lnkDepositos.Enabled = False
        Me.lnkDepositos.Location = New System.Drawing.Point(16, 63)
        Me.lnkDepositos.Name = "lnkDepositos"
        Me.lnkDepositos.Size = New System.Drawing.Size(15, 13)
        Me.lnkDepositos.TabIndex = 14
        Me.lnkDepositos.TabStop = True
        Me.lnkDepositos.Text = "D"
        Me.DepositoControlToolTip.SetToolTip(Me.lnkDepositos, "Depósito")
        Me.lnkDepositos.Visible = False
        '
        'ListCuentas
        '
        Me.ListCuentas.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListCuentas.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.ListCuentas.AutoArrange = False
        Me.ListCuentas.BackColor = System.Drawing.Color.White
        Me.ListCuentas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.listPrestamosCodigo})
        Me.ListCuentas.ContextMenuStrip = Me.cuentaContextMenu
        Me.ListCuentas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListCuentas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCuentas.HideSelection = False
        Me.ListCuentas.HotTracking = True
        Me.ListCuentas.HoverSelection = True
        Me.ListCuentas.LabelWrap = False
        Me.ListCuentas.LargeImageList = Me.PresTentImageList
        Me.ListCuentas.Location = New System.Drawing.Point(3, 16)
        Me.ListCuentas.Name = "ListCuentas"
        Me.ListCuentas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListCuentas.RightToLeftLayout = True
        Me.ListCuentas.ShowGroups = False
        Me.ListCuentas.ShowItemToolTips = True
        Me.ListCuentas.Size = New System.Drawing.Size(818, 172)
        Me.ListCuentas.SmallImageList = Me.PresTentImageList
        Me.ListCuentas.StateImageList = Me.PresTentImageList
        Me.ListCuentas.TabIndex = 0
        Me.ListCuentas.UseCompatibleStateImageBehavior = False
        Me.ListCuentas.View = System.Windows.Forms.View.SmallIcon
        '
        'listPrestamosCodigo
        '
        Me.listPrestamosCodigo.Text = "Contratos"
        Me.listPrestamosCodigo.Width = 100
        '
        'cuentaContextMenu
        '
        Me.cuentaContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CertificaciónDeCuentaToolStripMenuItem, Me.EstadoDeCuentaToolStripMenuItem, Me.ToolStripSeparator2, Me.AnotacionesToolStripMenuItem, Me.EditarToolStripMenuItem, Me.CambiarEstadoToolStripMenuItem, Me.ToolStripSeparator1, Me.MicroLibretaToolStripMenuItem, Me.ToolStripSeparator5, Me.CrearContratoToolStripMenuItem, Me.DocumentosToolStripMenuItem, Me.ToolStripSeparator3, Me.TituladoToolStripMenuItem, Me.CoTituladoToolStripMenuItem, Me.ApoderadoToolStripMenuItem, Me.ToolStripSeparator6, Me.CongelarCuentaToolStripMenuItem1})
        Me.cuentaContextMenu.Name = "cuentaContextMenu"
        Me.cuentaContextMenu.Size = New System.Drawing.Size(219, 298)
        '
        'CertificaciónDeCuentaToolStripMenuItem
        '
        Me.CertificaciónDeCuentaToolStripMenuItem.Name = "CertificaciónDeCuentaToolStripMenuItem"
        Me.CertificaciónDeCuentaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CertificaciónDeCuentaToolStripMenuItem.Text = "Certificación de Cuenta"
        '
        'EstadoDeCuentaToolStripMenuItem
        '
        Me.EstadoDeCuentaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LocalToolStripMenuItem, Me.PorEmailToolStripMenuItem})
        Me.EstadoDeCuentaToolStripMenuItem.Name = "EstadoDeCuentaToolStripMenuItem"
        Me.EstadoDeCuentaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.EstadoDeCuentaToolStripMenuItem.Text = "Estado de Cuenta"
        '
        'LocalToolStripMenuItem
        '
        Me.LocalToolStripMenuItem.Name = "LocalToolStripMenuItem"
        Me.LocalToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.LocalToolStripMenuItem.Text = "En Sistema"
        '
        'PorEmailToolStripMenuItem
        '
        Me.PorEmailToolStripMenuItem.Name = "PorEmailToolStripMenuItem"
        Me.PorEmailToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.PorEmailToolStripMenuItem.Text = "Por Email"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(215, 6)
        '
        'AnotacionesToolStripMenuItem
        '
        Me.AnotacionesToolStripMenuItem.Name = "AnotacionesToolStripMenuItem"
        Me.AnotacionesToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.AnotacionesToolStripMenuItem.Text = "Anotaciones"
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.EditarToolStripMenuItem.Text = "Editar"
        '
        'CambiarEstadoToolStripMenuItem
        '
        Me.CambiarEstadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CongelarCuentaToolStripMenuItem, Me.ReactivarToolStripMenuItem, Me.ToolStripSeparator7, Me.CerrarCuentaToolStripMenuItem, Me.SuspenderCuentaToolStripMenuItem, Me.AnularCuentaToolStripMenuItem, Me.ToolStripSeparator8})
        Me.CambiarEstadoToolStripMenuItem.Name = "CambiarEstadoToolStripMenuItem"
        Me.CambiarEstadoToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CambiarEstadoToolStripMenuItem.Text = "Cambiar Estado"
        '
        'CongelarCuentaToolStripMenuItem
        '
        Me.CongelarCuentaToolStripMenuItem.Name = "CongelarCuentaToolStripMenuItem"
        Me.CongelarCuentaToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CongelarCuentaToolStripMenuItem.Text = "Congelar Cuenta"
        '
        'ReactivarToolStripMenuItem
        '
        Me.ReactivarToolStripMenuItem.Name = "ReactivarToolStripMenuItem"
        Me.ReactivarToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ReactivarToolStripMenuItem.Text = "Reactivar"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(167, 6)
        '
        'CerrarCuentaToolStripMenuItem
        '
        Me.CerrarCuentaToolStripMenuItem.Name = "CerrarCuentaToolStripMenuItem"
        Me.CerrarCuentaToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CerrarCuentaToolStripMenuItem.Text = "Cerrar Cuenta"
        '
        'SuspenderCuentaToolStripMenuItem
        '
        Me.SuspenderCuentaToolStripMenuItem.Name = "SuspenderCuentaToolStripMenuItem"
        Me.SuspenderCuentaToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SuspenderCuentaToolStripMenuItem.Text = "Suspender Cuenta"
        '
        'AnularCuentaToolStripMenuItem
        '
        Me.AnularCuentaToolStripMenuItem.Name = "AnularCuentaToolStripMenuItem"
        Me.AnularCuentaToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AnularCuentaToolStripMenuItem.Text = "Anular Cuenta"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(167, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(215, 6)
        '
        'MicroLibretaToolStripMenuItem
        '
        Me.MicroLibretaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualizarToolStripMenuItem, Me.CrearNuevaToolStripMenuItem})
        Me.MicroLibretaToolStripMenuItem.Name = "MicroLibretaToolStripMenuItem"
        Me.MicroLibretaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.MicroLibretaToolStripMenuItem.Text = "Micro Libreta"
        '
        'ActualizarToolStripMenuItem
        '
        Me.ActualizarToolStripMenuItem.Name = "ActualizarToolStripMenuItem"
        Me.ActualizarToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ActualizarToolStripMenuItem.Text = "Actualizar Libreta"
        '
        'CrearNuevaToolStripMenuItem
        '
        Me.CrearNuevaToolStripMenuItem.Name = "CrearNuevaToolStripMenuItem"
        Me.CrearNuevaToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.CrearNuevaToolStripMenuItem.Text = "Nueva Libreta"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(215, 6)
        '
        'CrearContratoToolStripMenuItem
        '
        Me.CrearContratoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrearContratoDeTitularToolStripMenuItem, Me.ContratoCertificadoFinancieroToolStripMenuItem})
        Me.CrearContratoToolStripMenuItem.Name = "CrearContratoToolStripMenuItem"
        Me.CrearContratoToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CrearContratoToolStripMenuItem.Text = "Crear Contrato"
        '
        'CrearContratoDeTitularToolStripMenuItem
        '
        Me.CrearContratoDeTitularToolStripMenuItem.Name = "CrearContratoDeTitularToolStripMenuItem"
        Me.CrearContratoDeTitularToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.CrearContratoDeTitularToolStripMenuItem.Text = "Crear Contrato de Titular"
        '
        'ContratoCertificadoFinancieroToolStripMenuItem
        '
        Me.ContratoCertificadoFinancieroToolStripMenuItem.Name = "ContratoCertificadoFinancieroToolStripMenuItem"
        Me.ContratoCertificadoFinancieroToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.ContratoCertificadoFinancieroToolStripMenuItem.Text = "Contrato Certificado Financiero"
        '
        'DocumentosToolStripMenuItem
        '
        Me.DocumentosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarCopiaDeDocumentoToolStripMenuItem, Me.VerCopiasDeDocumentosToolStripMenuItem})
        Me.DocumentosToolStripMenuItem.Name = "DocumentosToolStripMenuItem"
        Me.DocumentosToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DocumentosToolStripMenuItem.Text = "Documentos"
        '
        'AgregarCopiaDeDocumentoToolStripMenuItem
        '
        Me.AgregarCopiaDeDocumentoToolStripMenuItem.Name = "AgregarCopiaDeDocumentoToolStripMenuItem"
        Me.AgregarCopiaDeDocumentoToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.AgregarCopiaDeDocumentoToolStripMenuItem.Text = "Agregar Copia de Documento"
        '
        'VerCopiasDeDocumentosToolStripMenuItem
        '
        Me.VerCopiasDeDocumentosToolStripMenuItem.Name = "VerCopiasDeDocumentosToolStripMenuItem"
        Me.VerCopiasDeDocumentosToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.VerCopiasDeDocumentosToolStripMenuItem.Text = "Ver Copias De Documentos"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(215, 6)
        '
        'TituladoToolStripMenuItem
        '
        Me.TituladoToolStripMenuItem.Name = "TituladoToolStripMenuItem"
        Me.TituladoToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.TituladoToolStripMenuItem.Text = "Titulado"
        '
        'CoTituladoToolStripMenuItem
        '
        Me.CoTituladoToolStripMenuItem.Name = "CoTituladoToolStripMenuItem"
        Me.CoTituladoToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CoTituladoToolStripMenuItem.Text = "Co-Titulado"
        Me.CoTituladoToolStripMenuItem.Visible = False
        '
        'ApoderadoToolStripMenuItem
        '
        Me.ApoderadoToolStripMenuItem.Name = "ApoderadoToolStripMenuItem"
        Me.ApoderadoToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ApoderadoToolStripMenuItem.Text = "Apoderado"
        Me.ApoderadoToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(215, 6)
        '
        'CongelarCuentaToolStripMenuItem1
        '
        Me.CongelarCuentaToolStripMenuItem1.Name = "CongelarCuentaToolStripMenuItem1"
        Me.CongelarCuentaToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.CongelarCuentaToolStripMenuItem1.Text = "Congelar Monto En Cuenta"
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(483, -40)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(244, 10)
        Me.ProgressBar.TabIndex = 10
        Me.ProgressBar.Visible = False
        '
        'TabLoanTech
        '
        Me.TabLoanTech.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabLoanTech.Controls.Add(Me.TabDeposits)
        Me.TabLoanTech.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabLoanTech.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabLoanTech.HotTrack = True
        Me.TabLoanTech.Location = New System.Drawing.Point(0, 0)
        Me.TabLoanTech.Name = "TabLoanTech"
        Me.TabLoanTech.SelectedIndex = 0
        Me.TabLoanTech.Size = New System.Drawing.Size(1095, 590)
        Me.TabLoanTech.TabIndex = 1
        '
        'DepositsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Controls.Add(Me.TabLoanTech)
        Me.Name = "DepositsControl"
        Me.Size = New System.Drawing.Size(1095, 590)
        Me.TabDeposits.ResumeLayout(False)
        Me.TabDeposits.PerformLayout()
        Me.CuentasToolStrip.ResumeLayout(False)
        Me.CuentasToolStrip.PerformLayout()
        Me.transaccionesBox.ResumeLayout(False)
        Me.TransContextMenu.ResumeLayout(False)
        Me.CuentasBox.ResumeLayout(False)
        Me.CuentasBox.PerformLayout()
        Me.cuentaContextMenu.ResumeLayout(False)
        Me.TabLoanTech.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
