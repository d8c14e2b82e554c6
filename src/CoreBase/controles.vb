Imports Config
Imports CoreDB

Namespace Global.CoreBase

    ''' <summary>La pestaña de clientes: buscar, agregar y editar clientes (spClientes).</summary>
    Public Class clientesControl
        Inherits System.Windows.Forms.UserControl

        Public oLoans As ProBase.loanDocuments
        ''' <summary>El empleado puede retirar (dar de baja) clientes.</summary>
        Public Property enableClienteDelete As Boolean
            Get
                ' Mirrors the Enabled state of the Retirar button, so reading the property tells
                ' whether withdrawing is allowed right now; the constructor starts it switched
                ' off.
                Return BorrarToolStripButton.Enabled
            End Get
            Set(value As Boolean)
                BorrarToolStripButton.Enabled = value
            End Set
        End Property

        ''' <summary>Un cliente nuevo quedó guardado (la ventana principal sigue con su préstamo si lo pidió).</summary>
        Public Event clienteAgregado(oClienteRow As ClientesDS.spClientesRow)
        Public WithEvents clienteToolStrip As New ToolStrip
        Public WithEvents NuevoToolStripButton As New ToolStripButton("Nuevo")
        Public WithEvents GuardarToolStripButton As New ToolStripButton("Guardar")
        Public WithEvents BorrarToolStripButton As New ToolStripButton("Retirar")
        Public WithEvents txtBuscarToolStrip As New ToolStripTextBox
        Public WithEvents BuscarToolStripButton As New ToolStripButton("Buscar")
        Public WithEvents TabClientes As New TabControl
        Public WithEvents TabCliente As New TabPage("Cliente")
        Public WithEvents TabLista As New TabPage("Lista de Clientes")
        ''' <summary>Las carteras del empleado (LoanControl la llena); la elegida se muestra con el cliente.</summary>
        Public WithEvents cbxCarteraPredeterminada As New ComboBox
        ''' <summary>
        ''' Filled from curClientesTable, and a double-click maps the text of the first column back
        ''' to a row of that table.
        ''' </summary>
        Public WithEvents clientesList As New ListView
        Friend txtNombres As New TextBox, txtApellidos As New TextBox, txtApodo As New TextBox
        Friend txtProfesion As New TextBox, txtPais As New TextBox, txtOficina As New TextBox
        Friend dtpNacimiento As New DateTimePicker
        Friend lblClienteID As New Label

        Private spClientesTA As New ClientesDSTableAdapters.spClientesTableAdapter
        ''' <summary>
        ''' Holds the result of the last search, so a double-click can find the chosen row without
        ''' another query.
        ''' </summary>
        Private curClientesTable As ClientesDS.spClientesDataTable
        ''' <summary>
        ''' The row being edited; Nothing means the form holds a new client, which makes Guardar
        ''' insert instead of update.
        ''' </summary>
        Private curClienteRow As ClientesDS.spClientesRow = Nothing

        Public Sub New()
            clienteToolStrip.Items.AddRange(New ToolStripItem() {NuevoToolStripButton, GuardarToolStripButton, BorrarToolStripButton, New ToolStripSeparator, txtBuscarToolStrip, BuscarToolStripButton})
            BorrarToolStripButton.Enabled = False
            TabClientes.Dock = DockStyle.Fill
            TabClientes.TabPages.AddRange(New TabPage() {TabCliente, TabLista})
            Dim y As Integer = 12
            ' Each entry pairs a caption with its control. Rows are stacked 30 pixels apart from y
            ' = 12, with the caption 3 pixels lower to line up with the 22-pixel control, so the
            ' ninth row (Cartera) sits at y = 252.
            For Each campo As Object() In New Object() {New Object() {"Cliente", lblClienteID}, New Object() {"Nombres", txtNombres}, New Object() {"Apellidos", txtApellidos}, New Object() {"Apodo", txtApodo},
                                                       New Object() {"Nacimiento", dtpNacimiento}, New Object() {"País de nacimiento", txtPais}, New Object() {"Profesión", txtProfesion},
                                                       New Object() {"Oficina", txtOficina}, New Object() {"Cartera", cbxCarteraPredeterminada}}
                Dim lbl As New Label With {.Text = CStr(campo(0)), .Location = New Point(12, y + 3), .Size = New Size(120, 20)}
                Dim ctl As Control = CType(campo(1), Control)
                ctl.Location = New Point(136, y)
                ctl.Size = New Size(280, 22)
                TabCliente.Controls.Add(lbl)
                TabCliente.Controls.Add(ctl)
                y += 30
            Next
            dtpNacimiento.Format = DateTimePickerFormat.Short
            cbxCarteraPredeterminada.DropDownStyle = ComboBoxStyle.DropDownList
            clientesList.Dock = DockStyle.Fill
            clientesList.View = View.Details
            clientesList.FullRowSelect = True
            clientesList.MultiSelect = False
            clientesList.Columns.Add("ID", 70)
            clientesList.Columns.Add("Nombre", 300)
            clientesList.Columns.Add("Nacimiento", 100)
            clientesList.Columns.Add("Oficina", 70)
            clientesList.Columns.Add("Estado", 70)
            TabLista.Controls.Add(clientesList)
            ' The fill-docked tabs are added before the tool strip, so the strip, docked to the
            ' top by default, takes its band first and the tabs fill the rest.
            Me.Controls.Add(TabClientes)
            Me.Controls.Add(clienteToolStrip)
            ' prepararCasillasDeBarra acts only on Mono, where it keeps the set size of the search
            ' box as its minimum width.
            prepararCasillasDeBarra(txtBuscarToolStrip)
            ' The control opens on a blank new-client form.
            nuevoCliente()
        End Sub

        ''' <summary>
        ''' Resets the form to a new client: curClienteRow goes back to Nothing so the next save
        ''' inserts, the office is preset to the employee's office from curConf, and the birth date
        ''' is set to today.
        ''' </summary>
        Private Sub nuevoCliente()
            curClienteRow = Nothing
            lblClienteID.Text = "(nuevo)"
            For Each txt As TextBox In New TextBox() {txtNombres, txtApellidos, txtApodo, txtProfesion, txtPais}
                txt.Clear()
            Next
            txtOficina.Text = CStr(curConf.curEmpleadoOficinaID)
            dtpNacimiento.Value = Today
        End Sub

        ''' <summary>Muestra el cliente de ese ClienteID en la ficha.</summary>
        Public Sub manejarCliente(clienteID As Integer)
            ' The search by ID fills a table and FindByClienteID looks the key up in it; if no row
            ' comes back, the form keeps whatever it was showing.
            Dim oClienteRow As ClientesDS.spClientesRow = spClientesTA.spClienteID(clienteID).FindByClienteID(clienteID)
            If oClienteRow IsNot Nothing Then mostrarCliente(oClienteRow)
        End Sub

        ''' <summary>
        ''' Makes the row current, so later saves and withdrawals change this row, and switches to
        ''' the Cliente tab.
        ''' </summary>
        Private Sub mostrarCliente(oClienteRow As ClientesDS.spClientesRow)
            curClienteRow = oClienteRow
            ' Estado 0 is the state that Retirar sets, and it is flagged next to the ID.
            lblClienteID.Text = CStr(oClienteRow.ClienteID) & If(oClienteRow.Estado = 0, " (retirado)", "")
            txtNombres.Text = oClienteRow.Nombres
            txtApellidos.Text = oClienteRow.Apellidos
            ' Apodo may be null in the table, so it is read through the column indexer and a
            ' DBNull becomes an empty box.
            txtApodo.Text = If(IsDBNull(oClienteRow("Apodo")), "", CStr(oClienteRow("Apodo")))
            txtProfesion.Text = oClienteRow.Profesion
            txtPais.Text = oClienteRow.PaisNacimiento
            txtOficina.Text = CStr(oClienteRow.OficinaID)
            dtpNacimiento.Value = oClienteRow.FechaDeNacimiento
            TabClientes.SelectedTab = TabCliente
        End Sub

        Private Sub NuevoToolStripButton_Click(sender As Object, e As EventArgs) Handles NuevoToolStripButton.Click
            nuevoCliente()
            TabClientes.SelectedTab = TabCliente
            txtNombres.Focus()
        End Sub

        ''' <summary>
        ''' Validates names and office, then inserts when no row is current and updates the current
        ''' row otherwise.
        ''' </summary>
        Private Sub GuardarToolStripButton_Click(sender As Object, e As EventArgs) Handles GuardarToolStripButton.Click
            Try
                Dim oficinaID As Integer = 0
                ' Both parts are checked with Or; a blank name or a blank surname stops the save
                ' with a message, and nothing is written.
                If txtNombres.Text.Trim = "" Or txtApellidos.Text.Trim = "" Then
                    Debug.debugg.handleMessage("Debe entrar los nombres y los apellidos del cliente.")
                    Exit Sub
                End If
                ' The office box must hold an integer; otherwise the save stops before touching
                ' the database.
                If Not Integer.TryParse(txtOficina.Text, oficinaID) Then
                    Debug.debugg.handleMessage("La oficina debe ser un número.")
                    Exit Sub
                End If
                If IsNothing(curClienteRow) Then
                    ' Gender and marital status are sent as 0 and an empty nickname as Nothing;
                    ' InsertCliente returns the new ClienteID from its RETURNING clause.
                    Dim clienteID As Integer = spClientesTA.InsertCliente(txtNombres.Text.Trim, txtApellidos.Text.Trim, If(txtApodo.Text.Trim = "", Nothing, txtApodo.Text.Trim), 0S, 0S, dtpNacimiento.Value.Date, txtPais.Text.Trim, txtProfesion.Text.Trim, oficinaID)
                    ' Reloading by ID makes the stored row current, so later edits on the form
                    ' update it instead of inserting again.
                    mostrarCliente(spClientesTA.spClienteID(clienteID)(0))
                    Debug.debugg.handleMessage("El cliente " & clienteID & " ha sido agregado.")
                    ' Raised after mostrarCliente, so handlers receive the reloaded row through
                    ' curClienteRow.
                    RaiseEvent clienteAgregado(curClienteRow)
                Else
                    curClienteRow.Nombres = txtNombres.Text.Trim
                    curClienteRow.Apellidos = txtApellidos.Text.Trim
                    ' CObj gives both branches the type Object, so a blank nickname is stored as
                    ' DBNull.
                    curClienteRow("Apodo") = If(txtApodo.Text.Trim = "", CObj(DBNull.Value), txtApodo.Text.Trim)
                    curClienteRow.Profesion = txtProfesion.Text.Trim
                    curClienteRow.PaisNacimiento = txtPais.Text.Trim
                    curClienteRow.OficinaID = oficinaID
                    curClienteRow.FechaDeNacimiento = dtpNacimiento.Value.Date
                    ' The edited row is written back through the adapter and stays current.
                    spClientesTA.Update(curClienteRow)
                    Debug.debugg.handleMessage("Los datos del cliente " & curClienteRow.ClienteID & " han sido guardados.")
                End If
            Catch ex As Exception
                ' Any failure in validation, insert or update ends here, and the typed values stay
                ' on the form.
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        ''' <summary>Da de baja (Estado 0) al cliente mostrado; sus préstamos y cuentas quedan.</summary>
        Private Sub BorrarToolStripButton_Click(sender As Object, e As EventArgs) Handles BorrarToolStripButton.Click
            Try
                ' Without a current row (a new client) there is nothing to withdraw.
                If IsNothing(curClienteRow) Then Exit Sub
                If MsgBox("¿Desea retirar al cliente " & curClienteRow.Nombres & " " & curClienteRow.Apellidos & "?", MsgBoxStyle.YesNo, "Clientes") = MsgBoxResult.No Then Exit Sub
                ' Only Estado changes; showing the row again adds "(retirado)" to the ID label.
                curClienteRow.Estado = 0
                spClientesTA.Update(curClienteRow)
                mostrarCliente(curClienteRow)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub BuscarToolStripButton_Click(sender As Object, e As EventArgs) Handles BuscarToolStripButton.Click
            Try
                ' A blank search box lists every client; otherwise the trimmed text goes to the
                ' full-name search.
                If txtBuscarToolStrip.Text.Trim = "" Then
                    curClientesTable = spClientesTA.spClientes()
                Else
                    curClientesTable = spClientesTA.spClientesBuscarNombreCompleto(txtBuscarToolStrip.Text.Trim)
                End If
                ' The list is rebuilt from scratch with one item per row: ID, full name, birth
                ' date, office, and Activo or Retirado taken from Estado.
                clientesList.Items.Clear()
                For Each oClienteRow As ClientesDS.spClientesRow In curClientesTable
                    Dim lvItem As ListViewItem = clientesList.Items.Add(CStr(oClienteRow.ClienteID))
                    ' Trim drops the joining space when names or surnames are empty.
                    lvItem.SubItems.Add((oClienteRow.Nombres & " " & oClienteRow.Apellidos).Trim)
                    lvItem.SubItems.Add(oClienteRow.FechaDeNacimiento.ToShortDateString)
                    lvItem.SubItems.Add(CStr(oClienteRow.OficinaID))
                    lvItem.SubItems.Add(If(oClienteRow.Estado = 0, "Retirado", "Activo"))
                Next
                ' Shows the list tab after each search, even one that found nothing.
                TabClientes.SelectedTab = TabLista
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub txtBuscarToolStrip_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscarToolStrip.KeyDown
            ' Enter in the search box runs the same search as the button.
            If e.KeyCode = Keys.Enter Then BuscarToolStripButton_Click(sender, e)
        End Sub

        Private Sub clientesList_DoubleClick(sender As Object, e As EventArgs) Handles clientesList.DoubleClick
            ' The first column holds the ClienteID, which is found in curClientesTable from the
            ' last search without a new query.
            If clientesList.SelectedItems.Count > 0 Then mostrarCliente(curClientesTable.FindByClienteID(CInt(clientesList.SelectedItems(0).Text)))
        End Sub

    End Class

    ''' <summary>La pestaña de inicio: un botón con su título por cada tarea; la ventana principal los habilita y atiende sus clics.</summary>
    Public Class InicioControl
        Inherits System.Windows.Forms.UserControl

        Public oConfig As Config.curConf
        Public oLoans As ProBase.loanDocuments

        Public WithEvents bntGestionarPrestamo As New Button, lnkGestionarPrestamo As New LinkLabel
        Public WithEvents btnRecursosHumanos As New Button, lblRecursosHumanos As New Label
        Public WithEvents btnRefinanciarPrestamo As New Button, lblRefinanciarPrestamo As New Label
        Public WithEvents btnSeguros As New Button, lblSeguros As New Label
        Public WithEvents btnGestionarCobro As New Button, lblGestionarCobro As New Label
        Public WithEvents btnTiposDeCobros As New Button, lblTiposDeCobros As New Label
        Public WithEvents btnAdministrarMoras As New Button, lblAdministrarMoras As New Label
        Public WithEvents btnNuevoCliente As New Button, lblNuevoCliente As New Label
        Public WithEvents btnModelosdeContratos As New Button, lblModelosdeContratos As New Label
        Public WithEvents btnModelosdeRecibos As New Button, lblModelosdeRecibos As New Label
        Public WithEvents btnTipoDeCargos As New Button, lblTipoDeCargos As New Label
        Public WithEvents btnModosdeGestión As New Button, lblModosdeGestión As New Label
        Public WithEvents btnDesgloseDeCobros As New Button, lblDesgloseDeCobros As New Label
        Public WithEvents btnSeguimientosPorWhatsApp As New Button, lblSeguimientosPorWhatsApp As New Label
        Public WithEvents btnInventario As New Button, lblInventario As New Label
        Public WithEvents btnOpciones As New Button, lblOpciones As New Label
        Public WithEvents btnRegistrarIngresos As New Button, lblRegistrarIngresos As New Label
        Public WithEvents btnCompraMonedas As New Button, lblCompraMonedas As New Label
        Public WithEvents btnCuentasAportes As New Button, lblCuentasAportes As New Label
        Public WithEvents btnContabilidad As New Button

        Public Sub New()
            ' The order of this array, not the order of the declarations, sets each task's place
            ' on the grid; each entry holds the button, its caption control and its title.
            Dim tareas As Object() = {
                New Object() {bntGestionarPrestamo, lnkGestionarPrestamo, "Gestionar Préstamo"}, New Object() {btnNuevoCliente, lblNuevoCliente, "Nuevo Cliente"},
                New Object() {btnGestionarCobro, lblGestionarCobro, "Gestionar Cobro"}, New Object() {btnRefinanciarPrestamo, lblRefinanciarPrestamo, "Refinanciar Préstamo"},
                New Object() {btnAdministrarMoras, lblAdministrarMoras, "Administrar Moras"}, New Object() {btnSeguros, lblSeguros, "Seguros"},
                New Object() {btnTiposDeCobros, lblTiposDeCobros, "Tipos de Cobros"}, New Object() {btnTipoDeCargos, lblTipoDeCargos, "Tipos de Cargos"},
                New Object() {btnDesgloseDeCobros, lblDesgloseDeCobros, "Desglose de Cobros"}, New Object() {btnSeguimientosPorWhatsApp, lblSeguimientosPorWhatsApp, "Seguimientos por WhatsApp"},
                New Object() {btnModelosdeContratos, lblModelosdeContratos, "Modelos de Contratos"}, New Object() {btnModelosdeRecibos, lblModelosdeRecibos, "Modelos de Recibos"},
                New Object() {btnModosdeGestión, lblModosdeGestión, "Modos de Gestión"}, New Object() {btnRecursosHumanos, lblRecursosHumanos, "Recursos Humanos"},
                New Object() {btnCuentasAportes, lblCuentasAportes, "Cuentas y Aportes"}, New Object() {btnRegistrarIngresos, lblRegistrarIngresos, "Registrar Ingresos"},
                New Object() {btnCompraMonedas, lblCompraMonedas, "Compra de Monedas"}, New Object() {btnInventario, lblInventario, "Inventario"},
                New Object() {btnOpciones, lblOpciones, "Opciones"}, New Object() {btnContabilidad, Nothing, "Contabilidad"}}
            Dim i As Integer = 0
            For Each tarea As Object() In tareas
                Dim btn As Button = CType(tarea(0), Button)
                ' There are five cells per row, each 168 pixels wide and 110 tall. For i = 7,
                ' column 2 and row 1 give x = 352 and y = 126, and the 64-pixel button at x + 44
                ' sits centred in the 152-pixel cell.
                Dim x As Integer = 16 + (i Mod 5) * 168
                Dim y As Integer = 16 + (i \ 5) * 110
                btn.SetBounds(x + 44, y, 64, 64)
                btn.Text = ""
                ' Every button starts disabled; the main window enables the allowed ones.
                btn.Enabled = False
                Me.Controls.Add(btn)
                ' lnkGestionarPrestamo is a LinkLabel, which derives from Label, so the cast
                ' holds; the Contabilidad entry gives Nothing.
                Dim lbl As Label = CType(tarea(1), Label)
                ' With no caption control, the button carries its own title and takes the full
                ' cell width. Contabilidad, the twentieth entry, lands in column 4 of row 3, at x
                ' = 688 and y = 346.
                If IsNothing(lbl) Then
                    btn.Text = CStr(tarea(2))
                    btn.SetBounds(x, y, 152, 64)
                Else
                    lbl.Text = CStr(tarea(2))
                    ' The caption sits 68 pixels below the top of the cell, just under the button,
                    ' and starts disabled like the button.
                    lbl.TextAlign = ContentAlignment.TopCenter
                    lbl.SetBounds(x, y + 68, 152, 34)
                    lbl.Enabled = False
                    Me.Controls.Add(lbl)
                End If
                i += 1
            Next
        End Sub

    End Class

    ''' <summary>La pestaña de contabilidad; cmdOtrosIngresos registra otros ingresos (la ventana principal atiende su clic).</summary>
    Public Class ContabilidadControl
        Inherits System.Windows.Forms.UserControl

        Public oLoans As ProBase.loanDocuments
        Public WithEvents cmdOtrosIngresos As New Button
        Friend lblContabilidad As New Label

        Public Sub New()
            lblContabilidad.Text = "Contabilidad"
            ' Uses the same font family as the control, at 12 points bold.
            lblContabilidad.Font = New Font(Me.Font.FontFamily, 12, FontStyle.Bold)
            lblContabilidad.SetBounds(16, 16, 300, 26)
            cmdOtrosIngresos.Text = "Otros Ingresos"
            cmdOtrosIngresos.SetBounds(16, 52, 160, 32)
            ' Starts disabled and is enabled from outside, like the buttons on the start tab.
            cmdOtrosIngresos.Enabled = False
            Me.Controls.AddRange(New Control() {lblContabilidad, cmdOtrosIngresos})
        End Sub

    End Class

    ''' <summary>La pestaña de seguros: las pólizas de un préstamo y sus pagos.</summary>
    Public Class segurosControl
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Must be set from outside before searching; while it is Nothing, Buscar does nothing.
        ''' </summary>
        Public oLoansSeguros As ProBase.loanDocuments
        Friend lblPrestamo As New Label
        Friend WithEvents txtPrestamoID As New TextBox
        Friend WithEvents btnBuscar As New Button
        Friend WithEvents segurosList As New ListView

        Public Sub New()
            lblPrestamo.Text = "Préstamo:"
            lblPrestamo.SetBounds(12, 15, 70, 20)
            txtPrestamoID.SetBounds(84, 12, 140, 22)
            btnBuscar.Text = "Buscar"
            btnBuscar.SetBounds(232, 11, 80, 24)
            ' Keeps the default multi-select and hidden-selection behaviour; the anchors make the
            ' list grow with the control.
            prepararLista(segurosList, 12, 44, 840, 520)
            segurosList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ' An empty spSegurosPagosDataTable supplies the column names, in the same order the
            ' search later fills cells by index.
            For Each columna As DataColumn In New segurosDS.spSegurosPagosDataTable().Columns
                segurosList.Columns.Add(columna.ColumnName, 100)
            Next
            Me.Controls.AddRange(New Control() {lblPrestamo, txtPrestamoID, btnBuscar, segurosList})
        End Sub

        ''' <summary>Lista las cuotas de seguro del préstamo.</summary>
        Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
            Try
                ' Returns before clearing, so an empty ID or a missing loans object leaves the
                ' previous results visible.
                If IsNothing(oLoansSeguros) Or txtPrestamoID.Text.Trim = "" Then Exit Sub
                segurosList.Items.Clear()
                Dim oPagos As segurosDS.spSegurosPagosDataTable = oLoansSeguros.spSegurosPagosTA.spSegurosPagosPrestamoID(txtPrestamoID.Text.Trim)
                ' An empty result only adds this message; the loop adds nothing and the list stays
                ' empty.
                If oPagos.Count = 0 Then Debug.debugg.handleMessage("El préstamo " & txtPrestamoID.Text.Trim & " no tiene seguros.")
                For Each oPagoRow As DataRow In oPagos.Rows
                    ' Column 0 becomes the item text and columns 1 onward its subitems; DBNull
                    ' cells show as blank.
                    Dim lvItem As ListViewItem = segurosList.Items.Add(CStr(oPagoRow(0)))
                    For c As Integer = 1 To oPagos.Columns.Count - 1
                        lvItem.SubItems.Add(If(IsDBNull(oPagoRow(c)), "", CStr(oPagoRow(c))))
                    Next
                Next
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub txtPrestamoID_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPrestamoID.KeyDown
            ' Enter in the ID box runs the same search as the button.
            If e.KeyCode = Keys.Enter Then btnBuscar_Click(sender, e)
        End Sub

    End Class

    ''' <summary>Lo que repiten las ventanas de diálogo de CoreBase al armarse: el marco del diálogo y las listas de detalle.</summary>
    Friend Module dialogos

        ''' <summary>
        ''' Pone el título y el marco de diálogo fijo, sin maximizar ni minimizar, centrado sobre la
        ''' ventana que lo abre; sin enBarraDeTareas no se muestra en la barra de tareas.
        ''' </summary>
        Friend Sub prepararDialogo(oForm As Form, titulo As String, Optional enBarraDeTareas As Boolean = True)
            oForm.Text = titulo
            oForm.FormBorderStyle = FormBorderStyle.FixedDialog
            oForm.MaximizeBox = False
            oForm.MinimizeBox = False
            ' Only switches the taskbar entry off; with the default True, the form's own setting
            ' is left as it is.
            If Not enBarraDeTareas Then oForm.ShowInTaskbar = False
            ' CenterParent centres the dialog on its owner when it is shown with ShowDialog.
            oForm.StartPosition = FormStartPosition.CenterParent
        End Sub

        ''' <summary>
        ''' Coloca la lista y la pone en detalle con la fila entera seleccionable; sin
        ''' seleccionMultiple se elige una sola fila y sin ocultarSeleccion la elegida se sigue
        ''' viendo cuando la lista pierde el foco. Las columnas las agrega cada ventana.
        ''' </summary>
        Friend Sub prepararLista(oLista As ListView, x As Integer, y As Integer, ancho As Integer, alto As Integer,
                                 Optional seleccionMultiple As Boolean = True, Optional ocultarSeleccion As Boolean = True)
            oLista.SetBounds(x, y, ancho, alto)
            oLista.View = View.Details
            oLista.FullRowSelect = True
            ' Both options only switch settings off; with the defaults, the ListView keeps its own
            ' multi-select and hide-selection behaviour, both on.
            If Not seleccionMultiple Then oLista.MultiSelect = False
            If Not ocultarSeleccion Then oLista.HideSelection = False
        End Sub

        ''' <summary>
        ''' En Mono una lista con HotTracking guarda el índice de la fila bajo el puntero cuando se
        ''' vuelve a llenar y, al mover el puntero fuera de las filas, lo busca entre las nuevas
        ''' (ArgumentOutOfRangeException). Ahí estas listas quedan sin HotTracking (la activación de
        ''' un clic sigue); en Windows no cambian.
        ''' </summary>
        Friend Sub prepararListasDeUnClic(ParamArray oListas() As ListView)
            ' Type.GetType returns Nothing for Mono.Runtime outside Mono, so on .NET the lists
            ' keep HotTracking.
            If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
            For Each oLista As ListView In oListas
                oLista.HotTracking = False
            Next
        End Sub

        ''' <summary>
        ''' En Mono una casilla de texto de una barra o de un menú se dibuja del ancho de su texto
        ''' (sin ancho si está vacía), cualquiera que sea su Size; Mono guarda ese Size en
        ''' explicit_size. Ahí estas casillas toman ese ancho como mínimo; en Windows no cambian.
        ''' </summary>
        Friend Sub prepararCasillasDeBarra(ParamArray oCasillas() As ToolStripTextBox)
            If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
            ' explicit_size is a non-public instance field of ToolStripItem on Mono, read by
            ' reflection; the lookup only runs after the Mono check above.
            Dim oTamano As Reflection.FieldInfo = GetType(ToolStripItem).GetField("explicit_size", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each oCasilla As ToolStripTextBox In oCasillas
                ' The stored width becomes the minimum width of the inner TextBox; a height of 0
                ' sets no minimum height.
                oCasilla.TextBox.MinimumSize = New Size(CType(oTamano.GetValue(oCasilla), Size).Width, 0)
            Next
        End Sub

    End Module

End Namespace
