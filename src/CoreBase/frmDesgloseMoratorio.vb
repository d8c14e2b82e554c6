Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.CoreBase

    ''' <summary>El desglose de las moras de un préstamo (o de una de sus cuotas): las lista y, con autorización, cambia su monto o descuento o las elimina.</summary>
    Public Class frmDesgloseMoratorio
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The main loan window given to the constructor. In this form it is only read there, to
        ''' reach its loan documents.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' The loan being shown. Its PrestamoID drives every query here, and the row itself is
        ''' passed to the discount limit and to each balance update.
        ''' </summary>
        Private curPrestamoRow As prestamosDS.spPrestamosRow
        ''' <summary>La función AplicarMora12 del cargo del empleado: sin ella las moras sólo se ven.</summary>
        Private Autorizado As Boolean
        ''' <summary>
        ''' Recorded as the author of every annotation that guardarMora writes.
        ''' </summary>
        Private curEmpleadoID As Integer
        ''' <summary>El número de cuota cuyas moras se muestran; 0 = todas las del préstamo.</summary>
        Private curCuotaNumero As Short
        ''' <summary>
        ''' Holds every mora of the loan, including eliminated, deactivated and other-quota ones;
        ''' filtering happens only while filling the list. moraElegida looks rows up here, and
        ''' cargarMoras replaces the table on each reload.
        ''' </summary>
        Private curMorasTable As cobrosDS.spMorasDataTable
        ''' <summary>Lo abonado (abonos vigentes) a cada mora.</summary>
        Private oAbonado As New Dictionary(Of Long, Decimal)

        ''' <summary>
        ''' Controls are created and placed in code, and WithEvents lets the Handles clauses below
        ''' bind to them.
        ''' </summary>
        Friend WithEvents lblPrestamo As New Label
        Friend WithEvents ListMoras As New ListView
        Friend WithEvents lblTotales As New Label
        Friend WithEvents lblMonto As New Label
        Friend WithEvents txtMonto As New TextBox
        Friend WithEvents btnCambiarMonto As New Button
        Friend WithEvents btnDescuento As New Button
        Friend WithEvents btnEliminar As New Button
        Friend WithEvents btnRecalcular As New Button
        Friend WithEvents btnCerrar As New Button
        Friend WithEvents lblEstatus As New Label

        ''' <summary>
        ''' Stores the loan, the employee and the quota filter, builds the layout in code, and then
        ''' loads the list. A cuotaNumero of 0 shows every quota and leaves the " - Cuota" suffix
        ''' out of the title. The late-bound read of PTent.oLoans runs before prestamoRow is
        ''' checked.
        ''' </summary>
        Public Sub New(PTent As GarveLin.frmPresTent, Autorizado As Boolean, prestamoRow As prestamosDS.spPrestamosRow, empleadoID As Integer, cuotaNumero As Short)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            If prestamoRow Is Nothing Then Throw New ArgumentNullException("prestamoRow", "Debe elegir un préstamo.")
            Me.Autorizado = Autorizado
            curPrestamoRow = prestamoRow
            curEmpleadoID = empleadoID
            curCuotaNumero = cuotaNumero

            prepararDialogo(Me, "Desglose Moratorio del Préstamo " & prestamoRow.PrestamoID & If(cuotaNumero > 0, " - Cuota " & cuotaNumero, ""))
            ClientSize = New Drawing.Size(680, 430)

            lblPrestamo.SetBounds(12, 10, 656, 34)
            ' Single selection, because moraElegida and the selection handler read only
            ' SelectedItems(0). Keeping the selection visible shows which mora a button will
            ' change after focus moves to the amount box.
            prepararLista(ListMoras, 12, 48, 656, 230, seleccionMultiple:=False, ocultarSeleccion:=False)
            ListMoras.Columns.Add("Mora", 70)
            ListMoras.Columns.Add("Cuota", 50)
            ListMoras.Columns.Add("Fecha", 80)
            ' Column order matters: column 0 holds the MoraID that moraElegida parses, and
            ' SubItems(3) is the Monto read when the selection changes.
            ListMoras.Columns.Add("Monto", 85, HorizontalAlignment.Right)
            ListMoras.Columns.Add("Descuento", 85, HorizontalAlignment.Right)
            ListMoras.Columns.Add("Abonado", 85, HorizontalAlignment.Right)
            ListMoras.Columns.Add("Pendiente", 85, HorizontalAlignment.Right)
            ListMoras.Columns.Add("Estado", 100)
            lblTotales.SetBounds(12, 284, 656, 20)
            lblMonto.SetBounds(12, 316, 60, 20)
            lblMonto.Text = "Monto:"
            txtMonto.SetBounds(76, 312, 120, 22)
            btnCambiarMonto.SetBounds(206, 310, 120, 28)
            btnCambiarMonto.Text = "Cambiar &Monto"
            btnDescuento.SetBounds(332, 310, 120, 28)
            btnDescuento.Text = "&Descuento"
            btnEliminar.SetBounds(458, 310, 100, 28)
            btnEliminar.Text = "&Eliminar"
            btnRecalcular.SetBounds(12, 350, 120, 28)
            btnRecalcular.Text = "&Recalcular Moras"
            btnCerrar.SetBounds(568, 350, 100, 28)
            btnCerrar.Text = "&Cerrar"
            lblEstatus.SetBounds(12, 390, 656, 34)
            Controls.AddRange(New Control() {lblPrestamo, ListMoras, lblTotales, lblMonto, txtMonto, btnCambiarMonto, btnDescuento, btnEliminar,
                                             btnRecalcular, btnCerrar, lblEstatus})
            ' Pressing Esc closes the form through the Cerrar button.
            CancelButton = btnCerrar

            ' Without authorization the list and Cerrar stay usable, so the moras can be viewed
            ' but not edited.
            btnCambiarMonto.Enabled = Autorizado
            btnDescuento.Enabled = Autorizado
            btnEliminar.Enabled = Autorizado
            btnRecalcular.Enabled = Autorizado
            txtMonto.Enabled = Autorizado
            If Not Autorizado Then lblEstatus.Text = "No está autorizado a aplicar o modificar moras."
            cargarMoras()
        End Sub

        ''' <summary>
        ''' Rebuilds the header, reloads the moras and their payments, and refills the list and
        ''' totals. The constructor, guardarMora and Recalcular all call it, so the screen follows
        ''' the stored data after every change. Errors are logged and not rethrown.
        ''' </summary>
        Private Sub cargarMoras()
            Try
                lblPrestamo.Text = Config.curConf.curConsumidor & ": " & oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) &
                                   vbNewLine & "Préstamo " & curPrestamoRow.PrestamoID & "   Mora: " & oLoans.porcentajeDeMora(curPrestamoRow) & "% mensual"
                ' Reloaded on every call, so a row that was edited earlier is replaced and
                ' moraElegida finds the fresh copy.
                curMorasTable = oLoans.oLoans.spMorasTA.spMorasPrestamoID(curPrestamoRow.PrestamoID)
                ' Cleared first; otherwise each reload would add the same payments again.
                oAbonado.Clear()
                For Each oAbono In oLoans.spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, curPrestamoRow.PrestamoID)
                    ' Payments that share a key are summed, e.g. two payments of 50 and 30 give
                    ' 80.
                    oAbonado(oAbono.CuotaID) = If(oAbonado.ContainsKey(oAbono.CuotaID), oAbonado(oAbono.CuotaID), 0D) + oAbono.Abono
                Next
                Dim totalMonto As Decimal = 0, totalDescuento As Decimal = 0, totalAbonado As Decimal = 0, totalPendiente As Decimal = 0
                ListMoras.BeginUpdate()
                ListMoras.Items.Clear()
                For Each oMora In curMorasTable
                    ' Eliminated and deactivated moras are neither listed nor counted in the
                    ' totals.
                    If oMora.Estado = ProBase.loanDocuments.cargoEliminado Or oMora.Estado = ProBase.loanDocuments.cargoDesactivado Then Continue For
                    ' When a quota was chosen, moras of other quotas are skipped.
                    If curCuotaNumero > 0 And oMora.Numero <> curCuotaNumero Then Continue For
                    Dim descuento As Decimal = If(oMora.IsDescuentoNull, 0D, oMora.Descuento)
                    Dim abonado As Decimal = abonadoDe(oMora)
                    ' For example, Monto 100, Descuento 20 and 30 paid give 50 pending.
                    Dim pendiente As Decimal = pendienteDe(oMora)
                    Dim oItem As New ListViewItem(CStr(oMora.MoraID))
                    oItem.SubItems.Add(CStr(oMora.Numero))
                    oItem.SubItems.Add(oMora.Fecha.ToShortDateString)
                    oItem.SubItems.Add(FormatCurrency(oMora.Monto))
                    oItem.SubItems.Add(FormatCurrency(descuento))
                    oItem.SubItems.Add(FormatCurrency(abonado))
                    oItem.SubItems.Add(FormatCurrency(pendiente))
                    ' A settled mora shows its receipt number in parentheses when it has one.
                    oItem.SubItems.Add(If(oMora.Estado = ProBase.loanDocuments.cargoSaldado,
                                          "Saldada" & If(oMora.IsReciboNull, "", " (" & oMora.Recibo & ")"), "Pendiente"))
                    ' Red marks rows that still owe something.
                    If pendiente > 0 Then oItem.ForeColor = Drawing.Color.Red
                    ListMoras.Items.Add(oItem)
                    totalMonto += oMora.Monto
                    totalDescuento += descuento
                    totalAbonado += abonado
                    totalPendiente += pendiente
                Next
                ListMoras.EndUpdate()
                ' The totals cover only the rows shown, so a quota filter narrows them too.
                lblTotales.Text = "Moras: " & FormatCurrency(totalMonto) & "    Descuentos: " & FormatCurrency(totalDescuento) &
                                  "    Abonado: " & FormatCurrency(totalAbonado) & "    Pendiente: " & FormatCurrency(totalPendiente)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Returns 0 when no payment was recorded under the MoraID.
        ''' </summary>
        Private Function abonadoDe(oMora As cobrosDS.spMorasRow) As Decimal
            Return If(oAbonado.ContainsKey(oMora.MoraID), oAbonado(oMora.MoraID), 0D)
        End Function

        ''' <summary>
        ''' A settled mora counts as 0 pending whatever its amounts are; any other result below zero
        ''' is raised to 0.
        ''' </summary>
        Private Function pendienteDe(oMora As cobrosDS.spMorasRow) As Decimal
            If oMora.Estado = ProBase.loanDocuments.cargoSaldado Then Return 0D
            Return Math.Max(0D, oMora.Monto - If(oMora.IsDescuentoNull, 0D, oMora.Descuento) - abonadoDe(oMora))
        End Function

        ''' <summary>La mora elegida en la lista, o Nothing con un aviso.</summary>
        Private Function moraElegida() As cobrosDS.spMorasRow
            ' Warns and returns Nothing, which every caller treats as a signal to stop.
            If ListMoras.SelectedItems.Count = 0 Then
                debugg.handleMessage("Debe elegir una mora.")
                Return Nothing
            End If
            ' The MoraID comes from the text of the first column, and the row is looked up in the
            ' table loaded by the last cargarMoras.
            Return curMorasTable.FindByMoraID(CLng(ListMoras.SelectedItems(0).Text))
        End Function

        ''' <summary>El monto escrito, o -1 con un aviso si no es un monto válido.</summary>
        Private Function montoEscrito() As Decimal
            ' Returns -1 as a sentinel because valid amounts are 0 or more; callers only test for
            ' a value below 0. Parsing uses the current culture.
            Dim monto As Decimal = 0
            If Not Decimal.TryParse(txtMonto.Text, monto) OrElse monto < 0 Then
                debugg.handleMessage("Debe escribir un monto válido.")
                txtMonto.Focus()
                Return -1D
            End If
            ' Math.Round on a Decimal rounds halves to even, e.g. 12.345 at two places gives
            ' 12.34.
            Return Math.Round(monto, Config.curConf.decimalPlaces)
        End Function

        ''' <summary>
        ''' Pone el estado de la mora según lo que falta: saldada cuando el descuento y lo abonado
        ''' la cubren, pendiente si no (como hace el cobro al saldar un cargo).
        ''' </summary>
        Private Sub ajustarEstado(oMora As cobrosDS.spMorasRow)
            ' Unlike pendienteDe, this is not clamped and also runs for settled moras. Example:
            ' Monto 100, Descuento 20 and 80 paid leave 0, so the mora becomes settled. Raising
            ' Monto to 150 leaves 50, so it goes back to pending and loses its date and receipt.
            Dim falta As Decimal = oMora.Monto - If(oMora.IsDescuentoNull, 0D, oMora.Descuento) - abonadoDe(oMora)
            If falta <= 0 Then
                If oMora.Estado <> ProBase.loanDocuments.cargoSaldado Then
                    oMora.Estado = ProBase.loanDocuments.cargoSaldado
                    ' The settled date is set only when the state changes, so a mora that was
                    ' already settled keeps its original date.
                    oMora("FechaSaldada") = oLoans.currentTime
                End If
            ElseIf oMora.Estado = ProBase.loanDocuments.cargoSaldado Then
                oMora.Estado = ProBase.loanDocuments.cargoPendiente
                ' Null values are written through the indexer because the typed properties cannot
                ' take DBNull.
                oMora("FechaSaldada") = DBNull.Value
                oMora("Recibo") = DBNull.Value
            End If
        End Sub

        ''' <summary>
        ''' Saves the row first so that the balance update sees the new amounts, then records the
        ''' annotation, shows it as status, and reloads the list last so that it shows the saved
        ''' state.
        ''' </summary>
        Private Sub guardarMora(oMora As cobrosDS.spMorasRow, anotacion As String)
            oLoans.oLoans.spMorasTA.Update(oMora)
            oLoans.guardarAnotaciones(anotacion, curPrestamoRow.PrestamoID, 0, curPrestamoRow.ClienteID, oLoans.currentTime, False,
                                      tipoDeSeguimientos.Prestamo, False, Nothing, curEmpleadoID, True)
            oLoans.ActualizarPrestamoBalances(curPrestamoRow, oLoans.currentTime, Nothing, False)
            lblEstatus.Text = anotacion
            cargarMoras()
        End Sub

        Private Sub ListMoras_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListMoras.SelectedIndexChanged
            ' The formatted currency text of the Monto column is converted back to a number, so
            ' both Cambiar Monto and Descuento start from the mora's amount.
            If ListMoras.SelectedItems.Count > 0 Then txtMonto.Text = CStr(Config.curConf.toDecimal(ListMoras.SelectedItems(0).SubItems(3).Text))
        End Sub

        Private Sub btnCambiarMonto_Click(sender As Object, e As EventArgs) Handles btnCambiarMonto.Click
            Try
                Dim oMora As cobrosDS.spMorasRow = moraElegida()
                If oMora Is Nothing Then Exit Sub
                Dim monto As Decimal = montoEscrito()
                If monto < 0 Then Exit Sub
                ' The amount cannot drop below what is already covered, e.g. Descuento 20 plus 30
                ' paid gives a minimum of 50, and 40 is rejected.
                Dim minimo As Decimal = If(oMora.IsDescuentoNull, 0D, oMora.Descuento) + abonadoDe(oMora)
                If monto < minimo Then
                    debugg.handleMessage("El monto no puede ser menor que lo abonado más el descuento de la mora (" & FormatCurrency(minimo) & ").")
                    Exit Sub
                End If
                Dim anterior As Decimal = oMora.Monto
                oMora.Monto = monto
                ajustarEstado(oMora)
                guardarMora(oMora, "La mora de la cuota " & oMora.Numero & " cambió de " & FormatCurrency(anterior) & " a " & FormatCurrency(monto) & ".")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Pone el monto escrito como descuento de la mora. Lo que el descuento aumenta no puede
        ''' pasar del descuento moratorio que permite el cargo del empleado (descuentosEnMoras).
        ''' </summary>
        Private Sub btnDescuento_Click(sender As Object, e As EventArgs) Handles btnDescuento.Click
            Try
                Dim oMora As cobrosDS.spMorasRow = moraElegida()
                If oMora Is Nothing Then Exit Sub
                Dim descuento As Decimal = montoEscrito()
                If descuento < 0 Then Exit Sub
                Dim anterior As Decimal = If(oMora.IsDescuentoNull, 0D, oMora.Descuento)
                ' The discount cannot exceed what remains after payments, e.g. Monto 100 with 30
                ' paid allows at most 70.
                If descuento > oMora.Monto - abonadoDe(oMora) Then
                    debugg.handleMessage("El descuento no puede ser mayor que lo que falta por pagar de la mora (" & FormatCurrency(oMora.Monto - abonadoDe(oMora)) & ").")
                    Exit Sub
                End If
                ' Only increases are checked against the employee's limit, and only the increase
                ' is measured. For example, going from 10 to 40 checks 30; a reduction needs no
                ' limit check.
                If descuento > anterior Then
                    Dim oDescuentos As loanBase.loanManager.DescuentosMoratorios = oLoans.descuentosEnMoras(curPrestamoRow, Config.curConf.curEmpleadoCargo)
                    If descuento - anterior > oDescuentos.descuentoMoratorioMaximo Then
                        debugg.handleMessage("El descuento excede el descuento moratorio que puede aplicar (" & FormatCurrency(oDescuentos.descuentoMoratorioMaximo) & ").")
                        Exit Sub
                    End If
                End If
                ' A zero discount is stored as null, which every reader in this form treats as 0.
                If descuento = 0 Then oMora("Descuento") = DBNull.Value Else oMora.Descuento = descuento
                ajustarEstado(oMora)
                guardarMora(oMora, "El descuento de la mora de la cuota " & oMora.Numero & " cambió de " & FormatCurrency(anterior) & " a " & FormatCurrency(descuento) & ".")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Elimina una mora sin abonos (estado eliminado: sale de las cuotas y de los saldos).</summary>
        Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
            Try
                Dim oMora As cobrosDS.spMorasRow = moraElegida()
                If oMora Is Nothing Then Exit Sub
                ' A mora with payments cannot be eliminated, because its receipt would then point
                ' to a charge that no longer counts.
                If abonadoDe(oMora) > 0 Then
                    debugg.handleMessage("La mora tiene abonos por " & FormatCurrency(abonadoDe(oMora)) & ". Anule primero el recibo que la cobró.")
                    Exit Sub
                End If
                If MsgBox("¿Desea eliminar la mora de " & FormatCurrency(oMora.Monto) & " de la cuota " & oMora.Numero & "?", MsgBoxStyle.YesNo, "Eliminar Mora") <> MsgBoxResult.Yes Then Exit Sub
                ' The row is kept with the eliminated state rather than deleted. ajustarEstado is
                ' not called, and cargarMoras then leaves the mora out.
                oMora.Estado = ProBase.loanDocuments.cargoEliminado
                guardarMora(oMora, "Se eliminó la mora de " & FormatCurrency(oMora.Monto) & " de la cuota " & oMora.Numero & ".")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' The recalculation is left to the loan documents; this method then refreshes the balances
        ''' and the list, and the status shows the date used.
        ''' </summary>
        Private Sub btnRecalcular_Click(sender As Object, e As EventArgs) Handles btnRecalcular.Click
            Try
                oLoans.recalcularMora(curPrestamoRow)
                oLoans.ActualizarPrestamoBalances(curPrestamoRow, oLoans.currentTime, Nothing, False)
                lblEstatus.Text = "Las moras han sido recalculadas al " & oLoans.currentDate.ToShortDateString & "."
                cargarMoras()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Cerrar is also the form's CancelButton.
        ''' </summary>
        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
