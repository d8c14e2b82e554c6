' Manages the loan list of the loan form: collecting payments, printing contracts and notarial
' acts, reassigning notaries, and placing floating buttons and tooltips over the chosen loan. Most
' handlers take the selected or focused list item's text as a loan ID, look it up in
' curPrestamosTable, and pass the row to PTent.oLoans or to a modal dialog. cobrar checks
' permissions with estaAutorizado and checks the loan's Etapa before any payment dialog opens.
' Flags such as progLoaded, fillingLoanList, reasignarMenuClicked and prestamoParaCobrosCargado
' are shared with the rest of the class and control when handlers act. Errors are logged through
' debugg.debugLog; cobrar and both imprimirContrato overloads also rethrow, so their callers wrap
' them in their own Try blocks.
Imports coreTypes
Imports CoreDB
Imports CoreDB.prestamosDS
Imports loanBase
Imports ProBase
Imports Documentos
Imports Debug

Imports CoreBase
Imports coreTech

Partial Public Class LoanControl
    Inherits coreCredits

    ''' <summary>
    ''' Shows the focused guarantee item's ToolTipText in PTent's shared tooltip, but only when
    ''' exactly one item is selected. The tip is hidden before its title is changed so an earlier
    ''' tip does not stay on screen.
    ''' </summary>
    Private Sub garantiaListGarante_ItemMouseHover(sender As Object, e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles garantiaListGarante.ItemMouseHover
        Try

            garantiaListGarante.Focus()
            If garantiaListGarante.SelectedItems.Count = 1 Then
                PTent.descriptionTip.Hide(PTent)
                PTent.descriptionTip.ToolTipTitle = "Detalles de Garantia proporcionadas por Garante"
                PTent.descriptionTip.Show(garantiaListGarante.FocusedItem.ToolTipText() _
                    , PTent, 15)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Write-only switch that enables or disables the five loan-editing containers together. Any
    ''' exception raised while setting Enabled is swallowed, so assigning this property never
    ''' throws.
    ''' </summary>
    Friend WriteOnly Property gestionarPrestamos() As Boolean
        Set(ByVal value As Boolean)
            Try

                prestamoBox.Enabled = value
                TerminosBox.Enabled = value
                TerminosMoratoriosBox.Enabled = value
                GarantiaClienteBox.Enabled = value
                PrestamoToolStrip.Enabled = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Opens the payment dialog for one loan only after three checks: the general Cobrar_Prestamos
    ''' permission, a second permission when the loan is in Legal stage, and a stage test that
    ''' rejects inactive, pending-legalization, forgiven and settled loans. The loan row is held in
    ''' PTent.oLoans.spPrestamosRow.
    ''' </summary>
    Friend Sub cobrar()

        Dim curFrmCobros As frmCobros = Nothing
        ' Set to True only once the dialog has been constructed, so the Finally block calls
        ' destroy only on a form that exists.
        Dim frmIsLoaded As Boolean = False

        Try


            If Not PTent.oLoans.estaAutorizado(Funciones.Cobrar_Prestamos, PTent.oConfig.curEmpleadoCargo) Then
                debugg.handleMessage("No está autorizado para ejercer esta función.  Para ejercerla debe contactar a sus superior y pedir que se la autorice.")
                Exit Sub
            End If

            ' When no caller has preloaded the row, it is taken from SelectedItems(0). With
            ' nothing selected that index throws, and the error is logged and rethrown.
            If Not prestamoParaCobrosCargado Then
                PTent.oLoans.spPrestamosRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.SelectedItems(0).Text)

            End If

            ' Cleared right after it is read, so a preloaded row serves one call only; the next
            ' call reloads the row from the list selection.
            prestamoParaCobrosCargado = False
            ' A Legal-stage loan needs the Legal permission on top of Cobrar_Prestamos. Once
            ' authorized, it passes the stage test below, because Legal is not one of the blocked
            ' stages.
            If PTent.oLoans.spPrestamosRow.Etapa = etapaDePrestamo.Legal Then
                If Not PTent.oLoans.estaAutorizado(Funciones.Cobrar_Préstamos_En_Estado_Legal, PTent.oConfig.curEmpleadoCargo) Then
                    debugg.handleMessage("No está autorizado para cobrar préstamos en legal.  Para ejercerla debe contactar a sus superior y pedir que se la autorice.")
                    Exit Sub
                End If
            End If

            ' Any of these five stages stops collection entirely, whatever permissions the user
            ' holds.
            If PTent.oLoans.spPrestamosRow.Etapa = etapaDePrestamo._Inactivo Or PTent.oLoans.spPrestamosRow.Etapa = etapaDePrestamo.DemandaPorlegalizar Or PTent.oLoans.spPrestamosRow.Etapa = etapaDePrestamo.Perdonado Or PTent.oLoans.spPrestamosRow.Etapa = etapaDePrestamo.Deuda_Saldada Or PTent.oLoans.spPrestamosRow.Etapa = etapaDePrestamo.Por_Legalizar Then
                debugg.handleMessage("No se pueden hacer cobros en Préstamos que no estén activos.  Para reactivar este Préstamo debe ir al menu Modificar Estado y reactivarlo.")
                Exit Sub
            End If

            If Config.curConf.developingMachine Then
                curFrmCobros = New CoreBase.frmCobros(PTent, PTent.oLoans.spPrestamosRow, False)
            Else
                curFrmCobros = New CoreBase.frmCobros(PTent, PTent.oLoans.spPrestamosRow, False)
            End If


            frmIsLoaded = True

            ' Permissions are copied into the dialog before it is shown: the receipt-type link and
            ' discount entry are enabled only for roles authorized for them.
            curFrmCobros.Owner = PTent
            curFrmCobros.lnkReciboTipo.Enabled = PTent.oLoans.estaAutorizado(Funciones.Cambiar_Tipo_de_Recibo, PTent.oConfig.curEmpleadoCargo)
            curFrmCobros.enableDescuentos = PTent.oLoans.estaAutorizado(Funciones.Asignar_Descuentos_a_Cuotas, PTent.oConfig.curEmpleadoCargo)
            ' The Confirmar_Cobros_Por_Mensaje parameter text is parsed straight into
            ' confirmarCobros. Text that is not "True" or "False" (any case) makes TryParse store
            ' False, which leaves confirmation off.
            Boolean.TryParse(PTent.oLoans.spParametrosTA.spParametroID(parametroID.Confirmar_Cobros_Por_Mensaje), curFrmCobros.confirmarCobros)
            curFrmCobros.ShowDialog()

        Catch ex As Exception
            ' The error is logged and then rethrown, so callers such as cmdCobros_Click log it
            ' again in their own handlers.
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            Throw ex
        Finally

            ' destroy has its own Try so a failure during cleanup cannot replace the exception
            ' already propagating or escape the Finally block.
            Try

                If frmIsLoaded Then
                    curFrmCobros.destroy()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Sub

    ''' <summary>
    ''' On a developing machine, the loan ID is read from the focused cuota row's third column and
    ''' the row goes to pruebaPrestamoRow, so no payment is taken. Otherwise the normal cobrar flow
    ''' runs.
    ''' </summary>
    Private Sub CobrarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CobrarToolStripMenuItem.Click
        Try
            If Config.curConf.developingMachine Then
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListCuotas.FocusedItem.SubItems(2).Text)
                PTent.oLoans.pruebaPrestamoRow(curPrestamoRow, PTent)
            Else
                cobrar()
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub VerCopiaDeReciboToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerCopiaDeReciboToolStripMenuItem.Click
        Try
            ' Column 9 of the cuota list holds the receipt identifier; the literal "Ninguno" marks
            ' a cuota with no receipt.
            If ListCuotas.FocusedItem.SubItems(9).Text = "Ninguno" Then
                debugg.handleMessage("La cuota no tiene recibo asignado.")
            Else
                ' The loan row is needed only for its ClienteID. The client name looked up from
                ' that ID is passed with the receipt ID to descargarDigitalCopia.
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListCuotas.FocusedItem.SubItems(2).Text)

                Dim curRecibo As New recibo(oConfig)
                PTent.oLoans.descargarDigitalCopia(ListCuotas.FocusedItem.SubItems(9).Text, PTent.oLoans.spClientesTA.spClienteRetrieveNombre(curPrestamoRow.ClienteID), DigitalFilesTypes.Recibos)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the document-model editor in Aprobacion mode for curActoString. While encapsulation is
    ''' on, the editor is refused; if the user agrees, both encapsulation flags are cleared and
    ''' PTent closes, because the message requires a restart.
    ''' </summary>
    Private Sub lnkActo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkActo.LinkClicked
        Dim unDocumentoForm As frmDocuments = Nothing
        Try
            If Config.curConf.developingMachine Then debugg.handleMessage("curActoString " & curActoString, "autoEditFormat", True, False)
            If Config.curConf.encapsular Or Config.curConf.estaEncapsulado Then
                If MsgBox("Antes de usar la opción para  modificar modelos de documentos debe deshabilitar la función Encapsular y reiniciar PresTent.  ¿Desea continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Config.curConf.encapsular = False
                    Config.curConf.estaEncapsulado = False
                    PTent.Close()
                End If
            Else
                unDocumentoForm = New frmDocuments(PTent.oLoans.coreDataCopy, PTent, DocumentMode.Aprobacion, curActoString)
                unDocumentoForm.Owner = PTent
                unDocumentoForm.StartPosition = FormStartPosition.CenterParent
                unDocumentoForm.ShowDialog()
                ' The main window is set back to Normal after the modal editor closes.
                PTent.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            Try
                If unDocumentoForm IsNot Nothing Then
                    unDocumentoForm.destroy()
                End If
            Catch ex As Exception

            End Try
        End Try


    End Sub

    ''' <summary>
    ''' Marks the next SelectedIndexChanged as coming from the user. This keeps index changes made
    ''' while the combo is being filled from reassigning notaries.
    ''' </summary>
    Private Sub AsignarNotarioToolStrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsignarNotarioToolStrip.Click
        Try
            reasignarMenuClicked = True
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gives every selected loan the notary chosen in the combo and saves it through
    ''' actualizarPrestamo. It acts only when progLoaded and reasignarMenuClicked are set and the
    ''' list is not being filled. The changed rows are gathered in dtPrestamosTable so
    ''' updatePrestamoList refreshes just those loans.
    ''' </summary>
    Private Sub AsignarNotarioToolStrip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsignarNotarioToolStrip.SelectedIndexChanged

        Dim dtPrestamosTable As New spPrestamosDataTable
        Dim loanItem As ListViewItem = Nothing
        Dim finalMessage As String = Nothing
        Dim updatedPrestamoRow As spPrestamosRow = Nothing

        Dim prestamosUpdated As Integer = 0


        Try
            If progLoaded And reasignarMenuClicked Then
                If Not fillingLoanList Then
                    For Each loanItem In ListPrestamos.SelectedItems
                        ' The edit is made on a copy built from the stored row's ItemArray, not on
                        ' the row held in curPrestamosTable. AcceptChanges marks each copied row
                        ' unchanged once it is added.
                        updatedPrestamoRow = dtPrestamosTable.NewspPrestamosRow
                        updatedPrestamoRow.ItemArray = curPrestamosTable.FindByPrestamoID(loanItem.Text).ItemArray
                        ' SelectedItem is typed Object, so EmpleadoID is resolved late-bound at
                        ' run time; every item in the combo must expose an EmpleadoID member.
                        updatedPrestamoRow.NotarioID = AsignarNotarioToolStrip.ComboBox.SelectedItem.EmpleadoID
                        PTent.oLoans.actualizarPrestamo(updatedPrestamoRow)
                        dtPrestamosTable.AddspPrestamosRow(updatedPrestamoRow)
                        dtPrestamosTable.AcceptChanges()
                        ' The counter feeds the summary message: three selected loans give "3
                        ' Préstamos han sido transferidos satisfactoriamente a cargo de …".
                        prestamosUpdated = prestamosUpdated + 1
                    Next

                    updatePrestamoList(dtPrestamosTable)

                    ' tell the user the results
                    finalMessage = prestamosUpdated & " Préstamos han sido transferidos satisfactoriamente a cargo de " & AsignarNotarioToolStrip.ComboBox.SelectedItem.ToString & " como representación de Notario Público."
                    debugg.handleMessage(finalMessage)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            ' Runs on every exit path, so a later programmatic index change does nothing until the
            ' menu is clicked again.
            reasignarMenuClicked = False
        End Try

    End Sub
    ''' <summary>
    ''' Overload for a caller that already has the loan row. It builds the contract with no
    ''' witnesses (Nothing, Nothing) and goes straight to selectDoc, with no notary check or witness
    ''' prompts. Unlike the list-based overload, it does not write the act type into the row.
    ''' </summary>
    Public Sub imprimirContrato(ByVal tipoDeContrato As TipoDeActo, ByVal curTipoDeDocumento As tipoDeDocumento, ByVal curPrestamoRow As spPrestamosRow)

        Try

            If Config.curConf.developingMachine Then
                debugg.handleMessage("Entered imprimirContrato ...0", "imprimirContrato", Config.curConf.developingMachine, Config.curConf.developingMachine)
            End If

            ' Brings the main window forward before the document is generated.
            PTent.Activate()

            debugg.handleMessage("tipoDeContrato" & tipoDeContrato.ToString & "curTipoDeDocumento" & curTipoDeDocumento.ToString, "imprimirContrato", Config.curConf.developingMachine, Config.curConf.developingMachine)

            Dim unaCarta As unContrato = Nothing
            unaCarta = New unContrato(PTent.oLoans.coreDataCopy, curPrestamoRow, Nothing, Nothing)

            PTent.oLoans.selectDoc(curTipoDeDocumento, unaCarta, 0, tipoDeContrato)


            debugg.handleMessage("Ended imprimirContrato ...1", "imprimirContrato", Config.curConf.developingMachine, Config.curConf.developingMachine)

        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Prints a contract for the focused loan in the list. For PagareNotarial, Prestamo,
    ''' ContratoHipotecario, ContratoNotarial and ContratoPrendario, it warns when no notary is
    ''' assigned and asks for one or two witnesses. Other act types go straight to document
    ''' generation with no witnesses.
    ''' </summary>
    Public Sub imprimirContrato(ByVal tipoDeContrato As TipoDeActo, ByVal curTipoDeDocumento As tipoDeDocumento)

        Try

            ' The witness picker is created up front but shown only for the five notarial act
            ' types.
            Dim testigosForm As New frmItemList(PTent.oLoans.coreDataCopy, oConfig, loadingOption.testigosParaPrestamos)
            Dim prestamoRow As spPrestamosRow = Nothing
            Dim testigo1 As RecursosHDS.spEmpleadosRow = Nothing
            Dim testigo2 As RecursosHDS.spEmpleadosRow = Nothing
            prestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)

            If Config.curConf.developingMachine Then
                debugg.handleMessage("Entered imprimirContrato ...0", "imprimirContrato", Config.curConf.developingMachine, Config.curConf.developingMachine)
            End If

            If tipoDeContrato = TipoDeActo.PagareNotarial Or tipoDeContrato = TipoDeActo.Prestamo Or tipoDeContrato = TipoDeActo.ContratoHipotecario Or tipoDeContrato = TipoDeActo.ContratoNotarial Or tipoDeContrato = TipoDeActo.ContratoPrendario Then

                ' A missing notary is only a warning; answering Yes continues without one.
                If prestamoRow.IsNotarioIDNull Then
                    If MsgBox("Antes de crear este tipo de documento debe asignar un notario al Préstamo o debe modificar el modelo para agregarle los datos del notario y los testigos a travéz de la herramienta Docuemntos en el menú Empresa --> Documentos.  Recuerde darle al enlace Aplicar Cambios luego de editar y guardar los cambios al modelo de documento.  ¿Desea Continuar?", MsgBoxStyle.YesNo, "Préstamo") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                testigosForm.Owner = PTent
                testigosForm.ShowDialog()

                ' Cancelling the first witness pick abandons the whole print.
                If testigosForm.operacionCancelada Then
                    debugg.handleMessage("La operación ha sido cancelada.")
                    Exit Sub
                End If

                testigo1 = testigosForm.curEmpleadoRow
                PTent.Activate()

                If MsgBox("¿Desea elegir un segundo testigo?", MsgBoxStyle.YesNo, "Seleccionar Testigo") = MsgBoxResult.Yes Then
                    ' A new picker instance is created for the second witness instead of showing
                    ' the first form again.
                    testigosForm = New frmItemList(PTent.oLoans.coreDataCopy, oConfig, loadingOption.testigosParaPrestamos)
                    testigosForm.Owner = PTent
                    testigosForm.ShowDialog()
                    If testigosForm.operacionCancelada Then
                        debugg.handleMessage("La operación ha sido cancelada.")
                        Exit Sub
                    End If

                    testigo2 = testigosForm.curEmpleadoRow
                    PTent.Activate()

                    ' Picking the same employee twice is allowed after confirmation. Declining
                    ' cancels the print and reports it in the status bar.
                    If testigo1.EmpleadoID = testigo2.EmpleadoID Then
                        If MsgBox("Se ha seleccionado al mismo testigo 2 veces.  ¿Desea continuar?", MsgBoxStyle.YesNo, "Selecionar Testigo") = MsgBoxResult.No Then
                            PTent.statusText.Text = "La impresión ha sido cancelada."
                            Exit Sub
                        End If
                    End If
                End If
            End If

            PTent.Activate()

            Dim unaCarta As unContrato = Nothing
            ' The act type is written into the row returned by FindByPrestamoID, which is the row
            ' stored in curPrestamosTable, so that row keeps the new TipoDeActo afterwards.
            prestamoRow.TipoDeActo = tipoDeContrato
            ' testigo2 stays Nothing when only one witness is chosen, and both witnesses stay
            ' Nothing for act types outside the five notarial ones.
            unaCarta = New unContrato(PTent.oLoans.coreDataCopy, prestamoRow, testigo1, testigo2)
            PTent.oLoans.selectDoc(curTipoDeDocumento, unaCarta, 0, tipoDeContrato)


            debugg.handleMessage("Ended imprimirContrato ...1", "imprimirContrato", Config.curConf.developingMachine, Config.curConf.developingMachine)

        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Each contract menu item calls the list-based imprimirContrato with document type
    ''' ContratoNotarial and differs only in the act type. Exceptions rethrown by imprimirContrato
    ''' are logged here.
    ''' </summary>
    Private Sub PagaréNotarialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PagaréNotarialToolStripMenuItem.Click

        Try
            imprimirContrato(TipoDeActo.PagareNotarial, tipoDeDocumento.ContratoNotarial)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ActoNotarial is not one of the five act types that trigger the notary and witness prompts,
    ''' so this act prints without witnesses.
    ''' </summary>
    Private Sub ActoNotarialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActoNotarialToolStripMenuItem.Click
        Try
            imprimirContrato(TipoDeActo.ActoNotarial, tipoDeDocumento.ContratoNotarial)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    Private Sub ActoHipotecarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActoHipotecarioToolStripMenuItem.Click
        Try
            imprimirContrato(TipoDeActo.ContratoHipotecario, tipoDeDocumento.ContratoNotarial)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub
    Private Sub ContratoPrendarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContratoPrendarioToolStripMenuItem.Click
        Try
            imprimirContrato(TipoDeActo.ContratoPrendario, tipoDeDocumento.ContratoNotarial)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ContratoDePréstamoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContratoDePréstamoToolStripMenuItem.Click
        Try
            imprimirContrato(TipoDeActo.Prestamo, tipoDeDocumento.ContratoNotarial)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ContratoDeCompraVentaConCargaDeMedios is also outside the prompting act types, so it prints
    ''' with no notary check and no witnesses.
    ''' </summary>
    Private Sub ContratoSimpleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContratoSimpleToolStripMenuItem.Click
        Try
            imprimirContrato(TipoDeActo.ContratoDeCompraVentaConCargaDeMedios, tipoDeDocumento.ContratoNotarial)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub TabCrearPrestamo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabCrearPrestamo.Leave
        Try

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the moratorium grace term into the contract being built, but only while a loan is
    ''' being created. Empty text equals Nothing in Visual Basic string comparison, so it is
    ''' skipped. Byte.Parse accepts 0 to 255; other text throws and is logged, leaving the previous
    ''' value in place.
    ''' </summary>
    Private Sub txtGraciaMoratoria_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGraciaMoratoria.TextChanged
        Try
            If prestamoComenzado Then
                If Not txtGraciaMoratoria.Text = Nothing Then
                    PTent.aContract.PrestamoRow.perdonMoratorioTermino = Byte.Parse(txtGraciaMoratoria.Text)
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Pressing Enter or Tab in the term box recalculates the payment schedule, once the program
    ''' has finished loading.
    ''' </summary>
    Private Sub txtTermino_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTermino.KeyDown
        Dim intNumeroDeCuotas As Integer = 0
        Dim newCuota As Decimal = 0D
        Try

            If progLoaded Then
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                    recalcularLosPagos(True)
                End If
            End If

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the follow-up notes for the first selected loan, filed under the Prestamo follow-up
    ''' type.
    ''' </summary>
    Private Sub cmdAnotaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnotaciones.Click

        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.SelectedItems(0).Text)
            PTent.anotaciones(curPrestamoRow, tipoDeSeguimientos.Prestamo, True)

        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Places the notes button 3 px right of and 18 px below the focused item's top-left corner,
    ''' and the payments button 3 px past the item's right edge at the same height. For example,
    ''' item bounds at (0, 40) with width 200 put the notes button at (3, 58) and the payments
    ''' button at (203, 58). With zero or several items selected, the tip and both buttons are
    ''' hidden instead.
    ''' </summary>
    Private Sub FloadingButtons()

        Dim curPunto As New System.Drawing.Point
        Try

            If progLoaded Then

                If ListPrestamos.SelectedItems.Count = 1 Then

                    curPunto.X = ListPrestamos.FocusedItem.Bounds.Location.X + 3
                    curPunto.Y = ListPrestamos.FocusedItem.Bounds.Location.Y + 18

                    cmdAnotaciones.Location = curPunto
                    cmdAnotaciones.Visible = True

                    ' Only X is changed here; Y keeps the value set above, so both buttons sit on
                    ' the same row.
                    curPunto.X = ListPrestamos.FocusedItem.Bounds.Right + 3
                    cmdCobros.Location = curPunto
                    cmdCobros.Visible = True

                    PTent.retrievePrestamoDescription(ListPrestamos.FocusedItem.Text, curPrestamosTable)
                Else
                    PTent.descriptionTip.Hide(PTent)
                    cmdAnotaciones.Visible = False
                    cmdCobros.Visible = False

                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets creatingInforme before creating the demand. The flag is cleared here only when an
    ''' exception occurs; on success it stays True.
    ''' </summary>
    Private Sub DemandaDePagoSimpleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemandaDePagoSimpleToolStripMenuItem.Click

        Try
            PTent.creatingInforme = True
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            PTent.oLoans.crearDemanda(tipoDeDocumento.DemandaPagoSimple)
        Catch ex As Exception
            PTent.creatingInforme = False
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub

    Private Sub cmdCobros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobros.Click

        Try
            cobrar()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any mouse button records the focused loan ID in PTent.cuotaPrestamoID. A right click hides
    ''' the floating buttons. A left click sets clickedToDistribuirCuotas, fills the cuotas for that
    ''' loan, and then repositions the buttons.
    ''' </summary>
    Private Sub ListPrestamos_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListPrestamos.MouseClick

        Try
            PTent.cuotaPrestamoID = ListPrestamos.FocusedItem.Text

            If e.Button = Windows.Forms.MouseButtons.Right Then
                cmdAnotaciones.Visible = False
                cmdCobros.Visible = False
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                clickedToDistribuirCuotas = True
                distributeCuotas(curPrestamosTable.FindByPrestamoID(PTent.cuotaPrestamoID))
                FloadingButtons()
            End If


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the description tip and both floating buttons when focus leaves the loan box, so they
    ''' do not stay over an item that is no longer active.
    ''' </summary>
    Private Sub prestamosBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles prestamosBox.Leave
        Try
            PTent.descriptionTip.Hide(PTent)
            cmdAnotaciones.Visible = False
            cmdCobros.Visible = False
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same hiding on mouse exit, because focus may stay in the box while the pointer
    ''' moves away.
    ''' </summary>
    Private Sub prestamosBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles prestamosBox.MouseLeave
        Try
            PTent.descriptionTip.Hide(PTent)
            cmdAnotaciones.Visible = False
            cmdCobros.Visible = False
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Hovering over the tab outside the list also clears the tip and the floating buttons.
    ''' </summary>
    Private Sub TabPrestamos_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPrestamos.MouseHover
        Try
            PTent.descriptionTip.Hide(PTent)
            cmdAnotaciones.Visible = False
            cmdCobros.Visible = False

        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The dación dialog's oDacionEnPago is copied to PTent after the dialog closes, however it was
    ''' closed. selectDoc is then called with no contract object and 250 as the act argument.
    ''' </summary>
    Private Sub DaciónEnPagoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DaciónEnPagoToolStripMenuItem.Click

        Try
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            Dim unForm As New ProBase.frmDacion(PTent, curPrestamoRow)
            unForm.Owner = PTent
            unForm.ShowDialog()
            PTent.oDacionEnPago = unForm.oDacionEnPago
            PTent.oLoans.selectDoc(tipoDeDocumento.docDacionEnPago, Nothing, 0, 250)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads all loans belonging to the focused loan's client, searching by client.
    ''' </summary>
    Private Sub TodosLosPréstamosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodosLosPréstamosToolStripMenuItem.Click
        Try
            downloadPrestamos(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text).ClienteID, apartaciones.Cliente, 0, True)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the guarantor's ID as the client ID for the same search. A loan with no guarantor does
    ''' nothing.
    ''' </summary>
    Private Sub TodosLosPréstamosToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodosLosPréstamosToolStripMenuItem1.Click
        Dim garantePrestamoRow As spPrestamosRow = Nothing
        Try

            garantePrestamoRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            If Not garantePrestamoRow.IsGaranteIDNull Then
                downloadPrestamos(garantePrestamoRow.GaranteID, apartaciones.Cliente, 0, True)
            End If

        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the main window to client management for the focused loan's client.
    ''' </summary>
    Private Sub MásInformaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MásInformaciónToolStripMenuItem.Click

        Try
            PTent.switchToManejarCliente(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text).ClienteID)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

End Class
