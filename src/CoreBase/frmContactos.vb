Imports CoreDB
Imports CoreDB.ContactsDS
Imports coreTypes
Imports Config
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Elige una de las direcciones registradas de un cliente, empleado u oficina (o agrega una) para un contrato.</summary>
    Public Class frmCurContacto
        Inherits System.Windows.Forms.Form

        ''' <summary>True si el usuario canceló; cerrar sin elegir deja False y selectedDIRow en Nothing.</summary>
        Public operacionCancelada As Boolean = False
        ''' <summary>La dirección elegida.</summary>
        Public selectedDIRow As spDireccionesRow = Nothing

        ''' <summary>
        ''' The main window. It supplies oLoans for the address queries and oConfig for
        ''' frmAddAddress.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' Together with curEntidad this identifies the owner of the addresses. The kind is passed
        ''' to queries and rows as a Short.
        ''' </summary>
        Private curEntidadID As Long
        Private curEntidad As Entidades
        ''' <summary>
        ''' The table from the last load. btnElegir finds the chosen row here by the DireccionID in
        ''' the item Tag, so it must be the same load that filled the list.
        ''' </summary>
        Private curDireccionesTable As spDireccionesDataTable

        Friend WithEvents lblNombre As New Label
        Friend WithEvents ListDirecciones As New ListView
        Friend WithEvents btnElegir As New Button
        Friend WithEvents btnAgregar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, entidadID As Long, nombre As String, entidad As Entidades)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            curEntidadID = entidadID
            curEntidad = entidad
            prepararDialogo(Me, "Direcciones de " & nombre, enBarraDeTareas:=False)
            ClientSize = New Drawing.Size(560, 300)
            lblNombre.SetBounds(12, 10, 536, 20)
            lblNombre.Text = "Elija la dirección que desea utilizar para " & nombre & ":"
            ' Single selection, and the selection stays visible after focus leaves the list.
            prepararLista(ListDirecciones, 12, 34, 536, 214, seleccionMultiple:=False, ocultarSeleccion:=False)
            ListDirecciones.Columns.Add("Clase", 90)
            ListDirecciones.Columns.Add("Dirección", 430)
            btnElegir.SetBounds(12, 260, 100, 28)
            btnElegir.Text = "&Elegir"
            btnAgregar.SetBounds(120, 260, 150, 28)
            btnAgregar.Text = "&Agregar Dirección"
            btnCancelar.SetBounds(448, 260, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblNombre, ListDirecciones, btnElegir, btnAgregar, btnCancelar})
            AcceptButton = btnElegir
            CancelButton = btnCancelar
            cargarDirecciones()
        End Sub

        Private Sub cargarDirecciones()
            Try
                ' Reloads from the database every time, including after an address is added.
                curDireccionesTable = oLoans.spDireccionesTA.spDireccionesEntidadID(curEntidadID, CShort(curEntidad))
                ListDirecciones.Items.Clear()
                For Each oDireccion In curDireccionesTable
                    ' Any Estado other than laboral is labelled Residencia.
                    Dim oItem As New ListViewItem(If(oDireccion.Estado = estadoDeDireccion.laboral, "Laboral", "Residencia"))
                    oItem.SubItems.Add(oLoans.retrieveDireccion(oDireccion))
                    ' The Tag is the key back into curDireccionesTable.
                    oItem.Tag = oDireccion.DireccionID
                    ListDirecciones.Items.Add(oItem)
                Next
                ' Preselects the last listed row so that Enter (the AcceptButton) can choose
                ' without a click. With an empty list nothing is selected, and Elegir asks for a
                ' choice.
                If ListDirecciones.Items.Count > 0 Then ListDirecciones.Items(ListDirecciones.Items.Count - 1).Selected = True
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnElegir_Click(sender As Object, e As EventArgs) Handles btnElegir.Click
            Try
                If ListDirecciones.SelectedItems.Count = 0 Then debugg.handleMessage("Debe elegir una dirección.") : Exit Sub
                ' Looks the row up by the DireccionID stored in the item Tag.
                selectedDIRow = curDireccionesTable.FindByDireccionID(CLng(ListDirecciones.SelectedItems(0).Tag))
                operacionCancelada = False
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' A double click goes through the Elegir button, so it gets the same check and the same
        ''' result.
        ''' </summary>
        Private Sub ListDirecciones_DoubleClick(sender As Object, e As EventArgs) Handles ListDirecciones.DoubleClick
            btnElegir.PerformClick()
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Try
                ' Passes a new, detached row from oLoans' address table, so frmAddAddress adds it
                ' to that table on save. Owners that are not clients get laboral as the proposed
                ' class.
                Dim oAddAddress As New frmAddAddress(PTent.oConfig, curEntidadID, curEntidad, oLoans.spDireccionesTable.NewspDireccionesRow, False, oLoans.oLoans, curEntidad <> Entidades.Clientes)
                oAddAddress.Owner = Me
                oAddAddress.ShowDialog()
                ' The list is reloaded only when the address was actually saved.
                If Not oAddAddress.operacionCancelada Then cargarDirecciones()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            ' Lets the caller tell an explicit cancel from a close with nothing chosen.
            operacionCancelada = True
            selectedDIRow = Nothing
            Close()
        End Sub

    End Class

    ''' <summary>Agrega (o corrige) una dirección de un cliente, empleado u oficina.</summary>
    Public Class frmAddAddress
        Inherits System.Windows.Forms.Form

        ''' <summary>False cuando la dirección quedó guardada.</summary>
        Public operacionCancelada As Boolean = True
        ''' <summary>
        ''' The row the form fills. A new row arrives detached and is added to its table on save; an
        ''' edited row is changed in place.
        ''' </summary>
        Public curDireccionRow As spDireccionesRow

        Private oConfig As curConf
        Private oLoans As loanBase.loanManager
        Private curEntidadID As Long
        Private curEntidad As Entidades
        Private editando As Boolean
        ''' <summary>
        ''' The form's own adapter, used only to write this one row.
        ''' </summary>
        Private spDireccionesTA As New ContactsDSTableAdapters.spDireccionesTableAdapter
        ''' <summary>Las clases de dirección en el orden de cbxEstado.</summary>
        Private ReadOnly estados() As estadoDeDireccion = {estadoDeDireccion.residencia, estadoDeDireccion.laboral}

        Friend WithEvents lblEstado As New Label
        Friend WithEvents cbxEstado As New ComboBox
        Friend WithEvents lblDireccion As New Label
        Friend WithEvents txtDireccion As New TextBox
        Friend WithEvents lblSector As New Label
        Friend WithEvents txtSector As New TextBox
        Friend WithEvents lblCiudad As New Label
        Friend WithEvents txtCiudad As New TextBox
        Friend WithEvents lblProvincia As New Label
        Friend WithEvents txtProvincia As New TextBox
        Friend WithEvents lblPais As New Label
        Friend WithEvents txtPais As New TextBox
        Friend WithEvents lblCodigoPostal As New Label
        Friend WithEvents txtCodigoPostal As New TextBox
        Friend WithEvents lblReferencia As New Label
        Friend WithEvents txtReferencia As New TextBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCancelar As New Button

        ''' <summary>
        ''' direccionRow es la fila a llenar: nueva (de spDireccionesTable.NewspDireccionesRow) o, con
        ''' editando, una ya guardada. laboral propone la clase laboral en vez de la de residencia.
        ''' </summary>
        Public Sub New(oConfig As curConf, entidadID As Long, entidad As Entidades, direccionRow As spDireccionesRow, editando As Boolean, oLoans As loanBase.loanManager, laboral As Boolean)
            Me.oConfig = oConfig
            Me.oLoans = oLoans
            curEntidadID = entidadID
            curEntidad = entidad
            curDireccionRow = direccionRow
            Me.editando = editando
            prepararDialogo(Me, If(editando, "Corregir Dirección", "Agregar Dirección"), enBarraDeTareas:=False)
            ClientSize = New Drawing.Size(420, 322)
            cbxEstado.DropDownStyle = ComboBoxStyle.DropDownList
            cbxEstado.Items.AddRange(New Object() {"Residencia", "Laboral"})
            ' Lays out each label and field pair in one row, 32 px apart, with the label 3 px
            ' lower to line up with its box. Eight pairs end at y = 12 + 8 × 32 = 268, so the
            ' buttons sit at 280 and fit inside the 322 px height.
            Dim y As Integer = 12
            For Each par In New Control()() {New Control() {lblEstado, cbxEstado}, New Control() {lblDireccion, txtDireccion}, New Control() {lblSector, txtSector},
                                              New Control() {lblCiudad, txtCiudad}, New Control() {lblProvincia, txtProvincia}, New Control() {lblPais, txtPais},
                                              New Control() {lblCodigoPostal, txtCodigoPostal}, New Control() {lblReferencia, txtReferencia}}
                par(0).SetBounds(12, y + 3, 110, 20)
                par(1).SetBounds(128, y, 280, 22)
                y += 32
            Next
            lblEstado.Text = "Clase:"
            lblDireccion.Text = "Dirección:"
            lblSector.Text = "Sector:"
            lblCiudad.Text = "Ciudad:"
            lblProvincia.Text = "Provincia:"
            lblPais.Text = "País:"
            lblCodigoPostal.Text = "Código Postal:"
            lblReferencia.Text = "Referencia:"
            btnGuardar.SetBounds(200, y + 12, 100, 28)
            btnGuardar.Text = "&Guardar"
            btnCancelar.SetBounds(308, y + 12, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblEstado, cbxEstado, lblDireccion, txtDireccion, lblSector, txtSector, lblCiudad, txtCiudad, lblProvincia, txtProvincia,
                                             lblPais, txtPais, lblCodigoPostal, txtCodigoPostal, lblReferencia, txtReferencia, btnGuardar, btnCancelar})
            AcceptButton = btnGuardar
            CancelButton = btnCancelar
            If editando Then
                ' Maps the stored Estado to a combo index through estados. A value not in the
                ' array gives −1 from IndexOf, which is raised to 0, Residencia.
                cbxEstado.SelectedIndex = Math.Max(0, Array.IndexOf(estados, CType(curDireccionRow.Estado, estadoDeDireccion)))
                txtDireccion.Text = curDireccionRow.Direccion
                txtSector.Text = curDireccionRow.Sector
                txtCiudad.Text = curDireccionRow.Ciudad
                txtProvincia.Text = curDireccionRow.Provincia
                txtPais.Text = curDireccionRow.Pais
                txtCodigoPostal.Text = curDireccionRow.CodigoPostal
                txtReferencia.Text = curDireccionRow.Referencia
            Else
                ' A new address proposes Laboral (index 1) when laboral is True, and Residencia
                ' otherwise.
                cbxEstado.SelectedIndex = If(laboral, 1, 0)
            End If
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                ' Only the address line and the city are required. The remaining fields are saved
                ' trimmed.
                If txtDireccion.Text.Trim = "" Then debugg.handleMessage("Debe escribir la dirección.") : Exit Sub
                If txtCiudad.Text.Trim = "" Then debugg.handleMessage("Debe escribir la ciudad.") : Exit Sub
                curDireccionRow.EntidadID = curEntidadID
                curDireccionRow.Entidad = CShort(curEntidad)
                ' The combo is a DropDownList and its index is set in the constructor, so
                ' SelectedIndex is always a valid position in estados.
                curDireccionRow.Estado = CShort(estados(cbxEstado.SelectedIndex))
                curDireccionRow.Direccion = txtDireccion.Text.Trim
                curDireccionRow.Sector = txtSector.Text.Trim
                curDireccionRow.Ciudad = txtCiudad.Text.Trim
                curDireccionRow.Provincia = txtProvincia.Text.Trim
                curDireccionRow.Pais = txtPais.Text.Trim
                ' A blank postal code or reference is assigned as Nothing rather than as an empty
                ' string.
                curDireccionRow.CodigoPostal = If(txtCodigoPostal.Text.Trim = "", Nothing, txtCodigoPostal.Text.Trim)
                curDireccionRow.Referencia = If(txtReferencia.Text.Trim = "", Nothing, txtReferencia.Text.Trim)
                ' The adapter sends a row according to its RowState, and a detached row would be
                ' skipped. Adding it to its table marks it Added, so Update inserts it; an edited
                ' row is already in its table and is sent as Modified.
                If curDireccionRow.RowState = DataRowState.Detached Then curDireccionRow.Table.Rows.Add(curDireccionRow)
                spDireccionesTA.Update(curDireccionRow)
                ' Set only after Update returns. If the write fails, the catch leaves the form
                ' open and the flag still True.
                operacionCancelada = False
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            operacionCancelada = True
            Close()
        End Sub

    End Class

    ''' <summary>Agrega (o corrige) un teléfono de un cliente u otra entidad.</summary>
    Public Class frmAddContacto
        Inherits System.Windows.Forms.Form

        Public operacionCancelada As Boolean = True
        Public curTelefonoRow As spTelefoniaRow

        Private oConfig As curConf
        Private oLoans As loanBase.loanManager
        Private curEntidadID As Long
        Private curEntidad As Entidades
        Private spTelefoniaTA As New ContactsDSTableAdapters.spTelefoniaTableAdapter
        ''' <summary>Las clases de teléfono en el orden de cbxTipo.</summary>
        Private ReadOnly tipos() As EstadoTelefonico = {EstadoTelefonico.residencia, EstadoTelefonico.celular, EstadoTelefonico.trabajo}

        Friend WithEvents lblTipo As New Label
        Friend WithEvents cbxTipo As New ComboBox
        Friend WithEvents lblNumero As New Label
        Friend WithEvents txtNumero As New TextBox
        Friend WithEvents chkVigente As New CheckBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(oConfig As curConf, entidadID As Long, entidad As Entidades, telefonoRow As spTelefoniaRow, editando As Boolean, oLoans As loanBase.loanManager)
            Me.oConfig = oConfig
            Me.oLoans = oLoans
            curEntidadID = entidadID
            curEntidad = entidad
            curTelefonoRow = telefonoRow
            prepararDialogo(Me, If(editando, "Corregir Teléfono", "Agregar Teléfono"), enBarraDeTareas:=False)
            ClientSize = New Drawing.Size(340, 150)
            lblTipo.SetBounds(12, 15, 80, 20)
            lblTipo.Text = "Clase:"
            cbxTipo.SetBounds(96, 12, 232, 22)
            cbxTipo.DropDownStyle = ComboBoxStyle.DropDownList
            cbxTipo.Items.AddRange(New Object() {"Residencia", "Celular", "Trabajo"})
            lblNumero.SetBounds(12, 47, 80, 20)
            lblNumero.Text = "Número:"
            txtNumero.SetBounds(96, 44, 232, 22)
            chkVigente.SetBounds(96, 74, 232, 22)
            chkVigente.Text = "Vigente"
            btnGuardar.SetBounds(120, 110, 100, 28)
            btnGuardar.Text = "&Guardar"
            btnCancelar.SetBounds(228, 110, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblTipo, cbxTipo, lblNumero, txtNumero, chkVigente, btnGuardar, btnCancelar})
            AcceptButton = btnGuardar
            CancelButton = btnCancelar
            If editando Then
                ' Same mapping as for addresses: a stored Tipo missing from tipos falls back to
                ' index 0, Residencia.
                cbxTipo.SelectedIndex = Math.Max(0, Array.IndexOf(tipos, CType(curTelefonoRow.Tipo, EstadoTelefonico)))
                txtNumero.Text = curTelefonoRow.Numero
                ' Only Estado 1 shows as current. On save the box writes back 1 or 0.
                chkVigente.Checked = (curTelefonoRow.Estado = 1)
            Else
                ' A new phone proposes Celular, index 1 of tipos.
                cbxTipo.SelectedIndex = 1
                chkVigente.Checked = True
            End If
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                ' The number is rejected when curConf.toDigits returns an empty string for the
                ' text. What is stored is the trimmed text as typed, not the toDigits result.
                If curConf.toDigits(txtNumero.Text) = "" Then debugg.handleMessage("Debe escribir el número de teléfono.") : Exit Sub
                curTelefonoRow.EntidadID = curEntidadID
                curTelefonoRow.Entidad = CShort(curEntidad)
                curTelefonoRow.Tipo = CShort(tipos(cbxTipo.SelectedIndex))
                curTelefonoRow.Numero = txtNumero.Text.Trim
                curTelefonoRow.Estado = If(chkVigente.Checked, 1S, 0S)
                ' As with addresses, a detached row is first added to its table so that Update
                ' inserts it.
                If curTelefonoRow.RowState = DataRowState.Detached Then curTelefonoRow.Table.Rows.Add(curTelefonoRow)
                spTelefoniaTA.Update(curTelefonoRow)
                operacionCancelada = False
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            operacionCancelada = True
            Close()
        End Sub

    End Class

    ''' <summary>Agrega (o corrige) un correo electrónico de un cliente u otra entidad.</summary>
    Public Class frmAddEmail
        Inherits System.Windows.Forms.Form

        Public operacionCancelada As Boolean = True
        Public curEmailRow As spEmailRow

        Private oConfig As curConf
        Private oLoans As loanBase.loanManager
        Private curEntidadID As Long
        Private curEntidad As Entidades
        Private spEmailTA As New ContactsDSTableAdapters.spEmailTableAdapter
        ''' <summary>Las clases de correo en el orden de cbxTipo.</summary>
        Private ReadOnly tipos() As EstadoDeEmail = {EstadoDeEmail.defaultEmailAddress, EstadoDeEmail.trabajo}

        Friend WithEvents lblTipo As New Label
        Friend WithEvents cbxTipo As New ComboBox
        Friend WithEvents lblEmail As New Label
        Friend WithEvents txtEmail As New TextBox
        Friend WithEvents chkVigente As New CheckBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(oConfig As curConf, entidadID As Long, entidad As Entidades, emailRow As spEmailRow, editando As Boolean, oLoans As loanBase.loanManager)
            Me.oConfig = oConfig
            Me.oLoans = oLoans
            curEntidadID = entidadID
            curEntidad = entidad
            curEmailRow = emailRow
            prepararDialogo(Me, If(editando, "Corregir Correo Electrónico", "Agregar Correo Electrónico"), enBarraDeTareas:=False)
            ClientSize = New Drawing.Size(380, 150)
            lblTipo.SetBounds(12, 15, 80, 20)
            lblTipo.Text = "Clase:"
            cbxTipo.SetBounds(96, 12, 272, 22)
            cbxTipo.DropDownStyle = ComboBoxStyle.DropDownList
            cbxTipo.Items.AddRange(New Object() {"Personal", "Trabajo"})
            lblEmail.SetBounds(12, 47, 80, 20)
            lblEmail.Text = "Correo:"
            txtEmail.SetBounds(96, 44, 272, 22)
            chkVigente.SetBounds(96, 74, 272, 22)
            chkVigente.Text = "Vigente"
            btnGuardar.SetBounds(160, 110, 100, 28)
            btnGuardar.Text = "&Guardar"
            btnCancelar.SetBounds(268, 110, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblTipo, cbxTipo, lblEmail, txtEmail, chkVigente, btnGuardar, btnCancelar})
            AcceptButton = btnGuardar
            CancelButton = btnCancelar
            If editando Then
                ' A stored Tipo missing from tipos falls back to index 0, Personal.
                cbxTipo.SelectedIndex = Math.Max(0, Array.IndexOf(tipos, CType(curEmailRow.Tipo, EstadoDeEmail)))
                txtEmail.Text = curEmailRow.Email
                chkVigente.Checked = (curEmailRow.Estado = 1)
            Else
                ' A new address proposes the first class, Personal, and starts as current.
                cbxTipo.SelectedIndex = 0
                chkVigente.Checked = True
            End If
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                Dim correo As String = txtEmail.Text.Trim
                ' MailAddress is used only to validate. An empty text raises an ArgumentException
                ' and malformed text a FormatException. A parsed Address that differs from the
                ' text is also rejected, which refuses inputs such as a display name with the
                ' address in angle brackets. Any other error reaches the outer catch.
                Try
                    If New Net.Mail.MailAddress(correo).Address <> correo Then Throw New FormatException
                Catch ex As FormatException
                    debugg.handleMessage("El correo """ & correo & """ no es válido.")
                    Exit Sub
                Catch ex As ArgumentException
                    debugg.handleMessage("Debe escribir el correo electrónico.")
                    Exit Sub
                End Try
                curEmailRow.EntidadID = curEntidadID
                curEmailRow.Entidad = CShort(curEntidad)
                curEmailRow.Tipo = CShort(tipos(cbxTipo.SelectedIndex))
                ' Stores the trimmed text, which at this point equals the parsed address.
                curEmailRow.Email = correo
                curEmailRow.Estado = If(chkVigente.Checked, 1S, 0S)
                ' A new, detached row is added to its table so that Update inserts it instead of
                ' skipping it.
                If curEmailRow.RowState = DataRowState.Detached Then curEmailRow.Table.Rows.Add(curEmailRow)
                spEmailTA.Update(curEmailRow)
                operacionCancelada = False
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            operacionCancelada = True
            Close()
        End Sub

    End Class

    ''' <summary>Agrega (o corrige) una forma de ingreso (empleo o negocio) de un cliente.</summary>
    Public Class frmAddJob
        Inherits System.Windows.Forms.Form

        Public operacionCancelada As Boolean = True
        Public curEmpleoRow As spEmpleoRow

        Private oConfig As curConf
        Private oLoans As loanBase.loanManager
        Private curEntidadID As Long
        Private spEmpleoTA As New ContactsDSTableAdapters.spEmpleoTableAdapter

        Friend WithEvents lblTipoDeRecurso As New Label
        ''' <summary>
        ''' The range 0 to Integer.MaxValue keeps any value of the box convertible with CInt on
        ''' save.
        ''' </summary>
        Friend WithEvents numTipoDeRecurso As New NumericUpDown
        Friend WithEvents lblEmpresa As New Label
        Friend WithEvents txtEmpresa As New TextBox
        Friend WithEvents lblCargo As New Label
        Friend WithEvents txtCargo As New TextBox
        Friend WithEvents lblIngreso As New Label
        Friend WithEvents txtIngreso As New TextBox
        Friend WithEvents lblTelefono As New Label
        Friend WithEvents txtTelefono As New TextBox
        Friend WithEvents lblDireccion As New Label
        Friend WithEvents txtDireccion As New TextBox
        Friend WithEvents lblFechaDeIngreso As New Label
        Friend WithEvents dtpFechaDeIngreso As New DateTimePicker
        Friend WithEvents chkVigente As New CheckBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCancelar As New Button

        ''' <summary>
        ''' tipoDeRecurso es la clase de ingreso que se propone (el parámetro de la empresa, Nothing
        ''' si no lo tiene); la forma de ingreso queda a nombre del cliente entidadID.
        ''' </summary>
        Public Sub New(oConfig As curConf, entidadID As Long, empleoRow As spEmpleoRow, editando As Boolean, tipoDeRecurso As Object, oLoans As loanBase.loanManager)
            Me.oConfig = oConfig
            Me.oLoans = oLoans
            curEntidadID = entidadID
            curEmpleoRow = empleoRow
            prepararDialogo(Me, If(editando, "Corregir Forma de Ingreso", "Agregar Forma de Ingreso"), enBarraDeTareas:=False)
            ClientSize = New Drawing.Size(420, 300)
            numTipoDeRecurso.Minimum = 0
            numTipoDeRecurso.Maximum = Integer.MaxValue
            dtpFechaDeIngreso.Format = DateTimePickerFormat.Short
            ' The check box on the date picker decides whether a start date exists. Unchecked
            ' saves DBNull.
            dtpFechaDeIngreso.ShowCheckBox = True
            Dim y As Integer = 12
            ' Same row layout as the address form. Seven pairs end at y = 236, so Vigente sits at
            ' 236 and the buttons at 266, inside the 300 px height.
            For Each par In New Control()() {New Control() {lblTipoDeRecurso, numTipoDeRecurso}, New Control() {lblEmpresa, txtEmpresa}, New Control() {lblCargo, txtCargo},
                                              New Control() {lblIngreso, txtIngreso}, New Control() {lblTelefono, txtTelefono}, New Control() {lblDireccion, txtDireccion},
                                              New Control() {lblFechaDeIngreso, dtpFechaDeIngreso}}
                par(0).SetBounds(12, y + 3, 120, 20)
                par(1).SetBounds(138, y, 270, 22)
                y += 32
            Next
            lblTipoDeRecurso.Text = "Tipo de Recurso:"
            lblEmpresa.Text = "Empresa:"
            lblCargo.Text = "Cargo:"
            lblIngreso.Text = "Ingreso mensual:"
            lblTelefono.Text = "Teléfono:"
            lblDireccion.Text = "Dirección:"
            lblFechaDeIngreso.Text = "Fecha de Ingreso:"
            chkVigente.SetBounds(138, y, 270, 22)
            chkVigente.Text = "Vigente"
            btnGuardar.SetBounds(200, y + 30, 100, 28)
            btnGuardar.Text = "&Guardar"
            btnCancelar.SetBounds(308, y + 30, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblTipoDeRecurso, numTipoDeRecurso, lblEmpresa, txtEmpresa, lblCargo, txtCargo, lblIngreso, txtIngreso, lblTelefono, txtTelefono,
                                             lblDireccion, txtDireccion, lblFechaDeIngreso, dtpFechaDeIngreso, chkVigente, btnGuardar, btnCancelar})
            AcceptButton = btnGuardar
            CancelButton = btnCancelar
            If editando Then
                ' NumericUpDown rejects a Value below its Minimum, so a negative stored type is
                ' shown as 0.
                numTipoDeRecurso.Value = Math.Max(0, curEmpleoRow.TipoDeRecurso)
                txtEmpresa.Text = curEmpleoRow.Empresa
                txtCargo.Text = curEmpleoRow.Cargo
                ' Shown with two decimals in the current culture, and save parses it back with
                ' that same culture and NumberStyles.Number. For example, 12500 shows as
                ' "12,500.00" in an English culture and reads back as 12500.
                txtIngreso.Text = FormatNumber(curEmpleoRow.Ingreso, 2)
                txtTelefono.Text = curEmpleoRow.Telefono
                txtDireccion.Text = curEmpleoRow.Direccion
                ' The column is tested through the indexer because reading the typed
                ' FechaDeIngreso property of a null value throws.
                If IsDBNull(curEmpleoRow("FechaDeIngreso")) Then
                    dtpFechaDeIngreso.Checked = False
                Else
                    dtpFechaDeIngreso.Value = curEmpleoRow.FechaDeIngreso
                End If
                chkVigente.Checked = (curEmpleoRow.Estado = 1)
            Else
                Dim tipo As Integer = 0
                ' Only a positive integer is taken from tipoDeRecurso. Nothing, text that is not a
                ' number, or a value of 0 or less leaves the box at 0.
                If tipoDeRecurso IsNot Nothing AndAlso Integer.TryParse(CStr(tipoDeRecurso), tipo) AndAlso tipo > 0 Then numTipoDeRecurso.Value = tipo
                ' The date starts at the system's current date but unchecked, so no date is stored
                ' unless the user ticks it.
                dtpFechaDeIngreso.Value = oLoans.currentDate
                dtpFechaDeIngreso.Checked = False
                chkVigente.Checked = True
            End If
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Dim ingreso As Decimal = 0D
            Try
                If txtEmpresa.Text.Trim = "" Then debugg.handleMessage("Debe escribir la empresa o el negocio.") : Exit Sub
                ' A blank income is saved as 0. Text that cannot be read as a number in the
                ' current culture stops the save.
                If txtIngreso.Text.Trim <> "" AndAlso Not Decimal.TryParse(txtIngreso.Text.Trim, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, ingreso) Then
                    debugg.handleMessage("El ingreso """ & txtIngreso.Text.Trim & """ no es un importe.")
                    Exit Sub
                End If
                curEmpleoRow.EntidadID = curEntidadID
                ' The kind is always Clientes, because the constructor receives only the client's
                ' ID.
                curEmpleoRow.Entidad = CShort(Entidades.Clientes)
                curEmpleoRow.TipoDeRecurso = CInt(numTipoDeRecurso.Value)
                curEmpleoRow.Empresa = txtEmpresa.Text.Trim
                curEmpleoRow.Cargo = txtCargo.Text.Trim
                curEmpleoRow.Ingreso = ingreso
                curEmpleoRow.Telefono = If(txtTelefono.Text.Trim = "", Nothing, txtTelefono.Text.Trim)
                curEmpleoRow.Direccion = If(txtDireccion.Text.Trim = "", Nothing, txtDireccion.Text.Trim)
                If dtpFechaDeIngreso.Checked Then
                    curEmpleoRow.FechaDeIngreso = dtpFechaDeIngreso.Value.Date
                Else
                    ' DBNull goes through the indexer because the typed Date property cannot take
                    ' a null.
                    curEmpleoRow("FechaDeIngreso") = DBNull.Value
                End If
                curEmpleoRow.Estado = If(chkVigente.Checked, 1S, 0S)
                ' A new, detached row is added to its table first so that Update inserts it.
                If curEmpleoRow.RowState = DataRowState.Detached Then curEmpleoRow.Table.Rows.Add(curEmpleoRow)
                spEmpleoTA.Update(curEmpleoRow)
                operacionCancelada = False
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            operacionCancelada = True
            Close()
        End Sub

    End Class

    ''' <summary>Las referencias personales de un cliente u otra entidad: las registradas y una nueva (o corregida).</summary>
    Public Class frmReferencias
        Inherits System.Windows.Forms.Form

        Public operacionCancelada As Boolean = True
        Public curReferenciaRow As spReferenciasRow

        Private oConfig As curConf
        Private oLoans As loanBase.loanManager
        Private curEntidadID As Long
        Private curEntidad As Entidades
        Private spReferenciasTA As New ContactsDSTableAdapters.spReferenciasTableAdapter

        Friend WithEvents ListReferencias As New ListView
        Friend WithEvents lblNombre As New Label
        Friend WithEvents txtNombre As New TextBox
        Friend WithEvents lblRelacion As New Label
        Friend WithEvents txtRelacion As New TextBox
        Friend WithEvents lblTelefono As New Label
        Friend WithEvents txtTelefono As New TextBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New(oConfig As curConf, entidadID As Long, entidad As Entidades, referenciaRow As spReferenciasRow, editando As Boolean, oLoans As loanBase.loanManager)
            Me.oConfig = oConfig
            Me.oLoans = oLoans
            curEntidadID = entidadID
            curEntidad = entidad
            curReferenciaRow = referenciaRow
            prepararDialogo(Me, "Referencias", enBarraDeTareas:=False)
            ClientSize = New Drawing.Size(480, 330)
            ' The list at the top shows the references already stored; the boxes below hold the
            ' one being added or edited.
            prepararLista(ListReferencias, 12, 12, 456, 160, seleccionMultiple:=False)
            ListReferencias.Columns.Add("Nombre", 200)
            ListReferencias.Columns.Add("Relación", 120)
            ListReferencias.Columns.Add("Teléfono", 120)
            lblNombre.SetBounds(12, 187, 80, 20)
            lblNombre.Text = "Nombre:"
            txtNombre.SetBounds(96, 184, 372, 22)
            lblRelacion.SetBounds(12, 219, 80, 20)
            lblRelacion.Text = "Relación:"
            txtRelacion.SetBounds(96, 216, 372, 22)
            lblTelefono.SetBounds(12, 251, 80, 20)
            lblTelefono.Text = "Teléfono:"
            txtTelefono.SetBounds(96, 248, 372, 22)
            btnGuardar.SetBounds(260, 290, 100, 28)
            ' The button reads Guardar while an existing reference is being edited, and Agregar
            ' when adding; after every save it switches to Agregar.
            btnGuardar.Text = If(editando, "&Guardar", "&Agregar")
            btnCerrar.SetBounds(368, 290, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {ListReferencias, lblNombre, txtNombre, lblRelacion, txtRelacion, lblTelefono, txtTelefono, btnGuardar, btnCerrar})
            AcceptButton = btnGuardar
            CancelButton = btnCerrar
            If editando Then
                txtNombre.Text = curReferenciaRow.Nombre
                txtRelacion.Text = curReferenciaRow.Relacion
                txtTelefono.Text = curReferenciaRow.Telefono
            End If
            cargarReferencias()
        End Sub

        Private Sub cargarReferencias()
            Try
                ListReferencias.Items.Clear()
                ' Reads the stored references for this owner and lists only those whose Estado is
                ' 1.
                For Each oReferencia In spReferenciasTA.spReferenciasEntidadID(curEntidadID, CShort(curEntidad))
                    If oReferencia.Estado <> 1 Then Continue For
                    Dim oItem As New ListViewItem(oReferencia.Nombre)
                    oItem.SubItems.Add(oReferencia.Relacion)
                    oItem.SubItems.Add(oReferencia.Telefono)
                    ListReferencias.Items.Add(oItem)
                Next
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                If txtNombre.Text.Trim = "" Then debugg.handleMessage("Debe escribir el nombre de la referencia.") : Exit Sub
                ' A phone is required. It counts only when curConf.toDigits returns something for
                ' it; the trimmed text as typed is what gets stored.
                If curConf.toDigits(txtTelefono.Text) = "" Then debugg.handleMessage("Debe escribir el teléfono de la referencia.") : Exit Sub
                curReferenciaRow.EntidadID = curEntidadID
                curReferenciaRow.Entidad = CShort(curEntidad)
                curReferenciaRow.Nombre = txtNombre.Text.Trim
                curReferenciaRow.Relacion = txtRelacion.Text.Trim
                curReferenciaRow.Telefono = txtTelefono.Text.Trim
                ' A new, detached row is added to its table so that Update inserts it; an edited
                ' row is updated in place.
                If curReferenciaRow.RowState = DataRowState.Detached Then curReferenciaRow.Table.Rows.Add(curReferenciaRow)
                spReferenciasTA.Update(curReferenciaRow)
                ' Becomes False with the first save and stays so, even if the window is later
                ' closed without another save.
                operacionCancelada = False
                ' Una referencia más se agrega en otra fila nueva de la misma tabla.
                curReferenciaRow = CType(curReferenciaRow.Table, spReferenciasDataTable).NewspReferenciasRow
                txtNombre.Text = ""
                txtRelacion.Text = ""
                txtTelefono.Text = ""
                btnGuardar.Text = "&Agregar"
                ' Reloads the list so the reference just saved appears in it.
                cargarReferencias()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            ' Closing without saving leaves operacionCancelada at its initial True.
            Close()
        End Sub

    End Class

    ''' <summary>Los deudores de un préstamo (el cliente, el co-deudor y el segundo co-deudor) con su identificación, teléfonos y dirección.</summary>
    Public Class frmCoDeudores
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Used for the stored loan and client lookups; phones, identifications and addresses come
        ''' from PTent's oLoans.
        ''' </summary>
        Private oCoreData As CoreDB.coreData
        Private PTent As GarveLin.frmPresTent
        Private curPrestamoID As String
        Private enGestion As Boolean

        Friend WithEvents lblPrestamo As New Label
        Friend WithEvents ListDeudores As New ListView
        Friend WithEvents btnCerrar As New Button

        ''' <summary>
        ''' Con enGestion los deudores son los del préstamo que se está gestionando (PTent.aContract),
        ''' aunque no esté guardado; si no, los del préstamo guardado prestamoID.
        ''' </summary>
        Public Sub New(oCoreData As CoreDB.coreData, prestamoID As String, enGestion As Boolean, PTent As GarveLin.frmPresTent)
            Me.oCoreData = oCoreData
            Me.PTent = PTent
            curPrestamoID = prestamoID
            Me.enGestion = enGestion
            prepararDialogo(Me, "Deudores del Préstamo " & prestamoID, enBarraDeTareas:=False)
            ClientSize = New Drawing.Size(760, 220)
            lblPrestamo.SetBounds(12, 10, 736, 20)
            lblPrestamo.Text = "Préstamo " & prestamoID
            prepararLista(ListDeudores, 12, 34, 736, 136)
            ListDeudores.Columns.Add("Deudor", 120)
            ListDeudores.Columns.Add("Nombre", 170)
            ListDeudores.Columns.Add("Identificación", 110)
            ListDeudores.Columns.Add("Teléfonos", 140)
            ListDeudores.Columns.Add("Dirección", 190)
            btnCerrar.SetBounds(648, 180, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {lblPrestamo, ListDeudores, btnCerrar})
            CancelButton = btnCerrar
            cargarDeudores()
        End Sub

        Private Sub cargarDeudores()
            Dim clienteRow As ClientesDS.spClientesRow = Nothing
            Dim garanteRow As ClientesDS.spClientesRow = Nothing
            Dim segundoGaranteRow As ClientesDS.spClientesRow = Nothing
            Try
                ' With enGestion but no contract under management, the code falls back to the
                ' stored loan.
                If enGestion AndAlso PTent.aContract IsNot Nothing Then
                    clienteRow = PTent.aContract.ClienteRow
                    garanteRow = PTent.aContract.GaranteRow
                    segundoGaranteRow = PTent.aContract.GaranteSegundoRow
                Else
                    ' Runs the query and finds the loan in the returned table. When it is missing,
                    ' a message is shown and the list keeps whatever it held before.
                    Dim oPrestamo As prestamosDS.spPrestamosRow = oCoreData.spPrestamosTA.spPrestamoID(curPrestamoID).FindByPrestamoID(curPrestamoID)
                    If oPrestamo Is Nothing Then
                        debugg.handleMessage("El préstamo " & curPrestamoID & " no existe.")
                        Exit Sub
                    End If
                    clienteRow = buscarCliente(oPrestamo.ClienteID)
                    ' The co-debtor is optional. The second co-debtor's ID is stored as text and
                    ' is used only when it parses as an Integer.
                    If Not oPrestamo.IsGaranteIDNull Then garanteRow = buscarCliente(oPrestamo.GaranteID)
                    Dim segundoID As Integer
                    If Not oPrestamo.IsPrestamoGIDNull AndAlso Integer.TryParse(oPrestamo.PrestamoGID, segundoID) Then segundoGaranteRow = buscarCliente(segundoID)
                End If
                ListDeudores.Items.Clear()
                ' agregarDeudor skips rows that are Nothing, so the count in the label is the
                ' number of debtors actually found, from 0 to 3. A client with one co-debtor gives
                ' "2 deudor(es)".
                agregarDeudor(curConf.curConsumidor, clienteRow)
                agregarDeudor("Co-Deudor", garanteRow)
                agregarDeudor("Segundo Co-Deudor", segundoGaranteRow)
                lblPrestamo.Text = "Préstamo " & curPrestamoID & ": " & ListDeudores.Items.Count & " deudor(es)."
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Function buscarCliente(clienteID As Integer) As ClientesDS.spClientesRow
            ' Returns Nothing when no client has that ID, and agregarDeudor then adds no row.
            Return oCoreData.spClientesTA.spClienteID(clienteID).FindByClienteID(clienteID)
        End Function

        Private Sub agregarDeudor(rol As String, clienteRow As ClientesDS.spClientesRow)
            If clienteRow Is Nothing Then Exit Sub
            ' The same late-bound read of PTent.oLoans used elsewhere in these forms.
            Dim oLoans As ProBase.loanDocuments = CObj(PTent).oLoans
            Dim telefonos As New List(Of String)
            ' Collects the phones in a fixed order: mobile, home, then work. Empty results are
            ' left out, and the rest are joined with commas.
            For Each tipo As EstadoTelefonico In {EstadoTelefonico.celular, EstadoTelefonico.residencia, EstadoTelefonico.trabajo}
                Dim numeros As String = oLoans.retrieveTel(clienteRow.ClienteID, Entidades.Clientes, tipo, True)
                If numeros <> "" Then telefonos.Add(numeros)
            Next
            Dim oItem As New ListViewItem(rol)
            oItem.SubItems.Add(clienteRow.Nombres & " " & clienteRow.Apellidos)
            oItem.SubItems.Add(oLoans.retrieveIDsDescription(clienteRow.ClienteID, Entidades.Clientes, False))
            oItem.SubItems.Add(String.Join(", ", telefonos))
            ' Only the home address is shown.
            oItem.SubItems.Add(oLoans.retrieveDireccion(oLoans.retrieveDireccionRow(clienteRow.ClienteID, Entidades.Clientes, estadoDeDireccion.residencia)))
            ' The Tag keeps the client's ID with its row.
            oItem.Tag = clienteRow.ClienteID
            ListDeudores.Items.Add(oItem)
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
