Imports CoreDB
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Las formas de cobro o de desembolso (spTipoDeCobros): las lista, las agrega o cambia y deja elegir una.</summary>
    Public Class frmTipoDeCobros
        Inherits System.Windows.Forms.Form

        ''' <summary>Las formas de cobro usuales que carga "Cargar todos" cuando faltan; todas menos el efectivo piden anotar la transacción.</summary>
        Private Shared ReadOnly formasUsuales() As String = {"Efectivo", "Cheque", "Transferencia", "Depósito Bancario", "Tarjeta de Crédito", "Tarjeta de Débito"}

        ''' <summary>
        ''' Maintains the payment and disbursement methods held in oLoans.spTipoDeCobrosTable and,
        ''' in selection mode, lets the caller pick one. cargarTipos reloads that shared table from
        ''' the database and rebuilds the list. Every add, edit or bulk load writes through
        ''' oLoans.spTipoDeCobrosTA and then calls cargarTipos again. Selecting a line copies its
        ''' name and flag into the edit box, and Modificar and elegir act on the selected line
        ''' through tipoElegido. elegir puts the chosen row in oLoans.spTipoDeCobroRow and sets
        ''' tipoSeleccionado, which the caller reads after the window closes.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        Private oLoans As ProBase.loanDocuments
        ''' <summary>True: la ventana sirve para elegir una forma (botón Elegir y doble clic).</summary>
        Private modoSeleccion As Boolean
        ''' <summary>True cuando se eligió una forma; la fila queda en oLoans.spTipoDeCobroRow.</summary>
        Public tipoSeleccionado As Boolean = False

        Friend WithEvents ListTipos As New ListView
        Friend WithEvents editGroupBx As New GroupBox
        Friend WithEvents lblNombre As New Label
        Friend WithEvents txtNombre As New TextBox
        Friend WithEvents chkAnotarTransaccion As New CheckBox
        Friend WithEvents btnAgregar As New Button
        Friend WithEvents btnModificar As New Button
        Friend WithEvents lnkCargarTodos As New LinkLabel
        Friend WithEvents btnElegir As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, oLoans As ProBase.loanDocuments, modoSeleccion As Boolean)
            Me.PTent = PTent
            Me.oLoans = oLoans
            Me.modoSeleccion = modoSeleccion
            prepararDialogo(Me, "Formas de Cobro y Desembolso")
            ClientSize = New Drawing.Size(440, 400)
            prepararLista(ListTipos, 12, 12, 416, 190, seleccionMultiple:=False, ocultarSeleccion:=False)
            ListTipos.Columns.Add("ID", 50)
            ListTipos.Columns.Add("Forma", 230)
            ListTipos.Columns.Add("Anotar Transacción", 120)
            editGroupBx.SetBounds(12, 210, 416, 112)
            editGroupBx.Text = "Editar"
            lblNombre.SetBounds(10, 24, 70, 20)
            lblNombre.Text = "Forma:"
            txtNombre.SetBounds(84, 20, 320, 22)
            chkAnotarTransaccion.SetBounds(84, 48, 320, 20)
            chkAnotarTransaccion.Text = "Anotar el número de transacción"
            btnAgregar.SetBounds(84, 74, 100, 28)
            btnAgregar.Text = "&Agregar"
            btnModificar.SetBounds(194, 74, 100, 28)
            btnModificar.Text = "&Modificar"
            editGroupBx.Controls.AddRange(New Control() {lblNombre, txtNombre, chkAnotarTransaccion, btnAgregar, btnModificar})
            lnkCargarTodos.SetBounds(12, 330, 200, 20)
            lnkCargarTodos.Text = "Cargar todos"
            btnElegir.SetBounds(210, 360, 100, 28)
            btnElegir.Text = "&Elegir"
            ' Outside selection mode the Elegir button is hidden and a double click does nothing,
            ' so the window only edits methods.
            btnElegir.Visible = modoSeleccion
            btnCerrar.SetBounds(328, 360, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {ListTipos, editGroupBx, lnkCargarTodos, btnElegir, btnCerrar})
            CancelButton = btnCerrar
            cargarTipos()
        End Sub

        Private Sub cargarTipos()
            Try
                ' The table is replaced on oLoans itself, so other code reading
                ' oLoans.spTipoDeCobrosTable sees the reloaded rows. Rows taken earlier belong to
                ' the previous table.
                oLoans.spTipoDeCobrosTable = oLoans.spTipoDeCobrosTA.spTipoDeCobros()
                ListTipos.Items.Clear()
                For Each oTipo In oLoans.spTipoDeCobrosTable
                    Dim oItem As New ListViewItem(CStr(oTipo.TipoDeCobroID))
                    oItem.SubItems.Add(oTipo.TipoDeCobro)
                    oItem.SubItems.Add(If(oTipo.anotarTransaccion, "Sí", "No"))
                    ListTipos.Items.Add(oItem)
                Next
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Function tipoElegido() As cobrosDS.spTipoDeCobrosRow
            If ListTipos.SelectedItems.Count = 0 Then
                debugg.handleMessage("Debe elegir una forma de cobro.")
                Return Nothing
            End If
            ' The first column holds CStr(TipoDeCobroID). FindByTipoDeCobroID returns Nothing if
            ' the row is not in the table, and callers treat Nothing as no choice.
            Return oLoans.spTipoDeCobrosTable.FindByTipoDeCobroID(CInt(ListTipos.SelectedItems(0).Text))
        End Function

        Private Function siguienteID() As Integer
            ' The next ID is one above the highest present, or 1 for an empty table. IDs 1, 2 and
            ' 5 give 6, so gaps are never reused.
            Return If(oLoans.spTipoDeCobrosTable.Count = 0, 1, oLoans.spTipoDeCobrosTable.Max(Function(t) t.TipoDeCobroID) + 1)
        End Function

        Private Function existeNombre(nombre As String, Optional exceptoID As Integer = -1) As Boolean
            ' Names match ignoring case under the current culture and ignoring spaces around the
            ' stored name; callers pass a trimmed name. exceptoID leaves out the row being edited,
            ' so renaming "cheque" to "Cheque" on its own row is not a duplicate. The default -1
            ' leaves out no row produced by siguienteID.
            Return oLoans.spTipoDeCobrosTable.Any(Function(t) t.TipoDeCobroID <> exceptoID AndAlso
                                                       String.Equals(t.TipoDeCobro.Trim, nombre, StringComparison.CurrentCultureIgnoreCase))
        End Function

        Private Sub ListTipos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListTipos.SelectedIndexChanged
            ' SelectedIndexChanged also fires when the selection is cleared, and then the edit
            ' fields keep their last values.
            If ListTipos.SelectedItems.Count = 0 Then Exit Sub
            Dim oTipo As cobrosDS.spTipoDeCobrosRow = oLoans.spTipoDeCobrosTable.FindByTipoDeCobroID(CInt(ListTipos.SelectedItems(0).Text))
            If oTipo Is Nothing Then Exit Sub
            txtNombre.Text = oTipo.TipoDeCobro
            chkAnotarTransaccion.Checked = oTipo.anotarTransaccion
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Try
                Dim nombre As String = txtNombre.Text.Trim
                If nombre = "" Then debugg.handleMessage("Debe escribir el nombre de la forma de cobro.") : Exit Sub
                If existeNombre(nombre) Then debugg.handleMessage("La forma de cobro " & nombre & " ya existe.") : Exit Sub
                Dim oTipo As cobrosDS.spTipoDeCobrosRow = oLoans.spTipoDeCobrosTable.NewspTipoDeCobrosRow
                ' The ID is taken before the row is added, so siguienteID still sees only the
                ' existing rows.
                oTipo.TipoDeCobroID = siguienteID()
                oTipo.TipoDeCobro = nombre
                oTipo.anotarTransaccion = chkAnotarTransaccion.Checked
                oLoans.spTipoDeCobrosTable.AddspTipoDeCobrosRow(oTipo)
                ' Only the new row is sent to the database; cargarTipos then replaces the table
                ' with a fresh read.
                oLoans.spTipoDeCobrosTA.Update(oTipo)
                txtNombre.Text = ""
                chkAnotarTransaccion.Checked = False
                cargarTipos()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
            Try
                Dim oTipo As cobrosDS.spTipoDeCobrosRow = tipoElegido()
                If oTipo Is Nothing Then Exit Sub
                Dim nombre As String = txtNombre.Text.Trim
                If nombre = "" Then debugg.handleMessage("Debe escribir el nombre de la forma de cobro.") : Exit Sub
                ' The row's own ID is excluded, so saving it with an unchanged name passes the
                ' duplicate check.
                If existeNombre(nombre, oTipo.TipoDeCobroID) Then debugg.handleMessage("La forma de cobro " & nombre & " ya existe.") : Exit Sub
                ' The selected row is changed in place in the shared table before Update sends it.
                oTipo.TipoDeCobro = nombre
                oTipo.anotarTransaccion = chkAnotarTransaccion.Checked
                oLoans.spTipoDeCobrosTA.Update(oTipo)
                cargarTipos()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Agrega las formas de cobro usuales (formasUsuales) que aún no están en la tabla.</summary>
        Private Sub lnkCargarTodos_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCargarTodos.LinkClicked
            Try
                Dim agregadas As Integer = 0
                For Each forma In formasUsuales
                    ' Existing names, in any letter case, are skipped, so clicking again adds
                    ' nothing and reports that all are already loaded.
                    If existeNombre(forma) Then Continue For
                    Dim oTipo As cobrosDS.spTipoDeCobrosRow = oLoans.spTipoDeCobrosTable.NewspTipoDeCobrosRow
                    ' Each new row is added before the next siguienteID call, so IDs climb. With a
                    ' highest ID of 3 and only Cheque and Transferencia missing, they get 4 and 5.
                    oTipo.TipoDeCobroID = siguienteID()
                    oTipo.TipoDeCobro = forma
                    ' Every usual method except Efectivo is marked to record its transaction
                    ' number.
                    oTipo.anotarTransaccion = forma <> "Efectivo"
                    oLoans.spTipoDeCobrosTable.AddspTipoDeCobrosRow(oTipo)
                    agregadas += 1
                Next
                ' One Update on the whole table sends all added rows together, and nothing is
                ' written when none were added.
                If agregadas > 0 Then oLoans.spTipoDeCobrosTA.Update(oLoans.spTipoDeCobrosTable)
                cargarTipos()
                debugg.handleMessage(If(agregadas = 0, "Todas las formas de cobro usuales ya están cargadas.", "Se cargaron " & agregadas & " formas de cobro."))
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub elegir()
            Try
                Dim oTipo As cobrosDS.spTipoDeCobrosRow = tipoElegido()
                If oTipo Is Nothing Then Exit Sub
                ' The row goes to oLoans.spTipoDeCobroRow before closing, so the caller finds it
                ' there once tipoSeleccionado is True.
                oLoans.spTipoDeCobroRow = oTipo
                tipoSeleccionado = True
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnElegir_Click(sender As Object, e As EventArgs) Handles btnElegir.Click
            elegir()
        End Sub

        Private Sub ListTipos_DoubleClick(sender As Object, e As EventArgs) Handles ListTipos.DoubleClick
            ' Outside selection mode a double click only selects the line for editing.
            If modoSeleccion Then elegir()
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
