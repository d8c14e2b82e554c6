' Partial code of the loan control that connects toolbar, menu and list events to the loan
' services reached through PTent. The loans loaded into curPrestamosTable are the shared source:
' most handlers look up the focused or selected ListPrestamos item's ID there, often store the
' match in curPrestamoRow, and then call PTent.oLoans to change a loan's state, show a report or
' generate a legal document. Legal documents are produced only after chained checks confirm that
' the required notary, legal firm or bailiff is assigned, and each check may open a picker and
' save the choice. setReferences must run before these handlers, because nearly all of them
' dereference PTent. Errors are logged through debugg.debugLog, and only the branch handler
' rethrows.
Imports ProBase
Imports CoreBase
Imports CoreDB
Imports loanBase
Imports CoreTech
Imports System.Drawing
Imports System.Threading
Imports coreTypes
Imports Debug

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

    ''' <summary>
    ''' Both list and toolbar preparation calls come after InitializeComponent because they take
    ''' designer-created controls as arguments. A failure is logged instead of thrown, so the
    ''' control is still constructed.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        Try
            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
            prepararListasDeUnClic(ListPrestamos, ListCuotas, garantiaList, garantiaListGarante, listCuotasNuevas)
            prepararCasillasDeBarra(txtBuscadoToolStrip)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Host form that supplies the loan services, the tooltip and the status bar. It stays Nothing
    ''' until setReferences runs, and any handler that uses it before then throws and logs the
    ''' error.
    ''' </summary>
    Public PTent As frmPresTent = Nothing
    Public oCartera As Empleado = Nothing
    Friend progLoaded As Boolean = False 'esta variable impide que se actualice el menu cuando nada mas se esta cargando.
    ''' <summary>
    ''' Guarantee rows for the client, kept separately from the guarantor's table that follows.
    ''' </summary>
    Dim curClienteGarantiasTable As New prestamosDS.spGarantiasDataTable
    Dim reTerm As Boolean = True
    Public curGaranteGarantiasTable As New prestamosDS.spGarantiasDataTable
    Dim updateTerms As Boolean = False
    Dim prestamoComenzado As Boolean = False 'Evita que se calcule en Hoja Electronica cuando el prestamo todavia no ha comensado
    Dim prestamosLoaded As Boolean = False ' Use this to keep the table from loading every time people activate the tab
    Dim isGaranteSelected As Boolean = False ' Este es True cuando el ToolStrClienteGarantiaCol tiene focus
    Dim maxRecords As Long = 0 'Represent the maximum records that can be obtained to be displayed to the user, geted from a tool strip control
    Dim curDisplayIndex As Long = 0 ' The current Display Index
    Public curActoString As String = "Préstamo"
    Public curAbonosTable As spAbonosDataTable = Nothing ' El Curreo Abonos Table
    Public loadCurAbonosTableThread As System.Threading.Thread = Nothing ' Thraed used to load the table for the individual customer from outside the loaded table
    Public DisplayIndex As Long = 0 ' This is the index which represents the row number for every dayaSet row.
    Public interesFijo As Boolean = True
    Public previousItemIndex As Integer = -1 'Este es para grabar cual se selecciono primero, para asegurarme que solo se hagan cambios en el 1.
    Dim isPrestamosMenuShown As Boolean = False ' This flag prevents the the changes on the cascading menu to change when clicking on the ListPrestamos
    Dim reasignarMenuClicked As Boolean = False
    Friend updatingBoxes As Boolean = False
    Public otrosParametros As spOtrosParametersDataTable = Nothing
    Dim IDIndicesLimit As Integer = 0 ' el limite del indice de las facturas
    Public loadControlBoxesThread As System.Threading.Thread = Nothing
    Public loadControlTeamsThread As System.Threading.Thread = Nothing
    Public loadTipoDePrestamosThread As System.Threading.Thread = Nothing
    ''' <summary>
    ''' Starts as a fresh configuration, but setReferences replaces it with the caller's instance.
    ''' Its decimalPlaces value drives the currency formatting in ListCuotas_ItemSelectionChanged.
    ''' </summary>
    Public oConfig As Config.curConf = New Config.curConf
    Public curTipoDeImpuesto As tipoDeImpuesto = tipoDeImpuesto.Impuesto
    Public porcentajeImpuestos As Decimal = 0
    Public ImpuestosMontoMinimo As Decimal = 0
    Public continuarPrestamo As Boolean = False
    Public autoSolicitud As Boolean = False
    Public autoSolicitudNumber As Long = 0
    Public editandoPrestamo As Boolean = False
    Public prestamoParaCobrosCargado As Boolean = False
    Dim fillingLoanList As Boolean = True
    Dim showPrestamosTotals As Boolean = False
    ''' <summary>
    ''' Loans currently loaded. Handlers find rows here with FindByPrestamoID using the list item's
    ''' text. When no row matches, the typed lookup returns Nothing, and the member access that
    ''' follows throws into the handler's Catch.
    ''' </summary>
    Dim curPrestamosTable As New prestamosDS.spPrestamosDataTable
    ''' <summary>
    ''' Loan the last menu handler worked on. It is set just before a state change or a document
    ''' request.
    ''' </summary>
    Dim curPrestamoRow As prestamosDS.spPrestamosRow = Nothing
    Dim storedPrestamoTable As New prestamosDS.spPrestamosDataTable
    Dim fillPrestamosThread As System.Threading.Thread = Nothing
    Dim refilterTable As Boolean = True
    Dim varfilter As Object = Nothing
    Dim varfilterType As apartaciones = Nothing
    Dim varfilterTwo As Object = 0
    ''' <summary>
    ''' The (-1) bound declares an array with zero elements, so the array is empty but not Nothing
    ''' until it is filled.
    ''' </summary>
    Public oCuotaViews(-1) As cuotasView ' Es este el que contiene las cuotas.
    Public curCuotaView As cuotasView = Nothing ' Es el objeto cuota seleccionado, evite ponerle espacios
    Public oMorasViews(-1) As cuotasView ' Es este el que contiene las cuotas de morato.
    Public curMorasView As cuotasView = Nothing ' Es el objeto cuotasmorato seleccionado
    Public curSegurosView As cuotasView = Nothing ' Es el objeto Seguros seleccionado
    Dim autoRecargarCuotas As Boolean = True
    Dim clickedToDistribuirCuotas As Boolean = False
    Public saldosThread As System.Threading.Thread = Nothing
    Friend isCodigoManual As Boolean = False
    Dim curTipoDeGestion As tipoDeGestion = Nothing
    Dim curLocaltion As Point = Nothing
    Public oSeguros As spSegurosDataTable = Nothing ' Esta es la tabla donde se StoresSeguros en el loadSeguros Sub
    Public curEstiloDeImporteEnLinea As OpcionesEnLineaDeImportes = Nothing
    Dim oTipoDeBusqueda As tipoDeBusqueda = Nothing

    ''' <summary>
    ''' Only the Enter key starts buscarPrestamo, and every other key passes through unhandled.
    ''' </summary>
    Private Sub txtContratoToolStrip_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtBuscadoToolStrip.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                buscarPrestamo()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only after progLoaded is set, so filling the combo during load downloads nothing. The
    ''' selected entry becomes PTent.curEmpleadoRow. Loans for that employee are downloaded unless
    ''' the entry's cargo is Mensajero, in which case nothing is downloaded.
    ''' </summary>
    Private Sub cbxRepPrestamosToolStrip_DropDownClosed(sender As Object, e As System.EventArgs) Handles cbxRepPrestamosToolStrip.DropDownClosed
        Try
            If progLoaded Then
                PTent.curEmpleadoRow = cbxRepPrestamosToolStrip.ComboBox.SelectedItem
                If PTent.curEmpleadoRow.cargo <> RecursoRol.Mensajero Then
                    downloadPrestamos(PTent.curEmpleadoRow.empleadoRow.EmpleadoID, apartaciones.PrestamoEmpleado, 0, True)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switching branch rebuilds both representative combos from the branch team and reloads every
    ''' loan of the branch. Setting SelectedIndex in code does not raise DropDownClosed, so the
    ''' representative handler does not download anything during this refresh.
    ''' </summary>
    Private Sub cbxSucursalesToolStrip_DropDownClosed(sender As Object, e As System.EventArgs) Handles cbxSucursalesToolStrip.DropDownClosed
        Dim curSucursal As Sucursal = Nothing
        Dim listOfMensajeros() As Object = Nothing
        Try
            If progLoaded Then
                curSucursal = cbxSucursalesToolStrip.ComboBox.SelectedItem
                ' Cuando esta en modo multisucursal, el objeto oCartera le pertenece al EditPrestamo la cual no tiene control del filtro de Asignar Rep
                listOfMensajeros = PTent.oLoans.retrieveSucursalTeam(curSucursal.SucursalID)
                ReasignarToolStrip.ComboBox.Items.Clear()
                cbxRepPrestamosToolStrip.ComboBox.Items.Clear()
                ' When the first team entry's cargo is Mensajero, both combos only show its text
                ' and are left without items. Otherwise both combos receive the same list with its
                ' first entry selected.
                If listOfMensajeros.GetValue(0).cargo = RecursoRol.Mensajero Then
                    cbxRepPrestamosToolStrip.ComboBox.Text = listOfMensajeros.GetValue(0).ToString
                    ReasignarToolStrip.ComboBox.Text = listOfMensajeros.GetValue(0).ToString
                Else
                    cbxRepPrestamosToolStrip.ComboBox.Items.AddRange(listOfMensajeros)
                    cbxRepPrestamosToolStrip.ComboBox.SelectedIndex = 0
                    ReasignarToolStrip.ComboBox.Items.AddRange(listOfMensajeros)
                    ReasignarToolStrip.ComboBox.SelectedIndex = 0
                End If

                ' Resets the reassignment flag so that a new branch starts without a pending
                ' reassignment click.
                reasignarMenuClicked = False
                downloadPrestamos(curSucursal.SucursalID, apartaciones.PrestamosSucursal, 0, True)
            End If
        Catch ex As Exception
            ' Unlike the other handlers, this one passes the configured display flag and then
            ' rethrows, so the exception reaches whatever raised the event.
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Entering the loans tab hides the description tooltip and the cmdAnotaciones and cmdCobros
    ''' buttons.
    ''' </summary>
    Private Sub TabPrestamo_MouseEnter(sender As Object, e As EventArgs) Handles TabPrestamos.MouseEnter
        Try
            PTent.descriptionTip.Hide(PTent)
            ' Used to hide this button when not in use
            cmdAnotaciones.Visible = False
            cmdCobros.Visible = False
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads payments only when loading has finished, the loans menu is closed and exactly one
    ''' installment is selected. It uses the focused item rather than the hovered one, passing its
    ''' text, subitems 3, 4 and 2, and its index. While PTent.creatingInforme is True, a wait
    ''' message is shown instead.
    ''' </summary>
    Private Sub ListCuotas_ItemMouseHover(sender As Object, e As ListViewItemMouseHoverEventArgs) Handles ListCuotas.ItemMouseHover
        Try
            If progLoaded Then
                ' Ver cuales items estan siendo seleccionados
                If Not isPrestamosMenuShown Then
                    If ListCuotas.SelectedItems.Count = 1 Then
                        If Not PTent.creatingInforme Then
                            PTent.readAbonos(ListCuotas.FocusedItem.Text, ListCuotas.FocusedItem.SubItems.Item(3).Text, ListCuotas.FocusedItem.SubItems.Item(4).Text, ListCuotas.FocusedItem.SubItems.Item(2).Text, ListCuotas.FocusedItem.Index)
                        Else
                            debugg.handleMessage("Procesando documento de notificación.  Trate más luego.")
                        End If


                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With more than one installment selected, sums subitems 5 (amount), 12 (capital) and 13
    ''' (interest) into the status label. Each += converts the cell text to Decimal under the thread
    ''' culture chosen in setReferences, and text that cannot be converted throws and is logged. For
    ''' example, two rows with amounts 100.50 and 200 produce "El total de 2 cuotas seleccionadas
    ''' es" followed by 300.50 in currency format. A single selection leaves the label unchanged.
    ''' </summary>
    Private Sub ListCuotas_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListCuotas.ItemSelectionChanged
        Dim curItem As ListViewItem = Nothing
        Dim curAmount As Decimal = 0
        Dim curCount As Integer = 0
        Dim curCapital As Decimal = Nothing
        Dim curInterest As Decimal = Nothing
        Try
            If progLoaded Then
                If ListCuotas.SelectedItems.Count > 1 Then
                    For Each curItem In ListCuotas.SelectedItems
                        curAmount += curItem.SubItems(5).Text
                        curCapital += curItem.SubItems(12).Text
                        curInterest += curItem.SubItems(13).Text
                        curCount += 1
                    Next
                    lblstatus.Text = "El total de " & curCount & " cuotas seleccionadas es " & FormatCurrency(curAmount, oConfig.decimalPlaces) & "    Capital = " & FormatCurrency(curCapital, oConfig.decimalPlaces) & "    Intereses = " & FormatCurrency(curInterest, oConfig.decimalPlaces)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Hides the tooltip when focus leaves the list. Error display here depends on
    ''' developingMachine.
    ''' </summary>
    Private Sub ListCuotas_Leave(sender As Object, e As EventArgs) Handles ListCuotas.Leave
        Try
            PTent.descriptionTip.Hide(PTent)
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before the handlers, since it sets PTent. The thread culture taken from curMoneda
    ''' governs currency formatting and text-to-Decimal conversion on the calling thread. If oConfig
    ''' is Nothing, the culture is left as it was, but both parameters are still downloaded.
    ''' </summary>
    Sub setReferences(curPresTent As frmPresTent, curOconfig As Config.curConf)
        Try

            Me.PTent = curPresTent
            oConfig = curOconfig
            If Not IsNothing(oConfig) Then
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(oConfig.curMoneda)
            End If

            ' Both names are shared settings, and the current value of each is passed along with
            ' its parameter key.
            Config.curConf.PrestamoPlacaNombre = PTent.oLoans.downloadParametro(Parametros.PrestamoPlacaNombre, Config.curConf.PrestamoPlacaNombre)
            Config.curConf.PrestamoSerieNombre = PTent.oLoans.downloadParametro(Parametros.PrestamoSerieNombre, Config.curConf.PrestamoSerieNombre)


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' checkMaxLoans runs first, and if it throws, nothing else happens. Annulled loans cannot be
    ''' reactivated and only get a status message. Any other state asks for confirmation and then
    ''' calls modificarEstado with 0 and 1.
    ''' </summary>
    Private Sub ReactivarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReactivarToolStripMenuItem.Click
        Try
            PTent.oPlanControl.checkMaxLoans()
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamoRow.Estado = estadoDePrestamo.Anulado Then
                PTent.statusText.Text = "Los Préstamos no se pueden reactivar luego de haberse anulado.  Use Sespender en vez de Anular la próxima vez."
            Else
                If MsgBox("¿Está seguro de reactivar el Préstamo " & curPrestamoRow.PrestamoID & "?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                    PTent.oLoans.modificarEstado(curPrestamoRow, 0, 1)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, sets the Anulado state with 0 as the third argument. A loan annulled
    ''' this way is later refused by the reactivate handler.
    ''' </summary>
    Private Sub AnularToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnularToolStripMenuItem.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If MsgBox("¿Está seguro de anular el préstamo " & curPrestamoRow.PrestamoID & "? ", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                PTent.oLoans.modificarEstado(curPrestamoRow, estadoDePrestamo.Anulado, 0)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Despite the menu name, this suspends the loan, passing Sespendido and 10. Suspension, unlike
    ''' annulment, can later be reactivated.
    ''' </summary>
    Private Sub CancelarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarToolStripMenuItem.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If MsgBox("¿Está seguro de suspender el préstamo " & curPrestamoRow.PrestamoID & "? ", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                PTent.oLoans.modificarEstado(curPrestamoRow, estadoDePrestamo.Sespendido, 10)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Balance calculation works on the focused loan's ID text alone and does not look up the row.
    ''' </summary>
    Private Sub CalcularSaldoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalcularSaldoToolStripMenuItem.Click
        Try
            PTent.calcularSaldo(ListPrestamos.FocusedItem.Text)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the focused loan's row and 1 to the payment schedule.
    ''' </summary>
    Private Sub CalendarioDePagosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalendarioDePagosToolStripMenuItem.Click
        Try
            PTent.oLoans.itinerarioDePagos(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), 1)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the single-loan handlers, this one covers every selected loan. It imports each
    ''' matching row into a new table so that the summary receives only the selection.
    ''' </summary>
    Private Sub ResumenDePréstamoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResumenDePréstamoToolStripMenuItem.Click
        Dim oPrestamoTable As New prestamosDS.spPrestamosDataTable
        Dim ConsecutivoPrestamo As ListViewItem = Nothing
        Try
            For Each ConsecutivoPrestamo In ListPrestamos.SelectedItems
                oPrestamoTable.ImportRow(curPrestamosTable.FindByPrestamoID(ConsecutivoPrestamo.Text))
            Next
            PTent.oLoans.resumenDePrestamo(oPrestamoTable)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' creatingInforme is set before the document is requested, which makes the installment hover
    ''' show a wait message. This handler resets the flag only when an exception is caught.
    ''' </summary>
    Private Sub NotificacionDeCobroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificacionDeCobroToolStripMenuItem.Click
        Try
            PTent.creatingInforme = True
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.selectDoc(4, Nothing, 0, RecursoRol.Mensajero)
        Catch ex As Exception
            PTent.creatingInforme = False
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The notary, legal firm and bailiff checks run in that order and stop at the first one that
    ''' returns False. A cancelled picker therefore skips the later checks and the document.
    ''' </summary>
    Private Sub IntimacionDePagoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntimacionDePagoToolStripMenuItem.Click
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If esNotarioAsignado() Then
                If representacionLegal() Then
                    If representacionMinisterial() Then
                        PTent.oLoans.selectDoc(tipoDeDocumento.IntimacionDePago, Nothing, 0, RecursoRol.Mensajero)
                    End If
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the loan has no AlguacilID, asks for a bailiff, saves the chosen employee to the loan
    ''' and persists the loan. A loan that already has one returns True without any dialog.
    ''' Cancelling returns False, and an exception is logged and also yields False, the function's
    ''' default result. The form is created before the check, so Finally disposes it on every path.
    ''' </summary>
    Private Function representacionMinisterial() As Boolean
        Dim oFrmRecMin As frmGetRecurso = New frmGetRecurso(PTent, RecursoRol.Alguacil)
        Dim curPrestamo As prestamosDS.spPrestamosRow = Nothing ' Este es el prestamo que está siendo usa`do para reportes
        Try
            curPrestamo = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamo.IsAlguacilIDNull Then
                oFrmRecMin.Owner = PTent
                oFrmRecMin.ShowDialog()
                If oFrmRecMin.estaElRecursoElegido Then
                    curPrestamo.AlguacilID = oFrmRecMin.oRecursoRow.EmpleadoID
                    PTent.oLoans.actualizarPrestamo(curPrestamo)
                Else
                    Return False
                End If
            Else
                Return True
            End If
            ' Reached only after a resource was chosen, so this returns True.
            Return oFrmRecMin.estaElRecursoElegido
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            oFrmRecMin.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as representacionMinisterial, applied to FirmaLegalID with the FirmaLegal role.
    ''' </summary>
    Private Function representacionLegal() As Boolean
        Dim oFrmRecMin As frmGetRecurso = New frmGetRecurso(PTent, RecursoRol.FirmaLegal)
        Dim curPrestamo As prestamosDS.spPrestamosRow = Nothing ' Este es el prestamo que está siendo usa`do para reportes
        Try
            curPrestamo = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamo.IsFirmaLegalIDNull Then
                oFrmRecMin.Owner = PTent
                oFrmRecMin.ShowDialog()
                If oFrmRecMin.estaElRecursoElegido Then
                    curPrestamo.FirmaLegalID = oFrmRecMin.oRecursoRow.EmpleadoID
                    PTent.oLoans.actualizarPrestamo(curPrestamo)
                Else
                    Return False
                End If
            Else
                Return True
            End If
            Return oFrmRecMin.estaElRecursoElegido
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            oFrmRecMin.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same pattern again for NotarioID with the Notario role. It is the first check in both the
    ''' intimation chain and the demand chain.
    ''' </summary>
    Private Function esNotarioAsignado() As Boolean
        Dim oFrmNotario As frmGetRecurso = New frmGetRecurso(PTent, RecursoRol.Notario)
        Dim curPrestamo As prestamosDS.spPrestamosRow = Nothing ' Este es el prestamo que está siendo usa`do para reportes
        Try
            curPrestamo = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamo.IsNotarioIDNull Then
                ' Pedir el notario 
                oFrmNotario.Owner = PTent
                oFrmNotario.ShowDialog()
                If oFrmNotario.estaElRecursoElegido Then
                    curPrestamo.NotarioID = oFrmNotario.oRecursoRow.EmpleadoID
                    PTent.oLoans.actualizarPrestamo(curPrestamo)
                Else
                    Return False
                End If
            Else
                Return True
            End If
            Return oFrmNotario.estaElRecursoElegido
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            oFrmNotario.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' A demand needs a notary and a legal firm but no bailiff. As in the notification handler,
    ''' creatingInforme is set first and is cleared here only on an exception.
    ''' </summary>
    Private Sub DemandaDePagoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DemandaDePagoToolStripMenuItem.Click
        Try
            PTent.creatingInforme = True
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If esNotarioAsignado() Then
                If representacionLegal() Then
                    PTent.oLoans.crearDemanda(tipoDeDocumento.DemandaJudicial)
                End If
            End If

        Catch ex As Exception
            PTent.creatingInforme = False
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The form is built from the focused loan ID inside the Try. A missing focused item therefore
    ''' is logged by this handler's Catch. The seizure document is produced after the dialog
    ''' closes, whatever the dialog result was.
    ''' </summary>
    Private Sub EmbargoEjecutivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmbargoEjecutivoToolStripMenuItem.Click
        Dim oFrmEmbargo As frmEmbargo = Nothing

        Try
            oFrmEmbargo = New frmEmbargo(PTent, ListPrestamos.FocusedItem.Text)
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            oFrmEmbargo.Owner = PTent
            oFrmEmbargo.ShowDialog()
            PTent.oLoans.selectDoc(tipoDeDocumento.embargo, Nothing, 0, RecursoRol.Mensajero)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            ' The form is still Nothing when its constructor threw, and the check keeps Finally
            ' from failing in that case.
            If oFrmEmbargo IsNot Nothing Then oFrmEmbargo.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The vehicle description is stored on PTent as soon as the input dialog closes, however it
    ''' was closed, and before any assignment check. This document needs a legal firm and then a
    ''' bailiff, and no notary is asked for.
    ''' </summary>
    Private Sub OposicionATransferenciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OposicionATransferenciaToolStripMenuItem.Click
        Dim curFrmInput As frmDescInput = New frmDescInput()
        Try
            curFrmInput.Owner = PTent
            curFrmInput.StartPosition = FormStartPosition.CenterParent
            curFrmInput.lblDescripcion.Text = "Descripción del vehículo objeto de la Oposición a Transferencia."
            curFrmInput.ShowDialog()
            PTent.descripcionDeOposicion = curFrmInput.txtInput.Text
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If representacionLegal() Then
                If representacionMinisterial() Then
                    PTent.oLoans.selectDoc(tipoDeDocumento.oposicionDeTranferencia, Nothing, 0, RecursoRol.Mensajero)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            curFrmInput.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the restructuring form for the focused loan in Renegociar mode, together with the base
    ''' class's credit object.
    ''' </summary>
    Private Sub RenegociarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenegociarToolStripMenuItem.Click
        Dim curFormRefinanciar As frmRefinanciar = Nothing
        Try
            curFormRefinanciar = New frmRefinanciar(PTent, curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), tipoDeRestructuracion.Renegociar, MyBase.oCoreCredit())
            curFormRefinanciar.Owner = PTent
            curFormRefinanciar.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each selected row is copied into a new table through NewspPrestamosRow and ItemArray,
    ''' because a DataRow can belong to only one table. PTent.oLoans.spPrestamosRow serves as the
    ''' working row, so after the loop it refers to the last copy. The same copied table is then
    ''' passed to updatePrestamoList once the assignment dialog closes.
    ''' </summary>
    Private Sub ReasignarRepToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim selectedPrestamosTable As New prestamosDS.spPrestamosDataTable
        Dim ConsecutivoPrestamo As ListViewItem = Nothing
        Dim oFormAssign As frmAssign = Nothing

        Try
            For Each ConsecutivoPrestamo In ListPrestamos.SelectedItems
                ' This method nacessitates to add an element or otherwise all of them will appear. vr 3.0.4.4
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(ConsecutivoPrestamo.Text)
                PTent.oLoans.spPrestamosRow = selectedPrestamosTable.NewspPrestamosRow
                PTent.oLoans.spPrestamosRow.ItemArray = curPrestamoRow.ItemArray
                selectedPrestamosTable.AddspPrestamosRow(PTent.oLoans.spPrestamosRow)
            Next
            oFormAssign = New frmAssign(PTent, selectedPrestamosTable)
            oFormAssign.Owner = PTent
            oFormAssign.ShowDialog()
            updatePrestamoList(selectedPrestamosTable)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The status filters pass a state and 9, and the Refinanciado, Sespendido, Anulado and
    ''' Renegociado buttons differ only in the state.
    ''' </summary>
    Private Sub RefinanciadosToolStrip_Click(sender As Object, e As EventArgs) Handles RefinanciadosToolStrip.Click
        Try
            prestamosEstatus(estadoDePrestamo.Refinanciado, 9)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Paid-off loans use a separate method, called with Nothing and 1.
    ''' </summary>
    Private Sub ToolStripSaldados_Click(sender As Object, e As EventArgs) Handles ToolStripSaldados.Click
        Try
            prestamosSaldados(Nothing, 1)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStrCancelado_Click(sender As Object, e As EventArgs) Handles ToolStrCancelado.Click
        Try
            prestamosEstatus(estadoDePrestamo.Sespendido, 9)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStrAnulados_Click(sender As Object, e As EventArgs) Handles ToolStrAnulados.Click
        Try
            prestamosEstatus(estadoDePrestamo.Anulado, 9)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStripRenegociado_Click(sender As Object, e As EventArgs) Handles ToolStripRenegociado.Click
        Try
            prestamosEstatus(estadoDePrestamo.Renegociado, 9)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads loans with Nothing as the filter value and True as the last argument, the same
    ''' flag the branch and representative downloads pass.
    ''' </summary>
    Private Sub TodoConToolStripB_Click(sender As Object, e As EventArgs) Handles TodoConToolStripB.Click
        Try
            downloadPrestamos(Nothing, 1, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

End Class
