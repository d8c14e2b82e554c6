Imports Config
Imports coreTypes
Imports CoreDB

Namespace Global.ProBase

    ''' <summary>La pestaña de recursos humanos: lista los empleados; su menú cambia encargado, cargo, estado, autorizaciones u oficina.</summary>
    Public Class RecursosControl
        Inherits System.Windows.Forms.UserControl

        Public referenteCel As String
        Public referenteNombre As String
        Public referenteTel As String
        Public referenteTelefono As String

        Public WithEvents empleadosList As New ListView
        Public WithEvents empleadoContextMenu As New ContextMenuStrip
        Public WithEvents EncargadoToolStripMenuItem As New ToolStripMenuItem("Encargado de su oficina")
        Public WithEvents CargoToolStripMenuItem As New ToolStripMenuItem("Cargo")
        Public WithEvents EstadoToolStripMenuItem As New ToolStripMenuItem("Activar / Desactivar")
        Public WithEvents AutorizacionesToolStripMenuItem As New ToolStripMenuItem("Autorizaciones")
        Public WithEvents OficinaToolStripMenuItem As New ToolStripMenuItem("Oficina")
        Friend WithEvents btnActualizar As New Button

        ''' <summary>
        ''' Table adapters for employees and for per-employee authorizations. Every read and write
        ''' on this tab goes through these two adapters.
        ''' </summary>
        Private spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
        Private spAutorizacionesTA As New RecursosHDSTableAdapters.spAutorizacionesTableAdapter
        ''' <summary>
        ''' Holds the table from the most recent load. empleadoElegido finds rows in it, and every
        ''' edit is saved from a row of this table.
        ''' </summary>
        Private curEmpleadosTable As RecursosHDS.spEmpleadosDataTable

        Public Sub New()
            ' All five menu items are added to the context menu in a disabled state.
            For Each item As ToolStripMenuItem In New ToolStripMenuItem() {EncargadoToolStripMenuItem, CargoToolStripMenuItem, EstadoToolStripMenuItem, AutorizacionesToolStripMenuItem, OficinaToolStripMenuItem}
                item.Enabled = False
                empleadoContextMenu.Items.Add(item)
            Next
            ' Builds the Cargo submenu with one item for each RecursoRol value whose name does not
            ' start with "usr". The integer value is stored in Tag, and cargoElegido reads it back
            ' as the new Cargo.
            For Each rol As RecursoRol In [Enum].GetValues(GetType(RecursoRol))
                Dim nombre As String = [Enum].GetName(GetType(RecursoRol), rol)
                If Not nombre.StartsWith("usr") Then
                    Dim item As New ToolStripMenuItem(nombre) With {.Tag = CInt(rol)}
                    AddHandler item.Click, AddressOf cargoElegido
                    CargoToolStripMenuItem.DropDownItems.Add(item)
                End If
            Next
            btnActualizar.Text = "Actualizar"
            btnActualizar.SetBounds(8, 8, 100, 26)
            empleadosList.SetBounds(8, 40, 850, 540)
            empleadosList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            empleadosList.View = View.Details
            empleadosList.FullRowSelect = True
            empleadosList.MultiSelect = False
            empleadosList.ContextMenuStrip = empleadoContextMenu
            empleadosList.Columns.Add("ID", 60)
            empleadosList.Columns.Add("Nombre", 240)
            empleadosList.Columns.Add("Cargo", 110)
            empleadosList.Columns.Add("Oficina", 60)
            empleadosList.Columns.Add("Estado", 80)
            empleadosList.Columns.Add("Función", 120)
            empleadosList.Columns.Add("Correo", 160)
            Me.Controls.AddRange(New Control() {btnActualizar, empleadosList})
        End Sub

        Private Sub RecursosControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            ' The list reloads each time the tab becomes visible while enabled. It does not reload
            ' in the designer, where no database is available.
            If Me.Visible And Me.Enabled And Not Me.DesignMode Then cargarEmpleados()
        End Sub

        Private Sub btnActualizar_Click(sender As Object, e As EventArgs) Handles btnActualizar.Click
            cargarEmpleados()
        End Sub

        Private Sub cargarEmpleados()
            Try
                ' The query runs before the list is cleared. If it throws, the list and
                ' curEmpleadosTable keep their previous contents and the error is logged.
                curEmpleadosTable = spEmpleadosTA.spEmpleados()
                empleadosList.Items.Clear()
                For Each oEmpleadoRow As RecursosHDS.spEmpleadosRow In curEmpleadosTable
                    ' The first column's text is the EmpleadoID. empleadoElegido parses it back to
                    ' find the row.
                    Dim lvItem As ListViewItem = empleadosList.Items.Add(CStr(oEmpleadoRow.EmpleadoID))
                    lvItem.SubItems.Add((oEmpleadoRow.Nombre & " " & oEmpleadoRow.Apellido).Trim)
                    ' Cargo is shown as its RecursoRol name. The Estado column shows "Activo" only
                    ' for empleadoEstado.activo and "Inactivo" for every other value.
                    lvItem.SubItems.Add(CType(oEmpleadoRow.Cargo, RecursoRol).ToString)
                    lvItem.SubItems.Add(CStr(oEmpleadoRow.OficinaID))
                    lvItem.SubItems.Add(If(oEmpleadoRow.Estado = empleadoEstado.activo, "Activo", "Inactivo"))
                    lvItem.SubItems.Add(CStr(oEmpleadoRow("Funcion")))
                    lvItem.SubItems.Add(oEmpleadoRow.Correo)
                Next
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Function empleadoElegido() As RecursosHDS.spEmpleadosRow
            ' Returns Nothing when no row is selected. Every menu handler exits early in that
            ' case.
            If empleadosList.SelectedItems.Count = 0 Then Return Nothing
            Return curEmpleadosTable.FindByEmpleadoID(CInt(empleadosList.SelectedItems(0).Text))
        End Function

        Private Sub guardar(oEmpleadoRow As RecursosHDS.spEmpleadosRow)
            ' The row is written through the adapter, and then the whole list is reloaded. The
            ' reload replaces curEmpleadosTable, so a row obtained before saving belongs to the
            ' old table.
            spEmpleadosTA.Update(oEmpleadoRow)
            cargarEmpleados()
        End Sub

        ''' <summary>Marca o desmarca al empleado como encargado (Funcion "Encargado") de su oficina.</summary>
        Private Sub EncargadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncargadoToolStripMenuItem.Click
            Try
                Dim oEmpleadoRow As RecursosHDS.spEmpleadosRow = empleadoElegido()
                If IsNothing(oEmpleadoRow) Then Exit Sub
                ' Toggles the Funcion value. "Encargado" becomes "", and any other value becomes
                ' "Encargado"; for example, "Cajero" becomes "Encargado".
                oEmpleadoRow("Funcion") = If(CStr(oEmpleadoRow("Funcion")) = "Encargado", "", "Encargado")
                guardar(oEmpleadoRow)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub cargoElegido(sender As Object, e As EventArgs)
            Try
                Dim oEmpleadoRow As RecursosHDS.spEmpleadosRow = empleadoElegido()
                If IsNothing(oEmpleadoRow) Then Exit Sub
                ' Tag holds the CInt of the RecursoRol that was set when the Cargo submenu was
                ' built.
                oEmpleadoRow.Cargo = CInt(CType(sender, ToolStripMenuItem).Tag)
                guardar(oEmpleadoRow)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub EstadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoToolStripMenuItem.Click
            Try
                Dim oEmpleadoRow As RecursosHDS.spEmpleadosRow = empleadoElegido()
                If IsNothing(oEmpleadoRow) Then Exit Sub
                ' The employee who is currently signed in cannot toggle their own state in either
                ' direction.
                If oEmpleadoRow.EmpleadoID = curConf.curEmpleadoID Then
                    Debug.debugg.handleMessage("No puede desactivarse a sí mismo.")
                    Exit Sub
                End If
                ' Toggles Estado. empleadoEstado.activo becomes 0, and any other value becomes
                ' empleadoEstado.activo.
                oEmpleadoRow("Estado") = If(CShort(oEmpleadoRow("Estado")) = empleadoEstado.activo, 0S, CShort(empleadoEstado.activo))
                guardar(oEmpleadoRow)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        ''' <summary>Marca las funciones (Funciones) que el empleado tiene autorizadas.</summary>
        Private Sub AutorizacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutorizacionesToolStripMenuItem.Click
            Try
                Dim oEmpleadoRow As RecursosHDS.spEmpleadosRow = empleadoElegido()
                If IsNothing(oEmpleadoRow) Then Exit Sub
                ' Loads the employee's existing authorization rows, where each row grants one
                ' Funcion value.
                Dim oAutorizaciones As RecursosHDS.spAutorizacionesDataTable = spAutorizacionesTA.spAutorizacionesEmpleadoID(oEmpleadoRow.EmpleadoID)
                Using frm As New Form With {.Text = "Autorizaciones de " & oEmpleadoRow.Nombre & " " & oEmpleadoRow.Apellido, .ClientSize = New Size(360, 460), .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .ShowInTaskbar = False}
                    Dim lista As New CheckedListBox With {.Location = New Point(8, 8), .Size = New Size(344, 404), .CheckOnClick = True, .Sorted = False}
                    Dim btnGuardar As New Button With {.Text = "Guardar", .Location = New Point(266, 420), .Size = New Size(86, 28), .DialogResult = DialogResult.OK}
                    ' Tracks values already listed, so enum names that share a value produce only
                    ' one checkbox. An item starts checked when a row for its value already
                    ' exists.
                    Dim nombres As New List(Of String)
                    For Each nombre As String In [Enum].GetNames(GetType(Funciones))
                        Dim valor As Integer = CInt([Enum].Parse(GetType(Funciones), nombre))
                        If Not nombres.Contains(CStr(valor)) Then
                            nombres.Add(CStr(valor))
                            lista.Items.Add(nombre, oAutorizaciones.Select("Funcion = " & valor).Length > 0)
                        End If
                    Next
                    frm.Controls.AddRange(New Control() {lista, btnGuardar})
                    frm.AcceptButton = btnGuardar
                    ' Closing the dialog without Guardar returns something other than OK, so
                    ' nothing is changed.
                    If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                    For i As Integer = 0 To lista.Items.Count - 1
                        ' Item text is the enum name, which is parsed back to its value. This
                        ' works because only names were added to the list.
                        Dim valor As Integer = CInt([Enum].Parse(GetType(Funciones), CStr(lista.Items(i))))
                        Dim filas() As DataRow = oAutorizaciones.Select("Funcion = " & valor)
                        ' Checked with no existing row adds a row, and checked with a row leaves
                        ' it untouched. Unchecked deletes every row for that value. For example,
                        ' unchecking a value that has two rows deletes both, and unchecking one
                        ' with no row does nothing.
                        If lista.GetItemChecked(i) And filas.Length = 0 Then
                            Dim oFila As RecursosHDS.spAutorizacionesRow = CType(oAutorizaciones.NewRow(), RecursosHDS.spAutorizacionesRow)
                            oFila("EmpleadoID") = oEmpleadoRow.EmpleadoID
                            oFila("Funcion") = valor
                            oAutorizaciones.Rows.Add(oFila)
                        ElseIf Not lista.GetItemChecked(i) Then
                            For Each fila As DataRow In filas
                                fila.Delete()
                            Next
                        End If
                    Next
                    ' A single Update sends both the added and the deleted rows to the database.
                    spAutorizacionesTA.Update(oAutorizaciones)
                End Using
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub OficinaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OficinaToolStripMenuItem.Click
            Try
                Dim oEmpleadoRow As RecursosHDS.spEmpleadosRow = empleadoElegido()
                Dim oficinaID As Integer = 0
                If IsNothing(oEmpleadoRow) Then Exit Sub
                Dim respuesta As String = InputBox("Oficina (número) de " & oEmpleadoRow.Nombre & " " & oEmpleadoRow.Apellido, "Oficina", CStr(oEmpleadoRow.OficinaID))
                ' InputBox returns "" both when the user cancels and when the box is left empty,
                ' so both cases leave the office unchanged.
                If respuesta = "" Then Exit Sub
                ' Rejects text that is not an integer and any value below 1. For example, "0",
                ' "-3" and "abc" all show the message without saving.
                If Not Integer.TryParse(respuesta, oficinaID) OrElse oficinaID < 1 Then
                    Debug.debugg.handleMessage("La oficina debe ser un número mayor que cero.")
                    Exit Sub
                End If
                oEmpleadoRow.OficinaID = oficinaID
                guardar(oEmpleadoRow)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

    End Class

End Namespace
