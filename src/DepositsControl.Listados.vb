' Shows a customer's accounts and, for the chosen account, its transaction history in pages of 20
' rows inside a Windows Forms user control. Searches from the toolbar (typed text, a birth-date
' calendar, a customer picker or a new-account dialog) all end in loadCuentas, which fills
' curCuentasTable and calls displayCuentas. When exactly one account is listed, displayCuentas
' calls distributeTransacciones, which fills ListTransacciones from curTransTable, shows the
' balance and passbook line, and enables the paging links. FloadingButtons places the withdrawal
' and deposit links beside the focused account, and doTrans opens the transaction form for that
' account before reloading its history. The control relies on progLoaded being set at the end of
' Load before the dropdown and link-placement code will act.
Imports System.Data
Imports CoreDB
Imports CoreDB.ClientesDS
Imports CoreDB.CuentasDS
Imports System.Globalization
Imports System.Threading
Imports System.Security
Imports CoreBase
Imports coreTypes
Imports coreTech
Imports Config
Imports Debug


Partial Public Class DepositsControl
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Rebuilds ListTransacciones for one account; curModoNavegacion picks which page of 20 rows is
    ''' fetched into curTransTable. A mode that matches no Case, such as Actual, leaves
    ''' curTransTable as it was, so the list is rebuilt from the page already loaded. Nothing
    ''' happens when cuentaRow is Nothing.
    ''' </summary>
    Sub distributeTransacciones(ByVal cuentaRow As CuentasDS.spCuentasRow, ByVal curModoNavegacion As modoNavegacion)
        Dim counter As Integer
        Dim cuentasCount As Long
        Dim balance As Decimal = 0

        Try
            counter = 0
            cuentasCount = 0
            If cuentaRow IsNot Nothing Then

                'execute in accord with curModoNavegacion
                Select Case curModoNavegacion
                    Case Is = modoNavegacion.Reset 'loading a new table
                        ' Reset and Last run the same query, the 20 most recent current-state
                        ' transactions of the account.
                        curTransTable = oLoans.spTransaccionesTA.spTopXTransaccionesCuentaID(20, cuentaRow.CuentaID, estadoDeItem.Current)
                    Case Is = modoNavegacion.Previas 'attempt to load previous transacciones table
                        ' Numero is SubItems(7) of each row, so paging reads the Numero of the
                        ' last (oldest) row shown. The list must hold at least one row; otherwise the
                        ' index is -1, the outer Catch logs it and the list stays as it was.
                        cuentasCount = ListTransacciones.Items(ListTransacciones.Items.Count - 1).SubItems(7).Text - 1
                        ' When the oldest shown row has Numero 1 the value drops to 0, no query
                        ' runs, and the same page is drawn again from the unchanged curTransTable.
                        If cuentasCount > 0 Then
                            curTransTable = oLoans.spTransaccionesTA.spTopXTransaccionesPrevias(20, cuentaRow.CuentaID, cuentasCount, estadoDeItem.Current)
                        End If
                    Case Is = modoNavegacion.Recientes 'attempt to load more recent transacciones table
                        ' Reads the Numero of the top (newest) row; the text is converted to a
                        ' number implicitly, so a non-numeric cell throws and is logged by the
                        ' outer Catch.
                        cuentasCount = ListTransacciones.Items(0).SubItems(7).Text
                        ' Steps forward one page from the top row's Numero: a top row numbered 40
                        ' gives 40 + 20 = 60, the far end of the next window of 20.
                        cuentasCount = cuentasCount + 20
                        If cuentasCount > 0 Then
                            curTransTable = oLoans.spTransaccionesTA.spTopXTransaccionesPrevias(20, cuentaRow.CuentaID, cuentasCount, estadoDeItem.Current)
                        End If
                    Case Is = modoNavegacion.Last 'load the newest set of transacciones
                        curTransTable = oLoans.spTransaccionesTA.spTopXTransaccionesCuentaID(20, cuentaRow.CuentaID, estadoDeItem.Current)
                    Case Is = modoNavegacion.First 'load the first set of transacciones in the past
                        ' First asks for the window ending at Numero 20, that is, the oldest page
                        ' of the account.
                        cuentasCount = 20
                        curTransTable = oLoans.spTransaccionesTA.spTopXTransaccionesPrevias(20, cuentaRow.CuentaID, cuentasCount, estadoDeItem.Current)
                End Select


                ' The list is cleared here, after the query, so a failed query above leaves the
                ' previous rows on screen.
                ListTransacciones.Items.Clear()

                'setting culture for moneda
                Thread.CurrentThread.CurrentCulture = New CultureInfo(cuentaRow.MonedaCulture)
                For Each curTransRow In curTransTable
                    ' Each row has its own Try, so one bad row is logged and skipped while the
                    ' rest of the page still loads.
                    Try
                        With curTransRow

                            ' Column order that paging depends on: 0 ID, 1 date, 2 withdrawal, 3
                            ' deposit, 4 balance, 5 charge type, 6 relation, 7 Numero, 8 and 9 the
                            ' two income amounts.
                            ListTransacciones.Items.Add(Format(.TransaccionID, curConf.transaccionIDFormat))

                            'add fecha
                            ListTransacciones.Items(counter).SubItems.Add(oConfig.shortFecha(.FechaIniciada))

                            'add tipo de transacción
                            If .EsRetiro Then
                                'retiro
                                ListTransacciones.Items(counter).SubItems.Add(FormatCurrency(.Monto))
                                ' A withdrawal fills column 2 with the amount and column 3 with
                                ' zero; a deposit does the reverse, so both columns always exist.
                                ListTransacciones.Items(counter).SubItems.Add(FormatCurrency(0))
                            Else
                                'deposito
                                ListTransacciones.Items(counter).SubItems.Add(FormatCurrency(0))
                                ListTransacciones.Items(counter).SubItems.Add(FormatCurrency(.Monto))
                            End If


                            'add balance
                            ListTransacciones.Items(counter).SubItems.Add(FormatCurrency(.Balance))

                            'get tipo of transaccion
                            oLoans.spTipoDeCobrosTable = oLoans.spTipoDeCobrosTA.spTipoDeCobroID(.Tipo)

                            'display tipo de transaccion
                            If IsNothing(oLoans.spTipoDeCobrosTable) Then
                                ' A blank subitem keeps the column count fixed when the charge
                                ' type cannot be found, which keeps Numero in column 7.
                                ListTransacciones.Items(counter).SubItems.Add(" ")
                            Else
                                If oLoans.spTipoDeCobrosTable.Count > 0 Then
                                    ' The lookup table and row are stored on oLoans rather than
                                    ' locally, so each row overwrites the values left by the
                                    ' previous one.
                                    oLoans.spTipoDeCobroRow = oLoans.spTipoDeCobrosTable.FindByTipoDeCobroID(.Tipo)
                                    ListTransacciones.Items(counter).SubItems.Add(oLoans.spTipoDeCobroRow.TipoDeCobro)
                                Else
                                    ListTransacciones.Items(counter).SubItems.Add(" ")
                                End If
                            End If

                            'get tipo of transaccion
                            oLoans.spTransRelacionesTable = oLoans.spTransRelacionesTA.spTransRelacionID(.Razon)

                            'display tipo de transaccion
                            If IsNothing(oLoans.spTransRelacionesTable) Then
                                ' Same blank placeholder for a missing relation, again so the
                                ' later columns keep their positions.
                                ListTransacciones.Items(counter).SubItems.Add(" ")
                            Else
                                If oLoans.spTransRelacionesTable.Count > 0 Then
                                    oLoans.spTransRelacionRow = oLoans.spTransRelacionesTable.FindByTransRelacionID(.Razon)
                                    ListTransacciones.Items(counter).SubItems.Add(oLoans.spTransRelacionRow.Relacion)
                                Else
                                    ListTransacciones.Items(counter).SubItems.Add(" ")
                                End If
                            End If

                            ' Numero goes into column 7, the cell that the Previas and Recientes
                            ' cases read back when paging.
                            ListTransacciones.Items(counter).SubItems.Add(.Numero)
                            ListTransacciones.Items(counter).SubItems.Add(FormatCurrency(.IngresoDevengado))
                            ListTransacciones.Items(counter).SubItems.Add(FormatCurrency(.IngresoIncurrido))
                            ' The tooltip shows the enum name of the transaction's state, so a
                            ' state value with no enum member gives an empty tooltip.
                            ListTransacciones.Items(counter).ToolTipText = [Enum].GetName(GetType(coreTypes.TransaccionesEstado), curTransRow.Estado)

                        End With


                    Catch ex As Exception
                        debugg.debugLog(ex, curConf.developingMachine, Nothing)
                    End Try
                    ' counter is the index of the item added for this row and advances once for
                    ' each row.
                    counter += 1
                Next

                ' Paging links are enabled only after a page has been drawn;
                ' ClieteCuotasToolStripB_Click turns them off again when it empties the lists.
                resetNavation(True)

                ' The balance comes from its own query over the account's current transactions,
                ' not from the Balance of the rows listed.
                balance = oLoans.spTransaccionesTA.spCuentaIDBalance(cuentaRow.CuentaID, estadoDeItem.Current)
                transaccionesBox.Text = "Balance " + FormatCurrency(balance, oConfig.decimalPlaces)

                'add libreta balance info 
                oLoans.spLibretasTable = oLoans.spLibretasTA.spLibretasCuentaIDEstado(cuentaRow.CuentaID, estadoDeItem.Current)
                If oLoans.spLibretasTable.Count = 0 Then
                    ' With no active passbook the text ends with a notice that names the account.
                    transaccionesBox.Text += " ==> No existe libreta activa asignada a la cuenta " + cuentaRow.CuentaID
                Else
                    'set current libreta row
                    oLoans.spLibretaRow = oLoans.spLibretasTable(0)
                    ' Otherwise the first active passbook is used. For example, LineaReciente 3
                    ' gives "con 3 transacciones registradas."; a value of 1 or less takes the
                    ' singular ending.
                    transaccionesBox.Text += " ==>  Libreta  " + Format(oLoans.spLibretaRow.LibretaID, curConf.cuentaIDFormat) + " asignada a la cuenta " + cuentaRow.CuentaID + " con " + CInt(oLoans.spLibretaRow.LineaReciente).ToString()
                    If oLoans.spLibretaRow.LineaReciente > 1 Then
                        transaccionesBox.Text += " transacciones registradas."
                    Else
                        transaccionesBox.Text += " transacción registrada."
                    End If
                End If

                ' Repositions or hides the withdrawal and deposit links for the current account
                ' selection.
                FloadingButtons()

                'set culture back
                Thread.CurrentThread.CurrentCulture = New CultureInfo(oConfig.curMoneda)
            End If


        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        Finally
            ' Restores the application's culture even when loading failed part way, since
            ' CurrentCulture was changed only when cuentaRow was set.
            If cuentaRow IsNot Nothing Then Thread.CurrentThread.CurrentCulture = New CultureInfo(oConfig.curMoneda)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the toolbar search using the text box and the search type chosen in busquedaComboBox.
    ''' Inside this method ListCuentas refers to the local selection dialog, not the account list
    ''' control.
    ''' </summary>
    Private Sub buscarCuenta()
        Try
            Dim devArray() As Object = {}
            Dim oClienteRow As ClientesDS.spClientesRow = Nothing
            Dim ListCuentas As New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.Full)
            'Load the list of cuentas
            If txtBuscadoToolStrip.Text <> vbNullString Then

                ' "Cuenta" searches by account number directly and skips the customer lookup.
                If busquedaComboBox.ComboBox.SelectedItem.ToString = "Cuenta" Then 'our notation
                    loadCuentas(txtBuscadoToolStrip.Text, apartaciones.CuentaID)
                Else

                    ' Indices up to IDIndicesLimit hold the ID formats added in Load, and are
                    ' searched with that format's name and ID; later items come from
                    ' otrosParametros and are searched by their text with -1 as the format.
                    If busquedaComboBox.ComboBox.SelectedIndex <= IDIndicesLimit Then
                        devArray = oLoans.buscarCliente(busquedaComboBox.ComboBox.SelectedItem.IDFormatRow.Nombre, txtBuscadoToolStrip.Text, busquedaComboBox.ComboBox.SelectedItem.IDFormatRow.IDFormatID)
                    Else
                        devArray = oLoans.buscarCliente(busquedaComboBox.ComboBox.SelectedItem.ToString, txtBuscadoToolStrip.Text, -1)
                    End If


                    ' buscarCliente returns the match count in element 0 and, in element 1, a
                    ' single customer row when the count is 1 or a customer table when it is
                    ' higher.
                    If Integer.Parse(devArray.GetValue(0).ToString) = 1 Then
                        oClienteRow = CType(devArray.GetValue(1), ClientesDS.spClientesRow)
                        'We send the info we have to the calling form 
                        loadCuentas(oClienteRow.ClienteID, apartaciones.TituladoID)
                        If curCuentasTable.Count = 1 Then
                            ' loadCuentas has already drawn the page through displayCuentas with
                            ' Reset; Actual matches no Case, so this call redraws the same page.
                            distributeTransacciones(curCuentasTable(0), modoNavegacion.Actual)
                        End If
                    ElseIf Integer.Parse(devArray.GetValue(0).ToString) > 1 Then

                        ' Several matches are shown in a modal picker fed with the customer table,
                        ' with its own loading turned off.
                        ListCuentas.Owner = PTent
                        ListCuentas.loadTableItems = False
                        ListCuentas.curClienteTable = CType(devArray.GetValue(1), ClientesDS.spClientesDataTable)

                        ListCuentas.ShowDialog()

                        ' The customer's accounts are loaded only when the picker reports a
                        ' selection.
                        If (ListCuentas.SelectedItem) Then
                            loadCuentas(ListCuentas.curClienteRow.ClienteID, apartaciones.TituladoID)
                        End If
                    Else
                        debugg.handleMessage("No se encontró el parámetro que busca.")
                    End If

                End If
            Else
                debugg.handleMessage("Debe entrar un parámetro de búsqueda.")
            End If


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in the search box starts buscarCuenta.
    ''' </summary>
    Private Sub txtContratoToolStrip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscadoToolStrip.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                buscarCuenta()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    Private Sub CrearCuentaToolButton_Click(sender As Object, e As EventArgs) Handles CrearCuentaToolButton.Click
        Dim oNuevaCuenta As frmCuenta = Nothing
        Try
            ' The plan's account limit is checked first; if that call throws, the Catch logs it
            ' and the creation form never opens.
            PTent.oPlanControl.checkMaxCuentas()
            oNuevaCuenta = New frmCuenta(PTent, False)
            oNuevaCuenta.Owner = PTent
            oNuevaCuenta.ShowDialog()
            ' A clienteID above zero means the dialog produced a customer, whose accounts are then
            ' listed.
            If oNuevaCuenta.clienteID > 0 Then
                loadCuentas(oNuevaCuenta.clienteID, apartaciones.TituladoID)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try


    End Sub


    Private Sub DepositsControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
        ' The Finally sets progLoaded even if setup fails, which enables the dropdown handler and
        ' link placement from then on.
        Try
            Try

                If curConf.developingMachine Then debugg.handleMessage("Entered DepositsControl Load")

                ' The loans data object is shared with the parent form and used by every query in
                ' this control.
                oLoans = PTent.oLoans

                'add combobox items for buscar
                busquedaComboBox.ComboBox.Items.Clear()
                busquedaComboBox.ComboBox.Items.AddRange(oLoans.retrieveIDFormats())
                If busquedaComboBox.ComboBox.Items.Count > 0 Then
                    ' Marks where the ID formats end. For example, three formats occupy indices 0
                    ' to 2, so IDIndicesLimit is 2 and otrosParametros start at index 3.
                    IDIndicesLimit = busquedaComboBox.ComboBox.Items.Count - 1
                    ' The extra search terms are added only when at least one ID format was
                    ' returned.
                    busquedaComboBox.ComboBox.Items.AddRange(otrosParametros)
                    Try
                        ' The saved index can be out of range for the current items; the inner Try
                        ' logs that and Load carries on.
                        busquedaComboBox.ComboBox.SelectedIndex = curConf.defaultCuentasSearchTermIndex
                    Catch ex As Exception
                        debugg.debugLog(ex, curConf.displayMessages, Nothing)
                    End Try

                End If

                If curConf.developingMachine Then debugg.handleMessage("DepositsControl Loaded")

            Catch ex As Exception
                debugg.debugLog(ex, curConf.displayMessages, Nothing)
            End Try
        Finally
            progLoaded = True
        End Try
    End Sub

    Private Sub busquedaComboBox_Click(sender As Object, e As EventArgs) Handles busquedaComboBox.Click

    End Sub

    ''' <summary>
    ''' After the search type changes, clears both lists and, for "Fecha De Nacimiento", asks for a
    ''' date and searches customers by it straight away. Does nothing until Load has finished.
    ''' </summary>
    Private Sub busquedaComboBox_DropDownClosed(sender As Object, e As EventArgs) Handles busquedaComboBox.DropDownClosed
        Try

            If progLoaded Then
                Dim devArray(-1) As Object
                Dim oClienteRow As ClientesDS.spClientesRow = Nothing
                ' Both dialogs are created for every dropdown close and disposed by the Using
                ' block, including on the early exit below.
                Using oCalendar As New frmCalendar(PTent.oConfig, oLoans.currentTime), ListClientes As New frmItemList(PTent.oLoans.coreDataCopy, oConfig, loadingOption.Full)

                ListCuentas.Items.Clear()
                ListTransacciones.Items.Clear()
                FloadingButtons()

                If busquedaComboBox.SelectedItem.ToString = "Fecha De Nacimiento" Then
                    oCalendar.Top = 3 : oCalendar.Left = 460
                    oCalendar.ShowDialog()
                    If oCalendar.operacionCancelada Then
                        debugg.handleMessage("La operación ha sido cancelada")
                        ' A cancelled date choice exits before the selected index is saved at the
                        ' end of the method.
                        Exit Sub
                    End If
                    ' The calendar returns its result through the shared oConfig: a flag saying
                    ' whether a date was picked, and the date itself.
                    If PTent.oConfig.selectedaDate Then
                        txtBuscadoToolStrip.Text = oConfig.shortFecha(PTent.oConfig.selectedDate)
                        devArray = oLoans.buscarCliente("Fecha De Nacimiento", PTent.oConfig.selectedDate, -1)
                        If Integer.Parse(devArray.GetValue(0).ToString) = 1 Then

                            oClienteRow = CType(devArray.GetValue(1), ClientesDS.spClientesRow)
                            'load the cuentas
                            loadCuentas(oClienteRow.ClienteID, apartaciones.TituladoID)
                            If curCuentasTable.Count = 1 Then
                                ' As in buscarCuenta, this redraws the page already loaded by
                                ' displayCuentas.
                                distributeTransacciones(curCuentasTable(0), modoNavegacion.Actual)
                            End If
                        ElseIf Integer.Parse(devArray.GetValue(0).ToString) > 1 Then

                            ListClientes.Owner = PTent
                            ListClientes.loadTableItems = False
                            ListClientes.curClienteTable = CType(devArray.GetValue(1), ClientesDS.spClientesDataTable)

                            ListClientes.ShowDialog()

                            If (ListClientes.SelectedItem) Then
                                'We send the info we have to the calling form 
                                loadCuentas(ListClientes.curClienteRow.ClienteID, apartaciones.TituladoID)
                            End If
                        Else
                            debugg.handleMessage("No se encontró el parámetro que busca.")
                        End If

                    End If
                End If
                ' Saves the search type so that the next Load selects it again.
                curConf.defaultCuentasSearchTermIndex = busquedaComboBox.ComboBox.SelectedIndex
                End Using
            End If
        Catch ex As Exception
            debugg.debugLog(ex, curConf.developingMachine, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds ListCuentas from curCuentasTable with one image index for each account state and
    ''' shows how many accounts there are.
    ''' </summary>
    Private Sub displayCuentas()
        Dim cuentaEstado As estadoDeCuenta = estadoDeCuenta.todos
        Dim cuentasCount As Integer = 0
        Try
            ListCuentas.Items.Clear()

            ' curCuentaRow is used as the loop variable, so after the loop it holds the last row,
            ' which is the only row when the table has one.
            For Each curCuentaRow In curCuentasTable

                cuentaEstado = curCuentaRow.Estado

                Select Case cuentaEstado
                    Case Is = estadoDeCuenta.vigente
                        ListCuentas.Items.Add(curCuentaRow.CuentaID, 34)
                    Case Is = estadoDeCuenta.inactivo
                        ListCuentas.Items.Add(curCuentaRow.CuentaID, 25)
                    Case Is = estadoDeCuenta.pendiente
                        ListCuentas.Items.Add(curCuentaRow.CuentaID, 17)
                    Case Is = estadoDeCuenta.vencida
                        ListCuentas.Items.Add(curCuentaRow.CuentaID, 21)
                    Case Is = estadoDeCuenta.trasladada
                        ListCuentas.Items.Add(curCuentaRow.CuentaID, 35)
                    Case Is = estadoDeCuenta.enmora
                        ListCuentas.Items.Add(curCuentaRow.CuentaID, 33)
                    Case Else 'congelada, cerrada, suspendida, anulada
                        ' Every other state shares image 25 with inactive accounts.
                        ListCuentas.Items.Add(curCuentaRow.CuentaID, 25)
                End Select
                cuentasCount += 1
            Next

            CuentasBox.Text = cuentasCount.ToString + " cuentas"

            If curCuentasTable.Count = 1 Then
                ' A single account has its newest page of transactions loaded at once, so the user
                ' does not have to pick it.
                distributeTransacciones(curCuentaRow, modoNavegacion.Reset)
            End If

        Catch ex As Exception
            debugg.debugLog(ex, curConf.developingMachine, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills curCuentasTable with the query chosen by filterType; filterTwo is used only by the
    ''' date-range query. The default filterType matches no Case, so the previous table is shown
    ''' again.
    ''' </summary>
    Public Sub loadCuentas(Optional ByVal filter As Object = Nothing, Optional ByVal filterType As apartaciones = apartaciones.nothing, Optional ByVal filterTwo As Object = 0)

        Try

            Select Case filterType
                Case Is = apartaciones.TituladoID
                    curCuentasTable = oLoans.spCuentasTA.spCuentasTituladoID(filter)
                Case Is = apartaciones.Estado
                    curCuentasTable = oLoans.spCuentasTA.spCuentasEstado(filter)
                Case Is = apartaciones.todas
                    curCuentasTable = oLoans.spCuentasTA.spCuentas()
                Case Is = apartaciones.CuentaID
                    curCuentasTable = oLoans.spCuentasTA.spCuentaID(filter)
                Case Is = apartaciones.CuentasEnPlazos
                    curCuentasTable = oLoans.spCuentasTA.spCuentasEnFechasPlazos(filter, filterTwo)
            End Select

            ' An empty result leaves ListCuentas as it was and shows a message instead; a table
            ' that was never loaded makes Count throw, which the Catch logs.
            If curCuentasTable.Count > 0 Then
                displayCuentas()
            Else
                debugg.handleMessage("La cuenta o el parámetro elegido no se pudo encontrar.")
            End If

        Catch ex As Exception
            debugg.debugLog(ex, curConf.developingMachine, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Places the withdrawal and deposit links next to the focused account when exactly one account
    ''' is selected, and otherwise hides them along with the parent's description tip.
    ''' </summary>
    Private Sub FloadingButtons()
        Dim pointer As New Point

        Try
            If progLoaded Then

                If ListCuentas.SelectedItems.Count = 1 Then
                    ' Positions come from the focused item's bounds. For example, bounds at (10,
                    ' 40) with right edge 90 put withdrawals at (16, 58) and deposits at (96, 58).
                    pointer.X = ListCuentas.FocusedItem.Bounds.Location.X + 6
                    pointer.Y = ListCuentas.FocusedItem.Bounds.Location.Y + 18

                    lnkRetiros.Location = pointer
                    lnkRetiros.Visible = True
                    pointer.X = ListCuentas.FocusedItem.Bounds.Right + 6
                    lnkDepositos.Location = pointer
                    lnkDepositos.Visible = True
                Else
                    PTent.descriptionTip.Hide(PTent)
                    lnkRetiros.Visible = False
                    lnkDepositos.Visible = False
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
            ' The error is rethrown after logging, so the caller's own Catch handles it as well.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables all four paging links together.
    ''' </summary>
    Private Sub resetNavation(ByVal turn As Boolean)
        Try
            lnkRecientes.Enabled = turn
            lnkPrevias.Enabled = turn
            lnkFirst.Enabled = turn
            lnkLast.Enabled = turn

        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Empties both lists, turns off paging and the floating links, then lets the user pick a
    ''' customer whose accounts are listed.
    ''' </summary>
    Private Sub ClieteCuotasToolStripB_Click(sender As Object, e As EventArgs) Handles ClieteCuotasToolStripB.Click

        Try
            Dim ListClientes As New frmItemList(oLoans.coreDataCopy, oConfig, loadingOption.Full)

            ListCuentas.Items.Clear()
            ListTransacciones.Items.Clear()

            resetNavation(False)

            FloadingButtons()

            ListClientes.Owner = PTent
            ListClientes.ShowDialog()
            If ListClientes.operacionCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            'Here we display cuentas of the titular
            If ListClientes.individualID <> vbNullString Then
                loadCuentas(ListClientes.individualID, apartaciones.TituladoID)
            End If

        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The three ListCuentas handlers all do the same thing: keep the floating links matched to the
    ''' selection after a click, a hover or a selection change.
    ''' </summary>
    Private Sub ListCuentas_Click(sender As Object, e As EventArgs) Handles ListCuentas.Click
        Try
            FloadingButtons()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    Private Sub ListCuentas_ItemMouseHover(sender As Object, e As ListViewItemMouseHoverEventArgs) Handles ListCuentas.ItemMouseHover
        Try
            FloadingButtons()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    Private Sub ListCuentas_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListCuentas.ItemSelectionChanged
        Try
            FloadingButtons()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the transaction form of the given kind for the focused account and then reloads its
    ''' newest page. Exactly one account must be selected.
    ''' </summary>
    Private Sub doTrans(ByVal trans As coreTypes.transaccion)
        Dim oFrmTrans As frmTrans = Nothing
        Try
            If ListCuentas.SelectedItems.Count = 1 Then

                ' The row held before this call is stored on oLoans first; it is replaced by the
                ' newly found row further down.
                oLoans.spCuentaRow = curCuentaRow
                curCuentaRow = Nothing
                ' The account is found by the focused item's text, which displayCuentas set to the
                ' CuentaID.
                curCuentaRow = curCuentasTable.FindByCuentaID(ListCuentas.FocusedItem.Text)

                If curCuentaRow IsNot Nothing Then

                    ' A pending account becomes current and is saved before the form opens, so its
                    ' first transaction activates it; any other state apart from current stops
                    ' here with a status message.
                    If curCuentaRow.Estado = estadoDeCuenta.pendiente Then
                        curCuentaRow.Estado = estadoDeCuenta.vigente
                        oLoans.spCuentasTA.Update(curCuentaRow)
                    ElseIf curCuentaRow.Estado <> estadoDeCuenta.vigente Then
                        PTent.statusText.Text = "A la cuenta " + curCuentaRow.CuentaID + " no se le puede agregar transacciones porque se encuentra " & [Enum].GetName(GetType(estadoDeCuenta), curCuentaRow.Estado)
                        Exit Sub
                    End If

                    oLoans.spCuentaRow = curCuentaRow

                    oFrmTrans = New frmTrans(PTent, curCuentaRow, trans, curCuentaRow.TituladoID)

                    oFrmTrans.Owner = PTent
                    oFrmTrans.ShowDialog()
                    If curCuentaRow IsNot Nothing Then
                        ' Reset reloads the newest page so a transaction just entered shows at the
                        ' top.
                        distributeTransacciones(curCuentaRow, modoNavegacion.Reset)
                    Else
                        debugg.handleMessage("No se pudieron leer los datos de esa cuenta.  Trate de nuevo.")
                    End If
                End If
            Else
                PTent.statusText.Text = "Para utilizar esta función debe seleccionar sólo una cuenta."
            End If

        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The deposit link opens the transaction form in deposit mode for the focused account.
    ''' </summary>
    Private Sub lnkDepositos_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDepositos.LinkClicked
        Try
            doTrans(coreTypes.transaccion.deposito)

        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages, Nothing)
        End Try
    End Sub

End Class
