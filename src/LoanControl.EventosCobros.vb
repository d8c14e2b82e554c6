Imports CoreDB
Imports CoreBase
Imports coreTypes
Imports Debug

''' <summary>
''' Los menús de cuotas, moras y cambios al préstamo: agregar cuotas,
''' cambiar la fecha, los pagos, el término o el monto de una cuota, refinanciar, eliminar
''' moras, las fechas cortas o largas de la lista de cuotas y la exportación de las
''' cuotas a un archivo CSV.
''' </summary>
Partial Public Class LoanControl

#Region "Ayudas"
    ''' <summary>
    ''' Los menús que el diseñador dejó ocultos y que los trabajos del préstamo usan se muestran; su permiso
    ''' (Enabled) lo siguen poniendo los permisos del usuario en la ventana principal.
    ''' </summary>
    Private Sub mostrarMenusDeCambios(sender As Object, e As EventArgs) Handles Me.Load
        ' Errors while preparing the menus are only logged, with display following the configured
        ' displayMessages flag, so a failure here does not stop the control from loading.
        Try
            ' This handler touches only these ten items; the loop sets nothing but Visible on
            ' them.
            For Each oItem As ToolStripMenuItem In {AgregarCuotasToolStripMenuItem, ModificarTérminoToolStripMenuItem, ModificarMorasToolStripMenuItem, EliminarMoraToolStripMenuItem, DescuentoManualToolStripMenuItem,
                                                       AnularCuotaDeSeguroToolStripMenuItem, EliminarPagoToolStripMenuItem, OfertaDeSaldoToolStripMenuItem, CertificaciónDeDescuentoToolStripMenuItem, MnuWhatsAppPagoAtrasado}
                oItem.Visible = True
            Next
            ' La lista de cuotas empieza con las fechas cortas.
            FechaDeVencimientoCortaToolStripMenuItem.Checked = Not fechaDeVencimientoLarga
            ' Each Checked mark is the inverse of its ...Larga flag, and the two toggle handlers
            ' below keep that same pairing when they flip a flag.
            FechaDeSaldoCortaToolStripMenuItem.Checked = Not fechaDeSaldoLarga
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>El préstamo enfocado en la lista de préstamos, o Nothing con un aviso.</summary>
    Private Function prestamoEnfocado() As prestamosDS.spPrestamosRow
        ' Only the focused item counts here, not the selection. With no focus, the reason goes to
        ' the status bar instead of a message box, and callers treat Nothing as a quiet stop.
        If ListPrestamos.FocusedItem Is Nothing Then
            PTent.statusText.Text = "Debe seleccionar un Préstamo antes de proceder."
            Return Nothing
        End If
        ' The first column of the loan list holds the PrestamoID used as the key into
        ' curPrestamosTable. If the table has no such row the result is Nothing, and callers stop
        ' the same way.
        Return curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
    End Function

    ''' <summary>Pide un valor con frmInput; devuelve Nothing si se cancela.</summary>
    Private Function pedirValor(etiqueta As String, Optional valor As String = "") As String
        ' The dialog is created outside Try so the Finally can destroy it on every path, including
        ' the early cancel return.
        Dim oInput As New frmInput
        Try
            oInput.lblMonto.Text = etiqueta
            oInput.txtMonto.Text = valor
            oInput.Owner = PTent
            oInput.ShowDialog()
            ' A cancel comes back as Nothing, which callers test with Is Nothing. An empty box
            ' comes back as an empty string, not Nothing, so an empty entry still reaches the
            ' caller's own validation.
            If oInput.operacioCancelada Then
                PTent.statusText.Text = "La operación ha sido cancelada."
                Return Nothing
            End If
            ' The text is returned exactly as typed; parsing and range checks are left to each
            ' caller.
            Return oInput.txtMonto.Text
        Finally
            oInput.destroy()
        End Try
    End Function

    ''' <summary>
    ''' Vuelve a mostrar las cuotas y la fila del préstamo después de un cambio o un cobro, si
    ''' el préstamo está en la lista.
    ''' </summary>
    Friend Sub refrescarCuotas(prestamoID As String)
        Try
            ' Only loans loaded in curPrestamosTable can be redrawn. An ID not in the list is
            ' ignored, so callers can refresh after any change without checking first.
            Dim oRow As prestamosDS.spPrestamosRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            If oRow Is Nothing Then Exit Sub
            ' The flag is raised before distributeCuotas runs so that call sees it set. The cuota
            ' list is rebuilt first, and the loan's row in the loan list is updated after it.
            clickedToDistribuirCuotas = True
            distributeCuotas(oRow)
            updatePrestamoList(oRow)
        Catch ex As Exception
            ' Refresh failures are only logged, so a change made before the refresh stays in
            ' effect even if the lists are not redrawn.
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub
#End Region

#Region "Cambios al préstamo"
    Private Sub AgregarCuotasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarCuotasToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoEnfocado()
            If oRow Is Nothing Then Exit Sub
            ' The prompt offers 1 as the default count.
            Dim texto As String = pedirValor("Cuotas a agregar", "1")
            If texto Is Nothing Then Exit Sub
            Dim cantidad As Integer = 0
            ' TryParse rejects text that is not a whole number (for example "2.5" or "dos"), and
            ' the second test rejects 0 and negatives. Only counts of 1 or more reach
            ' agregarCuotas.
            If Not Integer.TryParse(texto, cantidad) OrElse cantidad <= 0 Then
                handleMessage("La cantidad de cuotas debe ser un número mayor que cero.")
                Exit Sub
            End If
            ' The current employee ID goes with each change so oLoans receives who made it; every
            ' change handler in this file follows the same pattern.
            PTent.oLoans.agregarCuotas(oRow, cantidad, PTent.oConfig.curEmpleadoID)
            PTent.statusText.Text = "Al Préstamo " & oRow.PrestamoID & " se le agregaron " & cantidad & " cuota(s)."
            ' The lists are redrawn only after the change returns without an exception.
            refrescarCuotas(oRow.PrestamoID)
        Catch ex As Exception
            ' Unexpected errors are logged with messages forced on, unlike the Load handler, which
            ' follows the configured displayMessages setting.
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CambiarFechaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarFechaToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoEnfocado()
            If oRow Is Nothing Then Exit Sub
            ' The calendar opens on the loan's current first-due date
            ' (FechaInicioDeIncurrimiento).
            Dim oCalendar As New frmCalendar(PTent.oConfig, oRow.FechaInicioDeIncurrimiento)
            ' The header text is stored in the shared config before ShowDialog so the calendar can
            ' show it.
            PTent.oConfig.calendarTopText = "Inicio del Préstamo "
            oCalendar.Owner = PTent
            oCalendar.ShowDialog()
            ' Two cases count as a cancel: the dialog's own cancel flag, or the shared config
            ' reporting that no date was picked (selectedaDate False).
            If oCalendar.operacionCancelada OrElse Not PTent.oConfig.selectedaDate Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            ' The chosen date is read back from PTent.oConfig.selectedDate, shared state the
            ' calendar fills, not from the form itself.
            PTent.oLoans.cambiarFechaDePrestamo(oRow, PTent.oConfig.selectedDate, PTent.oConfig.curEmpleadoID)
            PTent.statusText.Text = "El Préstamo " & oRow.PrestamoID & " comienza ahora el " & PTent.oConfig.selectedDate.ToShortDateString & "."
            refrescarCuotas(oRow.PrestamoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ModificarPagosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificarPagosToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoEnfocado()
            If oRow Is Nothing Then Exit Sub
            ' The prompt starts at the loan's current MontoPorPagos, so the user edits the
            ' existing amount.
            Dim texto As String = pedirValor("Monto de los pagos", CStr(oRow.MontoPorPagos))
            If texto Is Nothing Then Exit Sub
            ' The parsed amount is passed to modificarPagos without a range check here, leaving
            ' refusals to that method, which signals them with ArgumentException.
            Dim monto As Decimal = oConfig.toDecimal(texto, False, False)
            ' modificarPagos returns how many payments it changed; here that count is only shown
            ' in the status text.
            Dim cambiadas As Integer = PTent.oLoans.modificarPagos(oRow, monto, PTent.oConfig.curEmpleadoID)
            PTent.statusText.Text = "Se cambiaron " & cambiadas & " pagos del Préstamo " & oRow.PrestamoID & " a " & FormatCurrency(monto) & "."
            refrescarCuotas(oRow.PrestamoID)
        Catch ex As ArgumentException
            handleMessage(ex.Message)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ModificarTérminoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificarTérminoToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoEnfocado()
            If oRow Is Nothing Then Exit Sub
            ' The prompt starts at the loan's current CantidadDeCuotas.
            Dim texto As String = pedirValor("Cantidad de cuotas", CStr(oRow.CantidadDeCuotas))
            If texto Is Nothing Then Exit Sub
            Dim cantidad As Integer = 0
            ' The same rule as Agregar Cuotas applies: "0" or "-3" are refused before
            ' modificarTermino is called.
            If Not Integer.TryParse(texto, cantidad) OrElse cantidad <= 0 Then
                handleMessage("La cantidad de cuotas debe ser un número mayor que cero.")
                Exit Sub
            End If
            PTent.oLoans.modificarTermino(oRow, cantidad, PTent.oConfig.curEmpleadoID)
            PTent.statusText.Text = "El Préstamo " & oRow.PrestamoID & " tiene ahora " & cantidad & " cuotas."
            refrescarCuotas(oRow.PrestamoID)
        Catch ex As ArgumentException
            handleMessage(ex.Message)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub RefinanciarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefinanciarToolStripMenuItem.Click
        ' Declared before Try, so it stays Nothing when no loan is focused.
        Dim curFormRefinanciar As ProBase.frmRefinanciar = Nothing
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoEnfocado()
            If oRow Is Nothing Then Exit Sub
            ' Refinanciar es reacreditar: el saldo pendiente y un monto adicional en cuotas nuevas.
            curFormRefinanciar = New ProBase.frmRefinanciar(PTent, oRow, tipoDeRestructuracion.Revolver, MyBase.oCoreCredit())
            curFormRefinanciar.Owner = PTent
            curFormRefinanciar.ShowDialog()
            ' The lists are redrawn only when the form reports that the loan was actually
            ' restructured; closing it any other way leaves them as they are.
            If curFormRefinanciar.reestructurado Then refrescarCuotas(oRow.PrestamoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Moras"
    Private Sub EliminarMoraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarMoraToolStripMenuItem.Click
        Try
            ' Here the selection decides, not the focus, and at least one cuota row must be
            ' selected.
            If ListCuotas.SelectedItems.Count = 0 Then
                handleMessage("Debe seleccionar la cuota cuyas moras desea eliminar.")
                Exit Sub
            End If
            ' The loan ID comes from column 2 of the first selected row. That single loan row is
            ' then used for every selected cuota in the loop.
            Dim prestamoID As String = ListCuotas.SelectedItems(0).SubItems(2).Text
            Dim oRow As prestamosDS.spPrestamosRow = curPrestamosTable.FindByPrestamoID(prestamoID)
            Dim eliminado As Decimal = 0
            ' Each selected row is handled on its own: non-cuota rows are skipped, and each cuota
            ' gets its own Yes/No prompt, so a No skips only that cuota.
            For Each oItem As ListViewItem In ListCuotas.SelectedItems
                ' Sólo las filas de cuota (columna 3 = 4) llevan moras.
                If CInt(oItem.SubItems(3).Text) <> TipoDeCuota.Cuota Then Continue For
                If MsgBox("¿Desea eliminar las moras de la cuota " & oItem.SubItems(4).Text & " del Préstamo " & prestamoID & "?", MsgBoxStyle.YesNo, "Eliminar Mora") <> MsgBoxResult.Yes Then Continue For
                ' Column 4 holds the cuota number passed to eliminarMoras. The amounts it returns
                ' are added up; for example, removing 150 and 75 reports 225.
                eliminado += PTent.oLoans.eliminarMoras(oRow, CInt(oItem.SubItems(4).Text), PTent.oConfig.curEmpleadoID)
            Next
            ' When nothing was removed (every prompt answered No, or no mora on the chosen
            ' cuotas), neither the status bar nor the lists change.
            If eliminado > 0 Then
                PTent.statusText.Text = "Se eliminaron " & FormatCurrency(eliminado) & " de moras del Préstamo " & prestamoID & "."
                refrescarCuotas(prestamoID)
            End If
        Catch ex As InvalidOperationException
            ' An InvalidOperationException carries the reason eliminarMoras refused, so it is
            ' shown as a message; other errors are logged.
            handleMessage(ex.Message)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

#Region "Menú de cuotas"
    Private Sub ModificarMontoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificarMontoToolStripMenuItem.Click
        Try
            If ListCuotas.SelectedItems.Count = 0 Then
                handleMessage("Debe seleccionar la cuota cuyo monto desea modificar.")
                Exit Sub
            End If
            ' Only the first selected cuota is changed, even when several are selected.
            Dim oItem As ListViewItem = ListCuotas.SelectedItems(0)
            ' The prompt starts at the amount shown in the Monto column, located through
            ' listCuotaMonto.Index rather than a fixed position.
            Dim texto As String = pedirValor("Monto nuevo", oItem.SubItems(listCuotaMonto.Index).Text)
            If texto Is Nothing Then Exit Sub
            ' The item's own text (first column) is the charge ID, converted to Long and passed
            ' with the new amount to modificarMontoDeCargo.
            PTent.oLoans.modificarMontoDeCargo(CLng(oItem.Text), oConfig.toDecimal(texto, False, False), PTent.oConfig.curEmpleadoID)
            PTent.statusText.Text = "El monto de la cuota " & oItem.SubItems(4).Text & " ha sido modificado."
            ' The loan to refresh is read from column 2 of the same row.
            refrescarCuotas(oItem.SubItems(2).Text)
        Catch ex As ArgumentException
            ' Both argument and invalid-operation errors carry a reason meant for the user, so
            ' both are shown as messages.
            handleMessage(ex.Message)
        Catch ex As InvalidOperationException
            handleMessage(ex.Message)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Alterna entre la fecha de vencimiento corta y la larga en la lista de cuotas.</summary>
    Private Sub FechaDeVencimientoCortaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechaDeVencimientoCortaToolStripMenuItem.Click
        Try
            ' Each click flips between short and long, and the check mark is set to match right
            ' after.
            fechaDeVencimientoLarga = Not fechaDeVencimientoLarga
            FechaDeVencimientoCortaToolStripMenuItem.Checked = Not fechaDeVencimientoLarga
            ' The flag changes even when no loan is shown; the list is redrawn only when there is
            ' a current loan.
            If curPrestamoRow IsNot Nothing Then refrescarCuotas(curPrestamoRow.PrestamoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Alterna entre la fecha de saldo corta y la larga en la lista de cuotas.</summary>
    Private Sub FechaDeSaldoCortaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechaDeSaldoCortaToolStripMenuItem.Click
        Try
            fechaDeSaldoLarga = Not fechaDeSaldoLarga
            ' This keeps the same pairing as the due-date toggle, here for the balance-date
            ' column.
            FechaDeSaldoCortaToolStripMenuItem.Checked = Not fechaDeSaldoLarga
            If curPrestamoRow IsNot Nothing Then refrescarCuotas(curPrestamoRow.PrestamoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exporta la lista de cuotas del préstamo mostrado a un archivo CSV (se abre en Excel) en la
    ''' carpeta Exportaciones de los datos, con las columnas visibles de la lista.
    ''' </summary>
    Private Sub ExportarDatosAExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarDatosAExcelToolStripMenuItem.Click
        Try
            ' Both an empty list and no current loan stop the export, since the file name needs
            ' the loan's ID.
            If ListCuotas.Items.Count = 0 OrElse curPrestamoRow Is Nothing Then
                handleMessage("No hay cuotas que exportar.")
                Exit Sub
            End If
            ' Only columns wider than zero are exported, so hidden (zero-width) columns are left
            ' out and the header and rows stay in step.
            Dim columnas = ListCuotas.Columns.Cast(Of ColumnHeader).Where(Function(c) c.Width > 0).ToList()
            ' Each field is trimmed, its inner double quotes are doubled, and the whole is wrapped
            ' in quotes. For example, 5" Pago becomes "5"" Pago", so quotes or semicolons inside
            ' text cannot split a column.
            Dim campo As Func(Of String, String) = Function(t) """" & t.Trim.Replace("""", """""") & """"
            Dim texto As New Text.StringBuilder
            ' Fields are separated by semicolons, and the first line holds the column headers.
            texto.AppendLine(String.Join(";", columnas.Select(Function(c) campo(c.Text))))
            For Each oItem As ListViewItem In ListCuotas.Items
                ' A row with fewer sub-items than a column's index gets an empty field there, so
                ' every line has the same number of fields.
                texto.AppendLine(String.Join(";", columnas.Select(Function(c) campo(If(c.Index < oItem.SubItems.Count, oItem.SubItems(c.Index).Text, "")))))
            Next
            ' The folder sits under the configured data directory; CreateDirectory does nothing
            ' when the folder already exists.
            Dim carpeta As String = IO.Path.Combine(Config.curConf.dataDir, "Exportaciones")
            IO.Directory.CreateDirectory(carpeta)
            ' The file name joins the loan ID with the time from oLoans.currentTime, formatted
            ' down to the second, so repeated exports of one loan get separate files.
            Dim ruta As String = IO.Path.Combine(carpeta, "Cuotas " & curPrestamoRow.PrestamoID & " " & PTent.oLoans.currentTime.ToString("yyyy-MM-dd HHmmss") & ".csv")
            ' UTF8Encoding(True) writes a byte-order mark, so spreadsheet programs read accented
            ' text as UTF-8.
            IO.File.WriteAllText(ruta, texto.ToString, New Text.UTF8Encoding(True))
            ' The full path is shown so the user can find the file.
            PTent.statusText.Text = "Las cuotas del Préstamo " & curPrestamoRow.PrestamoID & " se exportaron a " & ruta
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

End Class
