' Keeps the cartera combo boxes on this control and on PTent filled with the same list, and turns
' user picks in them into work on the loans selected in ListPrestamos: adding them to a cartera,
' removing them from one or all carteras, loading one cartera's loans, or sending them to
' collection. The shared updatingBoxes flag ties these together. updateCarterasBox sets it True
' while it refills the lists, so the SelectedIndexChanged handlers ignore the index changes it
' causes. The Click handlers of the add, subtract and group boxes set it back to False so the next
' pick is acted on. Each action handler copies the Text of every selected row into a string array,
' passes it to oCartera or PTent.oLoans and reports the result in PTent.statusText. fillGarantia
' fills a ListView with a client's guarantees and keeps a cached table for each role.
Imports Config.curConf
Imports coreTypes
Imports coreTypes.GarantiaCondicion
Imports coreTypes.EstadoDeGarantia
Imports CoreDB.coreData
Imports loanBase
Imports CoreBase.coreCredits
Imports Debug.debugg

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to it. updateCarterasBox refills
    ''' it with the other boxes, and a pick in it loads that cartera's loans.
    ''' </summary>
    Friend WithEvents GruoposPrestamosToolStripBox As ToolStripComboBox

    ''' <summary>
    ''' Does nothing when Carteras is empty. On exit updatingBoxes stays True; it is cleared only by
    ''' the Click handlers. reloadBoxes True moves every box to the first cartera, and False tries
    ''' to keep each box's earlier position.
    ''' </summary>
    Public Sub updateCarterasBox(ByVal Carteras() As carteraBox, ByVal reloadBoxes As Boolean)
        ' Only slots 0 to 9 are used, one for each box whose index is saved.
        ' cbxCarteraPredeterminada is cleared and refilled but its index is not saved.
        Dim curText(32) As Integer
        Try
            updatingBoxes = True
            If Carteras.GetLength(0) > 0 Then
                ' The indexes must be read before Items.Clear, because clearing a ComboBox resets
                ' its SelectedIndex to -1.
                curText.SetValue(CInt(ToolStripAddGrupoBox.ComboBox.SelectedIndex), 0)
                curText.SetValue(CInt(ToolStripSubtractGrupoBox.ComboBox.SelectedIndex), 1)
                curText.SetValue(CInt(PTent.ToolStriBorrarGrupoBox.ComboBox.SelectedIndex), 2)
                curText.SetValue(CInt(PTent.ToolStripRenombrarBox.ComboBox.SelectedIndex), 3)
                curText.SetValue(CInt(GruoposPrestamosToolStripBox.ComboBox.SelectedIndex), 4)
                curText.SetValue(CInt(PTent.infoCobrosComboBox.ComboBox.SelectedIndex), 5)
                curText.SetValue(CInt(PTent.SegDeCarterasComboBox.ComboBox.SelectedIndex), 6)
                curText.SetValue(CInt(PTent.infoCobrosHastaComboBox.ComboBox.SelectedIndex), 7)
                curText.SetValue(CInt(PTent.nominasCarterasComboBox.ComboBox.SelectedIndex), 8)
                curText.SetValue(CInt(PTent.SegWhatsAppToolStripComboBox.SelectedIndex), 9)

                ToolStripAddGrupoBox.ComboBox.Items.Clear()
                ToolStripSubtractGrupoBox.ComboBox.Items.Clear()
                PTent.ToolStriBorrarGrupoBox.ComboBox.Items.Clear()
                PTent.ToolStripRenombrarBox.ComboBox.Items.Clear()
                GruoposPrestamosToolStripBox.ComboBox.Items.Clear()
                PTent.infoCobrosComboBox.ComboBox.Items.Clear()
                PTent.SegDeCarterasComboBox.ComboBox.Items.Clear()
                PTent.infoCobrosHastaComboBox.ComboBox.Items.Clear()
                PTent.nominasCarterasComboBox.ComboBox.Items.Clear()
                PTent.oClientes.cbxCarteraPredeterminada.Items.Clear()
                PTent.SegWhatsAppToolStripComboBox.Items.Clear()

                ' Clone gives each box its own array, but the copy is shallow, so all boxes hold
                ' the same carteraBox objects. Their ToString text is what the boxes show and what
                ' the handlers quote in messages.
                ToolStripAddGrupoBox.ComboBox.Items.AddRange(Carteras.Clone)
                ToolStripSubtractGrupoBox.ComboBox.Items.AddRange(Carteras.Clone)
                PTent.ToolStriBorrarGrupoBox.ComboBox.Items.AddRange(Carteras.Clone)
                PTent.ToolStripRenombrarBox.ComboBox.Items.AddRange(Carteras.Clone)
                GruoposPrestamosToolStripBox.ComboBox.Items.AddRange(Carteras.Clone)
                PTent.infoCobrosComboBox.ComboBox.Items.AddRange(Carteras.Clone)
                PTent.SegDeCarterasComboBox.ComboBox.Items.AddRange(Carteras.Clone)
                PTent.infoCobrosHastaComboBox.ComboBox.Items.AddRange(Carteras.Clone)
                PTent.nominasCarterasComboBox.ComboBox.Items.AddRange(Carteras.Clone)
                PTent.oClientes.cbxCarteraPredeterminada.Items.AddRange(Carteras.Clone)
                PTent.SegWhatsAppToolStripComboBox.Items.AddRange(Carteras.Clone)

                If reloadBoxes Then
                    ' These assignments raise SelectedIndexChanged, but updatingBoxes is still
                    ' True, so the handlers return without touching any loans.
                    ToolStripAddGrupoBox.ComboBox.SelectedIndex = 0
                    ToolStripSubtractGrupoBox.ComboBox.SelectedIndex = 0
                    PTent.ToolStriBorrarGrupoBox.ComboBox.SelectedIndex = 0
                    PTent.ToolStripRenombrarBox.ComboBox.SelectedIndex = 0
                    GruoposPrestamosToolStripBox.ComboBox.SelectedIndex = 0

                    PTent.infoCobrosComboBox.ComboBox.SelectedIndex = 0
                    PTent.SegDeCarterasComboBox.ComboBox.SelectedIndex = 0
                    PTent.infoCobrosHastaComboBox.ComboBox.SelectedIndex = 0
                    PTent.nominasCarterasComboBox.ComboBox.SelectedIndex = 0
                    PTent.SegWhatsAppToolStripComboBox.SelectedIndex = 0

                    ToolStripAddGrupoBox.ComboBox.Refresh()
                    ToolStripSubtractGrupoBox.ComboBox.Refresh()
                    PTent.ToolStriBorrarGrupoBox.ComboBox.Refresh()
                    PTent.ToolStripRenombrarBox.ComboBox.Refresh()
                    GruoposPrestamosToolStripBox.ComboBox.Refresh()
                    GruoposPrestamosToolStripBox.ComboBox.Text = "Carteras"
                    PTent.infoCobrosComboBox.ComboBox.Refresh()
                    PTent.infoCobrosComboBox.ComboBox.Text = "Carteras"
                    PTent.SegDeCarterasComboBox.ComboBox.Refresh()
                    PTent.SegDeCarterasComboBox.ComboBox.Text = "Carteras"
                    PTent.infoCobrosHastaComboBox.ComboBox.Refresh()
                    PTent.infoCobrosHastaComboBox.ComboBox.Text = "Carteras"
                    PTent.nominasCarterasComboBox.ComboBox.Refresh()
                    PTent.nominasCarterasComboBox.ComboBox.Text = "Carteras"
                    ' The default-cartera box gets no selected index, only its prompt text.
                    PTent.oClientes.cbxCarteraPredeterminada.Text = "Cartera Predeterminada"
                    PTent.oClientes.cbxCarteraPredeterminada.Refresh()
                    PTent.SegWhatsAppToolStripComboBox.ComboBox.Text = "Carteras"
                    PTent.SegWhatsAppToolStripComboBox.ComboBox.Refresh()
                Else
                    ' GetValue returns Object, which is converted to Integer implicitly. A saved
                    ' -1 restores "no selection". If the new list is shorter than a saved index,
                    ' the assignment throws, the Catch logs it, and the remaining boxes keep the
                    ' index that Clear left.
                    ToolStripAddGrupoBox.ComboBox.SelectedIndex = curText.GetValue(0)
                    ToolStripSubtractGrupoBox.ComboBox.SelectedIndex = curText.GetValue(1)
                    PTent.ToolStriBorrarGrupoBox.ComboBox.SelectedIndex = curText.GetValue(2)
                    PTent.ToolStripRenombrarBox.ComboBox.SelectedIndex = curText.GetValue(3)
                    GruoposPrestamosToolStripBox.ComboBox.SelectedIndex = curText.GetValue(4)

                    PTent.infoCobrosComboBox.ComboBox.SelectedIndex = curText.GetValue(5)
                    PTent.SegDeCarterasComboBox.ComboBox.SelectedIndex = curText.GetValue(6)
                    PTent.infoCobrosHastaComboBox.ComboBox.SelectedIndex = curText.GetValue(7)
                    PTent.nominasCarterasComboBox.ComboBox.SelectedIndex = curText.GetValue(8)
                    PTent.SegWhatsAppToolStripComboBox.ComboBox.SelectedIndex = curText.GetValue(9)
                End If

                ContextMenuPrestamos.Hide()
            End If

        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the flag on Click means the selection change that follows is treated as a user
    ''' action, not a refill.
    ''' </summary>
    Private Sub ToolStripAddGrupoBox_Click(sender As Object, e As EventArgs) Handles ToolStripAddGrupoBox.Click
        Try
            updatingBoxes = False
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub ToolStripAddGrupoBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripAddGrupoBox.SelectedIndexChanged
        Dim itemList() As String = Nothing
        Dim listItem As ListViewItem = Nothing
        Dim n As Integer = 0
        Dim oError As String = Nothing
        Dim NumAdded As Short = Nothing
        Dim carteraName As String

        Try
            ' And evaluates both flags; the handler acts only after the program has loaded and
            ' outside a refill.
            If progLoaded = True And updatingBoxes = False Then ' to keep from loading when using updateGrupoBoxes
                ' If nothing is selected, ToString throws here, and the Catch logs it before any
                ' cartera is changed.
                carteraName = ToolStripAddGrupoBox.ComboBox.SelectedItem.ToString
                ' The array grows by one per selected row through ReDim Preserve. With no rows
                ' selected, itemList stays Nothing and is passed as Nothing.
                For Each listItem In ListPrestamos.SelectedItems
                    ReDim Preserve itemList(n)
                    itemList.SetValue(listItem.Text, n)
                    n = n + 1
                Next
                ' SelectedItem is typed Object, so carteraIndex is resolved late at run time from
                ' the carteraBox item.
                oCartera.addToCartera(PTent.oConfig.curEmpleadoID, ToolStripAddGrupoBox.ComboBox.SelectedItem.carteraIndex, itemList, carteraName, NumAdded)

                ' The message is chosen from NumAdded after the call. At 1 it names the focused
                ' row, above 1 it gives the count (for example "3 Préstamos..."), and at 0 the
                ' status text is left as it was.
                If NumAdded = 1 Then
                    PTent.statusText.Text = "El Préstamo " & ListPrestamos.FocusedItem.Text & " ha sido agregado a la cartera """ & carteraName & """ satisfactoriamente."
                ElseIf NumAdded > 1 Then
                    PTent.statusText.Text = CInt(NumAdded) & " Préstamos han sido agregados a la cartera """ & carteraName & """ satisfactoriamente."
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs from a menu item without checking progLoaded or updatingBoxes. It removes the selected
    ''' loans from every cartera, not only the one chosen in a box.
    ''' </summary>
    Private Sub RetirarDeGruposToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RetirarDeGruposToolStripMenuItem.Click
        Dim itemList() As String = Nothing
        Dim listItem As ListViewItem = Nothing
        Dim n As Integer = 0
        Dim pResult As String = Nothing
        Try
            For Each listItem In ListPrestamos.SelectedItems
                ReDim Preserve itemList(n)
                itemList.SetValue(listItem.Text, n)
                n = n + 1
            Next

            oCartera.removeFromCarteras(PTent.oConfig.curEmpleadoID, itemList)
            ' The count is n, the number of rows sent, not a figure returned by
            ' removeFromCarteras.
            If n = 1 Then
                PTent.statusText.Text = "El Préstamo " & ListPrestamos.FocusedItem.Text & " ha sido borrado de todos las carteras satisfactoriamente."
            ElseIf n > 1 Then
                PTent.statusText.Text = CStr(n) & " Préstamos han sido borrados de todos las carteras satisfactoriamente."
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub ToolStripSubtractGrupoBox_Click(sender As Object, e As EventArgs) Handles ToolStripSubtractGrupoBox.Click
        Try
            updatingBoxes = False
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the add handler, but the message counts rows sent (n) and quotes the box's selected
    ''' text.
    ''' </summary>
    Private Sub ToolStripSubtractGrupoBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripSubtractGrupoBox.SelectedIndexChanged
        Dim itemList() As String = Nothing
        Dim listItem As ListViewItem = Nothing
        Dim n As Integer = 0
        Dim oError As String = Nothing
        Try
            If progLoaded = True And updatingBoxes = False Then ' to keep from loading when using updateGrupoBoxes
                For Each listItem In ListPrestamos.SelectedItems
                    ReDim Preserve itemList(n)
                    itemList.SetValue(listItem.Text, n)
                    n = n + 1
                Next
                ' If nothing is selected in the box, this late-bound access throws and the error
                ' is logged, so no loans are removed.
                oCartera.removeFromCartera(PTent.oConfig.curEmpleadoID, ToolStripSubtractGrupoBox.ComboBox.SelectedItem.carteraIndex, itemList)

                If n = 1 Then
                    PTent.statusText.Text = "El Préstamo " & ListPrestamos.FocusedItem.Text & " ha sido retirado de la cartera """ & ToolStripSubtractGrupoBox.ComboBox.SelectedItem.ToString & """ satisfactoriamente."
                ElseIf n > 1 Then
                    PTent.statusText.Text = CStr(n) & " Préstamos han sido retirados de la cartera """ & ToolStripSubtractGrupoBox.ComboBox.SelectedItem.ToString & """ satisfactoriamente."
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub GruoposPrestamosToolStripBox_Click(sender As Object, e As EventArgs) Handles GruoposPrestamosToolStripBox.Click
        Try
            updatingBoxes = False
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub GruoposPrestamosToolStripBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles GruoposPrestamosToolStripBox.SelectedIndexChanged
        Try
            If progLoaded = True And updatingBoxes = False Then ' to keep from loading when using updateGrupoBoxes
                ' With no cartera selected, the user is told to create one instead of loading
                ' anything.
                If GruoposPrestamosToolStripBox.ComboBox.SelectedItem IsNot Nothing Then
                    ' Loads all loans of the chosen cartera (apartaciones.Todas) for the current
                    ' employee.
                    downloadPrestamos(GruoposPrestamosToolStripBox.ComboBox.SelectedItem.carteraIndex, coreTypes.apartaciones.Todas, PTent.oConfig.curEmpleadoID, True)
                Else : handleMessage("Debe elegir una cartera. Si todavía no ha creado una, valla al menú Carteras y luego a Crear Cartera para crear una cartera o ruta")
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub PonerEnColecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PonerEnColecciónToolStripMenuItem.Click
        Dim PrestamoList() As String = Nothing
        Dim listItem As ListViewItem = Nothing
        Dim n As Integer = 0
        Dim oError As String = Nothing

        ' The resource picker is created and shown outside the Try, so errors raised while opening
        ' it are not caught here. The Finally disposes it once the collection call is done.
        Dim frmRecurso As New CoreBase.frmGetRecurso(PTent, coreTypes.RecursoRol.Cliente)
        frmRecurso.Owner = PTent
        frmRecurso.ShowDialog()

        Try
            For Each listItem In ListPrestamos.SelectedItems
                ReDim Preserve PrestamoList(n)
                PrestamoList.SetValue(listItem.Text, n)
                n = n + 1
            Next


            ' oRecursoRow is read after the dialog closes, whatever button closed it. The string
            ' returned by ponerEnColeccion is shown as-is in the status bar.
            oError = PTent.oLoans.ponerEnColeccion(PrestamoList, frmRecurso.oRecursoRow)

            PTent.statusText.Text = oError

        Catch ex As Exception
            debugLog(ex, True)
        Finally
            frmRecurso.Dispose()
        End Try
    End Sub

    Private Sub SeleccionarTodosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeleccionarTodosToolStripMenuItem.Click
        Dim listItem As ListViewItem = Nothing
        Dim n As Integer = 0
        Try
            ' n advances with the enumeration, so Items(n) is the current item. For example, 12
            ' rows give n = 12 and the message "12 Préstamos han sido seleccionados."
            For Each listItem In ListPrestamos.Items
                ListPrestamos.Items(n).Selected = True
                n = n + 1
            Next
            PTent.statusText.Text = CStr(n) & " Préstamos han sido seleccionados."
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' esGarante chooses which cached table is used: curGaranteGarantiasTable for a guarantor,
    ''' curClienteGarantiasTable for the client. With loadGarantiaTable False, no query runs and the
    ''' cached table is reused. If that table is Nothing, the loop throws, the error is logged and
    ''' then rethrown to the caller.
    ''' </summary>
    Private Sub fillGarantia(ByVal ClienteID As Integer, ByRef garantiaView As ListView, _
                             ByVal esGarante As Boolean, Optional ByVal loadGarantiaTable As Boolean = True)
        Dim n As Integer = 0
        Dim garantiaTable As CoreDB.prestamosDS.spGarantiasDataTable = Nothing

        Try

            ' The view is cleared first, so the same ListView can be refilled each time without
            ' duplicate rows.
            garantiaView.Items.Clear()
            ' To load new garantiaTable (overwritting the existing curGarantiasTable)
            ' if loadGarantiaTable = False then use the existing data (if there is one).
            If loadGarantiaTable = True Then
                If esGarante Then
                    curGaranteGarantiasTable = PTent.oLoans.spGarantiasTA.spGarantiasClienteID(ClienteID)
                    garantiaTable = curGaranteGarantiasTable
                Else
                    curClienteGarantiasTable = PTent.oLoans.spGarantiasTA.spGarantiasClienteID(ClienteID)
                    garantiaTable = curClienteGarantiasTable
                End If
            Else
                If esGarante Then
                    garantiaTable = curGaranteGarantiasTable
                Else
                    garantiaTable = curClienteGarantiasTable
                End If
            End If

            ' The loop variable is the member PTent.oLoans.spGarantiasRow, so each row is written
            ' into that shared member, which still holds the last row afterwards.
            For Each PTent.oLoans.spGarantiasRow In garantiaTable
                ' Only rows that are Activa and whose Condicion is not Eliminada are listed. n
                ' counts only listed rows, so Items(n) is always the item just added.
                If PTent.oLoans.spGarantiasRow.Estado = EstadoDeGarantia.Activa And Not PTent.oLoans.spGarantiasRow.Condicion = GarantiaCondicion.Eliminada Then
                    garantiaView.Items.Add(PTent.oLoans.spGarantiasRow.GarantiaID.ToString, 0)
                    garantiaView.Items(n).SubItems.Add(PTent.oLoans.spGarantiasRow.Cantidad)
                    garantiaView.Items(n).SubItems.Add(PTent.oLoans.spGarantiasRow.Articulo)
                    ' The condition column shows the enum member's name, not its number.
                    garantiaView.Items(n).SubItems.Add([Enum].GetName(GetType(GarantiaCondicion), PTent.oLoans.spGarantiasRow.Condicion))
                    garantiaView.Items(n).SubItems.Add(FormatCurrency(PTent.oLoans.spGarantiasRow.ValorUnidad, oConfig.decimalPlaces))
                    ' The line total is ValorUnidad times Cantidad; for example, 3 units at 150
                    ' give 450, formatted with oConfig.decimalPlaces decimals.
                    garantiaView.Items(n).SubItems.Add(FormatCurrency(PTent.oLoans.spGarantiasRow.ValorUnidad * PTent.oLoans.spGarantiasRow.Cantidad, oConfig.decimalPlaces))
                    ' The tooltip starts with the state and adds one line for each optional field
                    ' that is not null. The description follows a blank line.
                    garantiaView.Items(n).ToolTipText = "Estado: " & [Enum].GetName(GetType(EstadoDeGarantia), PTent.oLoans.spGarantiasRow.Estado)
                    If Not PTent.oLoans.spGarantiasRow.IsMarcaNull Then
                        garantiaView.Items(n).ToolTipText = garantiaView.Items(n).ToolTipText & vbCrLf & "Marca: " & PTent.oLoans.spGarantiasRow.Marca
                    End If
                    If Not PTent.oLoans.spGarantiasRow.IsTipoNull Then
                        ' The class name needs its own GarantiaTipo query for each listed row that
                        ' has a Tipo.
                        garantiaView.Items(n).ToolTipText = garantiaView.Items(n).ToolTipText & vbCrLf & "Clase: " & PTent.oLoans.spGarantiasTipoTA.spGarantiaTipoID(PTent.oLoans.spGarantiasRow.Tipo).FindByGarantiaTipoID(PTent.oLoans.spGarantiasRow.Tipo).GarantiaTipo
                    End If
                    If Not PTent.oLoans.spGarantiasRow.IsModeloNull Then
                        garantiaView.Items(n).ToolTipText = garantiaView.Items(n).ToolTipText & vbCrLf & "Modelo: " & PTent.oLoans.spGarantiasRow.Modelo
                    End If
                    If Not PTent.oLoans.spGarantiasRow.IsSerieNull Then
                        garantiaView.Items(n).ToolTipText = garantiaView.Items(n).ToolTipText & vbCrLf & "Serie: " & PTent.oLoans.spGarantiasRow.Serie
                    End If
                    If Not PTent.oLoans.spGarantiasRow.IsDescripcionNull Then
                        garantiaView.Items(n).ToolTipText = garantiaView.Items(n).ToolTipText & vbCrLf & vbCrLf & "Descripción: " & PTent.oLoans.spGarantiasRow.Descripcion
                    End If

                    ' The filter above admits only Activa rows, so this branch always checks the
                    ' item.
                    If PTent.oLoans.spGarantiasRow.Estado = EstadoDeGarantia.Activa Then
                        garantiaView.Items(n).Checked = True
                    Else : garantiaView.Items(n).Checked = False
                    End If
                    n = n + 1
                End If
            Next
        Catch ex As Exception
            debugLog(ex, displayMessages)
            Throw ex
        End Try
    End Sub

End Class
