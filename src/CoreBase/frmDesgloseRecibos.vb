Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Los recibos de un préstamo con sus abonos: los reimprime y, con autorización, anula un recibo reversando sus abonos.</summary>
    Public Class frmDesgloseRecibos
        Inherits System.Windows.Forms.Form

        ''' <summary>Estado de un recibo anulado (spRecibos.Estado; 1 = vigente).</summary>
        Private Const reciboAnulado As Short = 0

        ''' <summary>
        ''' Shows every receipt of one loan with its payment lines and totals, reprints the chosen
        ''' receipt and, when the employee is authorized, voids it. The constructor builds the
        ''' controls in code and calls cargarRecibos. cargarRecibos fills the receipt list and also
        ''' loads the loan's payment view, which cargarAbonos then uses to show the installment
        ''' number and due date of each payment line. Voiding runs in a fixed order: mark the
        ''' receipt's payment lines reversed, reopen the charges they had settled, mark the receipt
        ''' void, reopen a settled loan, write the note, recompute the loan balances, and reload the
        ''' lists.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' The loan being shown. Voiding changes its Etapa and FechaSaldado on this same row before
        ''' it is passed to ActualizarPrestamoBalances.
        ''' </summary>
        Private curPrestamoRow As prestamosDS.spPrestamosRow
        ''' <summary>La función CancelarDocumentos5 del cargo del empleado: sin ella no se anulan recibos.</summary>
        Private Autorizado As Boolean
        ''' <summary>
        ''' Filled by cargarRecibos and replaced on every reload; reciboElegido looks the selected
        ''' receipt up here by its ID.
        ''' </summary>
        Private curRecibosTable As cobrosDS.spRecibosDataTable
        ''' <summary>
        ''' The loan's payment view, kept so cargarAbonos can match each payment line by PagoID
        ''' without another query per line.
        ''' </summary>
        Private curPagosTable As prestamosDS.spPagosViewDataTable
        ''' <summary>
        ''' Owned by this form, unlike the other table adapters, which come from oLoans;
        ''' reabrirCargos uses it to read and save the "other charges" table.
        ''' </summary>
        Private spOtrosCobrosTA As New cobrosDSTableAdapters.spOtrosCobrosTableAdapter

        Friend WithEvents lblPrestamo As New Label
        Friend WithEvents ListRecibos As New ListView
        Friend WithEvents ListAbonos As New ListView
        Friend WithEvents lblTotales As New Label
        Friend WithEvents btnImprimir As New Button
        Friend WithEvents btnAnular As New Button
        Friend WithEvents btnCerrar As New Button
        Friend WithEvents lblEstatus As New Label

        ''' <summary>
        ''' oLoans is read late-bound from PTent, so this line runs before prestamoRow is checked. A
        ''' missing loan row throws ArgumentNullException, so the form is never built without a
        ''' loan.
        ''' </summary>
        Public Sub New(PTent As GarveLin.frmPresTent, prestamoRow As prestamosDS.spPrestamosRow, Autorizado As Boolean)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            If prestamoRow Is Nothing Then Throw New ArgumentNullException("prestamoRow", "Debe elegir un préstamo.")
            curPrestamoRow = prestamoRow
            Me.Autorizado = Autorizado

            prepararDialogo(Me, "Desglose de Recibos del Préstamo " & prestamoRow.PrestamoID)
            ClientSize = New Drawing.Size(640, 500)

            lblPrestamo.SetBounds(12, 10, 616, 34)
            prepararLista(ListRecibos, 12, 48, 616, 180, seleccionMultiple:=False, ocultarSeleccion:=False)
            ListRecibos.Columns.Add("Recibo", 130)
            ListRecibos.Columns.Add("Fecha", 130)
            ListRecibos.Columns.Add("Monto", 100, HorizontalAlignment.Right)
            ListRecibos.Columns.Add("Cobrado por", 150)
            ListRecibos.Columns.Add("Estado", 80)
            prepararLista(ListAbonos, 12, 236, 616, 160)
            ListAbonos.Columns.Add("Cargo", 150)
            ListAbonos.Columns.Add("Cuota", 60)
            ListAbonos.Columns.Add("Vence", 90)
            ListAbonos.Columns.Add("Abono", 100, HorizontalAlignment.Right)
            ListAbonos.Columns.Add("Estado", 90)
            lblTotales.SetBounds(12, 402, 616, 20)
            btnImprimir.SetBounds(12, 428, 120, 28)
            btnImprimir.Text = "&Imprimir Recibo"
            btnAnular.SetBounds(140, 428, 120, 28)
            btnAnular.Text = "&Anular Recibo"
            ' Only the starting state. Each selection change re-enables the button only for
            ' receipts that are not already void.
            btnAnular.Enabled = Autorizado
            btnCerrar.SetBounds(508, 428, 120, 28)
            btnCerrar.Text = "&Cerrar"
            lblEstatus.SetBounds(12, 462, 616, 34)
            If Not Autorizado Then lblEstatus.Text = "No está autorizado a anular recibos."
            Controls.AddRange(New Control() {lblPrestamo, ListRecibos, ListAbonos, lblTotales, btnImprimir, btnAnular, btnCerrar, lblEstatus})
            CancelButton = btnCerrar
            ' Loading happens in the constructor, so the lists are already filled when the form is
            ' shown.
            cargarRecibos()
        End Sub

        ''' <summary>
        ''' Fills the header, the receipt list and the totals line, and clears the payment lines
        ''' because the receipt selection is lost. Voided receipts are counted but left out of the
        ''' collected total. Example: receipts of 500 (valid) and 200 (void) give "Recibos: 2
        ''' Anulados: 1 Cobrado: 500". Any error is logged and the lists may stay partly filled.
        ''' </summary>
        Private Sub cargarRecibos()
            Try
                lblPrestamo.Text = Config.curConf.curConsumidor & ": " & oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) &
                                   vbNewLine & "Préstamo " & curPrestamoRow.PrestamoID & "   Aprobado: " & FormatCurrency(curPrestamoRow.MontoAprobado)
                curRecibosTable = oLoans.spRecibosTA.spRecibosPrestamoID(curPrestamoRow.PrestamoID)
                ' This table must be loaded before cargarAbonos runs, because it is the lookup
                ' that supplies each payment line's installment data.
                curPagosTable = oLoans.spPagosViewTA.spPagosViewPrestamoIDNotEstados(curPrestamoRow.PrestamoID, -1, -1)
                Dim total As Decimal = 0, anulados As Integer = 0
                ' BeginUpdate and EndUpdate keep the list from redrawing once for each added row.
                ListRecibos.BeginUpdate()
                ListRecibos.Items.Clear()
                ListAbonos.Items.Clear()
                For Each oRecibo In curRecibosTable
                    Dim oItem As New ListViewItem(oRecibo.ReciboID)
                    oItem.SubItems.Add(oRecibo.Fecha.ToString("dd/MM/yyyy HH:mm"))
                    oItem.SubItems.Add(FormatCurrency(oRecibo.Monto))
                    oItem.SubItems.Add(oLoans.spEmpleadosTA.spEmpleadoNombre(oRecibo.EmpleadoID))
                    ' The Estado text written here ("Anulado" or "Vigente") is read back as
                    ' SubItems(4) when the selection changes, so the column order and this text
                    ' must stay in step.
                    If oRecibo.Estado = reciboAnulado Then
                        oItem.SubItems.Add("Anulado")
                        oItem.ForeColor = Drawing.Color.Gray
                        anulados += 1
                    Else
                        oItem.SubItems.Add("Vigente")
                        total += oRecibo.Monto
                    End If
                    ListRecibos.Items.Add(oItem)
                Next
                ListRecibos.EndUpdate()
                lblTotales.Text = "Recibos: " & curRecibosTable.Count & "    Anulados: " & anulados & "    Cobrado: " & FormatCurrency(total)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Los abonos del recibo elegido, con el cargo al que fue cada uno.</summary>
        Private Sub cargarAbonos(reciboID As String)
            ' Lists the payment lines of one receipt. The type, number and due date come from the
            ' matching payment-view row when there is one.
            ListAbonos.BeginUpdate()
            ListAbonos.Items.Clear()
            For Each oAbono In oLoans.spAbonosTA.spAbonosRecibo(reciboID)
                ' CuotaID is matched against PagoID. When no row matches, the type falls back to
                ' the payment line's own TipoDeAbono and the number and due date stay blank.
                Dim oPago As prestamosDS.spPagosViewRow = curPagosTable.FindByPagoID(oAbono.CuotaID)
                Dim tipo As Integer = If(oPago Is Nothing, oAbono.TipoDeAbono, oPago.TipoDeCuota)
                Dim oItem As New ListViewItem(nombreDeCargo(tipo))
                oItem.SubItems.Add(If(oPago Is Nothing, "", CStr(oPago.Numero)))
                oItem.SubItems.Add(If(oPago Is Nothing, "", oPago.Fecha.ToShortDateString))
                oItem.SubItems.Add(FormatCurrency(oAbono.Abono))
                ' Reversed payment lines are still listed, in gray, so a voided receipt keeps
                ' showing what it had paid.
                oItem.SubItems.Add(If(oAbono.Estado = estados.reversed, "Reversado", "Vigente"))
                If oAbono.Estado = estados.reversed Then oItem.ForeColor = Drawing.Color.Gray
                ListAbonos.Items.Add(oItem)
            Next
            ListAbonos.EndUpdate()
        End Sub

        ''' <summary>El nombre del tipo de cargo (TipoDeCobro tiene nombres repetidos por valor: Moras = Cuota, interesVencido = Mora).</summary>
        Private Shared Function nombreDeCargo(tipo As Integer) As String
            ' Because of the duplicated values, a Case label names a value rather than a single
            ' meaning. Any value not listed shows as the generic "Cargo".
            Select Case tipo
                Case TipoDeCobro.Cuota, TipoDeCobro.abonoDeCuotas : Return "Cuota"
                Case TipoDeCobro.Mora : Return "Mora"
                Case TipoDeCobro.Gasto : Return "Gasto/Cargo"
                Case TipoDeCobro.Impuestos : Return "Impuesto"
                Case TipoDeCobro.OtroCobro : Return "Otro cobro"
                Case TipoDeCobro.Seguro : Return "Seguro"
                Case Else : Return "Cargo"
            End Select
        End Function

        ''' <summary>
        ''' Returns Nothing and shows a message when no receipt is selected. The list allows one
        ''' selection, so only the first selected item is used, and it is looked up by its text,
        ''' which holds the ReciboID.
        ''' </summary>
        Private Function reciboElegido() As cobrosDS.spRecibosRow
            If ListRecibos.SelectedItems.Count = 0 Then
                debugg.handleMessage("Debe elegir un recibo.")
                Return Nothing
            End If
            Return curRecibosTable.FindByReciboID(ListRecibos.SelectedItems(0).Text)
        End Function

        Private Sub ListRecibos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListRecibos.SelectedIndexChanged
            Try
                ' SelectedIndexChanged also fires when the selection is cleared. With nothing
                ' selected, the current payment lines and button state are left as they are.
                If ListRecibos.SelectedItems.Count = 0 Then Exit Sub
                cargarAbonos(ListRecibos.SelectedItems(0).Text)
                btnAnular.Enabled = Autorizado AndAlso ListRecibos.SelectedItems(0).SubItems(4).Text <> "Anulado"
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
            Try
                Dim oRecibo As cobrosDS.spRecibosRow = reciboElegido()
                If oRecibo Is Nothing Then Exit Sub
                ' Reprints by ReciboID through oLoans. The status line changes only if that call
                ' returns without throwing.
                oLoans.imprimirRecibo(oRecibo.ReciboID, True, claseDeRecibo.COB_INMEDIATOS)
                lblEstatus.Text = "Recibo " & oRecibo.ReciboID & " impreso."
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Anula el recibo: reversa sus abonos, vuelve a dejar pendientes los cargos saldados que
        ''' pagó, marca el recibo anulado, lo anota y pone al día los balances del préstamo (que
        ''' vuelve a estar activo si el recibo lo había saldado). Los descuentos en moras que dio
        ''' el cobro se quedan en las moras.
        ''' </summary>
        Private Sub btnAnular_Click(sender As Object, e As EventArgs) Handles btnAnular.Click
            Try
                ' The authorization is checked again here, not only through the button's Enabled
                ' state.
                If Not Autorizado Then debugg.handleMessage("No está autorizado a anular recibos.") : Exit Sub
                Dim oRecibo As cobrosDS.spRecibosRow = reciboElegido()
                If oRecibo Is Nothing Then Exit Sub
                ' The state is re-checked on the row itself, so a receipt that is already void is
                ' never reversed a second time.
                If oRecibo.Estado = reciboAnulado Then debugg.handleMessage("El recibo " & oRecibo.ReciboID & " ya está anulado.") : Exit Sub
                If MsgBox("¿Desea anular el recibo " & oRecibo.ReciboID & " por " & FormatCurrency(oRecibo.Monto) & "? Sus abonos serán reversados.",
                          MsgBoxStyle.YesNo, "Anular Recibo") <> MsgBoxResult.Yes Then Exit Sub

                ' The payment lines are read fresh from the database instead of from the list, so
                ' the reversal works on the stored rows.
                Dim oAbonos As cobrosDS.spAbonosDataTable = oLoans.spAbonosTA.spAbonosRecibo(oRecibo.ReciboID)
                Dim oCargos As New List(Of Long)
                Dim reversado As Decimal = 0
                For Each oAbono In oAbonos
                    ' Lines that are already reversed are skipped, so reversado and oCargos count
                    ' only what this void changes. Example: lines of 300 (charge 15) and 50
                    ' (charge 22, already reversed) give reversado = 300 and oCargos = {15}.
                    If oAbono.Estado = estados.reversed Then Continue For
                    oAbono.Estado = estados.reversed
                    reversado += oAbono.Abono
                    ' One charge can be paid by several lines of the same receipt, so each charge
                    ' ID is kept only once.
                    If Not oCargos.Contains(oAbono.CuotaID) Then oCargos.Add(oAbono.CuotaID)
                Next
                ' The payment lines are saved before the charges are reopened and the receipt is
                ' marked. An exception at any step leaves the earlier saves in place.
                oLoans.spAbonosTA.Update(oAbonos)
                reabrirCargos(oCargos)

                oRecibo.Estado = reciboAnulado
                oLoans.spRecibosTA.Update(oRecibo)

                ' The loan returns to active only when it was settled and this void actually
                ' reversed something. If every line was already reversed, the loan stage is left
                ' alone.
                If curPrestamoRow.Etapa = etapaDePrestamo.Saldado AndAlso oCargos.Count > 0 Then
                    curPrestamoRow.Etapa = etapaDePrestamo.Activo
                    curPrestamoRow("FechaSaldado") = DBNull.Value
                End If
                oLoans.guardarAnotaciones("Se anuló el recibo " & oRecibo.ReciboID & " por " & FormatCurrency(oRecibo.Monto) & "; se reversaron " &
                                          FormatCurrency(reversado) & " en abonos.", curPrestamoRow.PrestamoID, 0, curPrestamoRow.ClienteID,
                                          oLoans.currentTime, False, tipoDeSeguimientos.Prestamo, False, Nothing, Config.curConf.curEmpleadoID, True)
                ' Balances are recomputed after the stage change, on the same row, so the
                ' recalculation sees the loan as active.
                oLoans.ActualizarPrestamoBalances(curPrestamoRow, oLoans.currentTime, Nothing, False)
                lblEstatus.Text = "El recibo " & oRecibo.ReciboID & " ha sido anulado."
                ' The reload refreshes the totals and clears the payment lines, and the receipt
                ' now shows as void.
                cargarRecibos()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Deja pendientes otra vez los cargos saldados de la lista (por su ID, que es único entre
        ''' las seis tablas de cargos), sin fecha de saldo ni recibo.
        ''' </summary>
        Private Sub reabrirCargos(oCargos As List(Of Long))
            ' An empty list returns before any of the six charge tables is queried.
            If oCargos.Count = 0 Then Exit Sub
            Dim prestamoID As String = curPrestamoRow.PrestamoID
            Dim oCuotas As prestamosDS.spCuotasDataTable = oLoans.spCuotasTA.spCuotasPrestamoID(prestamoID)
            Dim oMoras As cobrosDS.spMorasDataTable = oLoans.oLoans.spMorasTA.spMorasPrestamoID(prestamoID)
            Dim oImpuestos As cobrosDS.spImpuestosDataTable = oLoans.oLoans.spImpuestosTA.spImpuestosPrestamoID(prestamoID)
            Dim oCostos As cobrosDS.spCostosLegalesDataTable = oLoans.spCostosLegalesTA.spCostosLegalesPrestamoID(prestamoID)
            Dim oSeguros As segurosDS.spSegurosPagosDataTable = oLoans.spSegurosPagosTA.spSegurosPagosPrestamoID(prestamoID)
            Dim oOtros As cobrosDS.spOtrosCobrosDataTable = spOtrosCobrosTA.spOtrosCobrosPrestamoID(prestamoID)
            For Each cargoID In oCargos
                ' Rows.Find searches by primary key, so each of these tables must have one. The
                ' first table that holds the ID is handled and the search stops there, which
                ' relies on charge IDs being unique across the six tables.
                For Each oTabla As DataTable In New DataTable() {oCuotas, oMoras, oImpuestos, oCostos, oSeguros, oOtros}
                    Dim oFila As DataRow = oTabla.Rows.Find(cargoID)
                    If oFila Is Nothing Then Continue For
                    ' Only settled charges are reopened. A charge in any other state, such as one
                    ' that was only partly paid, keeps its state.
                    If CShort(oFila("Estado")) = ProBase.loanDocuments.cargoSaldado Then
                        oFila("Estado") = ProBase.loanDocuments.cargoPendiente
                        oFila("FechaSaldada") = DBNull.Value
                        oFila("Recibo") = DBNull.Value
                    End If
                    Exit For
                Next
            Next
            ' All six tables are saved whether or not a row changed; a table adapter's Update
            ' sends nothing for tables without changes.
            oLoans.spCuotasTA.Update(oCuotas)
            oLoans.oLoans.spMorasTA.Update(oMoras)
            oLoans.oLoans.spImpuestosTA.Update(oImpuestos)
            oLoans.spCostosLegalesTA.Update(oCostos)
            oLoans.spSegurosPagosTA.Update(oSeguros)
            spOtrosCobrosTA.Update(oOtros)
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
