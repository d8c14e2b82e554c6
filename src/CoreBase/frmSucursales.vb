Imports Config
Imports coreTypes
Imports CoreDB

Namespace Global.CoreBase

    ''' <summary>Elige una oficina (sucursal) abierta de la empresa.</summary>
    Public Class frmSucursalesList
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Two small dialogs over offices and their staff. frmSucursalesList loads the offices
        ''' returned by spOficinasEstado(1S) and preselects the current employee's office. It hands
        ''' the chosen ID back through SucursalID and operacioCancelada. frmEncargados fills a combo
        ''' with the same offices and, on each change, reloads the active employees of the chosen
        ''' office, checking each one whose Funcion is "Encargado". On Guardar it writes back only
        ''' the employees whose check differs from the stored Funcion.
        ''' </summary>
        Public operacioCancelada As Boolean = True
        ''' <summary>
        ''' Only meaningful when operacioCancelada is False; otherwise it keeps 0. operacioCancelada
        ''' starts True and only elegir clears it, so closing the window by any other route reads as
        ''' cancelled.
        ''' </summary>
        Public SucursalID As Integer = 0

        Private oPTent As GarveLin.frmPresTent
        Private spOficinasTA As New RecursosHDSTableAdapters.spOficinasTableAdapter
        Friend WithEvents sucursalesList As New ListView
        Friend WithEvents btnAceptar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(oPTent As GarveLin.frmPresTent)
            Me.oPTent = oPTent
            Me.Text = "Elegir Sucursal"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            prepararLista(sucursalesList, 8, 8, 344, 220, seleccionMultiple:=False, ocultarSeleccion:=False)
            sucursalesList.Columns.Add("ID", 60)
            sucursalesList.Columns.Add("Sucursal", 160)
            sucursalesList.Columns.Add("Ciudad", 110)
            btnAceptar.Text = "Aceptar"
            btnCancelar.Text = "Cancelar"
            btnAceptar.SetBounds(170, 236, 86, 28)
            btnCancelar.SetBounds(266, 236, 86, 28)
            Me.Controls.AddRange(New Control() {sucursalesList, btnAceptar, btnCancelar})
            Me.AcceptButton = btnAceptar
            Me.CancelButton = btnCancelar
            Me.ClientSize = New Size(360, 272)
        End Sub

        Private Sub frmSucursalesList_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                For Each oOficinaRow As RecursosHDS.spOficinasRow In spOficinasTA.spOficinasEstado(1S)
                    Dim lvItem As ListViewItem = sucursalesList.Items.Add(CStr(oOficinaRow.OficinaID))
                    lvItem.SubItems.Add(oOficinaRow.Oficina)
                    lvItem.SubItems.Add(oOficinaRow.Ciudad)
                    ' Preselects the office of the current employee
                    ' (curConf.curEmpleadoOficinaID).
                    If oOficinaRow.OficinaID = curConf.curEmpleadoOficinaID Then lvItem.Selected = True
                Next
                ' If that office is not in the list, the first office is selected instead. An
                ' empty list leaves nothing selected, and elegir then only shows its message.
                If sucursalesList.SelectedItems.Count = 0 And sucursalesList.Items.Count > 0 Then sucursalesList.Items(0).Selected = True
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub sucursalesList_DoubleClick(sender As Object, e As EventArgs) Handles sucursalesList.DoubleClick
            elegir()
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            elegir()
        End Sub

        Private Sub elegir()
            If sucursalesList.SelectedItems.Count = 0 Then
                Debug.debugg.handleMessage("Debe elegir una sucursal.")
                Exit Sub
            End If
            ' The first column holds CStr(OficinaID), so converting it back gives the ID.
            SucursalID = CInt(sucursalesList.SelectedItems(0).Text)
            operacioCancelada = False
            ' Setting DialogResult closes the form when it was opened with ShowDialog, leaving
            ' SucursalID for the caller to read.
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            operacioCancelada = True
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

    ''' <summary>Los encargados de cada oficina: los empleados activos de la oficina marcados con la función "Encargado".</summary>
    Public Class frmEncargados
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Stored in the employee row's Funcion column to mark an office manager; Guardar writes
        ''' either this or an empty string.
        ''' </summary>
        Public Const funcionEncargado As String = "Encargado"

        Private oPTent As GarveLin.frmPresTent
        Private spOficinasTA As New RecursosHDSTableAdapters.spOficinasTableAdapter
        Private spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
        ''' <summary>
        ''' The employees last loaded for the selected office. Guardar looks rows up here by ID, and
        ''' it is Nothing until an office has been selected.
        ''' </summary>
        Private curEmpleadosTable As RecursosHDS.spEmpleadosDataTable
        Friend WithEvents lblSucursal As New Label
        Friend WithEvents cbxSucursal As New ComboBox
        Friend WithEvents empleadosList As New CheckedListBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New(oPTent As GarveLin.frmPresTent)
            Me.oPTent = oPTent
            prepararDialogo(Me, "Encargados de Sucursales", enBarraDeTareas:=False)
            lblSucursal.Text = "Sucursal"
            lblSucursal.SetBounds(8, 11, 60, 20)
            cbxSucursal.DropDownStyle = ComboBoxStyle.DropDownList
            cbxSucursal.SetBounds(70, 8, 282, 22)
            empleadosList.SetBounds(8, 38, 344, 220)
            empleadosList.CheckOnClick = True
            btnGuardar.Text = "Guardar"
            btnCerrar.Text = "Cerrar"
            btnGuardar.SetBounds(170, 266, 86, 28)
            btnCerrar.SetBounds(266, 266, 86, 28)
            Me.Controls.AddRange(New Control() {lblSucursal, cbxSucursal, empleadosList, btnGuardar, btnCerrar})
            Me.CancelButton = btnCerrar
            Me.ClientSize = New Size(360, 302)
        End Sub

        Private Sub frmEncargados_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                For Each oOficinaRow As RecursosHDS.spOficinasRow In spOficinasTA.spOficinasEstado(1S)
                    cbxSucursal.Items.Add(oOficinaRow.OficinaID & " - " & oOficinaRow.Oficina)
                Next
                ' Selecting index 0 raises SelectedIndexChanged, which loads that office's
                ' employees.
                If cbxSucursal.Items.Count > 0 Then cbxSucursal.SelectedIndex = 0
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub cbxSucursal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxSucursal.SelectedIndexChanged
            Try
                ' Items read "ID - Oficina", so the ID is the text before the first hyphen: "12 -
                ' Centro" gives "12 ", trimmed to 12. A hyphen inside the office name does not
                ' matter, since only piece 0 is used.
                Dim oficinaID As Integer = CInt(CStr(cbxSucursal.SelectedItem).Split("-"c)(0).Trim)
                curEmpleadosTable = spEmpleadosTA.spEmpleadosOficinaIDEstado(oficinaID, CShort(empleadoEstado.activo))
                empleadosList.Items.Clear()
                For Each oEmpleadoRow As RecursosHDS.spEmpleadosRow In curEmpleadosTable
                    ' Each line reads "ID - Nombre Apellido (Cargo)", with Cargo shown as its
                    ' RecursoRol name. A line starts checked when Funcion equals funcionEncargado.
                    ' Lines are tied back to rows only through the ID at the start of each line.
                    empleadosList.Items.Add(oEmpleadoRow.EmpleadoID & " - " & (oEmpleadoRow.Nombre & " " & oEmpleadoRow.Apellido).Trim & " (" & CType(oEmpleadoRow.Cargo, RecursoRol).ToString & ")",
                                            CStr(oEmpleadoRow("Funcion")) = funcionEncargado)
                Next
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                If IsNothing(curEmpleadosTable) Then Exit Sub
                For i As Integer = 0 To empleadosList.Items.Count - 1
                    ' The employee ID is parsed back from the line text the same way the office ID
                    ' is, then matched to its row.
                    Dim oEmpleadoRow As RecursosHDS.spEmpleadosRow = curEmpleadosTable.FindByEmpleadoID(CInt(CStr(empleadosList.Items(i)).Split("-"c)(0).Trim))
                    Dim esEncargado As Boolean = CStr(oEmpleadoRow("Funcion")) = funcionEncargado
                    ' Only changed rows are written. An unchecked employee whose Funcion holds
                    ' some other value keeps it. Checking that employee replaces the value with
                    ' "Encargado", and unchecking an Encargado sets Funcion to an empty string.
                    If empleadosList.GetItemChecked(i) <> esEncargado Then
                        oEmpleadoRow("Funcion") = If(empleadosList.GetItemChecked(i), funcionEncargado, "")
                        ' Each changed row goes to the adapter in its own Update call, one per
                        ' pass of the loop.
                        spEmpleadosTA.Update(oEmpleadoRow)
                    End If
                Next
                Debug.debugg.handleMessage("Los encargados de la sucursal han sido guardados.")
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Me.Close()
        End Sub

    End Class

End Namespace
