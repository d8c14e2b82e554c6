Imports Config
Imports coreTypes
Imports CoreDB

Namespace Global.CoreBase

    ''' <summary>Lista clientes o empleados (según loadingOption) para que el usuario elija uno.</summary>
    Public Class frmItemList
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Starts as True and only elegir sets it to False, so closing the window with the
        ''' title-bar X still reads as cancelled to the caller.
        ''' </summary>
        Public operacionCancelada As Boolean = True
        ''' <summary>
        ''' Set to True together with operacionCancelada = False once a row is chosen, and reset to
        ''' False by Cancelar.
        ''' </summary>
        Public SelectedItem As Boolean = False
        ''' <summary>False cuando quien llama ya puso la tabla en curClienteTable.</summary>
        Public loadTableItems As Boolean = True
        ''' <summary>
        ''' Filled by elegir from the first column of the chosen row: EmpleadoID or ClienteID as
        ''' text.
        ''' </summary>
        Public individualID As String = Nothing
        Public individualName As String = Nothing
        ''' <summary>
        ''' Caller can pre-load this table and set loadTableItems to False; otherwise the Load
        ''' handler replaces it from spClientes.
        ''' </summary>
        Public curClienteTable As ClientesDS.spClientesDataTable = Nothing
        Public curClienteRow As ClientesDS.spClientesRow = Nothing
        ''' <summary>
        ''' Used instead of curClienteTable whenever esDeEmpleados is True; the Load handler always
        ''' reloads it in that case, whatever loadTableItems says.
        ''' </summary>
        Public curEmpleadoTable As RecursosHDS.spEmpleadosDataTable = Nothing
        Public curEmpleadoRow As RecursosHDS.spEmpleadosRow = Nothing

        Private oCoreData As Object
        Private oConfig As curConf
        Private opcion As loadingOption
        Private spClientesTA As New ClientesDSTableAdapters.spClientesTableAdapter
        Private spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter

        Friend WithEvents lblBuscar As New Label
        Friend WithEvents txtBuscar As New TextBox
        Friend WithEvents itemListView As New ListView
        Friend WithEvents btnAceptar As New Button
        Friend WithEvents btnCancelar As New Button

        ''' <summary>
        ''' Builds the whole layout in code; the list's headers and the window title depend on
        ''' opcion, so opcion must be stored before esDeEmpleados is first called here.
        ''' </summary>
        Public Sub New(oCoreData As Object, oConfig As curConf, Optional opcion As loadingOption = loadingOption.regularLoad)
            Me.oCoreData = oCoreData
            Me.oConfig = oConfig
            Me.opcion = opcion
            Me.Text = If(esDeEmpleados(), "Elegir Empleado", "Elegir Cliente")
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(520, 400)
            lblBuscar.Text = "Buscar:"
            lblBuscar.SetBounds(8, 11, 50, 20)
            txtBuscar.SetBounds(60, 8, 452, 22)
            txtBuscar.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            itemListView.SetBounds(8, 38, 504, 318)
            itemListView.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            itemListView.View = View.Details
            itemListView.FullRowSelect = True
            itemListView.MultiSelect = False
            itemListView.HideSelection = False
            itemListView.Columns.Add("ID", 70)
            itemListView.Columns.Add("Nombre", 260)
            ' Third column shows the employee's role for employee lists and the birth date for
            ' client lists, matching what llenarLista puts in that column.
            itemListView.Columns.Add(If(esDeEmpleados(), "Cargo", "Nacimiento"), 100)
            itemListView.Columns.Add("Oficina", 60)
            btnAceptar.Text = "Aceptar"
            btnCancelar.Text = "Cancelar"
            btnAceptar.SetBounds(330, 364, 86, 28)
            btnCancelar.SetBounds(426, 364, 86, 28)
            btnAceptar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            btnCancelar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Me.Controls.AddRange(New Control() {lblBuscar, txtBuscar, itemListView, btnAceptar, btnCancelar})
            ' Enter triggers Aceptar (which picks the highlighted row) and Esc triggers Cancelar.
            Me.AcceptButton = btnAceptar
            Me.CancelButton = btnCancelar
        End Sub

        ''' <summary>Testigos, cobradores y los informes por empleado eligen empleados; lo demás, clientes.</summary>
        Private Function esDeEmpleados() As Boolean
            ' Any other loadingOption value falls through to the client list.
            Return opcion = loadingOption.testigosParaPrestamos Or opcion = loadingOption.cargarEmpleados Or opcion = loadingOption.EmpleadosActivos Or opcion = loadingOption.empleado
        End Function

        ''' <summary>
        ''' Loads the data once when the form opens and then fills the list with an empty filter, so
        ''' every row is shown at first.
        ''' </summary>
        Private Sub frmItemList_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                If esDeEmpleados() Then
                    ' Only cargarEmpleados loads all employees; the other employee options load
                    ' just those whose state is activo.
                    If opcion = loadingOption.cargarEmpleados Then
                        curEmpleadoTable = spEmpleadosTA.spEmpleados()
                    Else
                        curEmpleadoTable = spEmpleadosTA.spEmpleadosEstado(CShort(empleadoEstado.activo))
                    End If
                ElseIf loadTableItems Or IsNothing(curClienteTable) Then
                    curClienteTable = spClientesTA.spClientes()
                End If
                llenarLista()
                txtBuscar.Focus()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub llenarLista()
            ' The filter is trimmed and lower-cased once, so the search is case-insensitive and
            ' ignores surrounding spaces.
            Dim filtro As String = txtBuscar.Text.Trim.ToLower
            Dim lvItem As ListViewItem
            itemListView.BeginUpdate()
            itemListView.Items.Clear()
            If esDeEmpleados() Then
                For Each oEmpleadoRow As RecursosHDS.spEmpleadosRow In curEmpleadoTable
                    Dim nombre As String = (oEmpleadoRow.Nombre & " " & oEmpleadoRow.Apellido).Trim
                    ' A row passes if the filter is empty, is contained anywhere in the full name,
                    ' or equals the ID exactly: filter "12" keeps ID 12 but not ID 120 unless "12"
                    ' occurs in its name.
                    If filtro = "" OrElse nombre.ToLower.Contains(filtro) OrElse CStr(oEmpleadoRow.EmpleadoID) = filtro Then
                        lvItem = itemListView.Items.Add(CStr(oEmpleadoRow.EmpleadoID))
                        lvItem.SubItems.Add(nombre)
                        ' Cargo is stored as a number and shown as the name of the matching
                        ' RecursoRol value.
                        lvItem.SubItems.Add(CType(oEmpleadoRow.Cargo, RecursoRol).ToString)
                        lvItem.SubItems.Add(CStr(oEmpleadoRow.OficinaID))
                    End If
                Next
            Else
                For Each oClienteRow As ClientesDS.spClientesRow In curClienteTable
                    Dim nombre As String = (oClienteRow.Nombres & " " & oClienteRow.Apellidos).Trim
                    If filtro = "" OrElse nombre.ToLower.Contains(filtro) OrElse CStr(oClienteRow.ClienteID) = filtro Then
                        lvItem = itemListView.Items.Add(CStr(oClienteRow.ClienteID))
                        lvItem.SubItems.Add(nombre)
                        lvItem.SubItems.Add(oClienteRow.FechaDeNacimiento.ToShortDateString)
                        lvItem.SubItems.Add(CStr(oClienteRow.OficinaID))
                    End If
                Next
            End If
            ' Selecting the first match after each refilter lets Enter accept the top result
            ' without clicking the list.
            If itemListView.Items.Count > 0 Then itemListView.Items(0).Selected = True
            itemListView.EndUpdate()
        End Sub

        Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
            Try
                ' Every keystroke rebuilds the whole list from the in-memory table; no database
                ' call is made here.
                llenarLista()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub itemListView_DoubleClick(sender As Object, e As EventArgs) Handles itemListView.DoubleClick
            elegir()
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            elegir()
        End Sub

        Private Sub elegir()
            Try
                ' With MultiSelect off there is at most one selection; with none, a message is
                ' shown and the dialog stays open.
                If itemListView.SelectedItems.Count = 0 Then
                    Debug.debugg.handleMessage("Debe elegir " & If(esDeEmpleados(), "un empleado", "un cliente") & " de la lista.")
                    Exit Sub
                End If
                ' The ID is read back from the first column's text, which llenarLista wrote with
                ' CStr, so it converts back to the same integer.
                Dim id As Integer = CInt(itemListView.SelectedItems(0).Text)
                If esDeEmpleados() Then
                    ' Looks the row up by primary key in the same table the list was built from,
                    ' giving the caller the full row and not only the ID and name.
                    curEmpleadoRow = curEmpleadoTable.FindByEmpleadoID(id)
                Else
                    curClienteRow = curClienteTable.FindByClienteID(id)
                End If
                individualID = CStr(id)
                ' The name comes from the second column, i.e. the trimmed "first last" string, not
                ' the raw table fields.
                individualName = itemListView.SelectedItems(0).SubItems(1).Text
                SelectedItem = True
                operacionCancelada = False
                ' Setting DialogResult on a modal form closes it and returns OK from ShowDialog.
                Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            ' Clears the selection flag so a caller reusing this instance does not see a prior
            ' choice.
            SelectedItem = False
            operacionCancelada = True
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
