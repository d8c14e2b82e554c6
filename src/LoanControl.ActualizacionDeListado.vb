' Keeps the in-memory loan table curPrestamosTable and the ListPrestamos view in step as loans
' change, and wires the list's menus to document, status, reassignment and filter actions. The
' update paths share one rule: a loan whose Etapa is 1, 4, 5, 8 or 9 has its stored row
' overwritten with the new values, while any other Etapa drops the row from both the table and the
' list. Rows and list items are matched by the list item's text being the PrestamoID.
' addPrestamoToList inserts unknown loans and hands known ones to the String overload of
' updatePrestamoList, which re-reads the loan through PTent.oLoans, and reassignment saves edited
' copies and then merges them back through the table overload. Each filter menu item passes one
' value of the focused loan, or a fixed estadoDePrestamo, with an apartaciones selector to
' downloadPrestamos.
Imports CoreBase
Imports CoreDB
Imports coreTypes
Imports loanBase
Imports Documentos
Imports System.Windows.Forms
Imports Debug

Partial Public Class LoanControl
    Inherits coreCredits

    Private apartaciones As coreTypes.apartaciones


    ''' <summary>
    ''' Merges a batch of loan rows into curPrestamosTable by PrestamoID, one row at a time. A kept
    ''' Etapa (1, 4, 5, 8 or 9) overwrites the stored row, so that row must already be in
    ''' curPrestamosTable; any other Etapa removes the stored row and its list item. An exception on
    ''' any row is logged in the Catch and ends the whole batch, so rows after it are left as they
    ''' were. For example, a reassigned loan at Etapa 4 takes its new EmpleadoID, while one at Etapa
    ''' 2 leaves the list.
    ''' </summary>
    Public Sub updatePrestamoList(ByVal PrestamoTable As prestamosDS.spPrestamosDataTable)

        Dim item As ListViewItem = Nothing
        Dim NewPrestamoRow As CoreDB.prestamosDS.spPrestamosRow = Nothing
        Dim oldPrestamoRow As CoreDB.prestamosDS.spPrestamosRow = Nothing


        Try

            For Each NewPrestamoRow In PrestamoTable

                'updating the current row:

                If NewPrestamoRow.Etapa = 1 Or _
                    NewPrestamoRow.Etapa = 8 Or _
                    NewPrestamoRow.Etapa = 9 Or _
                    NewPrestamoRow.Etapa = 4 Or _
                    NewPrestamoRow.Etapa = 5 Then

                    ' Assigning ItemArray copies every column value at once in column order, which
                    ' lines up because both rows come from the same spPrestamos table type.
                    oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(NewPrestamoRow.PrestamoID)
                    oldPrestamoRow.ItemArray = NewPrestamoRow.ItemArray
                Else
                    'erasing the current row:
                    oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(NewPrestamoRow.PrestamoID)

                    ' A loan that was never loaded has nothing to remove, and without a list there
                    ' is no item to match, so both cases leave the table as it is.
                    If Not IsNothing(Me.ListPrestamos) AndAlso Not IsNothing(oldPrestamoRow) Then

                        ' The list item's Text holds the PrestamoID, as set in addPrestamoToList;
                        ' the loop exits right after the removal because changing Items during For
                        ' Each would break the enumeration.
                        For Each item In Me.ListPrestamos.Items
                            If item.Text = oldPrestamoRow.PrestamoID Then
                                Me.curPrestamosTable.RemovespPrestamosRow(oldPrestamoRow)
                                Me.ListPrestamos.Items(item.Index).Remove()
                                Exit For
                            End If
                        Next

                    End If


                End If

                ' Committing after each row marks overwritten rows Unchanged, so no pending edits
                ' remain in the table between rows.
                Me.curPrestamosTable.AcceptChanges()

            Next


        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a loan to both curPrestamosTable and ListPrestamos when its PrestamoID is new. A known
    ''' ID is instead refreshed through the String overload of updatePrestamoList, which re-reads
    ''' the loan via PTent.oLoans and so does not use the values carried by toPrestamoRow. The
    ''' shared curPrestamoRow field is left pointing at the newly added row.
    ''' </summary>
    Public Sub addPrestamoToList(ByVal toPrestamoRow As prestamosDS.spPrestamosRow)
        Dim item As ListViewItem = Nothing


        Try
            ' check for null
            If IsNothing(Me.curPrestamosTable.FindByPrestamoID(toPrestamoRow.PrestamoID)) Then

                ' A fresh row of this table is filled by ItemArray copy rather than adding
                ' toPrestamoRow itself, since a DataRow can belong to only one table.
                curPrestamoRow = Me.curPrestamosTable.NewspPrestamosRow
                curPrestamoRow.ItemArray = toPrestamoRow.ItemArray
                Me.curPrestamosTable.AddspPrestamosRow(curPrestamoRow)
                Me.curPrestamosTable.AcceptChanges()
                ' The item gets the PrestamoID as its text and image index 0; the removal and
                ' update methods find it again by that text.
                Me.ListPrestamos.Items.Add(curPrestamoRow.PrestamoID, 0)

                Me.ListPrestamos.Refresh()
            Else
                Me.updatePrestamoList(toPrestamoRow.PrestamoID)
            End If

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Removes one loan from curPrestamosTable and ListPrestamos, then rebuilds the list and clears
    ''' ListCuotas. The lookup runs before the Try, so an exception there is not handled by this
    ''' method. A loan not in the table removes nothing, but the list is still rebuilt and
    ''' ListCuotas still cleared.
    ''' </summary>
    Public Sub removeFromPrestamoList(ByVal toPrestamoRow As prestamosDS.spPrestamosRow)
        Dim item As ListViewItem = Nothing
        Dim oldPrestamoRow As CoreDB.prestamosDS.spPrestamosRow = Nothing

        oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(toPrestamoRow.PrestamoID)
        Dim newListOFitems(-1) As ListViewItem


        Try

            For Each item In Me.ListPrestamos.Items
                If Not IsNothing(oldPrestamoRow) AndAlso item.Text = oldPrestamoRow.PrestamoID Then
                    Me.curPrestamosTable.RemovespPrestamosRow(oldPrestamoRow)
                    Me.ListPrestamos.Items.RemoveAt(item.Index)
                    Exit For
                End If
            Next

            Me.curPrestamosTable.AcceptChanges()

            ' The array is sized to the items left after removal; with none left, Count - 1 is -1
            ' and the array is empty, so the copy and AddRange below add nothing.
            ReDim newListOFitems(Me.ListPrestamos.Items.Count - 1)

            Me.ListPrestamos.Items.CopyTo(newListOFitems, 0)

            ' Clearing and re-adding the copied items keeps their order, so the list shows the
            ' same loans afterwards.
            Me.ListPrestamos.Items.Clear()
            Me.ListPrestamos.Items.AddRange(newListOFitems)

            ' ListCuotas is emptied on every call, whether or not a loan was removed.
            Me.ListCuotas.Items.Clear()

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' Applies a single loan row with the same rule as the batch overload, but first imports the
    ''' row when its PrestamoID is not yet in curPrestamosTable, so the overwrite below has a
    ''' target. With any other Etapa the row is removed only if a list item carries its ID; a
    ''' freshly imported row with no list item therefore stays in the table.
    ''' </summary>
    Public Sub updatePrestamoList(ByVal toPrestamoRow As prestamosDS.spPrestamosRow)

        Dim item As ListViewItem = Nothing
        Dim oldPrestamoRow As CoreDB.prestamosDS.spPrestamosRow = Nothing


        Try

            'updating the current row:
            oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(toPrestamoRow.PrestamoID)

            If IsNothing(oldPrestamoRow) Then

                ' ImportRow copies the values into a new row of this table and leaves
                ' toPrestamoRow where it was; the lookup after it fetches that copy.
                Me.curPrestamosTable.ImportRow(toPrestamoRow)
                oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(toPrestamoRow.PrestamoID)
            End If


            ' Same kept set as the batch overload: Etapa 1, 4, 5, 8 or 9 keeps the loan and
            ' refreshes its values.
            If toPrestamoRow.Etapa = 1 Or _
                toPrestamoRow.Etapa = 8 Or _
                toPrestamoRow.Etapa = 9 Or _
                toPrestamoRow.Etapa = 4 Or _
                toPrestamoRow.Etapa = 5 Then

                oldPrestamoRow.ItemArray = toPrestamoRow.ItemArray

            Else
                'erasing the current row:

                If Not IsNothing(Me.ListPrestamos) Then

                    For Each item In Me.ListPrestamos.Items
                        If item.Text = oldPrestamoRow.PrestamoID Then
                            Me.curPrestamosTable.RemovespPrestamosRow(oldPrestamoRow)
                            Me.ListPrestamos.Items.RemoveAt(item.Index)
                            Exit For
                        End If
                    Next

                End If


            End If

            Me.curPrestamosTable.AcceptChanges()

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes one loan by ID from PTent.oLoans.retrievePrestamoRow, so the keep-or-remove choice
    ''' uses the freshly read Etapa rather than the stored one. When the ID is already present, the
    ''' fetched row is still imported inside its own Try, and a failure there is only logged so the
    ''' method goes on to copy the values. When the ID is absent the import is not guarded, and a
    ''' failure jumps to the outer Catch.
    ''' </summary>
    Public Sub updatePrestamoList(ByVal toPrestamoID As String)

        Dim NewPrestamoRow As CoreDB.prestamosDS.spPrestamosRow = Nothing
        Dim item As ListViewItem = Nothing
        Dim oldPrestamoRow As CoreDB.prestamosDS.spPrestamosRow = Nothing


        Try

            'updating the current row:
            oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(toPrestamoID)

            If Not IsNothing(oldPrestamoRow) Then

                ' NewPrestamoRow is still Nothing at this point, so this branch runs on each call
                ' where the loan is found.
                If IsNothing(NewPrestamoRow) Then

                    NewPrestamoRow = Me.PTent.oLoans.retrievePrestamoRow(toPrestamoID)

                    Try
                        Me.curPrestamosTable.ImportRow(NewPrestamoRow)
                    Catch ex As Exception
                        ' Logged with False, unlike the True passed by the outer handler.
                        debugg.debugLog(ex, False)
                    End Try

                    ' Looking the row up again keeps oldPrestamoRow pointing at the table's row
                    ' whether or not the import added anything.
                    oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(toPrestamoID)
                End If

            Else
                NewPrestamoRow = Me.PTent.oLoans.retrievePrestamoRow(toPrestamoID)
                Me.curPrestamosTable.ImportRow(NewPrestamoRow)
                oldPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(toPrestamoID)
            End If

            ' Decided by the fetched row; for example a stored loan at Etapa 4 that the fetch
            ' returns at Etapa 2 is removed from the table and the list.
            If (NewPrestamoRow.Etapa = 1) Or _
                (NewPrestamoRow.Etapa = 8) Or _
                (NewPrestamoRow.Etapa = 9) Or _
                (NewPrestamoRow.Etapa = 4) Or _
                (NewPrestamoRow.Etapa = 5) Then

                oldPrestamoRow.ItemArray = NewPrestamoRow.ItemArray

            Else
                'erasing the current row:

                If Not IsNothing(Me.ListPrestamos) Then
                    For Each item In Me.ListPrestamos.Items
                        If item.Text = oldPrestamoRow.PrestamoID Then
                            Me.curPrestamosTable.RemovespPrestamosRow(oldPrestamoRow)
                            Me.ListPrestamos.Items.RemoveAt(item.Index)
                            Exit For
                        End If
                    Next
                End If
            End If

            Me.curPrestamosTable.AcceptChanges()

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try

    End Sub


    ''' <summary>
    ''' Opens the legal notice document for the focused loan. creatingInforme is set before the call
    ''' and put back to False only in the Catch, so after a successful call it stays True. With no
    ''' focused item, FocusedItem is Nothing and the resulting exception is logged after the flag is
    ''' reset.
    ''' </summary>
    Private Sub AdvertenciaLegalToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AdvertenciaLegalToolStripMenuItem.Click
        Try

            PTent.creatingInforme = True

            curPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)
            PTent.oLoans.selectDoc(tipoDeDocumento.contrato, Nothing, 0, tipoDeActo.AvisoLegal)

        Catch ex As Exception
            PTent.creatingInforme = False
            debugg.debugLog(ex, True)
        End Try
    End Sub


    Private Sub ConfirmarNotificaciónToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ConfirmarNotificaciónToolStripMenuItem.Click
        Try

            ' Only the PrestamoID text of the focused item is passed; with no focused item the
            ' exception is logged.
            PTent.updateStatus(Me.ListPrestamos.FocusedItem.Text)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub


    Private Sub AnularNotificaciónToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AnularNotificaciónToolStripMenuItem.Click
        Try
            Dim PrestamoID As String = Me.ListPrestamos.FocusedItem.Text

            ' The notification is annulled first; then the loan's row is taken from
            ' curPrestamosTable as held at that moment and passed to anotaciones with 0 and False.
            PTent.anularNotificacion(PrestamoID)

            curPrestamoRow = Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)

            PTent.anotaciones(curPrestamoRow, 0, False)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub


    Private Sub EnColeciconToolStripButton_Click(sender As Object, e As System.EventArgs) Handles EnColeciconToolStripButton.Click
        Try

            ' Passes Nothing as the value with currentEstadosDeCobros, so unlike the other filters
            ' it needs no focused loan.
            Me.downloadPrestamos(Nothing, coreTypes.apartaciones.currentEstadosDeCobros, 0, True)

        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the reassignment when the employee drop-down closes, but only after the program has
    ''' loaded, the reassign menu was clicked and the loan list is not being filled; otherwise
    ''' closing the drop-down does nothing. Each selected loan is copied into a scratch table, given
    ''' the chosen EmpleadoID and OficinaID, saved through actualizarPrestamo, and the whole scratch
    ''' table is then merged back with updatePrestamoList.
    ''' </summary>
    Private Sub ReasignarToolStrip_DropDownClosed(sender As Object, e As System.EventArgs) Handles ReasignarToolStrip.DropDownClosed

        Dim oclPrestamosTable As New prestamosDS.spPrestamosDataTable
        Dim oclpPrestamoRow As prestamosDS.spPrestamosRow = Nothing
        Dim item As ListViewItem = Nothing
        Dim changedPrestamoIDs As String = Nothing
        Dim rowsAffected As Integer = 0

        Try

            If progLoaded And reasignarMenuClicked Then

                If fillingLoanList = False Then

                    For Each item In Me.ListPrestamos.SelectedItems
                        oclpPrestamoRow = oclPrestamosTable.NewspPrestamosRow
                        ' A fresh row in the scratch table takes a copy of the stored values, so
                        ' the row in curPrestamosTable keeps its old values until
                        ' updatePrestamoList copies the saved ones back.
                        oclpPrestamoRow.ItemArray = Me.curPrestamosTable.FindByPrestamoID(item.Text).ItemArray
                        ' SelectedItem is read late-bound for EmpleadoID and OficinaID; with
                        ' nothing selected in either combo box the access throws, and the Catch
                        ' ends the loop before loans saved so far are merged into the list.
                        oclpPrestamoRow.EmpleadoID = Me.ReasignarToolStrip.ComboBox.SelectedItem.EmpleadoID
                        oclpPrestamoRow.OficinaID = Me.ReasignarEncargadosToolStrip.ComboBox.SelectedItem.OficinaID
                        ' The row is saved before it is added to the scratch table, so
                        ' actualizarPrestamo receives a detached row.
                        PTent.oLoans.actualizarPrestamo(oclpPrestamoRow)

                        oclPrestamosTable.AddspPrestamosRow(oclpPrestamoRow)

                        oclPrestamosTable.AcceptChanges()

                        ' Counts saved loans for the message; for example three selected loans
                        ' give "3 Préstamos han sido trasferidos ...". With none selected the loop
                        ' is skipped and the message reports 0.
                        rowsAffected += 1

                    Next

                    ' Merging through the batch overload means each reassigned loan at Etapa 1, 4,
                    ' 5, 8 or 9 takes its new values in curPrestamosTable, while any other leaves
                    ' the list.
                    updatePrestamoList(oclPrestamosTable)

                    changedPrestamoIDs = rowsAffected & " Préstamos han sido trasferidos satisfactoriamente a cargo de " & Me.ReasignarToolStrip.ComboBox.SelectedItem.ToString & " como encargado de cobros."

                    debugg.handleMessage(changedPrestamoIDs)
                    Me.PTent.statusText.Text = changedPrestamoIDs

                End If


            End If

        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            ' Clearing the flag in Finally means the next close of the drop-down does nothing
            ' until the menu is clicked again, even after a failure.
            Me.reasignarMenuClicked = False
        End Try

    End Sub

    Private Sub ReasignarToolStrip_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ReasignarToolStrip.SelectedIndexChanged

    End Sub

    Private Sub ClienteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ClienteToolStripMenuItem.Click
        Try
            ' Each column filter reads one column of the focused loan from curPrestamosTable and
            ' passes it with the apartaciones selector for that column, then 0 and True. If the
            ' focused loan is not in the table, FindByPrestamoID returns Nothing and the exception
            ' is logged.
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).ClienteID, coreTypes.apartaciones.currentClientes, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub EstadoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EstadoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).Estado, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub PrestadoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PrestadoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).MontoAprobado, coreTypes.apartaciones.currentMontosAprobado, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub CuotasToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CuotasToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).CantidadDeCuotas, coreTypes.apartaciones.currentcantidadesDeCuotas, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub PagosToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PagosToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).MontoPorPagos, coreTypes.apartaciones.currentPagos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub TérminoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles TérminoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).Termino, coreTypes.apartaciones.currentTerminos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub FrecuenciaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles FrecuenciaToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).FrecuenciaDePagos, coreTypes.apartaciones.CurrentFrecuenciasDePagos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub


    Private Sub MesToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles MesToolStripMenuItem.Click
        Try
            ' The date is passed as its long-date text, which follows the current culture's
            ' format.
            Me.downloadPrestamos(Me.curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).Fecha.ToLongDateString, coreTypes.apartaciones.filtroPorMes, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub


    Private Sub EnNotificaciónToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EnNotificaciónToolStripMenuItem.Click
        Try
            ' The state filters pass a fixed estadoDePrestamo value with the same selector the
            ' Estado item uses for the focused loan's own state, so no focused item is needed.
            Me.downloadPrestamos(estadoDePrestamo.enNotificacion, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub EnAdvertenciaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EnAdvertenciaToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.enAdvertencia, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub EnDemandaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EnDemandaToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.enDemanda, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub EnInticaciónToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EnInticaciónToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.enIntimacion, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub NotificadoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles NotificadoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.notificado, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub AdvertidoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AdvertidoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.advertido, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub DemandadoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles DemandadoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.demandado, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub IntimadoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles IntimadoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.Intimado, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub NotificaciónAnuladaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles NotificaciónAnuladaToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.notificacionAnulada, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub AdvertenciaAnuladaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AdvertenciaAnuladaToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.advertenciaAnulada, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub DemandaAnuladaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles DemandaAnuladaToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.demandaAnulada, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub IntimaciónAnuladaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles IntimaciónAnuladaToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.intimacionAnulada, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            ' Logged with Config.curConf.displayMessages instead of the True used by the other
            ' handlers.
            debugg.debugLog(ex, Config.curConf.displayMessages)
        End Try
    End Sub

    Private Sub EmitidoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EmitidoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.emitido, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub CumpliendoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles CumpliendoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.cumpliendo, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub IncumpliendoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles IncumpliendoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.incumpliendo, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub AtrasadoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AtrasadoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.atrasado, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub EnEmbargoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EnEmbargoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.embargando, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub EmbargadoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EmbargadoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.embargado, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub SaldadosCumpliendoToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SaldadosCumpliendoToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.saldadoCumpliendo, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub SaldadosPrematurosToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SaldadosPrematurosToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.saldadoPrematuro, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub SaldadosAtrasadosToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SaldadosAtrasadosToolStripMenuItem.Click
        Try
            Me.downloadPrestamos(estadoDePrestamo.saldadoAtrasado, coreTypes.apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

End Class
