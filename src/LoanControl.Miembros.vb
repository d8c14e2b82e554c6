Imports coreTypes
Imports Config
Imports coreTech
Imports Debug

''' <summary>Miembros propios de la pestaña de préstamos que sus partes llaman.</summary>
Partial Public Class LoanControl

    ''' <summary>Prepara la búsqueda y las carteras al cargar; progLoaded se pone al final.</summary>
    Private Sub LoanControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Loading order matters: the employee's portfolio is fetched first because the portfolio
        ' box is filled from it further down, and the search list is built before the saved
        ' default index is applied to it.
        Try
            If PTent Is Nothing Then Exit Sub
            oCartera = PTent.oLoans.retrieveEmpleado(PTent.oConfig.curEmpleadoID)
            busquedaComboBox.ComboBox.Items.Clear()
            busquedaComboBox.ComboBox.Items.AddRange(PTent.oLoans.retrieveIDFormats())
            ' The search list holds the ID formats first and then the fixed terms, so indices 0
            ' through IDIndicesLimit are ID formats. For example, three formats give a limit of 2,
            ' and "Nombres" lands at index 3.
            IDIndicesLimit = busquedaComboBox.ComboBox.Items.Count - 1
            busquedaComboBox.ComboBox.Items.AddRange(New String() {"Nombres", "Apellidos", "Nombre Completo", "Código de Préstamo", "Fecha De Nacimiento", "Apodo", "Número de " & curConf.curConsumidor})
            Try
                ' If the saved default index is outside the list, setting SelectedIndex throws and
                ' the catch falls back to index 0. Index 0 always exists because the fixed search
                ' terms are always added.
                busquedaComboBox.ComboBox.SelectedIndex = curConf.defaultSearchTermIndex
            Catch ex As Exception
                busquedaComboBox.ComboBox.SelectedIndex = 0
            End Try
            updateCarterasBox(oCartera.retrieveCarteras(tipoDeCarteras.Menu), True)
            ' Como al cambiar de usuario (frmPresTent.loadUser): los equipos y los contratos activos.
            Try
                loadTeams()
            Catch ex As Exception
                ' loadTeams ya lo anotó; los contratos se cargan igual.
            End Try
            readPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
        Finally
            ' Finally also runs after the early Exit Sub when PTent is Nothing, so progLoaded
            ' becomes True even when nothing was loaded.
            progLoaded = True
        End Try
    End Sub

    ''' <summary>
    ''' Elige el cliente del préstamo nuevo: de la lista si no viene uno, con el límite de
    ''' préstamos y la identificación principal, como elegirGarante.
    ''' </summary>
    Private Sub elegirCliente(Optional ByVal clienteRow As CoreDB.ClientesDS.spClientesRow = Nothing)
        ' The list form is created even when a client row is passed in. In that case it only
        ' carries the row's ID, row and name through the same checks as a picked client.
        Dim individualfrm As New CoreBase.frmItemList(CType(PTent.oLoans, dataManager).coreDataCopy, oConfig, loadingOption.regularLoad)
        ' A maximum of 0 or less (0 is also the default) turns off the active-loan limit check
        ' below.
        Dim maxLoans As Integer = CInt(PTent.oLoans.downloadParametro(Parametros.cantidadPrestamosMaximos, 0))
        If IsNothing(clienteRow) Then
            individualfrm.Owner = PTent
            individualfrm.ShowDialog()
            ' Cancelling suspends the loan in progress and then throws, so callers must expect an
            ' exception rather than a silent return.
            If individualfrm.operacionCancelada Then
                suspenderPrestamo()
                Throw New Exception("La operación ha sido cancelada.")
            End If
        Else
            individualfrm.individualID = CStr(clienteRow.ClienteID)
            individualfrm.curClienteRow = clienteRow
            individualfrm.individualName = clienteRow.Nombres & " " & clienteRow.Apellidos
        End If
        ' In Visual Basic, = Nothing on a string is also true for an empty string, so a dialog
        ' closed without a chosen client leaves the contract and the UI untouched.
        If individualfrm.individualID = Nothing Then Exit Sub
        ' Rejects the client when the count of their loans in the listed stages has reached the
        ' maximum. For example, with a maximum of 3 and a count of 3, the loan is suspended and
        ' the error names the client.
        If maxLoans > 0 AndAlso PTent.oLoans.spPrestamosTA.spPrestamosCountClienteIDEtapas(CInt(individualfrm.individualID), CShort(etapasDePrestamo.CreditoIniciado), CShort(etapasDePrestamo.ReadyToApproveCredit), CShort(etapasDePrestamo.CreditSuspended), CShort(Etapas.cancelado)) >= maxLoans Then
            suspenderPrestamo()
            Throw New Exception(individualfrm.individualName & " ya tiene el máximo de préstamos activos que se pueden otorgar.")
        End If
        PTent.aContract.curClienteRow = individualfrm.curClienteRow
        PTent.aContract.isClienteActivated = True
        Dim IDPrincipal As String = PTent.oLoans.spIDCardsTA.spIDCardPrimaria(PTent.aContract.ClienteRow.ClienteID, Entidades.Clientes, IDCards.cedula)
        ' When the primary ID lookup returns Nothing or an empty string, the title shows only the
        ' client's name.
        GarantiaClienteBox.Text = "Garantías de: " & individualfrm.individualName & If(IDPrincipal = Nothing, "", " ID Principal: " & IDPrincipal)
        prestamoBox.Text = curConf.curConsumidor & ": " & individualfrm.individualName
        fillGarantia(PTent.aContract.ClienteRow.ClienteID, garantiaList, False)
        ' The guarantee link and the guarantor button are enabled only once a client has passed
        ' every check above.
        lnkGarantiasDeCliente.Enabled = True
        GaranteToolStripButton.Enabled = True
    End Sub

    ''' <summary>Las oficinas, los encargados, los representantes y los tipos de préstamo del préstamo nuevo.</summary>
    Public Sub cargarRecursos(cargarOficinas As Boolean, cargarTipos As Boolean)
        Try
            ' Offices reload when asked to, or when the box is still empty.
            If cargarOficinas Or cbxSucursal.Items.Count = 0 Then
                cbxSucursal.DataSource = PTent.oLoans.retrieveSucursales(PTent.oConfig.curEmpleadoID, PTent.oConfig.curEmpleadoCargo)
            End If
            ' Managers and representatives are filtered by the selected office. With no office
            ' selected, both boxes keep their previous data sources.
            If cbxSucursal.SelectedItem IsNot Nothing Then
                cbxPresEncargado.DataSource = PTent.oLoans.retrieveEncargados(cbxSucursal.SelectedItem.SucursalID)
                cbxPresRepresentante.DataSource = PTent.oLoans.retrieveEmpeladosPorSucursal(CShort(cbxSucursal.SelectedItem.SucursalID))
            End If
            If cargarTipos Or cbxTipoDePrestamo.Items.Count = 0 Then
                ' Clearing first keeps repeated calls from adding duplicate loan types.
                cbxTipoDePrestamo.Items.Clear()
                For Each oFila As CoreDB.prestamosDS.spTiposDePrestamosRow In PTent.oLoans.spTiposDePrestamosTA.spTiposDePrestamos()
                    cbxTipoDePrestamo.Items.Add(New TipoDePrestamos(oFila))
                Next
                If cbxTipoDePrestamo.Items.Count > 0 Then cbxTipoDePrestamo.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so anything loaded before the failure stays in
            ' place.
            debugg.debugLog(ex, curConf.displayMessages)
        End Try
    End Sub

    ''' <summary>Marca la forma de pago en su menú, la guarda en el préstamo y recalcula si se pide.</summary>
    Private Sub marcarFormasDePagos(forma As FrecuenciaDePagos, recalcular As Boolean)
        Dim oItems As New Dictionary(Of FrecuenciaDePagos, ToolStripMenuItem) From {
            {FrecuenciaDePagos.Diario, DiarioToolStripMenuItem1}, {FrecuenciaDePagos.Interdiario, InterdiarioToolStripMenuItem},
            {FrecuenciaDePagos.semanal, SemanalToolStripMenuItem1}, {FrecuenciaDePagos.decenal, DecenalToolStripMenuItem1},
            {FrecuenciaDePagos.BiSemanal, BiSemanalToolStripMenuItem}, {FrecuenciaDePagos.quincenal, QuincenalToolStripMenuItem1},
            {FrecuenciaDePagos.mensual, MensualToolStripMenuItem1}, {FrecuenciaDePagos.Bimestral, BimestralToolStripMenuItem},
            {FrecuenciaDePagos.Trimestral, TrimestralToolStripMenuItem}, {FrecuenciaDePagos.Semestral, SemestralToolStripMenuItem},
            {FrecuenciaDePagos.Anual, AnualToolStripMenuItem}}
        For Each oPar In oItems
            ' Checks only the item matching forma and unchecks the rest. A frequency missing from
            ' the map leaves every item unchecked, yet it is still stored and the link text keeps
            ' its old value.
            oPar.Value.Checked = (oPar.Key = forma)
        Next
        formaDePagos = forma
        If oItems.ContainsKey(forma) Then lnkFormaDePago.Text = oItems(forma).Text
        ' Recalculation runs only after formaDePagos has been stored.
        If recalcular Then recalcularLosPagos(True)
    End Sub

    ''' <summary>Los notarios de la oficina en cbxNotario.</summary>
    Private Sub notarioLoad(sucursalID As Short)
        ' Keeps only the office's employees whose role is Notario.
        cbxNotario.DataSource = PTent.oLoans.retrieveEmpeladosPorSucursal(sucursalID).Cast(Of Empleado).Where(Function(oEmpleado) oEmpleado.cargo = RecursoRol.Notario).ToArray()
        ' With no notary in the office, the box is disabled instead of left empty and selectable.
        cbxNotario.Enabled = cbxNotario.Items.Count > 0
    End Sub

    ''' <summary>Los testigos posibles (los empleados de la oficina) en las dos listas de testigos.</summary>
    Private Sub testigosLoad(sucursalID As Short)
        cbxTestigoPrimero.DataSource = PTent.oLoans.retrieveEmpeladosPorSucursal(sucursalID)
        cbxTestigoSegundo.DataSource = PTent.oLoans.retrieveEmpeladosPorSucursal(sucursalID)
        ' Each witness list is enabled only when the office returned at least one employee.
        cbxTestigoPrimero.Enabled = cbxTestigoPrimero.Items.Count > 0
        cbxTestigoSegundo.Enabled = cbxTestigoSegundo.Items.Count > 0
    End Sub

End Class
