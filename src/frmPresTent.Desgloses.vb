' Menu and timer handlers for the loan form. Some manage carteras: creating, renaming and deleting
' one each end with reloading the carteras box from ManageLoan.oCartera. The report handlers
' follow one path: a frmCalendar dialog is shown twice to pick a start date and an end date, an
' optional branch or employee is chosen, then the form repaints and calls one of the
' oLoans.Desglose* methods. The calendar and each handler share oConfig.calendarTopText,
' selectedaDate and selectedDate, and ToolStriBorrarGrupoBox's Click and DropDownClosed handlers
' share ManageLoan.updatingBoxes. Exceptions are caught in each handler and passed to
' debugg.debugLog instead of propagating.
Imports coreTech.fileManager
Imports CoreBase
Imports CoreDB.cobrosDS
Imports coreTypes
Imports Debug
Imports ProBase
Imports CoreDB.prestamosDS
Partial Public Class frmPresTent
    Inherits Form

    ''' <summary>
    ''' Opens the frmEncargados dialog modally with this form as owner. Once it closes, reloads the
    ''' resources so this form reflects what was edited.
    ''' </summary>
    Private Sub EncargadosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EncargadosToolStripMenuItem.Click
        Dim frmEncargado As frmEncargados = Nothing
        Try
            frmEncargado = New frmEncargados(Me)
            frmEncargado.Owner = Me
            frmEncargado.ShowDialog()
            ' Runs only after ShowDialog returns, so the reload sees every change made while the
            ' dialog was open.
            ManageLoan.cargarRecursos(False, False)
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        Finally
            ' The Finally block disposes the dialog on success and on failure. The Nothing check
            ' covers a constructor that threw before the variable was assigned.
            If frmEncargado IsNot Nothing Then frmEncargado.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a cartera named after the text in ToolStripCrearGrupoTxt, owned by the current
    ''' employee. It then refills the carteras box so the new entry appears.
    ''' </summary>
    Private Sub GuardarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GuardarToolStripMenuItem.Click
        Try

            Dim primerCliente As Integer = 0
            Dim ultimoCliente As Integer = 0

            ' The cartera is created as the Menu kind, and the same kind is requested on the next
            ' line. A cartera of another kind would not appear in the reloaded box.
            ManageLoan.oCartera.crearCartera(ToolStripCrearGrupoTxt.TextBox.Text, oConfig.curEmpleadoID, tipoDeCarteras.Menu)
            ManageLoan.updateCarterasBox(ManageLoan.oCartera.retrieveCarteras(tipoDeCarteras.Menu), True)

            ' The status line is written only if both calls above succeed. A throw skips straight
            ' to the Catch, so no success message is shown.
            statusText.Text = "La cartera " & ToolStripCrearGrupoTxt.TextBox.Text & " ha sido creada satisfactoriamente."
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the delete box clears updatingBoxes. The DropDownClosed handler below ignores the
    ''' close while that flag is True, so this click is what lets the user's choice count.
    ''' </summary>
    Private Sub ToolStriBorrarGrupoBox_Click(sender As System.Object, e As System.EventArgs) Handles ToolStriBorrarGrupoBox.Click
        Try

            ManageLoan.updatingBoxes = False

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the cartera chosen in ToolStriBorrarGrupoBox once its drop-down closes. It acts only
    ''' after a Yes confirmation, then reloads the carteras box and reports the deleted name.
    ''' </summary>
    Private Sub ToolStriBorrarGrupoBox_DropDownClosed(sender As System.Object, e As System.EventArgs) Handles ToolStriBorrarGrupoBox.DropDownClosed
        Try

            Dim confirm As MsgBoxResult

            ' Both conditions must hold. If the program is not loaded, or updatingBoxes is still
            ' True, closing the drop-down does nothing at all.
            If progLoaded And ManageLoan.updatingBoxes = False Then
                If Me.ToolStriBorrarGrupoBox.ComboBox.SelectedItem IsNot Nothing Then

                    ' Answering No leaves the cartera and the box untouched. Only Yes reaches the
                    ' removal.
                    confirm = MsgBox("Al borrar una cartera se borran también todas las referencias de préstamos a esa cartera.  ¿Desea proseguir?", MsgBoxStyle.YesNo, "Borrar Cartera")

                    If confirm = MsgBoxResult.Yes Then
                        ' The name is read before the reload below resets the box's selection.
                        Dim carteraBorrada As String = Me.ToolStriBorrarGrupoBox.ComboBox.SelectedItem.ToString
                        ' SelectedItem is typed Object, so carteraIndex is resolved by late
                        ' binding at run time. An item without that member throws, and the Catch
                        ' below logs the exception.
                        ManageLoan.oCartera.removeCartera(oConfig.curEmpleadoID, Me.ToolStriBorrarGrupoBox.ComboBox.SelectedItem.carteraIndex)

                        ' Reloads the box from the Menu-kind carteras so the deleted entry
                        ' disappears.
                        ManageLoan.updateCarterasBox(ManageLoan.oCartera.retrieveCarteras(tipoDeCarteras.Menu), True)

                        statusText.Text = "La cartera """ &
                            carteraBorrada _
                            & """ ha sido borrada satisfactoriamente."
                    End If
                Else
                    ' Reached when the drop-down closes with no item selected. The user gets a
                    ' message and nothing is removed.
                    debugg.handleMessage("Debe elegir una cartera. Si todavía no ha creado una, valla al menú Carteras y luego elija Crear Carteras para crear una cartera o ruta")
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renames the grupo row behind the item selected in ToolStripRenombrarBox to the text in
    ''' ToolStripRenombrarTxt. It writes the row back through spGruposTA and then refreshes the
    ''' carteras box.
    ''' </summary>
    Private Sub RenombrarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RenombrarToolStripMenuItem.Click
        Dim currentGrupo As CoreDB.prestamosDS.spGruposRow = Nothing

        Try

            ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string.
            ' This test therefore passes only when the text box is non-empty.
            If ToolStripRenombrarTxt.TextBox.Text <> Nothing Then


                ' grupoRow is read by late binding from the selected item. With nothing selected,
                ' SelectedItem is Nothing and the access throws, which the Catch logs.
                currentGrupo = Me.ToolStripRenombrarBox.ComboBox.SelectedItem.grupoRow
                ' The old name is copied before the next line overwrites it, because the status
                ' message shows both names.
                Dim nombreAnterior As String = currentGrupo.Grupo

                currentGrupo.Grupo = ToolStripRenombrarTxt.TextBox.Text

                ' Passing the modified row to the TableAdapter's Update writes the change to the
                ' database. Until then, only the in-memory row holds the new name.
                oLoans.spGruposTA.Update(currentGrupo)

                ManageLoan.updateCarterasBox(ManageLoan.oCartera.retrieveCarteras(tipoDeCarteras.Menu), True)

                statusText.Text = "La cartera """ & nombreAnterior &
                    """ ha sido renambrada a " & ToolStripRenombrarTxt.TextBox.Text & " satisfactoriamente."
            Else
                ' An empty new name is raised as an exception so that it reaches the same debugLog
                ' path that shows other errors.
                Throw New Exception("Debe entrar el nuevo nombre de la cartera.")
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' On each tick, checks the parameter with ID 76. Unless it parses as True, gives every receipt
    ''' whose OficinaID is 0 the office of its loan, then stores "True" under that ID. After the
    ''' first full pass, each later tick only reads the parameter.
    ''' </summary>
    Private Sub tmrFileManager_Tick(sender As System.Object, e As System.EventArgs) Handles tmrFileManager.Tick
        ' Starts False so that a parameter that is missing or unparseable still lets the update
        ' run.
        Dim actualizado As Boolean = False
        Try

            ' Boolean.TryParse sets actualizado to False when the text is not "True" or "False" in
            ' any casing. For example, a stored "1" also triggers the update.
            Boolean.TryParse(oLoans.spParametrosTA.spParametroID(76), actualizado)

            If Not actualizado Then

                ' Loads all receipts in one call, then works through them in memory.
                oLoans.spRecibosTable = oLoans.spRecibosTA.spRecibos()

                ' The loop variable is the existing field oLoans.spRecibosRow, so each receipt row
                ' is assigned to that field in turn. After the loop, the field holds the last row.
                For Each oLoans.spRecibosRow In oLoans.spRecibosTable
                    If oLoans.spRecibosRow.OficinaID = 0 Then
                        ' Looks up the office of the receipt's loan and writes it through
                        ' spRecibosUpdateSucursalID. The office ID is the first argument and the
                        ' loan ID is the second.
                        oLoans.spRecibosTA.spRecibosUpdateSucursalID(oLoans.spPrestamosTA.spOficinaIDPrestamoID(oLoans.spRecibosRow.PrestamoID), oLoans.spRecibosRow.PrestamoID)
                    End If
                Next

                ' Updates the flag row if one exists and inserts it otherwise, so the parameter
                ' ends up holding "True" either way.
                If oLoans.spParametrosTA.spParametroIDCount(76) > 0 Then
                    oLoans.spParametrosTA.spActualizarParametro("True", 76)
                Else
                    oLoans.spParametrosTA.Insert(76, "True")
                End If
            End If
        Catch ex As Exception
            ' The timer passes False to debugLog, where the menu handlers pass True or the
            ' configured displayMessages value.
            debugg.debugLog(ex, False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and produces the general collections breakdown for the current
    ''' employee's position and ID.
    ''' </summary>
    Private Sub GeneralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeneralToolStripMenuItem.Click
        Try
            ' Both bounds start at today's date with no time part. If no date is picked in the
            ' calendar, today is used. For example, closing both calendars without a selection
            ' gives desde = hasta = today.
            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            ' The Using block disposes the calendar on every way out, including the Exit Sub calls
            ' on cancellation.
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)

            ' The calendar opens at the point getcurPoint returns, and the same dialog instance is
            ' reused for both dates.
            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            ' calendarTopText is set on the shared oConfig before each ShowDialog. It holds "Desde
            ' " for the first pick and "Hasta " for the second.
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            ' Cancelling either calendar ends the handler before any report is produced.
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                ' selectedDate is used only when selectedaDate says a date was chosen. Otherwise
                ' the bound keeps its default of today.
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            ' setHasta is switched on before the second ShowDialog, so the same calendar instance
            ' serves the end-date pick.
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada = True Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            ' The label is cleared only after both dates have been picked.
            oConfig.calendarTopText = ""

            ' Refresh repaints the form right away, before the report call runs on this thread.
            Me.Refresh()
            oLoans.DesgloseDeCobros(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a date range and then a branch from frmSucursalesList. It produces the collections
    ''' breakdown for that branch, with the branch ID passed as text.
    ''' </summary>
    Private Sub SucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SucursalToolStripMenuItem.Click
        Try
            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
            ' Both dialogs sit in nested Using blocks, so an early Exit Sub disposes both of them.
            Using frmItemList As New frmSucursalesList(Me)
            Dim sucursalID As Integer = 0

            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            frmItemList.Owner = Me
            frmItemList.StartPosition = FormStartPosition.CenterParent
            frmItemList.ShowDialog()

            ' This dialog reports cancellation through operacioCancelada, a different member from
            ' the calendar's operacionCancelada.
            If frmItemList.operacioCancelada = True Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            Else
                ' The branch ID is read only when the list was not cancelled, so sucursalID keeps
                ' 0 otherwise.
                sucursalID = frmItemList.SucursalID
            End If

            Me.Refresh()

            ' The branch ID goes to this overload as a String. For example, a list choice of 5 is
            ' passed as "5".
            oLoans.DesgloseDeCobros(desde, hasta, CStr(sucursalID), oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using
            End Using


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and then an active employee. It produces the collections breakdown for
    ''' that employee, with the manager's position passed along.
    ''' </summary>
    Private Sub EmpleadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpleadoToolStripMenuItem.Click
        Dim frmLista As CoreBase.frmItemList = Nothing
        Dim frmCalnd As CoreBase.frmCalendar = Nothing
        Try
            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Dim empleadoID As Integer = 0
            Dim empleadoNombre As String = Nothing

            ' Both dialogs are created up front and released in the Finally block. The list is
            ' filled from oLoans.coreDataCopy using the EmpleadosActivos loading option.
            frmLista = New CoreBase.frmItemList(Me.oLoans.coreDataCopy, oConfig, loadingOption.EmpleadosActivos)
            frmCalnd = New CoreBase.frmCalendar(oConfig, oLoans.currentTime)

            frmCalnd.Top = getcurPoint.Y
            frmCalnd.Left = getcurPoint.X

            oConfig.calendarTopText = "Desde "
            frmCalnd.ShowDialog()
            ' Exit Sub inside the Try still runs the Finally block, so both dialogs are disposed
            ' on cancellation.
            If frmCalnd.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = "Hasta "
            frmCalnd.setHasta = True
            frmCalnd.ShowDialog()
            If frmCalnd.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            ' Repaints after the calendar closes and before the employee list opens.
            Me.Refresh()

            frmLista.Owner = Me
            frmLista.ShowDialog()
            If frmLista.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            Else
                ' If the list closes without cancelling but no individualID is set, no report is
                ' run and no message is shown.
                If frmLista.individualID <> Nothing Then
                    ' The form-level paraGerente flag is set to True just before the report. This
                    ' handler never resets it.
                    paraGerente = True
                    ' individualID is converted with CInt. A value that cannot convert to an
                    ' Integer throws, and the Catch logs it.
                    oLoans.DesgloseDeCobrosporEmpleado(desde, hasta, frmLista.individualName, oConfig.curEmpleadoCargo, CInt(frmLista.individualID))
                End If
            End If

        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            ' Like the other report handlers, this one logs the exception and does not rethrow it,
            ' so the exception stays in the event handler.
        Finally
            If frmLista IsNot Nothing Then frmLista.Dispose()
            If frmCalnd IsNot Nothing Then frmCalnd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and runs DesgloseDeCobrosenPrestamos for the current employee's
    ''' position and ID.
    ''' </summary>
    Private Sub GeneralToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles GeneralToolStripMenuItem1.Click
        Try
            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)

            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            Me.Refresh()
            oLoans.DesgloseDeCobrosenPrestamos(desde, hasta, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a date range and a branch code typed into frmInput. It then runs
    ''' DesgloseDeCobrosPorPrestamos with that code.
    ''' </summary>
    Private Sub SucursalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SucursalToolStripMenuItem1.Click
        Try
            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
            Using frmInpt As New CoreBase.frmInput
            Dim sucID As Integer = 0

            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            ' Reuses the generic input form by relabelling its amount field so it asks for the
            ' branch code.
            frmInpt.lblMonto.Text = "SucursalID"
            frmInpt.Owner = Me
            frmInpt.ShowDialog()
            If frmInpt.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            Else
                ' The typed code must be non-empty, exactly three characters long and accepted by
                ' Integer.TryParse. For example, "012" passes, while "12", "1234" and "A12" each
                ' throw the same message that the Catch logs.
                If frmInpt.txtMonto.Text <> Nothing Then
                    If frmInpt.txtMonto.Text.Length = 3 Then
                        If Integer.TryParse(frmInpt.txtMonto.Text, sucID) = False Then
                            Throw New Exception("Favor de revisar el código de la Sucursal.")
                        End If
                    Else
                        Throw New Exception("Favor de revisar el código de la Sucursal.")
                    End If
                Else
                    Throw New Exception("Favor de revisar el código de la Sucursal.")
                End If
            End If

            Me.Refresh()
            ' The raw text is passed to the report, not the parsed sucID, so a code such as "012"
            ' keeps its leading zero.
            oLoans.DesgloseDeCobrosPorPrestamos(desde, hasta, frmInpt.txtMonto.Text, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using
            End Using


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and an active employee, then runs
    ''' DesgloseDeCobrosporEmpleadoPorPrestamos. Dialog handling and disposal match the
    ''' collections-by-employee handler.
    ''' </summary>
    Private Sub EmpleadoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EmpleadoToolStripMenuItem1.Click
        Dim frmLista As CoreBase.frmItemList = Nothing
        Dim frmCalnd As CoreBase.frmCalendar = Nothing
        Try
            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Dim empleadoID As Integer = 0
            Dim empleadoNombre As String = Nothing

            frmLista = New CoreBase.frmItemList(Me.oLoans.coreDataCopy, oConfig, loadingOption.EmpleadosActivos)
            frmCalnd = New CoreBase.frmCalendar(oConfig, oLoans.currentTime)

            frmCalnd.Top = getcurPoint.Y
            frmCalnd.Left = getcurPoint.X

            oConfig.calendarTopText = "Desde "
            frmCalnd.ShowDialog()
            If frmCalnd.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = "Hasta "
            frmCalnd.setHasta = True
            frmCalnd.ShowDialog()
            If frmCalnd.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            Me.Refresh()

            frmLista.Owner = Me
            frmLista.ShowDialog()
            If frmLista.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            Else
                ' An unset individualID skips the report without any message.
                If frmLista.individualID <> Nothing Then
                    paraGerente = True
                    oLoans.DesgloseDeCobrosporEmpleadoPorPrestamos(desde, hasta, frmLista.individualName, oConfig.curEmpleadoCargo, CInt(frmLista.individualID))
                End If
            End If

        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            ' Logs without rethrowing, as the collections-by-employee handler does, so the
            ' exception stays in the event handler.
        Finally
            If frmLista IsNot Nothing Then frmLista.Dispose()
            If frmCalnd IsNot Nothing Then frmCalnd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and runs DesgloseDePrestamosGestionados. The current employee's office
    ''' ID is used as the branch filter.
    ''' </summary>
    Private Sub GeneralesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GeneralesToolStripMenuItem.Click
        Try

            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)

            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            Me.Refresh()
            ' The branch comes from oConfig.curEmpleadoOficinaID rather than from a prompt, so the
            ' report covers the current employee's own office.
            oLoans.DesgloseDePrestamosGestionados(desde, hasta, oConfig.curEmpleadoOficinaID, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and runs DesgloseDePrestamosSaldados for the current employee's
    ''' office, position and ID.
    ''' </summary>
    Private Sub GeneralesToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles GeneralesToolStripMenuItem1.Click
        Try

            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)

            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            Me.Refresh()
            oLoans.DesgloseDePrestamosSaldados(desde, hasta, oConfig.curEmpleadoOficinaID, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and a three-character numeric branch code, then runs
    ''' DesgloseDePrestamosSucursal with that code as text.
    ''' </summary>
    Private Sub SucusalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SucusalesToolStripMenuItem.Click
        Try

            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
            Using frmInpt As New CoreBase.frmInput
            Dim sucID As Integer = 0

            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            frmInpt.lblMonto.Text = "SucursalID"
            frmInpt.Owner = Me
            frmInpt.ShowDialog()
            If frmInpt.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            Else
                ' Uses the same three checks as the other typed-code handlers: non-empty, exactly
                ' three characters, and parseable as Integer. Any failure throws one shared
                ' message.
                If frmInpt.txtMonto.Text <> Nothing Then
                    If frmInpt.txtMonto.Text.Length = 3 Then
                        If Integer.TryParse(frmInpt.txtMonto.Text, sucID) = False Then
                            Throw New Exception("Favor de revisar el código de la Sucursal.")
                        End If
                    Else
                        Throw New Exception("Favor de revisar el código de la Sucursal.")
                    End If
                Else
                    Throw New Exception("Favor de revisar el código de la Sucursal.")
                End If
            End If

            Me.Refresh()
            ' The validated text, not sucID, is what reaches the report call.
            oLoans.DesgloseDePrestamosSucursal(desde, hasta, frmInpt.txtMonto.Text, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using
            End Using

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date range and a three-character numeric branch code, then runs
    ''' DesgloseDePrestamosSaldadosSucursal for that branch.
    ''' </summary>
    Private Sub SucursalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SucursalesToolStripMenuItem.Click
        Try

            Dim desde As Date = oLoans.currentDate.Date
            Dim hasta As Date = oLoans.currentDate.Date
            Using frmCalend As CoreBase.frmCalendar = _
                 New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
            Using frmInpt As New CoreBase.frmInput
            Dim sucID As Integer = 0

            frmCalend.Top = getcurPoint.Y
            frmCalend.Left = getcurPoint.X
            oConfig.calendarTopText = "Desde "
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    desde = oConfig.selectedDate
                End If
            End If
            oConfig.calendarTopText = "Hasta "
            frmCalend.setHasta = True
            frmCalend.ShowDialog()
            If frmCalend.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            Else
                If oConfig.selectedaDate Then
                    hasta = oConfig.selectedDate
                End If
            End If

            oConfig.calendarTopText = ""

            frmInpt.lblMonto.Text = "SucursalID"
            frmInpt.Owner = Me
            frmInpt.ShowDialog()
            If frmInpt.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            Else
                ' For example, an empty box, "7" and "07A" each fail one of the three checks and
                ' end in the logged exception, while "007" passes.
                If frmInpt.txtMonto.Text <> Nothing Then
                    If frmInpt.txtMonto.Text.Length = 3 Then
                        If Integer.TryParse(frmInpt.txtMonto.Text, sucID) = False Then
                            Throw New Exception("Favor de revisar el código de la Sucursal.")
                        End If
                    Else
                        Throw New Exception("Favor de revisar el código de la Sucursal.")
                    End If
                Else
                    Throw New Exception("Favor de revisar el código de la Sucursal.")
                End If
            End If

            Me.Refresh()
            ' The report receives the typed text, so "007" reaches it unchanged.
            oLoans.DesgloseDePrestamosSaldadosSucursal(desde, hasta, frmInpt.txtMonto.Text, oConfig.curEmpleadoCargo, oConfig.curEmpleadoID)
            End Using
            End Using

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

End Class
