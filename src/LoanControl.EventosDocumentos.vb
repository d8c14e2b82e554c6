Imports CoreDB
Imports coreTypes
Imports Debug

''' <summary>
''' Los menús de documentos del préstamo: los documentos personalizados
''' (actos, contratos y documentos de la ranura que el usuario fija), las copias digitales de
''' contratos y documentos del préstamo, del cliente y del co-deudor, el informe de cobros, la oferta
''' de saldo, la certificación de descuento y la alerta de atraso por WhatsApp.
''' </summary>
Partial Public Class LoanControl

#Region "Documentos personalizados"
    ''' <summary>
    ''' One handler serves all eleven custom document items, and sender tells which one was clicked.
    ''' The ampersand is stripped from the menu text because WinForms uses it to mark an access key,
    ''' so the slot name is the same with or without one.
    ''' </summary>
    Private Sub ActosPersonalizados_Click(sender As Object, e As EventArgs) Handles ActoPersonalizadoUnoToolStripMenuItem44.Click, ActoPersonalizadoDosToolStripMenuItem45.Click,
        ActoPersonalizadoTresToolStripMenuItem46.Click, ActoPersonalizadoCuatroToolStripMenuItem47.Click, ActoPersonalizadoCincoToolStripMenuItem48.Click,
        ContratoPersonalizadoUnoToolStripMenuItem44.Click, ContratoPersonalizadoDosToolStripMenuItem44.Click, ContratoPersonalizadoTresToolStripMenuItem44.Click,
        DocumentoPersonalizadoUnoToolStripMenuItem44.Click, DocumentoPersonalizadoDosToolStripMenuItem44.Click, DocumentoPersonalizadoTresToolStripMenuItem44.Click
        Try
            ' prestamoDeUnaSeleccion refuses zero or several selected loans, so each custom
            ' document is made for exactly one loan.
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' La ranura es el texto del menú ("Acto Personalizado Uno", ...): cada una tiene su modelo.
            PTent.oLoans.documentoPersonalizado(oRow, CType(sender, ToolStripItem).Text.Replace("&", ""))
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Copias del préstamo"
    ''' <summary>
    ''' Contract copies use the same file type as general loan documents; the "Contratos" folder
    ''' argument is what keeps them apart.
    ''' </summary>
    Private Sub AgregarCopiaDeContratoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarCopiaDeContratoToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' Uploads pass the current employee, while the viewing calls (descargar) take none.
            PTent.oLoans.cargarDigitalCopiaDePrestamo(oRow, "Contratos", DigitalFilesTypes.CopiaDeDocumento, PTent.oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub VerCopiasDeContratosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerCopiasDeContratosToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' This uses the same "Contratos" folder and file type as the upload, so it lists what
            ' that menu stored.
            PTent.oLoans.descargarDigitalCopiaDePrestamo(oRow, "Contratos", DigitalFilesTypes.CopiaDeDocumento)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub AgregarCopiaDeDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarCopiaDeDocumentoToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' Passing Nothing as the folder keeps these copies apart from the contract copies.
            PTent.oLoans.cargarDigitalCopiaDePrestamo(oRow, Nothing, DigitalFilesTypes.CopiaDeDocumento, PTent.oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub VerCopiasDeDocumentosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VerCopiasDeDocumentosToolStripMenuItem1.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' This matches the upload above: the same Nothing folder and the same file type.
            PTent.oLoans.descargarDigitalCopiaDePrestamo(oRow, Nothing, DigitalFilesTypes.CopiaDeDocumento)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ' Informe De Cobros: los cargos vencidos sin saldar de los préstamos seleccionados.
    Private Sub InformeDeCobrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformeDeCobrosToolStripMenuItem.Click
        Try
            ' Several loans may be selected here, unlike the single-loan documents.
            If ListPrestamos.SelectedItems.Count = 0 Then
                debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
                Exit Sub
            End If
            Dim oTabla As New prestamosDS.spPrestamosDataTable
            ' Each selected loan's row is copied into a fresh table with ImportRow, so the report
            ' works on copies and curPrestamosTable itself is not modified.
            For Each oItem As ListViewItem In ListPrestamos.SelectedItems
                oTabla.ImportRow(curPrestamosTable.FindByPrestamoID(oItem.Text))
            Next
            ' Un informe que no es de cartera (porGrupo) lleva el título tal cual.
            Dim ruta As String = PTent.oLoans.InformeDeCobros(oTabla, CType(1, tipoDeInformes), "Préstamos seleccionados: " & oTabla.Count)
            ' The title counts the loans (three selected gives "Préstamos seleccionados: 3"). An
            ' empty returned path means nothing was saved, and the status bar is then left alone.
            If ruta <> "" Then PTent.statusText.Text = "Informe de cobros guardado en " & ruta
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Copias del cliente y del co-deudor"
    Private Sub AgregarDocumentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarDocumentosToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' The copy is filed under the client's ID as a Clientes entity, so it is tied to the
            ' client rather than to this loan.
            PTent.oLoans.cargarDigitalCopia(oRow.ClienteID, DigitalFilesTypes.CopiaDeDocumento, Entidades.Clientes, PTent.oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub VerCopiasDeDocumentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerCopiasDeDocumentosToolStripMenuItem.Click
        ' False selects the client, and the empty subfolder means the client's main folder.
        verCopiaDePersona(False, "", DigitalFilesTypes.CopiaDeDocumento)
    End Sub

    Private Sub VerDocumentosDeGarantíasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerDocumentosDeGarantíasToolStripMenuItem.Click
        ' Guarantee documents live in the "\Garantías" subfolder of the client's folder.
        verCopiaDePersona(False, "\Garantías", DigitalFilesTypes.GarantíaDocumento)
    End Sub

    Private Sub VerImágenesDeGarantíaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerImágenesDeGarantíaToolStripMenuItem.Click
        ' This uses the same subfolder as guarantee documents, but the GarantíaFotos type picks
        ' the images.
        verCopiaDePersona(False, "\Garantías", DigitalFilesTypes.GarantíaFotos)
    End Sub

    Private Sub VerDocumentosDeGarantíasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VerDocumentosDeGarantíasToolStripMenuItem1.Click
        ' True selects the co-debtor, with the same guarantee subfolder and type as the client
        ' item.
        verCopiaDePersona(True, "\Garantías", DigitalFilesTypes.GarantíaDocumento)
    End Sub

    Private Sub VerCopiaDeDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerCopiaDeDocumentoToolStripMenuItem.Click
        ' These are the co-debtor's general document copies, in the main folder.
        verCopiaDePersona(True, "", DigitalFilesTypes.CopiaDeDocumento)
    End Sub

    Private Sub AgregarDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarDocumentoToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' A loan without a co-debtor has a null GaranteID, so the upload is refused with a
            ' message rather than filed under no one.
            If oRow.IsGaranteIDNull Then
                debugg.handleMessage("El Préstamo " & oRow.PrestamoID & " no tiene Co-Deudor.")
                Exit Sub
            End If
            ' The copy is filed as a Clientes entity under the co-debtor's own ID, the same way
            ' the client's copies are.
            PTent.oLoans.cargarDigitalCopia(oRow.GaranteID, DigitalFilesTypes.CopiaDeDocumento, Entidades.Clientes, PTent.oConfig.curEmpleadoID)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ' La solicitud es del préstamo: la misma copia desde el menú del cliente o del co-deudor.
    Private Sub VerCopiaDeSolicitudToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerCopiaDeSolicitudToolStripMenuItem.Click, VerCopiaDeSolicitudToolStripMenuItem1.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' Both menu items read the copy by the loan's SolicitudID under Entidades.Solicitudes,
            ' so they open the same file.
            PTent.oLoans.descargarDigitalCopia(oRow.SolicitudID, "Solicitudes ", Entidades.Solicitudes, DigitalFilesTypes.SolicitudFisica)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ' Las copias del cliente (o del co-deudor) del préstamo enfocado, en la carpeta de su nombre.
    Private Sub verCopiaDePersona(esCoDeudor As Boolean, subcarpeta As String, tipo As DigitalFilesTypes)
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' Only the co-debtor path needs GaranteID; the client path reads ClienteID from the
            ' row.
            If esCoDeudor AndAlso oRow.IsGaranteIDNull Then
                debugg.handleMessage("El Préstamo " & oRow.PrestamoID & " no tiene Co-Deudor.")
                Exit Sub
            End If
            Dim personaID As Integer = If(esCoDeudor, oRow.GaranteID, oRow.ClienteID)
            ' The folder is the person's name from spClienteRetrieveNombre followed by the
            ' subfolder, for example the name plus "\Garantías" for guarantee files.
            PTent.oLoans.descargarDigitalCopia(personaID, PTent.oLoans.spClientesTA.spClienteRetrieveNombre(personaID) & subcarpeta, Entidades.Clientes, tipo)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

#Region "Ofertas, certificaciones y alertas"
    ' Oferta De Saldo: la carta que ofrece saldar el préstamo por el monto que se escribe (de entrada, el balance de hoy).
    Private Sub OfertaDeSaldoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OfertaDeSaldoToolStripMenuItem.Click
        ' Created before Try so the Finally destroys it on every path, including the early exits.
        Dim oFrmInput As New CoreBase.frmInput
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            oFrmInput.lblMonto.Text = "el monto ofrecido para saldar el préstamo " & oRow.PrestamoID
            ' The box starts at the balance from calcularSaldoDelDocumento, which the user may
            ' change.
            oFrmInput.txtMonto.Text = CStr(PTent.oLoans.calcularSaldoDelDocumento(oRow.PrestamoID).balance)
            oFrmInput.Owner = PTent
            oFrmInput.StartPosition = FormStartPosition.CenterParent
            oFrmInput.ShowDialog()
            ' A cancel ends quietly here, without a status message.
            If oFrmInput.operacioCancelada Then Exit Sub
            ' The text must be numeric and above zero; for example, "0" or "abc" are refused with
            ' the text echoed back. The same text is converted again for ofertaDeSaldo.
            If Not IsNumeric(oFrmInput.txtMonto.Text) OrElse CDec(oFrmInput.txtMonto.Text) <= 0 Then
                debugg.handleMessage("El monto ofrecido no es válido: " & oFrmInput.txtMonto.Text)
                Exit Sub
            End If
            PTent.oLoans.ofertaDeSaldo(oRow, CDec(oFrmInput.txtMonto.Text))
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            oFrmInput.destroy()
        End Try
    End Sub

    Private Sub CertificaciónDeDescuentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificaciónDeDescuentoToolStripMenuItem.Click
        Try
            Dim oRow As prestamosDS.spPrestamosRow = prestamoDeUnaSeleccion()
            If oRow Is Nothing Then Exit Sub
            ' The certification is built from the loan row alone; nothing is asked of the user.
            PTent.oLoans.certificacionDeDescuento(oRow)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ' WhatsApp ▸ Pago Atrasado (su manejador de LoanControl.Contactos está vacío): la alerta de atraso de
    ' cada préstamo seleccionado, escrita y enviada al teléfono de WhatsApp de su cliente.
    Private Sub enviarAlertaDeAtrasoPorWhatsApp(sender As Object, e As EventArgs) Handles MnuWhatsAppPagoAtrasado.Click
        Try
            ' Like the report, this runs over every selected loan.
            If ListPrestamos.SelectedItems.Count = 0 Then
                debugg.handleMessage("Debe seleccionar por lo menos un préstamo.")
                Exit Sub
            End If
            For Each oItem As ListViewItem In ListPrestamos.SelectedItems
                ' curPrestamoRow is set on each pass, so after the loop it holds the last selected
                ' loan, which the toggle and export handlers of this control read.
                curPrestamoRow = curPrestamosTable.FindByPrestamoID(oItem.Text)
                ' A loan whose overdue amount is zero or less gets its own message and is skipped;
                ' the rest of the selection still runs.
                If PTent.oLoans.calcularSaldoDelDocumento(curPrestamoRow.PrestamoID).montoAtrasado <= 0 Then
                    debugg.handleMessage("El préstamo " & curPrestamoRow.PrestamoID & " no tiene pagos atrasados.")
                    Continue For
                End If
                ' The loan ID and an emptied filePath are set on oLoans before selectDoc, which
                ' works from that shared state.
                PTent.oLoans.curPrestamoID = curPrestamoRow.PrestamoID
                ' Clearing the path first means a file left from the previous loan in the loop
                ' cannot be sent for this one.
                PTent.oLoans.filePath = Nothing
                PTent.oLoans.selectDoc(tipoDeDocumento.AlertaDePagoAtrasado, Nothing, 0D, TipoDeActo.ExportandoDocumentos)
                ' If selectDoc leaves no path, nothing was written for this loan, so it is
                ' skipped.
                If String.IsNullOrEmpty(PTent.oLoans.filePath) Then Continue For
                ' The file goes to the WhatsApp number looked up from the loan's ClienteID.
                PTent.oLoans.enviarImageEnWhatsApp(PTent.oLoans.retrieveWhatsAPPphoneNumber(curPrestamoRow.ClienteID), PTent.oLoans.filePath, False)
            Next
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
#End Region

    ' El préstamo enfocado cuando hay uno solo seleccionado; si no, lo dice y devuelve Nothing.
    Private Function prestamoDeUnaSeleccion() As prestamosDS.spPrestamosRow
        ' A focused item can exist with nothing selected, so both are checked; either one missing
        ' means no loan.
        If ListPrestamos.FocusedItem Is Nothing OrElse ListPrestamos.SelectedItems.Count = 0 Then
            debugg.handleMessage("Debe seleccionar un Préstamo.")
            Return Nothing
        End If
        ' Several selected loans are refused rather than picking one, since these documents are
        ' for a single loan.
        If ListPrestamos.SelectedItems.Count > 1 Then
            debugg.handleMessage("No se puede seleccionar más de un Préstamo para este documento.")
            Return Nothing
        End If
        ' With exactly one loan selected, the focused item's first column gives the loan ID.
        Return curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
    End Function

End Class
