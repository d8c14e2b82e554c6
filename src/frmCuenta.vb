' Creates a new account record or edits the one already held in PTent.oLoans.spCuentaRow,
' depending on the editMode flag given to the constructor. When the form is shown, edit mode loads
' the row into the controls through downloadCuenta. New mode shows a preview number from extractID
' and sets default selections. The user fills tituladoList with people, whose third subitem holds
' a role code (0 main holder, 1 co-holder, 2 apoderado), and picks type, term, rate, currency,
' frequency and withdrawal form; the account-type handler enables or locks dependent fields.
' crearCuenta validates the input, may ask for confirmation, takes the real number only at save
' time, and writes the account row and, for type 3, a certificate row.
Imports Debug
Imports CoreBase.frmCalendar
Imports Config
Imports Config.curConf
Imports coreTypes
Imports CoreBase
Imports loanBase
Imports System.Globalization
Imports System.Threading
Public Class frmCuenta
    ''' <summary>
    ''' Owner form that supplies oConfig, oLoans (tables, adapters, operating date) and statusText.
    ''' It is set in the constructor and read by almost every method, so nothing here works if it is
    ''' Nothing.
    ''' </summary>
    Private PTent As frmPresTent = Nothing
    Dim progLoaded As Boolean = False
    ''' <summary>
    ''' Starts at Now but is replaced when the form is shown: by oLoans.currentDate for a new
    ''' account or by the row's FechaCreada when editing. The calendar link can also change it. It
    ''' drives the term end date and the saved creation dates.
    ''' </summary>
    Dim fechaDeApertura As Date = Now()
    ''' <summary>
    ''' In new mode this first holds the preview from extractID and is overwritten at save time by
    ''' processID unless a manual number was accepted. In edit mode it holds the row's own CuentaID.
    ''' </summary>
    Dim cuentaID As String = Nothing
    ''' <summary>
    ''' End of the term, computed by procesarFechaDelPlazo. It is written to FechaPlazo only when
    ''' cbxPlazo is enabled.
    ''' </summary>
    Dim curPlazoFecha As Date = Now
    ''' <summary>
    ''' Culture name saved as MonedaCulture. It is set when the form is shown, by downloadCuenta and
    ''' by cbxMoneda_DropDownClosed.
    ''' </summary>
    Dim curMoneda As String = Nothing
    ''' <summary>
    ''' True updates the existing PTent.oLoans.spCuentaRow in place. False builds a new row and adds
    ''' it to spCuentasTable.
    ''' </summary>
    Dim editar As Boolean = False
    ''' <summary>
    ''' Set by cargarTitulado to the last person picked, whatever their role, and by crearCuenta to
    ''' the main holder. It is passed to frmListaDeCuentas when the linked account is chosen.
    ''' </summary>
    Public clienteID As Integer = -1
    Dim oConfig As curConf = Nothing


    ''' <summary>
    ''' Certificate-of-deposit row for this account. It is loaded by downloadCuenta and written by
    ''' crearCuenta.
    ''' </summary>
    Private spCuentasCertificadoDepositoRow As CoreDB.CuentasDS.spCuentasCertificadoDepositosRow
    Public Sub New(ByVal oPresTent As frmPresTent, ByVal editMode As Boolean)
        ' Llamada necesaria para diseñador.
        Try
            InitializeComponent()
            prepararListasDeUnClic(tituladoList)

            PTent = oPresTent
            ' If oPresTent is Nothing this line throws; the error is logged with messages shown,
            ' and PTent and oConfig stay Nothing.
            oConfig = PTent.oConfig
            editar = editMode

            ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub frm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The term is chosen only for the account types that have one (see
            ' cbxTipoDeCuenta_DropDownClosed) or, when editing, for an account that has one.
            cbxPlazo.Enabled = False
            ' Edit mode needs the account already loaded in PTent.oLoans.spCuentaRow.
            ' downloadCuenta rethrows its errors, and the bare Catch below ends the handler
            ' quietly, so the form can stay partly filled.
            If editar Then
                downloadCuenta()
            Else
                ' This is only a preview. extractID reads the counter without taking it, so the
                ' number saved later by processID can differ from the one shown here.
                cuentaID = extractID(PTent.oConfig.curEmpleadoOficinaID)
                CuentaBox.Text += " " & cuentaID
                lnkCuenta.Text = cuentaID
                fechaDeApertura = PTent.oLoans.currentDate
                cbxFormaDeRetiro.SelectedIndex = 0
                cbxFrecuencia.SelectedIndex = 0
                ' Index 0 of cbxMoneda is the national currency, so curMoneda is taken from the
                ' same nacionalidadDeMoneda parameter that labels that item on the next lines.
                curMoneda = curConf.getCultureInfo(PTent.oLoans.spParametrosTA.spParametroID(ParametrosID.nacionalidadDeMoneda))
                cbxMoneda.SelectedIndex = 0
                cbxMoneda.Items(0) = getMonedaDePais(PTent.oLoans.spParametrosTA.spParametroID(ParametrosID.nacionalidadDeMoneda), 0D)
                ' A term is preselected even though cbxPlazo stays disabled until an account type
                ' needs one.
                cbxPlazo.SelectedIndex = 0

                ' Setting SelectedIndex in code does not raise DropDownClosed, so the
                ' type-dependent enabling is applied only when the user closes the type list.
                cbxTipoDeCuenta.SelectedIndex = 0

            End If


            ' The thread culture comes from oConfig.curMoneda, not from the form's curMoneda, so
            ' dates and numbers follow the configured culture even when another currency is
            ' picked. It runs in both modes, so lnkFecha is reformatted after downloadCuenta.
            Thread.CurrentThread.CurrentCulture = New CultureInfo(oConfig.curMoneda)
            lnkFecha.Text = oConfig.shortFecha(fechaDeApertura)
            Me.Font = New Font(Me.Font.FontFamily, presTentWindowsSize)

        Catch

        End Try
    End Sub

    Public Sub destroy()

        Try
            Me.Finalize()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Builds the number that is actually saved: the office ID formatted with ofinaIDFormat, a
    ''' dash, then the index returned by processIndex with 1 (which takes the index), formatted with
    ''' cuentaIDFormat. For example, with formats "000" and "000000", office 7 and index 42 give
    ''' "007-000042". Errors are rethrown so that crearCuenta's Catch can restore its controls.
    ''' </summary>
    Public Function processID(ByVal SucursalID As Short) As String
        Try
            Return Format(SucursalID, curConf.ofinaIDFormat) & "-" & Format(PTent.oLoans.processIndex(IndexesID.cuentaID, PTent.oConfig.curEmpleadoID, 1, IDtype.operativeID), curConf.cuentaIDFormat)
        Catch ex As Exception
            debugLog(ex, displayMessages)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Same layout as processID, but it only reads the next index (the counter's current value
    ''' plus one) without taking it. It is used only to show a number while the form is open.
    ''' </summary>
    Public Function extractID(ByVal SucursalID As Short) As String
        Try
            ' The rethrown error reaches frm_Shown, whose empty Catch ends the setup without a
            ' message.
            Return Format(SucursalID, curConf.ofinaIDFormat) & "-" & Format(PTent.oLoans.processIndex(IndexesID.cuentaID, PTent.oConfig.curEmpleadoID, 0, IDtype.operativeID) + 1, curConf.cuentaIDFormat)
        Catch ex As Exception
            debugLog(ex, displayMessages)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Opens the client finder modally under PTent. Cancelling or returning no individualID stops
    ''' with a message and leaves the list unchanged. Otherwise rows whose role code equals
    ''' newTitulado are removed first, so a new pick for a role replaces the earlier one. The person
    ''' is then appended with their name as text, the client ID as subitem 1 and the role code as
    ''' subitem 2.
    ''' </summary>
    Private Sub cargarTitulado(ByVal newTitulado As tipoDeTitulado)
        Try
            Dim clienteFinder As New frmItemList(PTent.oLoans.coreDataCopy, oConfig)

            Dim cListItem As ListViewItem = Nothing
            clienteFinder.Owner = PTent
            clienteFinder.ShowDialog()
            If clienteFinder.operacionCancelada Then
                handleMessage("La operación ha sido cancelada.")

                Exit Sub
            End If
            If clienteFinder.individualID = Nothing Then
                handleMessage("La operación ha sido cancelada.")

                Exit Sub
            End If

            For Each cListItem In tituladoList.Items
                If cListItem.SubItems(2).Text = newTitulado Then
                    tituladoList.Items.RemoveAt(cListItem.Index)
                End If
            Next

            ' Subitem positions matter: crearCuenta, confirmCuentaData and the role menus read
            ' subitem 1 as the client ID and subitem 2 as the role code.
            tituladoList.Items.Add(clienteFinder.curClienteRow.Nombres & " " & clienteFinder.curClienteRow.Apellidos, 0)
            tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(clienteFinder.individualID)

            tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(newTitulado)

            ' This is set for every role, so after picking an apoderado clienteID holds that
            ' person's ID until crearCuenta resets it to the main holder.
            clienteID = clienteFinder.individualID

        Catch ex As Exception
            debugLog(ex, displayMessages)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' The calendar opens near the mouse. The chosen date is read afterwards from PTent.oConfig
    ''' (the selectedaDate flag and selectedDate), not from the dialog itself.
    ''' </summary>
    Private Sub lnkFecha_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFecha.LinkClicked
        Try
            Dim cFecha As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            lnkFecha.Text = "Fecha"
            cFecha.Top = MousePosition.Y + 30
            cFecha.Left = MousePosition.X + 30
            cFecha.ShowDialog()
            If cFecha.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then
                fechaDeApertura = PTent.oConfig.selectedDate
                lnkFecha.Text = oConfig.shortFecha(fechaDeApertura)


                ' Recomputes the term end from the new opening date. crearCuenta recomputes it
                ' again before saving, so this mainly keeps curPlazoFecha current.
                procesarFechaDelPlazo()

            End If
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user type an account number of at most 50 characters. It is accepted only if
    ''' spCuentaIDCount finds no existing account with it. Setting cuentaIDManual makes crearCuenta
    ''' keep this number and skip processID, so the counter is not advanced.
    ''' </summary>
    Private Sub lnkNumeroManual_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCuenta.LinkClicked
        Dim nID As New frmLongInput
        Try
            nID.txtPais.MaxLength = 50

            nID.lblMonto.Text = "Cuenta"
            nID.txtPais.AutoCompleteMode = AutoCompleteMode.None
            nID.Owner = PTent
            nID.ShowDialog()
            If nID.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            Else
                If nID.txtPais.Text = Nothing Then Exit Sub
                smoothString(nID.txtPais.Text, False)
                If PTent.oLoans.spCuentasTA.spCuentaIDCount(nID.txtPais.Text) > 0 Then
                    handleMessage("El número de cuenta " & nID.txtPais.Text & " ya existe.")
                Else
                    cuentaIDManual = True
                    cuentaID = nID.txtPais.Text
                    CuentaBox.Text = "Cuenta " & cuentaID
                End If
            End If
        Catch ex As Exception
            debugLog(ex, True)
        End Try
    End Sub

    Private Sub lnkCliente_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTitualdo.LinkClicked
        Try
            cargarTitulado(tipoDeTitulado.titulado)
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the confirmation dialog's resetConfirmacion event. It stores the flag as "True" or
    ''' "False" (CStr of a Boolean), which is the text crearCuenta compares against. Errors are
    ''' ignored.
    ''' </summary>
    Private Sub resetConfirmation(ByVal cambio As Boolean) Handles confirmGData.resetConfirmacion
        Try


            PTent.oLoans.spParametrosTA.spActualizarParametro(CStr(cambio), ParametrosID.confirmacionDeCuentaNueva)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that resetConfirmation receives the dialog's event. A new dialog is
    ''' assigned on each call to confirmCuentaData.
    ''' </summary>
    Private WithEvents confirmGData As frmConfirmDatos = Nothing

    Private confirmar As Boolean = False
    ''' <summary>
    ''' Fills the confirmation dialog with one label/value row per field, each unchecked, and
    ''' returns operacionConfirmada.isConfirmed after the modal dialog closes. lItemCounter must
    ''' track the row just added, so it is incremented before each Add. The optional term row shifts
    ''' the rest: with a term, "Tasa" is row 5; without it, row 4.
    ''' </summary>
    Public Function confirmCuentaData() As Boolean

        Dim operacionConfirmada As New confirmation
        Dim lItemCounter As Integer = 0
        Try
            confirmGData = New frmConfirmDatos(operacionConfirmada)
            confirmGData.chkConfirmarSiempre.Text &= " Cuentas"


            ' Only employees authorized for confirmaDatosDeCuenta may change the "always confirm"
            ' setting. Others see the checkbox disabled and unloaded from the parameter.
            If Not PTent.oLoans.estaAutorizado(Funciones.confirmaDatosDeCuenta, PTent.oConfig.curEmpleadoCargo) Then


                confirmGData.chkConfirmarSiempre.Enabled = False


            Else
                Boolean.TryParse(PTent.oLoans.spParametrosTA.spParametroID(ParametrosID.confirmacionDeCuentaNueva), confirmar)


                confirmGData.chkConfirmarSiempre.Checked = confirmar

            End If
            confirmGData.Text = "Confirmar Información de Cuenta."
            confirmGData.itemListView.Items.Add("Titular")
            ' Needs at least one row in tituladoList. It shows the first row's name, whatever role
            ' that row holds.
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(tituladoList.Items(0).Text)
            confirmGData.itemListView.Items(lItemCounter).Checked = False
            lItemCounter += 1

            confirmGData.itemListView.Items.Add("Cuenta")
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(cuentaID)
            confirmGData.itemListView.Items(lItemCounter).Checked = False
            lItemCounter += 1

            confirmGData.itemListView.Items.Add("Fecha")
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(Me.fechaDeApertura.ToLongDateString)
            confirmGData.itemListView.Items(lItemCounter).Checked = False
            lItemCounter += 1

            confirmGData.itemListView.Items.Add("Tipo De Cuenta")
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(Me.cbxTipoDeCuenta.SelectedItem.ToString)
            confirmGData.itemListView.Items(lItemCounter).Checked = False

            If cbxPlazo.Enabled Then
                lItemCounter += 1

                confirmGData.itemListView.Items.Add("Plazo de Cuenta")
                confirmGData.itemListView.Items(lItemCounter).SubItems.Add(Me.cbxPlazo.SelectedItem.ToString)
                confirmGData.itemListView.Items(lItemCounter).Checked = False
            End If
            lItemCounter += 1
            confirmGData.itemListView.Items.Add("Tasa")
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(txtTasa.Text)
            confirmGData.itemListView.Items(lItemCounter).Checked = False
            lItemCounter += 1
            confirmGData.itemListView.Items.Add("Moneda")
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(Me.cbxMoneda.SelectedItem.ToString)
            confirmGData.itemListView.Items(lItemCounter).Checked = False
            lItemCounter += 1
            confirmGData.itemListView.Items.Add("Ciclo de Retorno")
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(cbxFrecuencia.SelectedItem.ToString)
            confirmGData.itemListView.Items(lItemCounter).Checked = False
            lItemCounter += 1
            confirmGData.itemListView.Items.Add("Formas de Retiro")
            confirmGData.itemListView.Items(lItemCounter).SubItems.Add(cbxFormaDeRetiro.SelectedItem.ToString)
            confirmGData.itemListView.Items(lItemCounter).Checked = False


            confirmGData.Owner = Me
            confirmGData.ShowDialog()




            Return operacionConfirmada.isConfirmed


        Catch ex As Exception

            debugLog(ex, displayMessages)
            Throw ex
        End Try
    End Function


    Dim cuentaIDManual As Boolean = False
    Dim tituladoLoaded As Boolean = False
    ''' <summary>
    ''' Validates the input, then saves. The button and ControlBox are disabled while it runs and
    ''' restored on each early exit and in the Catch, so the user can retry after a failed or
    ''' declined save.
    ''' </summary>
    Private Sub crearCuenta()
        Dim listItem As ListViewItem = Nothing
        Try


            cmdCrearCuenta.Enabled = False
            Me.ControlBox = False
            For Each listItem In tituladoList.Items
                ' The subitem text is compared with a number through VB's implicit conversion; a
                ' main holder is any row whose role code is 0.
                If listItem.SubItems(2).Text = 0 Then
                    tituladoLoaded = True
                End If
            Next


            If tituladoLoaded = False Then
                handleMessage("Falta agregar el titulado principal.")
                cmdCrearCuenta.Enabled = True
                Me.ControlBox = True
                Exit Sub
            End If


            If tituladoList.Items.Count > 0 Then




                ' Frequency index 0 is the default set when the form is shown, so the user must
                ' choose a frequency. Type 6 forces index 9, which passes this check.
                If txtTasa.Text = Nothing Or cbxFrecuencia.SelectedIndex = 0 Then


                    PTent.statusText.Text = "Debe revisar los datos antes de proceder."
                    cmdCrearCuenta.Enabled = True
                    Me.ControlBox = True
                    Exit Sub
                Else
                    ' With "Confirmar siempre" on (parameter confirmacionDeCuentaNueva), a new
                    ' account is saved only after its data are confirmed one by one.
                    If Not editar AndAlso PTent.oLoans.spParametrosTA.spParametroID(ParametrosID.confirmacionDeCuentaNueva) = "True" AndAlso Not confirmCuentaData() Then
                        ' A declined confirmation restores the controls and leaves the form open
                        ' without saving anything.
                        cmdCrearCuenta.Enabled = True
                        Me.ControlBox = True
                        Exit Sub
                    End If

                    If Not editar Then
                        ' The new row is created here but added to the table only after its fields
                        ' are filled. The number is taken by processID only now, after validation
                        ' and confirmation, so an abandoned form does not consume one.
                        PTent.oLoans.spCuentaRow = PTent.oLoans.spCuentasTable.NewspCuentasRow()
                        If Not cuentaIDManual Then
                            cuentaID = processID(PTent.oConfig.curEmpleadoOficinaID)
                        End If
                    End If


                    With PTent.oLoans.spCuentaRow
                        If Not editar Then
                            ' When editing, the existing row's key is never rewritten.
                            .CuentaID = cuentaID
                        End If

                        ' Combo indexes are stored directly as codes, so the item order of
                        ' cbxTipoDeCuenta, cbxFormaDeRetiro, cbxFrecuencia and cbxPlazo must match
                        ' the stored values.
                        .TipoDeCuenta = cbxTipoDeCuenta.SelectedIndex

                        .TipoDeRetiro = cbxFormaDeRetiro.SelectedIndex
                        ' The rate is typed as a percentage and stored as a fraction: "5" becomes
                        ' 0.05. downloadCuenta multiplies by 100 when loading.
                        .Tasa = oConfig.toDecimal(txtTasa.Text, False, False) / 100

                        ' The status date is the operating date on every save, whether the account
                        ' is new or edited.
                        .FechaEstado = PTent.oLoans.currentDate

                        ' Editing keeps Estado (a frozen, suspended or voided account comes back only
                        ' through Reactivar) and leaves the creation dates alone. New accounts start
                        ' as noSyncrozida, with both dates set to the chosen opening date.
                        If Not editar Then
                            .Estado = EstadoDeCuenta.noSyncrozida
                            .UltimoIncurrimiento = fechaDeApertura
                            .FechaCreada = fechaDeApertura
                        End If


                        ' Both optional roles are cleared first, so a co-holder or apoderado
                        ' removed from the list is also cleared in the row. The loop then sets
                        ' each role found; if two rows share a code, the later one wins.
                        .SetApoderadoIDNull()
                        .SetCoTituladoIDNull()
                        For Each listItem In tituladoList.Items
                            If listItem.SubItems(2).Text = 0 Then
                                tituladoLoaded = True

                                .TituladoID = listItem.SubItems(1).Text
                                clienteID = .TituladoID
                            ElseIf listItem.SubItems(2).Text = 1 Then
                                .CoTituladoID = listItem.SubItems(1).Text
                            ElseIf listItem.SubItems(2).Text = 2 Then
                                .ApoderadoID = listItem.SubItems(1).Text
                            End If
                        Next
                        .MonedaCulture = curMoneda
                        If Me.cbxPlazo.Enabled Then
                            ' currentPlazo is taken from the combo here so that
                            ' procesarFechaDelPlazo computes the end date of the chosen term from
                            ' fechaDeApertura.
                            .TipoDePlazo = cbxPlazo.SelectedIndex
                            currentPlazo = .TipoDePlazo
                            procesarFechaDelPlazo()
                            .FechaPlazo = curPlazoFecha
                        Else
                            .SetTipoDePlazoNull()
                            .SetFechaPlazoNull()
                        End If
                        ' FechaCerrada is set to null on every save, both new and edited.
                        .SetFechaCerradaNull()
                        .TipoDeRetiro = cbxFormaDeRetiro.SelectedIndex

                        .SucursalID = PTent.oConfig.curEmpleadoOficinaID

                        .GestionadaPorEmpleadoID = PTent.oConfig.curEmpleadoID
                        .CicloIncurrimiento = cbxFrecuencia.SelectedIndex
                        .InteresCapitalizable = chkCapitalizado.Checked

                    End With
                    If Not editar Then
                        ' Only new rows are added. Update then inserts or updates according to the
                        ' row's state.
                        PTent.oLoans.spCuentasTable.AddspCuentasRow(PTent.oLoans.spCuentaRow)
                    End If

                    PTent.oLoans.spCuentasTA.Update(PTent.oLoans.spCuentaRow)

                    ' Only a certificate of deposit (type 3) whose interest account was chosen
                    ' writes CuentaIDparaDevengarIntereses, taken from the link label's text.
                    If cbxTipoDeCuenta.SelectedIndex = 3 And lnkCuentaAsociada.Text <> "Cuenta Asociada" Then
                    ' The certificate table is reloaded for this account. An existing row is
                    ' updated; otherwise a new row is built, and newRow makes sure it is added
                    ' before Update.
                    PTent.oLoans.spCuentasCertificadoDepositosTable = PTent.oLoans.spCuentasCertificadoDepositosTA.spCertificadoDeDepositosCuentaID(cuentaID)
                    Dim newRow As Boolean = False
                    If PTent.oLoans.spCuentasCertificadoDepositosTable.Count > 0 Then
                        spCuentasCertificadoDepositoRow = PTent.oLoans.spCuentasCertificadoDepositosTable.FindByCertificadoDeDepositosCuentaID(cuentaID)


                    Else

                        spCuentasCertificadoDepositoRow = PTent.oLoans.spCuentasCertificadoDepositosTable.NewspCuentasCertificadoDepositosRow
                        newRow = True
                    End If

                    With spCuentasCertificadoDepositoRow
                        .CertificadoDeDepositosCuentaID = cuentaID
                        ' The value is the link's text: either the account picked in
                        ' frmListaDeCuentas or the value loaded by downloadCuenta.
                        .CuentaIDparaDevengarIntereses = lnkCuentaAsociada.Text

                    End With
                    If newRow Then PTent.oLoans.spCuentasCertificadoDepositosTable.AddspCuentasCertificadoDepositosRow(spCuentasCertificadoDepositoRow)

                    PTent.oLoans.spCuentasCertificadoDepositosTA.Update(spCuentasCertificadoDepositoRow)
                    End If


                    If editar Then
                        PTent.statusText.Text = "La cuenta " & cuentaID & " se ha actualizado satisfactoriamente."
                    Else

                        PTent.statusText.Text = "La cuenta " & cuentaID & " se ha creado satisfactoriamente."
                    End If
                End If
            Else
                handleMessage("Debe elegir por lo menos un titular para la cuenta.")

            End If
            ' This is also reached after the "no holder" message, so that path closes the form as
            ' well.
            Me.Close()


        Catch ex As Exception
            Me.ControlBox = True
            cmdCrearCuenta.Enabled = True
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Index 6 ("Cuenta de Cargos") turns on the term, forces frequency index 9 ("Anual") and locks
    ''' the rate at 0. Any other type unlocks them, and only index 3 ("Certificado De Depósito") has
    ''' a term. Index 3 is the only type that enables the linked-account link.
    ''' </summary>
    Private Sub cbxTipoDeCuenta_DropDownClosed(sender As Object, e As System.EventArgs) Handles cbxTipoDeCuenta.DropDownClosed
        Try
            If cbxTipoDeCuenta.SelectedIndex = 6 Then
                cbxPlazo.Enabled = True
                cbxFrecuencia.SelectedIndex = 9
                cbxFrecuencia.Enabled = False
                Me.txtTasa.Enabled = False
                Me.txtTasa.Text = 0
            Else
                ' Only a certificate of deposit has a term besides the Cuenta de Cargos.
                cbxPlazo.Enabled = cbxTipoDeCuenta.SelectedIndex = 3
                cbxFrecuencia.Enabled = True
                Me.txtTasa.Enabled = True
            End If
            ' Only type 3 enables the linked-account picker; crearCuenta saves the link only for
            ' that type.
            Me.lnkCuentaAsociada.Enabled = cbxTipoDeCuenta.SelectedIndex = 3
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub
    ''' <summary>
    ''' Copies PTent.oLoans.spCuentaRow into the controls and into cuentaID, fechaDeApertura and
    ''' curMoneda. Errors are logged and rethrown to frm_Shown.
    ''' </summary>
    Private Sub downloadCuenta()
        Try
            tituladoList.Items.Clear()

            With PTent.oLoans.spCuentaRow

                cuentaID = .CuentaID

                CuentaBox.Text += " " & cuentaID
                lnkFecha.Text = oConfig.shortFecha(.FechaCreada)
                fechaDeApertura = .FechaCreada

                cbxFormaDeRetiro.SelectedIndex = .TipoDeRetiro
                cbxFrecuencia.SelectedIndex = .CicloIncurrimiento
                curMoneda = .MonedaCulture
                chkCapitalizado.Checked = .InteresCapitalizable
                ' Stored culture names are matched without regard to case: "es-us" maps to item 1
                ' and "es-es" to item 2. Any other name falls back to the national item at index
                ' 0, relabeled from the parameter.
                If curMoneda.ToLower = "es-us" Then
                    cbxMoneda.SelectedIndex = 1
                ElseIf curMoneda.ToLower = "es-es" Then
                    cbxMoneda.SelectedIndex = 2
                Else
                    cbxMoneda.Items(0) = getMonedaDePais(PTent.oLoans.spParametrosTA.spParametroID(ParametrosID.nacionalidadDeMoneda), 0D)
                    cbxMoneda.SelectedIndex = 0
                End If

                ' With a null term cbxPlazo stays disabled, as set when the form is shown, so a
                ' save writes null term fields again.
                If Not .IsTipoDePlazoNull Then
                    cbxPlazo.Enabled = True
                    cbxPlazo.SelectedIndex = .TipoDePlazo
                End If
                ' As with new accounts, setting the type in code does not run the DropDownClosed
                ' handler, so the locks for type 6 are not applied on load.
                cbxTipoDeCuenta.SelectedIndex = .TipoDeCuenta
                lnkCuentaAsociada.Enabled = cbxTipoDeCuenta.SelectedIndex = 3

                ' Each person is fetched by ID with spClienteID and then FindByClienteID. The role
                ' codes 0, 1 and 2 written below are the ones crearCuenta maps back to TituladoID,
                ' CoTituladoID and ApoderadoID.
                PTent.oLoans.spClienteRow = PTent.oLoans.spClientesTA.spClienteID(.TituladoID).FindByClienteID(.TituladoID)
                tituladoList.Items.Add(PTent.oLoans.spClienteRow.Nombres & " " & PTent.oLoans.spClienteRow.Apellidos, 0)
                tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(.TituladoID)

                tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(0)

                If Not .IsCoTituladoIDNull Then
                    PTent.oLoans.spClienteRow = PTent.oLoans.spClientesTA.spClienteID(.CoTituladoID).FindByClienteID(.CoTituladoID)
                    tituladoList.Items.Add(PTent.oLoans.spClienteRow.Nombres & " " & PTent.oLoans.spClienteRow.Apellidos, 0)
                    tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(.CoTituladoID)

                    tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(1)
                End If

                If Not .IsApoderadoIDNull Then
                    PTent.oLoans.spClienteRow = PTent.oLoans.spClientesTA.spClienteID(.ApoderadoID).FindByClienteID(.ApoderadoID)
                    tituladoList.Items.Add(PTent.oLoans.spClienteRow.Nombres & " " & PTent.oLoans.spClienteRow.Apellidos, 0)
                    tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(.ApoderadoID)

                    tituladoList.Items(tituladoList.Items.Count - 1).SubItems.Add(2)
                End If

                ' Converts the stored fraction back to a percentage: 0.05 is shown through
                ' smoothDecimals as 5.
                txtTasa.Text = oConfig.smoothDecimals(.Tasa * 100)


                PTent.oLoans.spCuentasCertificadoDepositosTable = PTent.oLoans.spCuentasCertificadoDepositosTA.spCertificadoDeDepositosCuentaID(cuentaID)
                ' If a certificate row exists, its linked account is shown and the picker is
                ' enabled, whatever the current type.
                If PTent.oLoans.spCuentasCertificadoDepositosTable.Count > 0 Then
                    Me.spCuentasCertificadoDepositoRow = PTent.oLoans.spCuentasCertificadoDepositosTable.FindByCertificadoDeDepositosCuentaID(cuentaID)
                    lnkCuentaAsociada.Text = Me.spCuentasCertificadoDepositoRow.CuentaIDparaDevengarIntereses


                    lnkCuentaAsociada.Enabled = True
                End If
            End With


        Catch ex As Exception
            debugLog(ex, displayMessages)
            Throw ex
        End Try
    End Sub

    Private Sub cbxPlazo_DropDownClosed(sender As Object, e As System.EventArgs) Handles cbxPlazo.DropDownClosed
        Try


            procesarFechaDelPlazo()


        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try

    End Sub
    ''' <summary>
    ''' Assigned only in crearCuenta, right before procesarFechaDelPlazo is called there. Until then
    ''' it holds the enum's default value.
    ''' </summary>
    Dim currentPlazo As PlazosDeCertificados
    ''' <summary>
    ''' Adds the term's months to fechaDeApertura: 3, 6, 9, 12, 18, 24, 36, 48 or 60. AddMonths
    ''' clamps to the end of the month, so an opening on the 31st plus six months can land on the
    ''' 30th. Any other value leaves curPlazoFecha unchanged.
    ''' </summary>
    Private Sub procesarFechaDelPlazo()
        Try
            Select Case currentPlazo
                Case PlazosDeCertificados.TresMeses
                    curPlazoFecha = fechaDeApertura.AddMonths(3)
                Case PlazosDeCertificados.SeisMeses
                    curPlazoFecha = fechaDeApertura.AddMonths(6)
                Case PlazosDeCertificados.NueveMeses
                    curPlazoFecha = fechaDeApertura.AddMonths(9)
                Case PlazosDeCertificados.UnAño
                    curPlazoFecha = fechaDeApertura.AddMonths(12)
                Case PlazosDeCertificados.UnoPuntoCincoAños
                    curPlazoFecha = fechaDeApertura.AddMonths(18)
                Case PlazosDeCertificados.DosAños
                    curPlazoFecha = fechaDeApertura.AddMonths(24)
                Case PlazosDeCertificados.TresAños
                    curPlazoFecha = fechaDeApertura.AddMonths(36)
                Case PlazosDeCertificados.CuatroAños
                    curPlazoFecha = fechaDeApertura.AddMonths(48)
                Case PlazosDeCertificados.CincoAños
                    curPlazoFecha = fechaDeApertura.AddMonths(60)
            End Select
        Catch ex As Exception

            debugLog(ex, displayMessages)

        End Try
    End Sub

    Private Sub cbxMoneda_DropDownClosed(sender As Object, e As System.EventArgs) Handles cbxMoneda.DropDownClosed
        Dim curMonedaType As nacionalidadDeMoneda = Nothing

        Try
            ' The index is cast to nacionalidadDeMoneda, so items 0, 1 and 2 must stay in the
            ' order nacional, dolar, euro. downloadCuenta depends on the same order when it maps
            ' stored culture names back.
            curMonedaType = cbxMoneda.SelectedIndex
            Select Case curMonedaType
                Case nacionalidadDeMoneda.nacional
                    curMoneda = curConf.getCultureInfo(PTent.oLoans.spParametrosTA.spParametroID(ParametrosID.nacionalidadDeMoneda))
                Case nacionalidadDeMoneda.dolar

                    curMoneda = curConf.getCultureInfo("usa")
                Case nacionalidadDeMoneda.euro
                    curMoneda = curConf.getCultureInfo("España")
            End Select
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    Private Sub cmdCrearCuenta_Click(sender As System.Object, e As System.EventArgs) Handles cmdCrearCuenta.Click
        Try
            crearCuenta()
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub


    ''' <summary>
    ''' Passes cuentaID and clienteID to the account list. An empty selection resets the label to
    ''' "Cuenta Asociada", the text crearCuenta reads as no linked account.
    ''' </summary>
    Private Sub lnkCuentaAsociada_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCuentaAsociada.LinkClicked
        Dim acounting As frmListaDeCuentas = Nothing
        Try

            acounting = New frmListaDeCuentas(PTent.oLoans, oConfig, cuentaID, clienteID)
            acounting.Owner = PTent
            acounting.StartPosition = FormStartPosition.CenterParent
            acounting.ShowDialog()
            lnkCuentaAsociada.Text = acounting.selectedAccount


            If lnkCuentaAsociada.Text = Nothing Then
                lnkCuentaAsociada.Text = "Cuenta Asociada"
            End If

        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    Private Sub lnkCoTitulado_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCoTitulado.LinkClicked
        Try
            cargarTitulado(tipoDeTitulado.cotitulado)

        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    Private Sub lnkApoderado_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkApoderado.LinkClicked
        Try
            cargarTitulado(tipoDeTitulado.apoderado)
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the focused person from the list. With no focused item the exception is only logged.
    ''' </summary>
    Private Sub RetirarDeLaCuentaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RetirarDeLaCuentaToolStripMenuItem.Click
        Try
            tituladoList.Items.RemoveAt(tituladoList.FocusedItem.Index)
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the focused person the main holder. If that person already has code 0, only a message
    ''' is shown. Otherwise every row holding code 0 is removed from the list, not just demoted, and
    ''' the focused row then takes code 0.
    ''' </summary>
    Private Sub TituladoPrincipalToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TituladoPrincipalToolStripMenuItem.Click
        Dim listItem As ListViewItem = Nothing
        Try
            If tituladoList.FocusedItem.SubItems(2).Text = 0 Then
                PTent.statusText.Text = tituladoList.FocusedItem.Text & " ya es el titulado principal."

            Else
                For Each listItem In tituladoList.Items
                    If listItem.SubItems(2).Text = 0 Then
                        tituladoList.Items.RemoveAt(listItem.Index)
                    End If
                Next

                tituladoList.FocusedItem.SubItems(2).Text = 0
                PTent.statusText.Text = tituladoList.FocusedItem.Text & " ha sido cambiado a titulado principal satisfactoriamente."
            End If
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the co-holder role, code 1: the existing co-holder's row leaves the list.
    ''' </summary>
    Private Sub CoTituladoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CoTituladoToolStripMenuItem.Click
        Dim listItem As ListViewItem = Nothing
        Try


            If tituladoList.FocusedItem.SubItems(2).Text = 1 Then
                PTent.statusText.Text = tituladoList.FocusedItem.Text & " ya es el co-titulado."
            Else
                For Each listItem In tituladoList.Items
                    If listItem.SubItems(2).Text = 1 Then
                        tituladoList.Items.RemoveAt(listItem.Index)
                    End If
                Next

                tituladoList.FocusedItem.SubItems(2).Text = 1
                PTent.statusText.Text = tituladoList.FocusedItem.Text & " ha sido cambiado a co-titulado satisfactoriamente."
            End If
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the apoderado role, code 2: the existing apoderado's row leaves the list.
    ''' </summary>
    Private Sub ApoderadoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApoderadoToolStripMenuItem.Click
        Dim listItem As ListViewItem = Nothing
        Try


            If tituladoList.FocusedItem.SubItems(2).Text = 2 Then
                PTent.statusText.Text = tituladoList.FocusedItem.Text & " ya es el apoderado."
            Else
                For Each listItem In tituladoList.Items
                    If listItem.SubItems(2).Text = 2 Then
                        tituladoList.Items.RemoveAt(listItem.Index)
                    End If
                Next

                tituladoList.FocusedItem.SubItems(2).Text = 2
                PTent.statusText.Text = tituladoList.FocusedItem.Text & " ha sido cambiado a apoderado satisfactoriamente."
            End If
        Catch ex As Exception
            debugLog(ex, displayMessages)
        End Try
    End Sub
End Class
