Imports Config
Imports coreTypes
Imports CoreDB

Namespace Global.CoreBase

    ''' <summary>Elige al empleado que hace de notario, firma legal, alguacil o mensajero (RecursoRol) de un préstamo.</summary>
    Public Class frmGetRecurso
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Read by the caller after the dialog closes. It is True only once elegir has stored a row
        ''' in oRecursoRow, and Cancelar sets it back to False.
        ''' </summary>
        Public estaElRecursoElegido As Boolean = False
        ''' <summary>
        ''' The chosen employee row, taken from curRecursosTable by its EmpleadoID. It stays Nothing
        ''' when nothing was chosen.
        ''' </summary>
        Public oRecursoRow As RecursosHDS.spEmpleadosRow = Nothing

        Private oPTent As GarveLin.frmPresTent
        Private rol As RecursoRol
        Private curRecursosTable As RecursosHDS.spEmpleadosDataTable
        Private spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
        Friend WithEvents lblRol As New Label
        Friend WithEvents recursosList As New ListView
        Friend WithEvents btnAceptar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(oPTent As GarveLin.frmPresTent, rol As RecursoRol)
            Me.oPTent = oPTent
            Me.rol = rol
            prepararDialogo(Me, "Elegir " & rol.ToString, enBarraDeTareas:=False)
            lblRol.Text = "Empleados activos con el cargo " & rol.ToString & ":"
            lblRol.SetBounds(8, 8, 384, 20)
            prepararLista(recursosList, 8, 30, 384, 220, seleccionMultiple:=False, ocultarSeleccion:=False)
            recursosList.Columns.Add("ID", 60)
            recursosList.Columns.Add("Nombre", 230)
            recursosList.Columns.Add("Oficina", 70)
            btnAceptar.Text = "Aceptar"
            btnCancelar.Text = "Cancelar"
            btnAceptar.SetBounds(210, 258, 86, 28)
            btnCancelar.SetBounds(306, 258, 86, 28)
            Me.Controls.AddRange(New Control() {lblRol, recursosList, btnAceptar, btnCancelar})
            ' Enter runs Aceptar and Esc runs Cancelar, so the keyboard takes the same elegir and
            ' cancel paths as the buttons.
            Me.AcceptButton = btnAceptar
            Me.CancelButton = btnCancelar
            Me.ClientSize = New Size(400, 294)
        End Sub

        Private Sub frmGetRecurso_Load(sender As Object, e As EventArgs) Handles Me.Load
            Try
                ' Asks for employees in the active state, passing rol as every one of the seven
                ' role arguments of the query.
                curRecursosTable = spEmpleadosTA.spEmpleadosCargosEstado(CShort(empleadoEstado.activo), rol, rol, rol, rol, rol, rol, rol)
                For Each oEmpleadoRow As RecursosHDS.spEmpleadosRow In curRecursosTable
                    ' The ID column holds the EmpleadoID as text, and elegir converts it back to
                    ' find the row.
                    Dim lvItem As ListViewItem = recursosList.Items.Add(CStr(oEmpleadoRow.EmpleadoID))
                    lvItem.SubItems.Add((oEmpleadoRow.Nombre & " " & oEmpleadoRow.Apellido).Trim)
                    lvItem.SubItems.Add(CStr(oEmpleadoRow.OficinaID))
                Next
                If recursosList.Items.Count = 0 Then
                    ' With no matching employees, the label explains why the list is empty and
                    ' where to add them.
                    lblRol.Text = "No hay empleados activos con el cargo " & rol.ToString & ". Agréguelos en Recursos Humanos."
                Else
                    ' Preselecting the first row lets Enter or Aceptar pick it at once, since
                    ' elegir refuses an empty selection.
                    recursosList.Items(0).Selected = True
                End If
            Catch ex As Exception
                ' A failed query is only logged. The list stays empty, and elegir then finds
                ' nothing selected.
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        ''' <summary>
        ''' Double-clicking a row takes the same path as Aceptar.
        ''' </summary>
        Private Sub recursosList_DoubleClick(sender As Object, e As EventArgs) Handles recursosList.DoubleClick
            elegir()
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            elegir()
        End Sub

        Private Sub elegir()
            If recursosList.SelectedItems.Count = 0 Then
                Debug.debugg.handleMessage("Debe elegir un empleado de la lista.")
                Exit Sub
            End If
            ' Only the first selected item counts, and the list was set up for single selection.
            oRecursoRow = curRecursosTable.FindByEmpleadoID(CInt(recursosList.SelectedItems(0).Text))
            estaElRecursoElegido = True
            ' Setting DialogResult closes the modal dialog and returns OK to ShowDialog.
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            estaElRecursoElegido = False
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
