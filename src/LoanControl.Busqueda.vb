' Handles loan searches from the toolbar for this part of LoanControl, along with a few related
' dialogs: a check-registration dialog, client installment lookup and reloading of the current
' loan's payments. buscarPrestamo reads the criterion from busquedaComboBox and the text from
' txtBuscadoToolStrip, then requires at least one client and one loan. It calls
' PTent.oLoans.buscarCliente and branches on the first element of the returned array: a single
' client row, a loan table, or several clients for the user to pick from in frmItemList. Each
' branch ends in downloadPrestamos, whose target view is chosen by oTipoDeBusqueda. Every handler
' catches its exceptions and passes them to debugLog.
Imports System.Windows.Forms
Imports CoreBase
Imports CoreDB
Imports coreTypes
Imports loanBase
Imports Config
Imports Debug

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

    ''' <summary>
    ''' Declaring these controls WithEvents lets methods attach to their events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents ToolStripRenegociado As System.Windows.Forms.ToolStripButton
    Friend WithEvents EstadosSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents EnColeciconToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrCancelado As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrAnulados As System.Windows.Forms.ToolStripButton
    Friend WithEvents RefinanciadosToolStrip As System.Windows.Forms.ToolStripButton
    Friend WithEvents incobrablesMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents CastigadosMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tipoDePrestamosBtn As System.Windows.Forms.ToolStripButton

    Friend WithEvents CapitalPendienteToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents AlquilerToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents SubscripciónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ArrendamientoToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator132 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem56 As ToolStripMenuItem
    Friend WithEvents NotificaciónDeCobrosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ATodosLosAtrasadosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PagoAtrasadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ATodosLosAtrasadosToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator133 As ToolStripSeparator
    Friend WithEvents AlertasDeRecargosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator134 As ToolStripSeparator
    Friend WithEvents AdvertenciaLegalToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents NotificaciónLegalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator135 As ToolStripSeparator

    Private WithEvents oCobros As Cobros


    ''' <summary>
    ''' Loads the payment rows for curPrestamoID, passing 1 as the state argument. On any failure it
    ''' assigns a new empty spAbonosDataTable, so readers of curAbonosTable get no rows instead of
    ''' the rows left from an earlier loan.
    ''' </summary>
    Private Sub loadCurAbonosTable()
        Try
            curAbonosTable = PTent.oLoans.spAbonosTA.spAbonosPrestamoIDEstadoRows(1, PTent.oLoans.curPrestamoID)
        Catch ex As Exception
            curAbonosTable = New cobrosDS.spAbonosDataTable
            debugLog(ex, curConf.developingMachine)
        End Try
    End Sub
    ''' <summary>
    ''' Shows frmRegCheck modally, owned by PTent, for the given loan row. Without a row, it uses
    ''' the loan row whose PrestamoID matches the text of the focused ListPrestamos item.
    ''' </summary>
    Public Sub registrarCheque(Optional ByVal PrestamoRow As prestamosDS.spPrestamosRow = Nothing)
        Dim oform As frmRegCheck = Nothing

        Try
            If PrestamoRow IsNot Nothing Then
                oform = New frmRegCheck(PTent, PrestamoRow)
            Else
                ' If no list item has focus, FocusedItem is Nothing and the access throws, so no
                ' form is created and the error goes to debugLog.
                oform = New frmRegCheck(PTent, curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text))
            End If


            oform.Owner = PTent
            oform.ShowDialog()
        Catch ex As Exception
            debugLog(ex, curConf.displayMessages)
        Finally
            ' The inner Try absorbs a failing destroy call, for example when oform is still
            ' Nothing because building the form threw.
            Try
                oform.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the full loan list through readPrestamos.
    ''' </summary>
    Private Sub allContractsToolStripB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles allContractsToolStripB.Click
        Try
            readPrestamos()
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub ClieteCuotasToolStripB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClieteCuotasToolStripB.Click
        Try

            ' The Using block disposes the picker even when the cancel branch leaves through Exit
            ' Sub.
            Using oform As New frmItemList(PTent.oLoans.coreDataCopy, oConfig, loadingOption.loadTableNoEvents)
            oform.Owner = PTent
            oform.ShowDialog()
            If oform.operacionCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            ' Loans load into the frmCuotas view only when a client was actually picked. The 0 and
            ' True arguments match every other downloadPrestamos call here.
            If oform.individualID <> vbNullString Then
                downloadPrestamos(oform.individualID, apartaciones.frmCuotas, 0, True)
            End If
            End Using
        Catch ex As Exception
            debugLog(ex, curConf.displayMessages)
        End Try

    End Sub

    Private Sub ListPrestamos_ItemMouseHover(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles ListPrestamos.ItemMouseHover
        Try
            ' Button states refresh on hover only after progLoaded is set, so nothing runs before
            ' loading has finished.
            If progLoaded Then
                FloadingButtons()
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub ListPrestamos_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListPrestamos.ItemSelectionChanged
        Try

        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub buscarPrestamoToolStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buscarPrestamoToolStrip.Click
        Try
            buscarPrestamo()
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a client or loan search and routes the result to downloadPrestamos. The order of the
    ''' checks matters: empty search text, then the client count, then the loan count. Each check
    ''' shows its own message and skips the database search.
    ''' </summary>
    Private Sub buscarPrestamo()

        Try
            ' This trace message is shown only when developingMachine is set.
            handleMessage("busquedaComboBox.ComboBox.SelectedItem " & busquedaComboBox.ComboBox.SelectedItem.ToString & " txtBuscadoToolStrip.Text " & DirectCast(txtBuscadoToolStrip, ToolStripControlHost).Text, curConf.developingMachine, curConf.developingMachine)
            Dim curObject As Object() = {}
            Dim row As ClientesDS.spClientesRow = Nothing
            Dim mFrmItemList As frmItemList = Nothing
            If DirectCast(txtBuscadoToolStrip, ToolStripControlHost).Text = vbNullString Then
                handleMessage("Debe entrar parámetro de búsqueda.")
            Else
                If PTent.oLoans.spClientesTA.spClientesCount > 0 Then
                    If PTent.oLoans.spPrestamosTA.spPrestamosCount > 0 Then

                        ' Combo indices up to IDIndicesLimit are ID formats, so the format name
                        ' and its IDFormatID are passed. Higher indices pass the item text with -1
                        ' as the format ID.
                        If busquedaComboBox.ComboBox.SelectedIndex <= IDIndicesLimit Then
                            curObject = PTent.oLoans.buscarCliente(busquedaComboBox.ComboBox.SelectedItem.IDFormatRow.Nombre, DirectCast(txtBuscadoToolStrip, ToolStripControlHost).Text, busquedaComboBox.ComboBox.SelectedItem.IDFormatRow.IDFormatID)
                        Else
                            curObject = PTent.oLoans.buscarCliente(busquedaComboBox.ComboBox.SelectedItem.ToString, DirectCast(txtBuscadoToolStrip, ToolStripControlHost).Text, -1)
                        End If
                        ' Element 0 of the result is a code and element 1 is the payload. A code
                        ' of 1 gives an spClientesRow, -1 gives an spPrestamosDataTable, and 3
                        ' gives an spClientesDataTable holding three candidates. A code of 0, or
                        ' any other value not covered below, reaches the not-found message.
                        If Integer.Parse(curObject.GetValue(0).ToString) = 1 Then
                            handleMessage("Integer.Parse(curObject.GetValue(0).ToString) = 1 " & busquedaComboBox.ComboBox.SelectedItem.ToString & " txtBuscadoToolStrip.Text " & DirectCast(txtBuscadoToolStrip, ToolStripControlHost).Text, "buscarPrestamo", curConf.developingMachine, curConf.developingMachine)
                            row = curObject.GetValue(1)
                            ' The view depends on the search type: a client or client ID opens
                            ' frmCuotas, the two co-debtor types open pasadas, a loan ID opens
                            ' frmMuestraPrestamo, and a title opens frmEstadoDeCuenta. A search
                            ' type outside these cases loads nothing.
                            Select Case oTipoDeBusqueda
                                Case tipoDeBusqueda.porClienteID, tipoDeBusqueda.Cliente
                                    downloadPrestamos(row.ClienteID, apartaciones.frmCuotas, 0, True)
                                Case tipoDeBusqueda.Codeudor, tipoDeBusqueda.Codeudor2do
                                    downloadPrestamos(row.ClienteID, apartaciones.pasadas, 0, True)
                                Case tipoDeBusqueda.porPrestamoID
                                    downloadPrestamos(row.ClienteID, apartaciones.frmMuestraPrestamo, 0, True)
                                Case tipoDeBusqueda.porTitulo
                                    downloadPrestamos(row.ClienteID, apartaciones.frmEstadoDeCuenta, 0, True)

                            End Select

                        ElseIf Integer.Parse(curObject.GetValue(0).ToString) = -1 Then
                            ' The matching loans replace curPrestamosTable before
                            ' downloadPrestamos is called with no client ID.
                            curPrestamosTable = DirectCast(curObject.GetValue(1), prestamosDS.spPrestamosDataTable)

                            downloadPrestamos(Nothing, apartaciones.frmMuestraPrestamo, 0, True)
                        ElseIf Integer.Parse(curObject.GetValue(0).ToString) > 1 Then
                            handleMessage("Integer.Parse(curObject.GetValue(0).ToString) > 1 " & busquedaComboBox.ComboBox.SelectedItem.ToString & " txtBuscadoToolStrip.Text " & DirectCast(txtBuscadoToolStrip, ToolStripControlHost).Text, "buscarPrestamo", curConf.developingMachine, curConf.developingMachine)
                            ' The picker gets the matched clients directly through
                            ' curClienteTable, and loadTableItems is False, so it does not load
                            ' items on its own.
                            mFrmItemList = New frmItemList(PTent.oLoans.coreDataCopy, Me.oConfig, loadingOption.loadTableNoEvents)
                            mFrmItemList.Owner = PTent
                            mFrmItemList.loadTableItems = False
                            mFrmItemList.curClienteTable = DirectCast(curObject.GetValue(1), CoreDB.ClientesDS.spClientesDataTable)
                            mFrmItemList.ShowDialog()
                            ' Uses the same view mapping as a single match, but takes the
                            ' ClienteID of the client picked in the dialog.
                            If mFrmItemList.SelectedItem Then
                                Select Case oTipoDeBusqueda
                                    Case tipoDeBusqueda.porClienteID, tipoDeBusqueda.Cliente
                                        downloadPrestamos(mFrmItemList.curClienteRow.ClienteID, apartaciones.frmCuotas, 0, True)
                                    Case tipoDeBusqueda.Codeudor, tipoDeBusqueda.Codeudor2do
                                        downloadPrestamos(mFrmItemList.curClienteRow.ClienteID, apartaciones.pasadas, 0, True)
                                    Case tipoDeBusqueda.porPrestamoID
                                        downloadPrestamos(mFrmItemList.curClienteRow.ClienteID, apartaciones.frmMuestraPrestamo, 0, True)
                                    Case tipoDeBusqueda.porTitulo
                                        downloadPrestamos(mFrmItemList.curClienteRow.ClienteID, apartaciones.frmEstadoDeCuenta, 0, True)
                                End Select

                            End If
                            mFrmItemList.Dispose()
                        Else
                            handleMessage("No se encontró el parámetro que busca.")
                        End If
                    Else
                        ' The guidance message names the current curPresTentType. The message for
                        ' missing clients below uses the configured consumer label in lower case.
                        handleMessage("No existen Préstamos.  Para gestionar un Préstamo haga clic en la pestaña Gestionar Préstamo en la parte izquierda de abajo en " & curConf.curPresTentType.ToString)
                    End If
                Else
                    handleMessage("No existen " & curConf.curConsumidores.ToLower & ".  Para agregar un " & curConf.curConsumidores.ToLower & " haga clic en la pestaña " & curConf.curConsumidores.ToLower & " en la parte de arriba de " & curConf.curPresTentType.ToString)
                End If

            End If

        Catch ex As Exception

            ' Every failure in the search is logged with display set to True, including a code in
            ' element 0 that is not an integer and a cast to the wrong payload type.
            debugLog(ex, True)
        End Try

    End Sub

End Class
