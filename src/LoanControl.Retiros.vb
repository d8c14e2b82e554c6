' Handles the actions on the loan focused in ListPrestamos and fills the director toolbar. The
' loan actions can open the guarantor's client view, list the guarantor's loans, or retire the
' loan with a new state and stage. Every action finds its row in curPrestamosTable by the focused
' item's text, which is the loan ID. Each retire handler asks for confirmation, changes the state,
' and saves an automatic note naming the employee. It then opens frmAnotaciones so the user can
' type the reason. downloadPrestamos passes its filter to fillPrestamos through shared fields, and
' readPrestamos and CoDeudor both reload the list through it.
Imports System.Threading
Imports CoreDB
Imports Debug

Partial Public Class LoanControl

    Inherits CoreBase.coreCredits

#Region "Clientes"

    Private Sub MásInformaciónToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MásInformaciónToolStripMenuItem1.Click
        ' The row is declared locally here, so this handler leaves the shared curPrestamoRow
        ' untouched. The retire handlers below do assign that shared row.
        Dim curPrestamoRow As prestamosDS.spPrestamosRow = Nothing
        Try
            ' If no item has focus, FocusedItem is Nothing. If the ID is not in curPrestamosTable,
            ' FindByPrestamoID returns Nothing. In both cases the next line throws, and the Catch
            ' shows the error to the user instead of switching views.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' Loans with no guarantor do nothing, so the click is silently ignored.
            If Not curPrestamoRow.IsGaranteIDNull Then
                ' GaranteID is a client ID, so the guarantor opens in the client-management view
                ' of PTent.
                PTent.switchToManejarCliente(curPrestamoRow.GaranteID)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=True)
        End Try

    End Sub

    Private Sub CoDeudorToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CoDeudorToolStripMenuItem1.Click
        Try
            ' The row is looked up twice, once for the null check and once for the ID, and both
            ' lookups use the same focused text.
            If Not curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text).IsGaranteIDNull Then
                ' filterType clienteID, not the default clientes, makes downloadPrestamos filter
                ' the list to the loans whose client is the guarantor.
                downloadPrestamos(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text).GaranteID,
                               coreTypes.apartaciones.clienteID)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=True)
        End Try
    End Sub

    ''' <summary>
    ''' Retires the loan with state sinRenovacion and stage prestamoTerminado. The guard, the two
    ''' notes and the dialog follow the same sequence as the other retire handlers.
    ''' </summary>
    Private Sub RetirarComoPerdidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RetirarComoPerdidoToolStripMenuItem.Click
        Dim oNota As String
        Dim estadoAnterior As String = Nothing
        Dim estadoNuevo As String = Nothing
        Dim notaConEmpleado As String = Nothing
        Dim prestamoID As String = Nothing
        Dim clienteID As Integer = 0

        Try
            prestamoID = ListPrestamos.FocusedItem.Text
            ' Assigns the shared curPrestamoRow, which other code in the class can see after this
            ' handler runs.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            clienteID = curPrestamoRow.ClienteID

            ' Answering No exits without any change: no state update, no note and no dialog.
            If MsgBox("¿Está seguro de retirar el Préstamo " & curPrestamoRow.PrestamoID & "? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The old state phrase is read before modificarEstado runs, so the note records
                ' the state the loan had before the change.
                estadoAnterior = Config.curConf.toPhrase([Enum].GetName(GetType(coreTypes.estadoDePrestamo), curPrestamoRow.Estado))
                ' The row is looked up again by its own PrestamoID, so it is the same row as
                ' curPrestamoRow. The state and stage are applied together through oLoans.
                PTent.oLoans.modificarEstado(curPrestamosTable.FindByPrestamoID(curPrestamoRow.PrestamoID), coreTypes.estadoDePrestamo.sinRenovacion, coreTypes.etapaDePrestamo.prestamoTerminado)
                estadoNuevo = Config.curConf.toPhrase(coreTypes.estadoDePrestamo.sinRenovacion.ToString)

                ''meter notas
                oNota = "El estado del Préstamo " & prestamoID & " ha sido cambiado desde " & estadoAnterior & " a " & estadoNuevo
                ' Example: for loan 123 going from phrase A to phrase B, the saved note reads "El
                ' estado del Préstamo 123 ha sido cambiado desde A a B por" followed by the
                ' current employee's name.
                notaConEmpleado = oNota & " por " & PTent.oLoans.spEmpleadosTA.spEmpleadoNombre(PTent.oConfig.curEmpleadoID)
                ' This automatic note is saved for the loan and its client at oLoans.currentTime
                ' before the dialog opens. It is therefore stored whatever the user does in the
                ' dialog.
                PTent.oLoans.guardarAnotaciones(notaConEmpleado, prestamoID, 0, clienteID, PTent.oLoans.currentTime, False, Nothing, False, Nothing, Nothing, True)

                ' The dialog text reuses the note without the employee name and ends in " debido a
                ' ", so the user only has to complete the reason.
                oNota &= " debido a "
                Dim seguimientosForm As New CoreBase.frmAnotaciones
                seguimientosForm.notasMode(prestamoID, CStr(clienteID), PTent.oConfig.curEmpleadoID, Nothing, PTent)
                seguimientosForm.txtNotas.Text = oNota
                ' ShowDialog is modal, so the handler waits here until the notes form closes.
                seguimientosForm.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=True)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the handler above, but the loan moves to state Perdido with stage
    ''' prestamoTerminado.
    ''' </summary>
    Private Sub RetirarPerdiendoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RetirarPerdiendoToolStripMenuItem.Click
        Dim oNota As String
        Dim estadoAnterior As String = Nothing
        Dim estadoNuevo As String = Nothing
        Dim notaConEmpleado As String = Nothing
        Dim prestamoID As String = Nothing
        Dim clienteID As Integer = 0

        Try
            prestamoID = ListPrestamos.FocusedItem.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            clienteID = curPrestamoRow.ClienteID

            If MsgBox("¿Está seguro de retirar el Préstamo " & curPrestamoRow.PrestamoID & "? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                estadoAnterior = Config.curConf.toPhrase([Enum].GetName(GetType(coreTypes.estadoDePrestamo), curPrestamoRow.Estado))

                ' Only the target state differs from the other retire handlers. The stage again
                ' marks the loan as finished.
                PTent.oLoans.modificarEstado(curPrestamosTable.FindByPrestamoID(curPrestamoRow.PrestamoID), coreTypes.estadoDePrestamo.Perdido, coreTypes.etapaDePrestamo.prestamoTerminado)
                estadoNuevo = Config.curConf.toPhrase(coreTypes.estadoDePrestamo.Perdido.ToString)

                ''meter notas
                oNota = "El estado del Préstamo " & prestamoID & " ha sido cambiado desde " & estadoAnterior & " a " & estadoNuevo
                notaConEmpleado = oNota & " por " & PTent.oLoans.spEmpleadosTA.spEmpleadoNombre(PTent.oConfig.curEmpleadoID)
                PTent.oLoans.guardarAnotaciones(notaConEmpleado, prestamoID, 0, clienteID, PTent.oLoans.currentTime, False, Nothing, False, Nothing, Nothing, True)

                oNota &= " debido a "
                Dim seguimientosForm As New CoreBase.frmAnotaciones
                seguimientosForm.notasMode(prestamoID, CStr(clienteID), PTent.oConfig.curEmpleadoID, Nothing, PTent)
                seguimientosForm.txtNotas.Text = oNota
                seguimientosForm.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=True)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence, but the loan moves to state quebrado with stage prestamoTerminado.
    ''' </summary>
    Private Sub RetirarPorBancaRotaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RetirarPorBancaRotaToolStripMenuItem.Click
        Dim oNota As String
        Dim estadoAnterior As String = Nothing
        Dim estadoNuevo As String = Nothing
        Dim notaConEmpleado As String = Nothing
        Dim prestamoID As String = Nothing
        Dim clienteID As Integer = 0

        Try
            prestamoID = ListPrestamos.FocusedItem.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            clienteID = curPrestamoRow.ClienteID

            If MsgBox("¿Está seguro de retirar el Préstamo " & curPrestamoRow.PrestamoID & "? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                estadoAnterior = Config.curConf.toPhrase([Enum].GetName(GetType(coreTypes.estadoDePrestamo), curPrestamoRow.Estado))

                ' The stage is prestamoTerminado, as in the other two terminal retirements.
                PTent.oLoans.modificarEstado(curPrestamosTable.FindByPrestamoID(curPrestamoRow.PrestamoID), coreTypes.estadoDePrestamo.quebrado, coreTypes.etapaDePrestamo.prestamoTerminado)
                estadoNuevo = Config.curConf.toPhrase(coreTypes.estadoDePrestamo.quebrado.ToString)

                ''meter notas
                oNota = "El estado del Préstamo " & prestamoID & " ha sido cambiado desde " & estadoAnterior & " a " & estadoNuevo
                notaConEmpleado = oNota & " por " & PTent.oLoans.spEmpleadosTA.spEmpleadoNombre(PTent.oConfig.curEmpleadoID)
                PTent.oLoans.guardarAnotaciones(notaConEmpleado, prestamoID, 0, clienteID, PTent.oLoans.currentTime, False, Nothing, False, Nothing, Nothing, True)

                oNota &= " debido a "
                Dim seguimientosForm As New CoreBase.frmAnotaciones
                seguimientosForm.notasMode(prestamoID, CStr(clienteID), PTent.oConfig.curEmpleadoID, Nothing, PTent)
                seguimientosForm.txtNotas.Text = oNota
                seguimientosForm.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the loan to state Refinanciado with stage ventanillaDeCobranza, not prestamoTerminado,
    ''' so the loan is not marked finished.
    ''' </summary>
    Private Sub RefinanciarManualmenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefinanciarManualmenteToolStripMenuItem.Click
        Dim oNota As String
        Dim estadoAnterior As String = Nothing
        Dim estadoNuevo As String = Nothing
        Dim notaConEmpleado As String = Nothing
        Dim prestamoID As String = Nothing
        Dim clienteID As Integer = 0

        Try
            prestamoID = ListPrestamos.FocusedItem.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            clienteID = curPrestamoRow.ClienteID

            ' The confirmation names the refinancing purpose and uses the focused ID directly
            ' instead of the row's PrestamoID.
            If MsgBox("¿Está seguro de retirar el Préstamo " & prestamoID & " para refinanciamiento manual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                estadoAnterior = Config.curConf.toPhrase([Enum].GetName(GetType(coreTypes.estadoDePrestamo), curPrestamoRow.Estado))
                ' Pending items of the loan are deactivated before the state change. Only the
                ' refinance and renegotiate handlers take this step.
                PTent.oLoans.desactivarPendientes(prestamoID)

                ' The row is found by the focused ID again, so it is the same row held in
                ' curPrestamoRow.
                PTent.oLoans.modificarEstado(curPrestamosTable.FindByPrestamoID(prestamoID), coreTypes.estadoDePrestamo.Refinanciado, coreTypes.etapaDePrestamo.ventanillaDeCobranza)
                estadoNuevo = Config.curConf.toPhrase(coreTypes.estadoDePrestamo.Refinanciado.ToString)

                ''meter notas
                oNota = "El estado del Préstamo " & prestamoID & " ha sido cambiado desde " & estadoAnterior & " a " & estadoNuevo
                notaConEmpleado = oNota & " por " & PTent.oLoans.spEmpleadosTA.spEmpleadoNombre(PTent.oConfig.curEmpleadoID)
                PTent.oLoans.guardarAnotaciones(notaConEmpleado, prestamoID, 0, clienteID, PTent.oLoans.currentTime, False, Nothing, False, Nothing, Nothing, True)

                oNota &= " debido a "
                Dim seguimientosForm As New CoreBase.frmAnotaciones
                seguimientosForm.notasMode(prestamoID, CStr(clienteID), PTent.oConfig.curEmpleadoID, Nothing, PTent)
                seguimientosForm.txtNotas.Text = oNota
                seguimientosForm.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the loan to state renegociado with stage ventanillaDeCobranza. The sequence matches
    ''' the refinance handler, including desactivarPendientes.
    ''' </summary>
    Private Sub RenegociarManualmenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenegociarManualmenteToolStripMenuItem.Click
        Dim oNota As String
        Dim estadoAnterior As String = Nothing
        Dim estadoNuevo As String = Nothing
        Dim notaConEmpleado As String = Nothing
        Dim prestamoID As String = Nothing
        Dim clienteID As Integer = 0

        Try
            prestamoID = ListPrestamos.FocusedItem.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            clienteID = curPrestamoRow.ClienteID

            If MsgBox("¿Está seguro de retirar el Préstamo " & prestamoID & " para renegociación manual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                estadoAnterior = Config.curConf.toPhrase([Enum].GetName(GetType(coreTypes.estadoDePrestamo), curPrestamoRow.Estado))
                ' As in the refinance handler, pending items are deactivated first, and only after
                ' the user confirms.
                PTent.oLoans.desactivarPendientes(prestamoID)

                PTent.oLoans.modificarEstado(curPrestamosTable.FindByPrestamoID(prestamoID), coreTypes.estadoDePrestamo.renegociado, coreTypes.etapaDePrestamo.ventanillaDeCobranza)
                estadoNuevo = Config.curConf.toPhrase(coreTypes.estadoDePrestamo.renegociado.ToString)

                ''meter notas
                oNota = "El estado del Préstamo " & prestamoID & " ha sido cambiado desde " & estadoAnterior & " a " & estadoNuevo
                notaConEmpleado = oNota & " por " & PTent.oLoans.spEmpleadosTA.spEmpleadoNombre(PTent.oConfig.curEmpleadoID)
                PTent.oLoans.guardarAnotaciones(notaConEmpleado, prestamoID, 0, clienteID, PTent.oLoans.currentTime, False, Nothing, False, Nothing, Nothing, True)

                oNota &= " debido a "
                Dim seguimientosForm As New CoreBase.frmAnotaciones
                seguimientosForm.notasMode(prestamoID, CStr(clienteID), PTent.oConfig.curEmpleadoID, Nothing, PTent)
                seguimientosForm.txtNotas.Text = oNota
                seguimientosForm.ShowDialog()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=True)
        End Try
    End Sub

#End Region

#Region "Prestamos"


    ''' <summary>
    ''' Shows the director toolbar and fills its selectors in order: branches, the first branch's
    ''' team, office managers, active employees, notaries, lawyers and bailiffs. Each list that
    ''' comes back empty leaves its selector empty or shows placeholder text.
    ''' </summary>
    Public Sub loadTeams()
        Dim tmpSucursales() As coreTech.Sucursal =
                 New coreTech.Sucursal() {}
        Dim tmpEmployees() As coreTech.Empleado =
                 New coreTech.Empleado() {}
        Dim tmpEncargados() As Object

        Try
            DirectoresToolStrip.Visible = True
            ' Resets reasignarMenuClicked each time the selectors are rebuilt.
            reasignarMenuClicked = False

            ' The branches depend on the current employee's ID and cargo, so each employee sees a
            ' different set.
            tmpSucursales = PTent.oLoans.retrieveSucursales(oConfig.curEmpleadoID, oConfig.curEmpleadoCargo)

            ' The rep list is cleared before any branch check, so it never keeps entries from an
            ' earlier load.
            cbxRepPrestamosToolStrip.Items.Clear()
            If Not IsNothing(tmpSucursales) Then
                If tmpSucursales.Length > 0 Then
                    cbxSucursalesToolStrip.ComboBox.Enabled = True
                    ' The branch combo is bound through DataSource, while the other combos get
                    ' items through AddRange.
                    cbxSucursalesToolStrip.ComboBox.DataSource = tmpSucursales
                    ' GetValue returns Object, so SucursalID is read by late binding. Only the
                    ' first branch's team is loaded here.
                    tmpEmployees = PTent.oLoans.retrieveSucursalTeam(tmpSucursales.GetValue(0).SucursalID)

                    If Not IsNothing(tmpEmployees) Then
                        If tmpEmployees.Length > 0 Then
                            ' The inner combo is enabled only if its tool strip host is enabled,
                            ' so a disabled host keeps it disabled.
                            cbxRepPrestamosToolStrip.ComboBox.Enabled = cbxRepPrestamosToolStrip.Enabled
                            cbxRepPrestamosToolStrip.ComboBox.Items.AddRange(tmpEmployees)
                            ' The first employee is preselected. This line is reached only when at
                            ' least one employee came back.
                            cbxRepPrestamosToolStrip.SelectedIndex = 0
                        Else
                            ' Both the empty-array case and the Nothing case show the same text
                            ' and disable the combo.
                            cbxRepPrestamosToolStrip.ComboBox.Text = "No Se Cargaron Empleados"
                            cbxRepPrestamosToolStrip.ComboBox.Enabled = False
                        End If
                    Else
                        cbxRepPrestamosToolStrip.ComboBox.Text = "No Se Cargaron Empleados"
                        cbxRepPrestamosToolStrip.ComboBox.Enabled = False
                    End If
                Else
                    ' With no branches, the rep combo stays cleared and no team is requested.
                    cbxSucursalesToolStrip.ComboBox.Text = "No Sucursales"
                    cbxSucursalesToolStrip.ComboBox.Enabled = False
                End If
            Else
                cbxSucursalesToolStrip.ComboBox.Text = "No Sucursales"
                cbxSucursalesToolStrip.ComboBox.Enabled = False
            End If


            ReasignarEncargadosToolStrip.ComboBox.Items.Clear()
            ReasignarEncargadosToolStrip.Items.Clear()
            ' The managers come from the current employee's office. A Nothing result makes
            ' GetLength throw, and the Catch below logs and rethrows.
            tmpEncargados = PTent.oLoans.retrieveEncargados(PTent.oConfig.curEmpleadoOficinaID)
            If tmpEncargados.GetLength(0) > 0 Then
                ' When the first entry has cargo cargoInactivo, it is treated as a placeholder.
                ' Its text is shown and no items are added, so nothing can be selected. The same
                ' rule is applied to each list below.
                If tmpEncargados.GetValue(0).cargo = coreTypes.RecursoRol.cargoInactivo Then
                    ReasignarEncargadosToolStrip.ComboBox.Text = tmpEncargados.GetValue(0).ToString
                Else
                    ReasignarEncargadosToolStrip.ComboBox.Items.AddRange(tmpEncargados)
                    ReasignarEncargadosToolStrip.ComboBox.SelectedIndex = 0
                End If
            End If

            'Contables
            ReasignarToolStrip.Items.Clear()
            ' This list holds all active employees, with no role filter.
            tmpEncargados = PTent.oLoans.retrieveEmpleados(coreTypes.empleadoEstado.activo)
            ReasignarToolStrip.ComboBox.Items.Clear()
            If tmpEncargados.GetLength(0) > 0 Then
                If tmpEncargados.GetValue(0).cargo = coreTypes.RecursoRol.cargoInactivo Then
                    ReasignarToolStrip.ComboBox.Text = tmpEncargados.GetValue(0).ToString
                Else
                    ReasignarToolStrip.ComboBox.Items.AddRange(tmpEncargados)
                    ReasignarToolStrip.ComboBox.SelectedIndex = 0
                End If
            End If

            'notarios
            AsignarNotarioToolStrip.Items.Clear()
            ' Only usrNotarioJuris is a real role here. The six cargoInactivo arguments fill the
            ' other role slots of retrieveteam.
            tmpEncargados = PTent.oLoans.retrieveteam(coreTypes.empleadoEstado.activo, coreTypes.RecursoRol.usrNotarioJuris, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo)
            AsignarNotarioToolStrip.ComboBox.Items.Clear()
            If tmpEncargados.GetLength(0) > 0 Then
                If tmpEncargados.GetValue(0).cargo = coreTypes.RecursoRol.cargoInactivo Then
                    AsignarNotarioToolStrip.ComboBox.Text = tmpEncargados.GetValue(0).ToString
                Else
                    AsignarNotarioToolStrip.ComboBox.Items.AddRange(tmpEncargados)
                    AsignarNotarioToolStrip.ComboBox.SelectedIndex = 0
                End If
            End If

            'abogado
            AsignarAbogadoComboBox.Items.Clear()
            ' Same call as for notaries, but the role requested is usrAbogadoJuris.
            tmpEncargados = PTent.oLoans.retrieveteam(coreTypes.empleadoEstado.activo, coreTypes.RecursoRol.usrAbogadoJuris, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo)
            AsignarAbogadoComboBox.ComboBox.Items.Clear()
            If tmpEncargados.GetLength(0) > 0 Then
                If tmpEncargados.GetValue(0).cargo = coreTypes.RecursoRol.cargoInactivo Then
                    AsignarAbogadoComboBox.ComboBox.Text = tmpEncargados.GetValue(0).ToString
                Else
                    AsignarAbogadoComboBox.ComboBox.Items.AddRange(tmpEncargados)
                    AsignarAbogadoComboBox.ComboBox.SelectedIndex = 0
                End If
            End If

            'alguacil
            AsignarAlguacilComboBox.Items.Clear()
            ' Same call again, but the role requested is usrAlguacilJuris.
            tmpEncargados = PTent.oLoans.retrieveteam(coreTypes.empleadoEstado.activo, coreTypes.RecursoRol.usrAlguacilJuris, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo, coreTypes.RecursoRol.cargoInactivo)
            AsignarAlguacilComboBox.ComboBox.Items.Clear()
            If tmpEncargados.GetLength(0) > 0 Then
                If tmpEncargados.GetValue(0).cargo = coreTypes.RecursoRol.cargoInactivo Then
                    AsignarAlguacilComboBox.ComboBox.Text = tmpEncargados.GetValue(0).ToString
                Else
                    AsignarAlguacilComboBox.ComboBox.Items.AddRange(tmpEncargados)
                    AsignarAlguacilComboBox.ComboBox.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ' Unlike the click handlers, this method logs the error and then rethrows it, so the
            ' caller sees the failure.
            debugg.debugLog(ex, oConfig.displayMessages)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Refreshes the loan list with no filter, after hiding PTent's description tooltip.
    ''' </summary>
    Public Sub readPrestamos()
        Try
            PTent.descriptionTip.Hide(PTent)
            ' The totals permission is computed from the current employee's cargo before the
            ' download starts.
            showPrestamosTotals = PTent.oLoans.estaAutorizado(coreTypes.Funciones.showPrestamosTotals, PTent.oConfig.curEmpleadoCargo)
            ' With all defaults the call passes no filter, filterType clientes, filterTwo 0 and
            ' refiltering on.
            downloadPrestamos()

        Catch ex As Exception
            debugg.debugLog(ex, oConfig.displayMessages)
            ' The error is logged and rethrown, so callers of readPrestamos see the failure.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Stores the filter settings in shared fields and calls fillPrestamos without arguments, so
    ''' fillPrestamos gets its parameters from those fields. Errors here are only logged, not
    ''' rethrown.
    ''' </summary>
    Public Sub downloadPrestamos(Optional ByVal filter As Object = Nothing,
                             Optional ByVal filterType As coreTypes.apartaciones = coreTypes.apartaciones.clientes, Optional ByVal filterTwo As Object = 0, Optional doRefilterTable As Boolean = True)
        Try
            ' A fill thread that is still running is aborted before the shared filter fields are
            ' overwritten for the new load.
            If Not IsNothing(fillPrestamosThread) Then
                fillPrestamosThread.Abort()
            End If
            varfilterType = filterType

            varfilter = filter

            varfilterTwo = filterTwo
            ' doRefilterTable defaults to True. A caller must pass False explicitly to turn
            ' refiltering off.
            refilterTable = doRefilterTable
            Me.fillPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, displayUserMessages:=Config.curConf.displayMessages)
        End Try
    End Sub

#End Region

End Class
