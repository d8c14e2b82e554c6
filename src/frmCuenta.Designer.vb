<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCuenta
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCuenta))
        Me.ClienteBox = New System.Windows.Forms.GroupBox()
        Me.lnkApoderado = New System.Windows.Forms.LinkLabel()
        Me.lnkCoTitulado = New System.Windows.Forms.LinkLabel()
        Me.tituladoList = New System.Windows.Forms.ListView()
        Me.tituladoNombre = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tituladoID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tituladoRango = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TituladoContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RetirarDeLaCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TituladoPrincipalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CoTituladoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApoderadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.clienteImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lnkTitualdo = New System.Windows.Forms.LinkLabel()
        Me.lnkFecha = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbxTipoDeCuenta = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxFrecuencia = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxMoneda = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTasa = New System.Windows.Forms.TextBox()
        Me.lnkCuenta = New System.Windows.Forms.LinkLabel()
        Me.CuentaBox = New System.Windows.Forms.GroupBox()
        Me.lnkCuentaAsociada = New System.Windows.Forms.LinkLabel()
        Me.cmdCrearCuenta = New System.Windows.Forms.Button()
        Me.chkCapitalizado = New System.Windows.Forms.CheckBox()
        Me.cbxPlazo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxFormaDeRetiro = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ClienteBox.SuspendLayout()
        Me.TituladoContextMenu.SuspendLayout()
        Me.CuentaBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'ClienteBox
        '
        Me.ClienteBox.Controls.Add(Me.lnkApoderado)
        Me.ClienteBox.Controls.Add(Me.lnkCoTitulado)
        Me.ClienteBox.Controls.Add(Me.tituladoList)
        Me.ClienteBox.Controls.Add(Me.lnkTitualdo)
        Me.ClienteBox.Controls.Add(Me.lnkFecha)
        Me.ClienteBox.Location = New System.Drawing.Point(12, 7)
        Me.ClienteBox.Name = "ClienteBox"
        Me.ClienteBox.Size = New System.Drawing.Size(529, 80)
        Me.ClienteBox.TabIndex = 0
        Me.ClienteBox.TabStop = False
        '
        'lnkApoderado
        '
        Me.lnkApoderado.AutoSize = True
        Me.lnkApoderado.Location = New System.Drawing.Point(158, 0)
        Me.lnkApoderado.Name = "lnkApoderado"
        Me.lnkApoderado.Size = New System.Drawing.Size(59, 13)
        Me.lnkApoderado.TabIndex = 4
        Me.lnkApoderado.TabStop = True
        Me.lnkApoderado.Text = "Apoderado"
        '
        'lnkCoTitulado
        '
        Me.lnkCoTitulado.AutoSize = True
        Me.lnkCoTitulado.Location = New System.Drawing.Point(73, 0)
        Me.lnkCoTitulado.Name = "lnkCoTitulado"
        Me.lnkCoTitulado.Size = New System.Drawing.Size(61, 13)
        Me.lnkCoTitulado.TabIndex = 3
        Me.lnkCoTitulado.TabStop = True
        Me.lnkCoTitulado.Text = "Co-Titulado"
        '
        'tituladoList
        '
        Me.tituladoList.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.tituladoList.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.tituladoList.AllowDrop = True
        Me.tituladoList.AutoArrange = False
        Me.tituladoList.BackColor = System.Drawing.Color.White
        Me.tituladoList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.tituladoNombre, Me.tituladoID, Me.tituladoRango})
        Me.tituladoList.ContextMenuStrip = Me.TituladoContextMenu
        Me.tituladoList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tituladoList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tituladoList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.tituladoList.HotTracking = True
        Me.tituladoList.HoverSelection = True
        Me.tituladoList.LabelWrap = False
        Me.tituladoList.Location = New System.Drawing.Point(3, 16)
        Me.tituladoList.MultiSelect = False
        Me.tituladoList.Name = "tituladoList"
        Me.tituladoList.ShowItemToolTips = True
        Me.tituladoList.Size = New System.Drawing.Size(523, 61)
        Me.tituladoList.SmallImageList = Me.clienteImageList
        Me.tituladoList.StateImageList = Me.clienteImageList
        Me.tituladoList.TabIndex = 2
        Me.tituladoList.UseCompatibleStateImageBehavior = False
        Me.tituladoList.View = System.Windows.Forms.View.SmallIcon
        Me.tituladoList.VirtualListSize = 400
        '
        'tituladoNombre
        '
        Me.tituladoNombre.Text = "Nombre"
        Me.tituladoNombre.Width = 300
        '
        'tituladoID
        '
        Me.tituladoID.Text = ""
        Me.tituladoID.Width = 0
        '
        'tituladoRango
        '
        Me.tituladoRango.Text = ""
        Me.tituladoRango.Width = 0
        '
        'TituladoContextMenu
        '
        Me.TituladoContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RetirarDeLaCuentaToolStripMenuItem, Me.ToolStripSeparator1, Me.TituladoPrincipalToolStripMenuItem, Me.ToolStripSeparator2, Me.CoTituladoToolStripMenuItem, Me.ApoderadoToolStripMenuItem})
        Me.TituladoContextMenu.Name = "TituladoContextMenu"
        Me.TituladoContextMenu.Size = New System.Drawing.Size(178, 104)
        '
        'RetirarDeLaCuentaToolStripMenuItem
        '
        Me.RetirarDeLaCuentaToolStripMenuItem.Name = "RetirarDeLaCuentaToolStripMenuItem"
        Me.RetirarDeLaCuentaToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.RetirarDeLaCuentaToolStripMenuItem.Text = "Retirar de la Cuenta"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(174, 6)
        '
        'TituladoPrincipalToolStripMenuItem
        '
        Me.TituladoPrincipalToolStripMenuItem.Name = "TituladoPrincipalToolStripMenuItem"
        Me.TituladoPrincipalToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.TituladoPrincipalToolStripMenuItem.Text = "Titulado Principal"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(174, 6)
        '
        'CoTituladoToolStripMenuItem
        '
        Me.CoTituladoToolStripMenuItem.Name = "CoTituladoToolStripMenuItem"
        Me.CoTituladoToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.CoTituladoToolStripMenuItem.Text = "Co-Titulado"
        '
        'ApoderadoToolStripMenuItem
        '
        Me.ApoderadoToolStripMenuItem.Name = "ApoderadoToolStripMenuItem"
        Me.ApoderadoToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ApoderadoToolStripMenuItem.Text = "Apoderado"
        '
        'clienteImageList
        '
        Me.clienteImageList.ImageStream = CType(resources.GetObject("clienteImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.clienteImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.clienteImageList.Images.SetKeyName(0, "shoulderFace3.JPG")
        Me.clienteImageList.Images.SetKeyName(1, "FRIENDS.ICO")
        Me.clienteImageList.Images.SetKeyName(2, "ShoulderFace48.ico")
        '
        'lnkTitualdo
        '
        Me.lnkTitualdo.AutoSize = True
        Me.lnkTitualdo.Location = New System.Drawing.Point(6, 0)
        Me.lnkTitualdo.Name = "lnkTitualdo"
        Me.lnkTitualdo.Size = New System.Drawing.Size(45, 13)
        Me.lnkTitualdo.TabIndex = 0
        Me.lnkTitualdo.TabStop = True
        Me.lnkTitualdo.Text = "Titulado"
        '
        'lnkFecha
        '
        Me.lnkFecha.AutoSize = True
        Me.lnkFecha.Location = New System.Drawing.Point(441, 0)
        Me.lnkFecha.Name = "lnkFecha"
        Me.lnkFecha.Size = New System.Drawing.Size(37, 13)
        Me.lnkFecha.TabIndex = 1
        Me.lnkFecha.TabStop = True
        Me.lnkFecha.Text = "Fecha"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Tipo de Cuenta:"
        '
        'cbxTipoDeCuenta
        '
        Me.cbxTipoDeCuenta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTipoDeCuenta.FormattingEnabled = True
        Me.cbxTipoDeCuenta.Items.AddRange(New Object() {"Socio", "Ahorro", "Corriente", "Certificado De Depósito", "Aportes", "Ahorro Programado", "Cuenta de Cargos", "Plan Familia"})
        Me.cbxTipoDeCuenta.Location = New System.Drawing.Point(108, 20)
        Me.cbxTipoDeCuenta.Name = "cbxTipoDeCuenta"
        Me.cbxTipoDeCuenta.Size = New System.Drawing.Size(183, 21)
        Me.cbxTipoDeCuenta.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(319, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Retornos:"
        '
        'cbxFrecuencia
        '
        Me.cbxFrecuencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFrecuencia.FormattingEnabled = True
        Me.cbxFrecuencia.Items.AddRange(New Object() {"Elegir Frecuencia", "Diario", "Semanal", "Decenal", "Quincenal", "Mensual", "Bimestral", "Trimestral", "Semestral", "Anual"})
        Me.cbxFrecuencia.Location = New System.Drawing.Point(378, 47)
        Me.cbxFrecuencia.Name = "cbxFrecuencia"
        Me.cbxFrecuencia.Size = New System.Drawing.Size(137, 21)
        Me.cbxFrecuencia.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Tipo de Moneda:"
        '
        'cbxMoneda
        '
        Me.cbxMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMoneda.FormattingEnabled = True
        Me.cbxMoneda.Items.AddRange(New Object() {"Moneda Nacional", "Dolar de EEUU", "Euro"})
        Me.cbxMoneda.Location = New System.Drawing.Point(108, 47)
        Me.cbxMoneda.Name = "cbxMoneda"
        Me.cbxMoneda.Size = New System.Drawing.Size(183, 21)
        Me.cbxMoneda.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Porcentaje IInterés  Anual"
        '
        'txtTasa
        '
        Me.txtTasa.Location = New System.Drawing.Point(161, 106)
        Me.txtTasa.Name = "txtTasa"
        Me.txtTasa.Size = New System.Drawing.Size(41, 20)
        Me.txtTasa.TabIndex = 11
        '
        'lnkCuenta
        '
        Me.lnkCuenta.AutoSize = True
        Me.lnkCuenta.Location = New System.Drawing.Point(442, 0)
        Me.lnkCuenta.Name = "lnkCuenta"
        Me.lnkCuenta.Size = New System.Drawing.Size(68, 13)
        Me.lnkCuenta.TabIndex = 3
        Me.lnkCuenta.TabStop = True
        Me.lnkCuenta.Text = "# De Cuenta"
        '
        'CuentaBox
        '
        Me.CuentaBox.Controls.Add(Me.lnkCuentaAsociada)
        Me.CuentaBox.Controls.Add(Me.cmdCrearCuenta)
        Me.CuentaBox.Controls.Add(Me.chkCapitalizado)
        Me.CuentaBox.Controls.Add(Me.cbxPlazo)
        Me.CuentaBox.Controls.Add(Me.Label3)
        Me.CuentaBox.Controls.Add(Me.cbxFormaDeRetiro)
        Me.CuentaBox.Controls.Add(Me.lnkCuenta)
        Me.CuentaBox.Controls.Add(Me.txtTasa)
        Me.CuentaBox.Controls.Add(Me.Label7)
        Me.CuentaBox.Controls.Add(Me.Label5)
        Me.CuentaBox.Controls.Add(Me.cbxMoneda)
        Me.CuentaBox.Controls.Add(Me.Label4)
        Me.CuentaBox.Controls.Add(Me.cbxFrecuencia)
        Me.CuentaBox.Controls.Add(Me.Label2)
        Me.CuentaBox.Controls.Add(Me.cbxTipoDeCuenta)
        Me.CuentaBox.Controls.Add(Me.Label1)
        Me.CuentaBox.Location = New System.Drawing.Point(12, 92)
        Me.CuentaBox.Name = "CuentaBox"
        Me.CuentaBox.Size = New System.Drawing.Size(529, 175)
        Me.CuentaBox.TabIndex = 1
        Me.CuentaBox.TabStop = False
        Me.CuentaBox.Text = "Cuenta"
        '
        'lnkCuentaAsociada
        '
        Me.lnkCuentaAsociada.AutoSize = True
        Me.lnkCuentaAsociada.Enabled = False
        Me.lnkCuentaAsociada.Location = New System.Drawing.Point(319, 23)
        Me.lnkCuentaAsociada.Name = "lnkCuentaAsociada"
        Me.lnkCuentaAsociada.Size = New System.Drawing.Size(88, 13)
        Me.lnkCuentaAsociada.TabIndex = 17
        Me.lnkCuentaAsociada.TabStop = True
        Me.lnkCuentaAsociada.Text = "Cuenta Asociada"
        '
        'cmdCrearCuenta
        '
        Me.cmdCrearCuenta.Image = My.Resources.Resources.checkbook1
        Me.cmdCrearCuenta.Location = New System.Drawing.Point(445, 109)
        Me.cmdCrearCuenta.Name = "cmdCrearCuenta"
        Me.cmdCrearCuenta.Size = New System.Drawing.Size(70, 66)
        Me.cmdCrearCuenta.TabIndex = 16
        Me.cmdCrearCuenta.UseVisualStyleBackColor = True
        '
        'chkCapitalizado
        '
        Me.chkCapitalizado.AutoSize = True
        Me.chkCapitalizado.Checked = True
        Me.chkCapitalizado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCapitalizado.Location = New System.Drawing.Point(15, 135)
        Me.chkCapitalizado.Name = "chkCapitalizado"
        Me.chkCapitalizado.Size = New System.Drawing.Size(221, 17)
        Me.chkCapitalizado.TabIndex = 15
        Me.chkCapitalizado.Text = "Capitalizar Montos de Interés Devengado"
        Me.chkCapitalizado.UseVisualStyleBackColor = True
        '
        'cbxPlazo
        '
        Me.cbxPlazo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPlazo.FormattingEnabled = True
        Me.cbxPlazo.Items.AddRange(New Object() {"Tres Meses", "Seis Meses", "Nueve Meses", "Un Año", "Año y Medio", "Dos Años", "Tres Años", "Cuatro Años", "Cinco Años"})
        Me.cbxPlazo.Location = New System.Drawing.Point(378, 74)
        Me.cbxPlazo.Name = "cbxPlazo"
        Me.cbxPlazo.Size = New System.Drawing.Size(137, 21)
        Me.cbxPlazo.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(319, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Plazo:"
        '
        'cbxFormaDeRetiro
        '
        Me.cbxFormaDeRetiro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFormaDeRetiro.FormattingEnabled = True
        Me.cbxFormaDeRetiro.Items.AddRange(New Object() {"Principal", "Individual", "Conjunto", "Desde Dos"})
        Me.cbxFormaDeRetiro.Location = New System.Drawing.Point(108, 74)
        Me.cbxFormaDeRetiro.Name = "cbxFormaDeRetiro"
        Me.cbxFormaDeRetiro.Size = New System.Drawing.Size(183, 21)
        Me.cbxFormaDeRetiro.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Formas De Retiro:"
        '
        'frmCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ClientSize = New System.Drawing.Size(552, 289)
        Me.Controls.Add(Me.CuentaBox)
        Me.Controls.Add(Me.ClienteBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCuenta"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = " "
        Me.Text = "Crear Cuenta"
        Me.ClienteBox.ResumeLayout(False)
        Me.ClienteBox.PerformLayout()
        Me.TituladoContextMenu.ResumeLayout(False)
        Me.CuentaBox.ResumeLayout(False)
        Me.CuentaBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ClienteBox As System.Windows.Forms.GroupBox
    Friend WithEvents lnkTitualdo As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFecha As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxTipoDeCuenta As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxFrecuencia As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxMoneda As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTasa As System.Windows.Forms.TextBox
    Friend WithEvents lnkCuenta As System.Windows.Forms.LinkLabel
    Friend WithEvents CuentaBox As System.Windows.Forms.GroupBox
    Friend WithEvents cbxFormaDeRetiro As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tituladoList As System.Windows.Forms.ListView
    Friend WithEvents tituladoNombre As System.Windows.Forms.ColumnHeader
    Friend WithEvents tituladoID As System.Windows.Forms.ColumnHeader
    Friend WithEvents tituladoRango As System.Windows.Forms.ColumnHeader
    Friend WithEvents clienteImageList As System.Windows.Forms.ImageList
    Friend WithEvents TituladoContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RetirarDeLaCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TituladoPrincipalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CoTituladoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbxPlazo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lnkApoderado As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCoTitulado As System.Windows.Forms.LinkLabel
    Friend WithEvents ApoderadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCrearCuenta As System.Windows.Forms.Button
    Friend WithEvents chkCapitalizado As System.Windows.Forms.CheckBox
    Friend WithEvents lnkCuentaAsociada As System.Windows.Forms.LinkLabel
End Class
