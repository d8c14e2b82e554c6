' Event handlers for the loan control form, most of which route a click either to a helper on this
' class or to the shared PTent.oLoans object. They fall into a few groups: dialogs that add
' contact data for the focused loan's client, guarantor or PrestamoGID; contract printing through
' imprimirContrato; switching the inline amount style and reloading the list; and a WhatsApp
' follow-up run on a background thread. The handlers share state through curPrestamosTable,
' curPrestamoRow, curContract, and the progLoaded and prestamoComenzado flags, which gate the
' actions that need a loaded program or a loan in progress. Nearly every handler catches its own
' exceptions and logs them with Debug.debugg, so a failure does not stop the form.
Imports System.Threading
Imports ProBase
Imports CoreBase
Imports CoreDB
Imports Documentos
Imports coreTypes

Partial Public Class LoanControl
    Inherits coreCredits


    ''' <summary>
    ''' Kept at class level so that the Finally block of a later click can still see the previous
    ''' worker and check IsAlive before detaching oSeguimientos and hiding the progress bar.
    ''' </summary>
    Private seguimientosThread As Thread

    ''' <summary>
    ''' Passes the Mayor option with the label "Cuotas" to apartarPor; the Menor handler below
    ''' differs only in the option.
    ''' </summary>
    Private Sub MayorDeToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles MayorDeToolStripMenuItem3.Click
        Try
            apartarPor(apartaciones.Mayor, "Cuotas")
        Catch ex As Exception
            ' Most handlers log through debugLog with True and Nothing; a few show only ex.Message
            ' through handleMessage instead.
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub MenorDeToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles MenorDeToolStripMenuItem3.Click
        Try
            apartarPor(apartaciones.Menor, "Cuotas")
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ItinerarioDePagosImpuestosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItinerarioDePagosImpuestosToolStripMenuItem.Click
        Try
            ' The focused ListPrestamos item's Text holds the loan ID. If no item has focus,
            ' FocusedItem is Nothing and the access throws, which the catch logs.
            PTent.oLoans.itinerarioDePagos(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), tipoDeItinerario.ConImpuestos)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub FinanciamientoDeVehículoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FinanciamientoDeVehículoToolStripMenuItem.Click
        Try
            ' Each imprimirContrato call pairs an act type with a document type, and the names
            ' need not match: ReconoValeDePrestamo is printed as the Financiamiento document.
            imprimirContrato(TipoDeActo.ReconoValeDePrestamo, coreTypes.tipoDeDocumento.Financiamiento)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EntregaVoluntariaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EntregaVoluntariaToolStripMenuItem.Click
        Try
            imprimirContrato(TipoDeActo.EntregaVoluntaria, coreTypes.tipoDeDocumento.EntregaVoluntaria)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub AlquilerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlquilerToolStripMenuItem.Click
        Try
            ' This menu item maps to Incurrimiento.ChargeBacks. CapitalPendiente uses NextCapital
            ' and CapitalSinTérmino uses Interes, all with True.
            adjustFormulaMenu(Incurrimiento.ChargeBacks, True)
        Catch ex As Exception
            Debug.debugg.handleMessage(ex.Message)
        End Try
    End Sub

    Private Sub SeguimientosPorWhatsAppToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeguimientosPorWhatsAppToolStripMenuItem.Click
        Try
            ' The Informes dropdown is closed first so it does not stay open while the worker
            ' starts.
            PTent.InformesToolStripMenuItem.HideDropDown()
            ' When progLoaded is false nothing starts, but the Finally block still runs and,
            ' finding no live thread, hides the bar and clears oSeguimientos.
            If progLoaded Then
                ' Each click builds a fresh Seguimientos from the owner form and company name and
                ' replaces any previous instance on PTent.
                PTent.oSeguimientos = New DocPortes.Seguimientos(PTent, PTent.nombreEmpresa)
                PTent.statusProgressBar.Value = 0
                ' The bar's range is the loan count, so each processed loan can move it one step;
                ' for example, 40 loans gives a range of 0 to 40.
                PTent.statusProgressBar.Maximum = curPrestamosTable.Count
                PTent.statusProgressBar.Visible = True
                ' The table is assigned before the thread starts, so the worker reads the same
                ' rows this control shows.
                PTent.oSeguimientos.curPrestamoTable = curPrestamosTable
                seguimientosThread = New Thread(AddressOf PTent.oSeguimientos.procesarSeguimientosWhatsApp)
                ' A background thread does not keep the process alive when the application exits,
                ' so closing the program ends an unfinished run.
                seguimientosThread.IsBackground = True
                seguimientosThread.Start()
            End If
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        Finally
            ' This inner Try with an empty Catch stops a cleanup failure from escaping the handler
            ' after the main catch has run.
            Try
                ' While the thread runs, oSeguimientos stays attached so its actualizarEstatus
                ' moves the bar; frmPresTent.updateStatus hides the bar at the last loan.
                If seguimientosThread Is Nothing OrElse Not seguimientosThread.IsAlive Then
                    PTent.statusProgressBar.Visible = False
                    PTent.oSeguimientos = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Sub

    Private Sub lblInteres_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblInteres.LinkClicked
        Dim interesVariable As frmInteresVariable = Nothing
        Try
            ' Opens the interest dialog for the loan held in curContract with False. The
            ' CiclosDeIntereses handler opens the same form with True and the focused list item's
            ' ID instead.
            interesVariable = New frmInteresVariable(PTent, PTent.oLoans.oLoans, curContract.PrestamoRow.PrestamoID, False)
            interesVariable.Owner = PTent
            ' ShowDialog returns only after the user dismisses the dialog, and Close then runs on
            ' that form.
            interesVariable.ShowDialog()
            interesVariable.Close()
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub btnManejarPrestamos_Click(sender As Object, e As EventArgs) Handles btnManejarPrestamos.Click
        Try
            ' The two buttons act as a tab switcher: index 0 is the manage tab. Their colours come
            ' from the BackColor of the btnOnColor and btnOffColor controls, so the palette is set
            ' by those controls.
            TabLoanTech.SelectedIndex = 0
            btnManejarPrestamos.BackColor = btnOnColor.BackColor
            btnGestionarPrestamos.BackColor = btnOffColor.BackColor
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub btnGestionarPrestamos_Click(sender As Object, e As EventArgs) Handles btnGestionarPrestamos.Click
        Try
            TabLoanTech.SelectedIndex = 1
            Me.btnGestionarPrestamos.BackColor = btnOnColor.BackColor
            Me.btnManejarPrestamos.BackColor = btnOffColor.BackColor
            ' Only the switch to tab 1 clears lblstatus; going back to tab 0 leaves the label as
            ' it is.
            lblstatus.Text = ""
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub MnuWhatsAppPagoAtrasado_Click(sender As Object, e As EventArgs) Handles MnuWhatsAppPagoAtrasado.Click
    End Sub

    Private Sub lnkDetallesDeSaldos_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDetallesDeSaldos.LinkClicked
        Try
            detallesDeSaldos()
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub lnkFormaDesembolso_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkFormaDesembolso.LinkClicked
        Dim ubicacion As Point = New Point()
        Try
            ' Nothing happens before the program has loaded. After that, a loan must have been
            ' started or the user gets a message.
            If progLoaded Then
                If prestamoComenzado Then
                    Dim tipoDegrupos As CoreBase.frmTipoDeCobros = New CoreBase.frmTipoDeCobros(PTent, PTent.oLoans, True)
                    ' Only the Gerente role gets editGroupBx and lnkCargarTodos enabled. Any other
                    ' role can still pick a type but cannot edit the list.
                    If PTent.oConfig.curEmpleadoCargo = RecursoRol.Gerente Then
                        tipoDegrupos.editGroupBx.Enabled = True
                        tipoDegrupos.lnkCargarTodos.Enabled = True
                    Else
                        tipoDegrupos.editGroupBx.Enabled = False
                        tipoDegrupos.lnkCargarTodos.Enabled = False
                    End If

                    tipoDegrupos.Owner = PTent
                    ' CenterParent centres over the Owner set on the line before.
                    tipoDegrupos.StartPosition = FormStartPosition.CenterParent
                    tipoDegrupos.ShowDialog()
                    ' If the dialog closes without a selection, the contract, the link text and
                    ' the saved default keep their earlier values.
                    If tipoDegrupos.tipoSeleccionado Then
                        ' The choice is read back from PTent.oLoans.spTipoDeCobroRow after the
                        ' dialog closes. The transaction box is shown only when that row's
                        ' anotarTransaccion is true.
                        txtDesembolsoTrans.Visible = PTent.oLoans.spTipoDeCobroRow.anotarTransaccion
                        curContract.curTipoDeDesembolsoID = PTent.oLoans.spTipoDeCobroRow.TipoDeCobroID
                        lnkFormaDesembolso.Text = PTent.oLoans.spTipoDeCobroRow.TipoDeCobro

                        ' The default is stored as three fields joined by "|": ID, display text
                        ' and box visibility. For example, ID 3 with text "Efectivo" and a hidden
                        ' box gives "3|Efectivo|False". A "|" inside the type's text would add a
                        ' fourth field.
                        Config.curConf.defaultTipoDeDesembolso = curContract.curTipoDeDesembolsoID.ToString & "|" & lnkFormaDesembolso.Text & "|" & txtDesembolsoTrans.Visible.ToString
                    End If

                Else
                    MsgBox("Debe comenzar un nuevo préstamo o servicio")
                End If
            End If
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub txtDesembolsoTrans_TextChanged(sender As Object, e As EventArgs) Handles txtDesembolsoTrans.TextChanged

    End Sub

    Private Sub CiclosDeInteresesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CiclosDeInteresesToolStripMenuItem.Click
        Dim interesVariable As frmInteresVariable = Nothing
        Try
            ' Here the loan ID comes straight from the focused list item's Text rather than from
            ' curContract, and True is passed where lblInteres passes False.
            interesVariable = New frmInteresVariable(PTent, PTent.oLoans.oLoans, Me.ListPrestamos.FocusedItem.Text, True)
            interesVariable.Owner = PTent
            interesVariable.ShowDialog()
            interesVariable.Close()
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CapitalPendienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CapitalPendienteToolStripMenuItem.Click
        Try
            adjustFormulaMenu(Incurrimiento.NextCapital, True)
        Catch ex As Exception
            ' Unlike most handlers, this one shows only the message and does not log the full
            ' exception.
            Debug.debugg.handleMessage(ex.Message)
        End Try
    End Sub


    Private Sub CartaDeRutaToolStripMenuItem44_Click(sender As Object, e As EventArgs) Handles CartaDeRutaToolStripMenuItem44.Click
        Try
            ' The RenuncioMatricula act is printed as the CartaDeRuta document.
            imprimirContrato(TipoDeActo.RenuncioMatricula, coreTypes.tipoDeDocumento.CartaDeRuta)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CartaRecuperacionVehiculoToolStripMenuItem44_Click(sender As Object, e As EventArgs) Handles CartaRecuperacionVehiculoToolStripMenuItem44.Click
        Try
            ' The Custodia act is printed as the vehicle recovery letter.
            imprimirContrato(TipoDeActo.Custodia, coreTypes.tipoDeDocumento.CartaDeRecuperacionVehiculo)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub CapitalSinTérminoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CapitalSinTérminoToolStripMenuItem.Click
        Try
            adjustFormulaMenu(Incurrimiento.Interes, True)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub MúltiplesCodeudoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MúltiplesCodeudoresToolStripMenuItem.Click
        Dim frmcodeudores As frmCoDeudores = Nothing
        Try
            If progLoaded Then
                If prestamoComenzado Then
                    ' The dialog gets the result of coreDataCopy and the loan ID from
                    ' PTent.aContract, not from curContract. It is shown without an Owner, unlike
                    ' the other dialogs here.
                    frmcodeudores = New frmCoDeudores(PTent.oLoans.coreDataCopy(), PTent.aContract.PrestamoRow.PrestamoID, True, PTent)
                    frmcodeudores.ShowDialog()
                End If
            End If
        Catch ex As Exception
            Debug.debugg.handleMessage(ex.Message)
        End Try
    End Sub

    Private Sub PrestadoVencidoCapitalCostosVencidosCobradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestadoVencidoCapitalCostosVencidosCobradoToolStripMenuItem.Click
        Try
            ' The number saved to CalculoEnLineaDeImportes and the enum assigned next are set
            ' together: 5 here, 6 in the handler below. readPrestamos then reloads the list so the
            ' amounts use the new style.
            PTent.oLoans.changeParametro(Parametros.CalculoEnLineaDeImportes, 5)
            curEstiloDeImporteEnLinea = OpcionesEnLineaDeImportes.PrestadoCapitalCobradoCostoCobrado
            readPrestamos()
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub PasarALegalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasarALegalToolStripMenuItem.Click
        Try
            ' This overwrites the shared curPrestamoRow even if the user later answers No, so it
            ' points at the focused loan either way.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)

            If MsgBox("¿Está seguro de pasar a Legal el Préstamo " & curPrestamoRow.PrestamoID & "? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' modificarEstado receives the row, its current Estado and the new stage Legal. It
                ' is called only after a Yes answer.
                PTent.oLoans.modificarEstado(curPrestamoRow, curPrestamoRow.Estado, etapaDePrestamo.Legal)
            End If
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PrestadoPendienteAtrasado90PromedioCp180ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestadoPendienteAtrasado90PromedioCp180ToolStripMenuItem.Click
        Try
            PTent.oLoans.changeParametro(Parametros.CalculoEnLineaDeImportes, 6)
            curEstiloDeImporteEnLinea = OpcionesEnLineaDeImportes.PrestadoPendienteAtrasado90PromedioCp180
            readPrestamos()
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub chkExcluirDiasFestivos_CheckedChanged(sender As Object, e As EventArgs) Handles chkExcluirDiasFestivos.CheckedChanged
        Try
            If progLoaded Then
                If prestamoComenzado Then
                    ' The box value reaches curContract only while a loan is being built. A toggle
                    ' made before that is not applied to any contract.
                    curContract.excluirDiasFestivos = chkExcluirDiasFestivos.Checked
                End If
            End If
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub MnuEnviarReciboPorWhatsApp_Click(sender As Object, e As EventArgs) Handles MnuEnviarReciboPorWhatsApp.Click
        Dim numeroTelefono As String = Nothing
        Try

            ' In ListCuotas, subitem 9 holds the receipt reference, with "Ninguno" meaning none,
            ' and subitem 2 holds the loan ID. Reordering the list's columns would break these
            ' indexes.
            If ListCuotas.FocusedItem.SubItems.Item(9).Text = "Ninguno" Then
                Debug.debugg.handleMessage("La cuota no tiene recibo asignado.")
                Exit Sub
            End If
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListCuotas.FocusedItem.SubItems.Item(2).Text)
            ' A digital copy of the receipt is saved under the client's name before sending. The
            ' file path sent below is read from PTent.oLoans.filePath only after this call, so the
            ' order of these steps matters.
            PTent.oLoans.guardarDigitalCopia(ListCuotas.FocusedItem.SubItems.Item(9).Text, PTent.oLoans.spClientesTA.spClienteRetrieveNombre(curPrestamoRow.ClienteID), coreTypes.DigitalFilesTypes.ReciboDeCobro)
            ' The phone number is looked up by the loan's ClienteID and passed unchanged to the
            ' send call.
            numeroTelefono = PTent.oLoans.retrieveWhatsAPPphoneNumber(curPrestamoRow.ClienteID)
            PTent.oLoans.enviarImageEnWhatsApp(numeroTelefono, PTent.oLoans.filePath, False)

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    Private Sub DirecciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DirecciónToolStripMenuItem.Click
        Dim oAddAddress As frmAddAddress = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)
            ' The contact handlers share a pattern: find the focused loan, then open an add dialog
            ' for its person with a row from the matching table's New…Row. A typed table's New…Row
            ' creates a row that is not yet added to that table.
            oAddAddress = New frmAddAddress(PTent.oConfig, curPrestamoRow.ClienteID, Entidades.Cliente, PTent.oLoans.spDireccionesTable.NewspDireccionesRow, False, PTent.oLoans.oLoans, False)
            oAddAddress.Owner = PTent
            oAddAddress.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub TeléfonoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TeléfonoToolStripMenuItem.Click
        Dim newaddContact As frmAddContacto = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' Same pattern for phone entries, keyed on the client's ID.
            newaddContact = New frmAddContacto(PTent.oConfig, curPrestamoRow.ClienteID, Entidades.Cliente, PTent.oLoans.spTelefoniaTable.NewspTelefoniaRow, False, PTent.oLoans.oLoans)
            newaddContact.Owner = PTent
            newaddContact.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub EmailCuentaSocialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailCuentaSocialToolStripMenuItem.Click
        Dim oAddMail As frmAddEmail = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' Same pattern for email and social accounts, keyed on the client's ID.
            oAddMail = New frmAddEmail(PTent.oConfig, curPrestamoRow.ClienteID, Entidades.Cliente, PTent.oLoans.spEmailTable.NewspEmailRow, False, PTent.oLoans.oLoans)
            oAddMail.Owner = PTent
            oAddMail.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub FormaDeIngresoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormaDeIngresoToolStripMenuItem.Click
        Dim oAddJob As frmAddJob = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' frmAddJob takes no Entidades argument. Instead it gets the default resource type ID
            ' read from the parameters table.
            oAddJob = New frmAddJob(PTent.oConfig, curPrestamoRow.ClienteID, PTent.oLoans.spEmpleoTable.NewspEmpleoRow, False, PTent.oLoans.spParametrosTA.spParametroID(Parametros.TipoDeRecursoPorDefecto), PTent.oLoans.oLoans)
            oAddJob.Owner = PTent
            oAddJob.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub ReferenciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReferenciaToolStripMenuItem.Click
        Dim oAddReference As frmReferencias = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            ' Same pattern for references, keyed on the client's ID.
            oAddReference = New frmReferencias(PTent.oConfig, curPrestamoRow.ClienteID, Entidades.Cliente, PTent.oLoans.spReferenciaTable.NewspReferenciasRow, False, PTent.oLoans.oLoans)
            oAddReference.Owner = PTent
            oAddReference.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub ToolStripMenuItem51_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem51.Click
        Dim oAddAddress As frmAddAddress = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)
            ' Handlers 51 to 55 repeat the client dialogs for the guarantor and return silently
            ' when the loan has no GaranteID.
            If curPrestamoRow.IsGaranteIDNull Then
                Exit Sub
            End If
            ' The guarantor's ID is passed with Entidades.Cliente, so the new address is filed
            ' under the client entity type.
            oAddAddress = New frmAddAddress(PTent.oConfig, curPrestamoRow.GaranteID, Entidades.Cliente, PTent.oLoans.spDireccionesTable.NewspDireccionesRow, False, PTent.oLoans.oLoans, False)
            oAddAddress.Owner = PTent
            oAddAddress.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub ToolStripMenuItem52_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem52.Click
        Dim newaddContact As frmAddContacto = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamoRow.IsGaranteIDNull Then
                Exit Sub
            End If
            ' Guarantor phone entry, built the same way as the client one above.
            newaddContact = New frmAddContacto(PTent.oConfig, curPrestamoRow.GaranteID, Entidades.Cliente, PTent.oLoans.spTelefoniaTable.NewspTelefoniaRow, False, PTent.oLoans.oLoans)
            newaddContact.Owner = PTent
            newaddContact.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItem53_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem53.Click
        Dim oAddMail As frmAddEmail = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamoRow.IsGaranteIDNull Then
                Exit Sub
            End If
            ' Guarantor email entry, built the same way as the client one above.
            oAddMail = New frmAddEmail(PTent.oConfig, curPrestamoRow.GaranteID, Entidades.Cliente, PTent.oLoans.spEmailTable.NewspEmailRow, False, PTent.oLoans.oLoans)
            oAddMail.Owner = PTent
            oAddMail.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItem54_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem54.Click
        Dim oAddJob As frmAddJob = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamoRow.IsGaranteIDNull Then
                Exit Sub
            End If
            ' Guarantor job entry, which uses the same default resource type parameter as the
            ' client version.
            oAddJob = New frmAddJob(PTent.oConfig, curPrestamoRow.GaranteID, PTent.oLoans.spEmpleoTable.NewspEmpleoRow, False, PTent.oLoans.spParametrosTA.spParametroID(Parametros.TipoDeRecursoPorDefecto), PTent.oLoans.oLoans)
            oAddJob.Owner = PTent
            oAddJob.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub ToolStripMenuItem55_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem55.Click
        Dim oAddReference As frmReferencias = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamoRow.IsGaranteIDNull Then
                Exit Sub
            End If
            ' Guarantor reference entry, built the same way as the client one above.
            oAddReference = New frmReferencias(PTent.oConfig, curPrestamoRow.GaranteID, Entidades.Cliente, PTent.oLoans.spReferenciaTable.NewspReferenciasRow, False, PTent.oLoans.oLoans)
            oAddReference.Owner = PTent
            oAddReference.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItem45_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem45.Click
        Dim oAddAddress As frmAddAddress = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)
            ' Handlers 45 and 46 use PrestamoGID as the person ID and return silently when it is
            ' null.
            If curPrestamoRow.IsPrestamoGIDNull Then
                Exit Sub
            End If
            ' PrestamoGID is converted with CLng to match the Long ID the dialog receives
            ' elsewhere. It is also filed under Entidades.Cliente.
            oAddAddress = New frmAddAddress(PTent.oConfig, CLng(curPrestamoRow.PrestamoGID), Entidades.Cliente, PTent.oLoans.spDireccionesTable.NewspDireccionesRow, False, PTent.oLoans.oLoans, False)
            oAddAddress.Owner = PTent
            oAddAddress.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    Private Sub ToolStripMenuItem46_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem46.Click
        Dim newaddContact As frmAddContacto = Nothing
        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If curPrestamoRow.IsPrestamoGIDNull Then
                Exit Sub
            End If
            ' Same conversion and null check as the address handler above, here for phone entries.
            newaddContact = New frmAddContacto(PTent.oConfig, CLng(curPrestamoRow.PrestamoGID), Entidades.Cliente, PTent.oLoans.spTelefoniaTable.NewspTelefoniaRow, False, PTent.oLoans.oLoans)
            newaddContact.Owner = PTent
            newaddContact.ShowDialog()

        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
End Class
