' Context-menu handlers that view or add digital copies for a loan's second co-debtor, plus two
' loan-setup helpers: matching a representative to the contract and moving installments off
' holidays. Each co-debtor handler takes the focused row of ListPrestamos and finds it in
' curPrestamosTable. It treats PrestamoGID as an integer client ID, confirms that client exists
' through PTent.oLoans.spClienteIDCount, and only then calls descargarDigitalCopia or
' cargarDigitalCopia on PTent.oLoans. Exceptions are logged through Debug.debugLog rather than
' raised.
Imports CoreDB
Imports CoreDB.prestamosDS
Imports coreTypes

Partial Public Class LoanControl
    Inherits CoreBase.coreCredits

#Region "Globals"
#End Region


#Region "Garantías Control"
    ''' <summary>
    ''' Opens the guarantee photos (GarantíaFotos) of the second co-debtor. Four checks run in
    ''' order: a focused loan, a single selection, a non-null PrestamoGID that parses to an integer,
    ''' and an existing client with that ID. Any failure shows a message and nothing is opened.
    ''' </summary>
    Private Sub VerImágenesDeGarantíasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerImágenesDeGarantíasToolStripMenuItem.Click
        Dim a_row As prestamosDS.spPrestamosRow = Nothing
        Dim segundoCodeudorID As Integer = 0
        Try

            ' FocusedItem can be set while nothing is selected, so the handler can proceed with
            ' the focused loan even when SelectedItems is empty.
            If Not ListPrestamos.FocusedItem Is Nothing Then
                ' With two or more loans selected the handler stops before touching any data.
                If ListPrestamos.SelectedItems.Count > 1 Then
                    Debug.handleMessage("No se puede seleccionar más de un Préstamo para agregar copia de documento.")
                    Exit Sub
                End If
                ' The loan is looked up by the item text. If no row matches, a_row is Nothing and
                ' the next line throws; the Catch block logs that exception.
                a_row = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                If Not a_row.IsPrestamoGIDNull Then
                    ' For example, a PrestamoGID of "57" yields client 57 and the check continues.
                    ' "abc" fails TryParse and falls to the no-second-co-debtor message.
                    If Integer.TryParse(a_row.PrestamoGID, segundoCodeudorID) Then
                        ' A count of zero means the parsed ID matches no client, so it gets the
                        ' same message as a missing or non-numeric ID.
                        If PTent.oLoans.spClienteIDCount(segundoCodeudorID) > 0 Then
                            ' The second argument is the client's name with "\Garantías" appended,
                            ' so client 57 gets that name followed by \Garantías.
                            PTent.oLoans.descargarDigitalCopia(segundoCodeudorID, PTent.oLoans.spClientesTA.spClienteRetrieveNombre(segundoCodeudorID) & "\Garantías", Entidades.Clientes, DigitalFilesTypes.GarantíaFotos)
                        Else
                            Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                        End If
                    Else
                        Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If
            Else
                Debug.handleMessage("Debe seleccionar un Préstamo.")
            End If

        Catch ex As Exception
            ' The configured displayMessages flag is passed along with the exception, so no error
            ' escapes the click event.
            Debug.debugLog(ex, Config.curConf.displayMessages)

        End Try

    End Sub
    ''' <summary>
    ''' Follows the same checks as the photos handler but requests
    ''' DigitalFilesTypes.GarantíaDocumento from the same name-plus-"\Garantías" location.
    ''' </summary>
    Private Sub VerDocumentosDeGarantíasToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles VerDocumentosDeGarantíasToolStripMenuItem2.Click
        Dim a_row As prestamosDS.spPrestamosRow = Nothing
        Dim segundoCodeudorID As Integer = 0
        Try

            If Not ListPrestamos.FocusedItem Is Nothing Then
                If ListPrestamos.SelectedItems.Count > 1 Then
                    Debug.handleMessage("No se puede seleccionar más de un Préstamo para agregar copia de documento.")
                    Exit Sub
                End If
                a_row = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                If Not a_row.IsPrestamoGIDNull Then
                    If Integer.TryParse(a_row.PrestamoGID, segundoCodeudorID) Then
                        If PTent.oLoans.spClienteIDCount(segundoCodeudorID) > 0 Then
                            PTent.oLoans.descargarDigitalCopia(segundoCodeudorID, PTent.oLoans.spClientesTA.spClienteRetrieveNombre(segundoCodeudorID) & "\Garantías", Entidades.Clientes, DigitalFilesTypes.GarantíaDocumento)
                        Else
                            Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                        End If
                    Else
                        Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If
            Else
                Debug.handleMessage("Debe seleccionar un Préstamo.")
            End If

        Catch ex As Exception
            Debug.debugLog(ex, Config.curConf.displayMessages)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same second co-debtor checks, but the download is keyed on the loan's own
    ''' SolicitudID under the Solicitudes entity, not on the co-debtor ID.
    ''' </summary>
    Private Sub VerCopiaDeSolicitudToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles VerCopiaDeSolicitudToolStripMenuItem2.Click
        Dim a_row As prestamosDS.spPrestamosRow = Nothing
        Dim segundoCodeudorID As Integer = 0
        Try

            If Not ListPrestamos.FocusedItem Is Nothing Then
                If ListPrestamos.SelectedItems.Count > 1 Then
                    Debug.handleMessage("No se puede seleccionar más de un Préstamo para agregar copia de documento.")
                    Exit Sub
                End If
                a_row = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                If Not a_row.IsPrestamoGIDNull Then
                    If Integer.TryParse(a_row.PrestamoGID, segundoCodeudorID) Then
                        If PTent.oLoans.spClienteIDCount(segundoCodeudorID) > 0 Then
                            ' A loan with no valid second co-debtor never reaches this call, even
                            ' though the call itself does not use segundoCodeudorID.
                            PTent.oLoans.descargarDigitalCopia(a_row.SolicitudID, "Solicitudes ", Entidades.Solicitudes, DigitalFilesTypes.SolicitudFisica)
                        Else
                            Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                        End If
                    Else
                        Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If
            Else
                Debug.handleMessage("Debe seleccionar un Préstamo.")
            End If

        Catch ex As Exception
            Debug.debugLog(ex, Config.curConf.displayMessages)

        End Try

    End Sub

    ''' <summary>
    ''' Requests CopiaDeDocumento for the second co-debtor. The name argument is the client name
    ''' alone, with no "\Garantías" suffix.
    ''' </summary>
    Private Sub VerCopiaDeDocumentoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VerCopiaDeDocumentoToolStripMenuItem1.Click
        Dim a_row As prestamosDS.spPrestamosRow = Nothing
        Dim segundoCodeudorID As Integer = 0
        Try

            If Not ListPrestamos.FocusedItem Is Nothing Then
                If ListPrestamos.SelectedItems.Count > 1 Then
                    Debug.handleMessage("No se puede seleccionar más de un Préstamo para agregar copia de documento.")
                    Exit Sub
                End If
                a_row = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                If Not a_row.IsPrestamoGIDNull Then
                    If Integer.TryParse(a_row.PrestamoGID, segundoCodeudorID) Then
                        If PTent.oLoans.spClienteIDCount(segundoCodeudorID) > 0 Then
                            PTent.oLoans.descargarDigitalCopia(segundoCodeudorID, PTent.oLoans.spClientesTA.spClienteRetrieveNombre(segundoCodeudorID), Entidades.Clientes, DigitalFilesTypes.CopiaDeDocumento)
                        Else
                            Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                        End If
                    Else
                        Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If
            Else
                Debug.handleMessage("Debe seleccionar un Préstamo.")
            End If

        Catch ex As Exception
            Debug.debugLog(ex, Config.curConf.displayMessages)

        End Try

    End Sub

    ''' <summary>
    ''' Uploads a document copy for the second co-debtor after the same four checks used by the view
    ''' handlers.
    ''' </summary>
    Private Sub AgregarDocumentoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AgregarDocumentoToolStripMenuItem1.Click
        Dim a_row As prestamosDS.spPrestamosRow = Nothing
        Dim segundoCodeudorID As Integer = 0
        Try

            If Not ListPrestamos.FocusedItem Is Nothing Then
                If ListPrestamos.SelectedItems.Count > 1 Then
                    Debug.handleMessage("No se puede seleccionar más de un Préstamo para agregar copia de documento.")
                    Exit Sub
                End If
                a_row = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
                If Not a_row.IsPrestamoGIDNull Then
                    If Integer.TryParse(a_row.PrestamoGID, segundoCodeudorID) Then
                        If PTent.oLoans.spClienteIDCount(segundoCodeudorID) > 0 Then
                            ' The upload is recorded under the Clientes entity with the ID of the
                            ' current employee from PTent.oConfig.
                            PTent.oLoans.cargarDigitalCopia(segundoCodeudorID, DigitalFilesTypes.CopiaDeDocumento, Entidades.Clientes, PTent.oConfig.curEmpleadoID)
                            ' The success message appears only if cargarDigitalCopia returns
                            ' without throwing; an exception skips it and goes to the log.
                            Debug.handleMessage("Copia de documento ha sido agregado satisfactoriamente.")
                        Else
                            Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                        End If
                    Else
                        Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                    End If
                Else
                    Debug.handleMessage("El Préstamo " & ListPrestamos.FocusedItem.Text & " no tiene un segundo Co-Deudor.")
                End If
            Else
                Debug.handleMessage("Debe seleccionar un Préstamo.")
            End If

        Catch ex As Exception
            Debug.debugLog(ex, Config.curConf.displayMessages)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies the chosen manager into the active contract. It then selects the representative whose
    ''' EmpleadoID equals the loan's DirectorID and stores that ID in PrestamoRow.EmpleadoID.
    ''' </summary>
    Private Sub seleccionarRecursosParaPrestamo()
        Try
            ' Before the program has finished loading, the method does nothing and shows no
            ' message. Later, a missing loan or contract shows the message asking to start a new
            ' loan.
            If progLoaded Then
                If prestamoComenzado Then
                    If Not IsNothing(PTent.aContract) Then
                        ' SelectedItem is read late-bound through its empleadoRow member. If
                        ' nothing is selected, this throws and the exception is logged.
                        PTent.aContract.curEncargadoRow = cbxPresEncargado.SelectedItem.empleadoRow
                        Dim cont As Integer = 0
                        ' cont tracks the index of each item, because For Each gives no position.
                        ' If DirectorID matches the third item, cont is 2 when the match is found.
                        For Each emplRepr As coreTech.Empleado In cbxPresRepresentante.Items
                            If emplRepr.EmpleadoID = PTent.aContract.PrestamoRow.DirectorID Then
                                ' Exit Sub stops at the first match. If no item matches, neither
                                ' the selection nor PrestamoRow.EmpleadoID changes.
                                cbxPresRepresentante.SelectedIndex = cont
                                PTent.aContract.PrestamoRow.EmpleadoID = cbxPresRepresentante.SelectedItem.EmpleadoID
                                Exit Sub
                            End If
                            cont += 1
                        Next
                    Else
                        Debug.handleMessage("Debe comenzar un nuevo Préstamo.")
                    End If
                Else
                    Debug.handleMessage("Debe comenzar un nuevo Préstamo.")
                End If
            End If

        Catch ex As Exception
            ' Unlike the click handlers, this call always passes True, whatever displayMessages is
            ' set to.
            Debug.debugLog(ex, True, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Runs when the manager drop-down closes, so the contract follows each new choice of manager.
    ''' </summary>
    Private Sub cbxPresEncargado_DropDownClosed(sender As Object, e As EventArgs) Handles cbxPresEncargado.DropDownClosed
        Try
            seleccionarRecursosParaPrestamo()
        Catch ex As Exception
            Debug.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Moves pending installments of every selected loan from configured holidays to the next
    ''' non-holiday day, after a Yes/No confirmation. The change cannot be reversed.
    ''' </summary>
    Private Sub ExcluirDíasFeriadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcluirDíasFeriadosToolStripMenuItem.Click
        Dim a_lVItem As ListViewItem = Nothing
        Dim iCont As Integer = 0
        ' Declared with an upper bound of -1, the array starts with no elements and grows by one
        ' for each selected loan.
        Dim arrPrestamos(-1) As String
        Dim Frontit8 As String = Nothing
        Try

            If progLoaded Then
                If ListPrestamos.SelectedItems.Count > 0 Then
                    If MsgBox("Esta función le permite mover los pagos pendientes de los días que haya programado como festivos en Empresa-->Dias Festivos al próximo día que no esté programado como festivo.  Una vez este cambio se haya hecho, no se puede restablecer las cuotas a la fecha anterior.  ¿Desea continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        For Each a_lVItem In ListPrestamos.SelectedItems
                            ' The per-loan trace message is shown only on a machine flagged as a
                            ' development machine.
                            If oConfig.developingMachine = True Then
                                Debug.handleMessage("Excluir en Préstamo " & a_lVItem.Text, "ExcluirFeriados", oConfig.developingMachine, oConfig.developingMachine)
                            End If
                            ' ReDim Preserve keeps the earlier IDs while the array grows to hold
                            ' index iCont.
                            ReDim Preserve arrPrestamos(iCont)
                            arrPrestamos.SetValue(a_lVItem.Text, iCont)
                            iCont += 1
                        Next
                        iCont = 0
                        ' iCont is reused to hold the count returned by excluirDiasFestivos. 0
                        ' leaves the status bar unchanged, 1 refreshes one loan, and more reports
                        ' the total.
                        iCont = PTent.oLoans.excluirDiasFestivos(arrPrestamos, curPrestamosTable)
                        ' Only in the single-loan case are the list entry and installments
                        ' refreshed, and they are refreshed for the focused item.
                        If iCont = 1 Then
                            PTent.statusText.Text = "Al Préstamo " & ListPrestamos.FocusedItem.Text & " se le ha procesado los días festivos satisfactoriamente."
                            updatePrestamoList(ListPrestamos.FocusedItem.Text)
                            refrescarCuotas(ListPrestamos.FocusedItem.Text)

                        ElseIf iCont > 1 Then
                            ' When several loans change, only the status text is updated and no
                            ' list or installment refresh is made here.
                            PTent.statusText.Text = "A " & iCont & " Préstamos se le han procesado los días festivos satisfactoriamente."
                        End If

                    End If

                Else
                    ' With nothing selected, the confirmation dialog is never shown.
                    PTent.statusText.Text = "Debe seleccionar por lo menos un Préstamo antes de proceder."
                    Exit Sub
                End If

            End If

        Catch ex As Exception
            Debug.debugLog(ex)
        End Try
    End Sub

End Class
