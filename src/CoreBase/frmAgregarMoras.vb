Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Agrega una mora (spMoras) a una cuota del préstamo, con el monto que propone la mora del préstamo o el que se escriba.</summary>
    Public Class frmAgregarMoras
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Main window that opened this dialog. Its oLoans supplies every loan service used here,
        ''' and its ManageLoan view is refreshed after each mora is saved.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' Loan passed to the constructor. It is never Nothing, because the constructor throws
        ''' before storing a null row.
        ''' </summary>
        Private curPrestamoRow As prestamosDS.spPrestamosRow
        ''' <summary>
        ''' Cuotas as last loaded by cargarCuotas. It stays Nothing until the first load, which lets
        ''' dtpFecha_ValueChanged skip reloads during construction; btnAgregar_Click looks the
        ''' selected cuota up here by CuotaID.
        ''' </summary>
        Private curCuotasTable As prestamosDS.spCuotasDataTable
        ''' <summary>Lo abonado (abonos vigentes) a cada cuota del préstamo.</summary>
        Private oAbonado As New Dictionary(Of Long, Decimal)

        Friend WithEvents lblPrestamo As New Label
        Friend WithEvents ListCuotas As New ListView
        Friend WithEvents lblMonto As New Label
        Friend WithEvents txtMonto As New TextBox
        Friend WithEvents lblFecha As New Label
        Friend WithEvents dtpFecha As New DateTimePicker
        Friend WithEvents btnAgregar As New Button
        Friend WithEvents btnCerrar As New Button
        Friend WithEvents lblEstatus As New Label

        Public Sub New(PTent As GarveLin.frmPresTent, prestamoRow As prestamosDS.spPrestamosRow)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            ' The check comes after oLoans is read, so a null PTent fails on the line above first,
            ' while a null loan raises ArgumentNullException with a message meant for the user.
            If prestamoRow Is Nothing Then Throw New ArgumentNullException("prestamoRow", "Debe elegir un préstamo.")
            curPrestamoRow = prestamoRow

            prepararDialogo(Me, "Agregar Moras al Préstamo " & prestamoRow.PrestamoID)
            ClientSize = New Drawing.Size(540, 400)

            lblPrestamo.SetBounds(12, 10, 516, 34)
            prepararLista(ListCuotas, 12, 48, 516, 220, seleccionMultiple:=False, ocultarSeleccion:=False)
            ListCuotas.Columns.Add("Cuota", 60)
            ListCuotas.Columns.Add("Vence", 90)
            ListCuotas.Columns.Add("Monto", 100, HorizontalAlignment.Right)
            ListCuotas.Columns.Add("Pendiente", 100, HorizontalAlignment.Right)
            ListCuotas.Columns.Add("Mora sugerida", 110, HorizontalAlignment.Right)
            lblMonto.SetBounds(12, 282, 110, 20)
            lblMonto.Text = "Monto de la mora:"
            txtMonto.SetBounds(130, 278, 140, 22)
            lblFecha.SetBounds(12, 312, 110, 20)
            lblFecha.Text = "Fecha:"
            dtpFecha.SetBounds(130, 308, 140, 22)
            dtpFecha.Format = DateTimePickerFormat.Short
            ' Starts at the loan service's current date. Setting it here can raise ValueChanged,
            ' which is ignored because curCuotasTable is still Nothing.
            dtpFecha.Value = oLoans.currentDate
            btnAgregar.SetBounds(12, 344, 120, 28)
            btnAgregar.Text = "&Agregar"
            btnCerrar.SetBounds(408, 344, 120, 28)
            btnCerrar.Text = "&Cerrar"
            lblEstatus.SetBounds(12, 376, 516, 20)
            Controls.AddRange(New Control() {lblPrestamo, ListCuotas, lblMonto, txtMonto, lblFecha, dtpFecha, btnAgregar, btnCerrar, lblEstatus})
            AcceptButton = btnAgregar
            CancelButton = btnCerrar
            ' The first load runs last, once every control exists, since cargarCuotas fills
            ' lblPrestamo and ListCuotas and reads dtpFecha.
            cargarCuotas()
        End Sub

        ''' <summary>Las cuotas del préstamo que no están desactivadas ni eliminadas, con lo pendiente y la mora que les toca a la fecha.</summary>
        Private Sub cargarCuotas()
            Try
                lblPrestamo.Text = Config.curConf.curConsumidor & ": " & oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) &
                                   vbNewLine & "Préstamo " & curPrestamoRow.PrestamoID & "   Mora: " & oLoans.porcentajeDeMora(curPrestamoRow) & "% mensual"
                curCuotasTable = oLoans.spCuotasTA.spCuotasPrestamoID(curPrestamoRow.PrestamoID)
                oAbonado.Clear()
                ' Sums every vigente abono per CuotaID: abonos of 100 and 50 on cuota 7 leave
                ' oAbonado(7) = 150. The dictionary is cleared first so reloading for a new date
                ' does not count the same abonos twice.
                For Each oAbono In oLoans.spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, curPrestamoRow.PrestamoID)
                    oAbonado(oAbono.CuotaID) = If(oAbonado.ContainsKey(oAbono.CuotaID), oAbonado(oAbono.CuotaID), 0D) + oAbono.Abono
                Next
                ListCuotas.BeginUpdate()
                ListCuotas.Items.Clear()
                ' Items are listed in Numero order, skipping desactivado and eliminado cuotas.
                ' Each item's Tag carries the CuotaID that btnAgregar_Click looks up.
                For Each oCuota In curCuotasTable.OrderBy(Function(c) c.Numero)
                    If oCuota.Estado = ProBase.loanDocuments.cargoDesactivado Or oCuota.Estado = ProBase.loanDocuments.cargoEliminado Then Continue For
                    Dim pendiente As Decimal = pendienteDe(oCuota)
                    Dim oItem As New ListViewItem(CStr(oCuota.Numero))
                    oItem.Tag = oCuota.CuotaID
                    oItem.SubItems.Add(oCuota.Fecha.ToShortDateString)
                    oItem.SubItems.Add(FormatCurrency(oCuota.Monto))
                    oItem.SubItems.Add(FormatCurrency(pendiente))
                    ' The suggested mora depends on the pending amount, the cuota's due date and
                    ' the chosen date, so changing dtpFecha changes this column.
                    oItem.SubItems.Add(FormatCurrency(oLoans.calcularMoraDeCuota(curPrestamoRow, pendiente, oCuota.Fecha, dtpFecha.Value)))
                    ' Red marks a cuota that still owes money and whose due date is before the
                    ' chosen date, comparing dates without time.
                    If pendiente > 0 And oCuota.Fecha.Date < dtpFecha.Value.Date Then oItem.ForeColor = Drawing.Color.Red
                    ListCuotas.Items.Add(oItem)
                Next
                ListCuotas.EndUpdate()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' A saldado cuota owes nothing. Otherwise the result is Monto less Descuento (0 when null)
        ''' less the amount in oAbonado, floored at zero: Monto 500, Descuento 50 and abonado 150
        ''' give 300, while abonado 600 gives 0 rather than a negative amount.
        ''' </summary>
        Private Function pendienteDe(oCuota As prestamosDS.spCuotasRow) As Decimal
            If oCuota.Estado = ProBase.loanDocuments.cargoSaldado Then Return 0D
            Return Math.Max(0D, oCuota.Monto - If(oCuota.IsDescuentoNull, 0D, oCuota.Descuento) -
                                If(oAbonado.ContainsKey(oCuota.CuotaID), oAbonado(oCuota.CuotaID), 0D))
        End Function

        Private Sub ListCuotas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCuotas.SelectedIndexChanged
            Try
                If ListCuotas.SelectedItems.Count = 0 Then Exit Sub
                ' The suggestion is read back from the formatted currency text in the fifth
                ' column. A zero suggestion leaves the typed amount unchanged.
                Dim sugerida As Decimal = Config.curConf.toDecimal(ListCuotas.SelectedItems(0).SubItems(4).Text)
                If sugerida > 0 Then txtMonto.Text = CStr(sugerida)
            Catch ex As Exception
                debugg.debugLog(ex, False, Nothing)
            End Try
        End Sub

        Private Sub dtpFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpFecha.ValueChanged
            ' Rebuilds the whole list, so pending amounts and suggested moras are recomputed for
            ' the new date.
            If curCuotasTable IsNot Nothing Then cargarCuotas()
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Dim monto As Decimal = 0
            Try
                ' A cuota must be selected, and the amount must parse as a Decimal greater than
                ' zero. Either failure shows a message and saves nothing.
                If ListCuotas.SelectedItems.Count = 0 Then debugg.handleMessage("Debe elegir la cuota a la que se agrega la mora.") : Exit Sub
                If Not Decimal.TryParse(txtMonto.Text, monto) OrElse monto <= 0 Then
                    debugg.handleMessage("Debe escribir un monto de mora mayor que cero.")
                    txtMonto.Focus()
                    Exit Sub
                End If
                Dim oCuota As prestamosDS.spCuotasRow = curCuotasTable.FindByCuotaID(CLng(ListCuotas.SelectedItems(0).Tag))

                ' A fresh table holds the new row so it can be passed to the table adapter's
                ' Update, which inserts it as an added row.
                Dim oMoras As New cobrosDS.spMorasDataTable
                Dim oMora As cobrosDS.spMorasRow = oMoras.NewspMorasRow
                oMora.PrestamoID = curPrestamoRow.PrestamoID
                oMora.CuotaID = oCuota.CuotaID
                oMora.Numero = oCuota.Numero
                oMora.TipoDeCuota = TipoDeCobro.Mora
                oMora.Estado = ProBase.loanDocuments.cargoPendiente
                ' Rounded to the configured decimal places: with 2 places, 12.345 becomes 12.34,
                ' because Math.Round rounds midpoints to even.
                oMora.Monto = Math.Round(monto, Config.curConf.decimalPlaces)
                oMora.Fecha = dtpFecha.Value.Date
                oMoras.AddspMorasRow(oMora)
                oLoans.oLoans.spMorasTA.Update(oMora)

                ' After the insert, a note records the amount and the cuota against the loan and
                ' client. The loan balances are then recalculated so they include the new mora.
                oLoans.guardarAnotaciones("Se agregó una mora de " & FormatCurrency(oMora.Monto) & " a la cuota " & oCuota.Numero & ".",
                                          curPrestamoRow.PrestamoID, 0, curPrestamoRow.ClienteID, oLoans.currentTime, False,
                                          tipoDeSeguimientos.Prestamo, False, Nothing, Config.curConf.curEmpleadoID, True)
                oLoans.ActualizarPrestamoBalances(curPrestamoRow, oLoans.currentTime, Nothing, False)
                lblEstatus.Text = "Mora de " & FormatCurrency(oMora.Monto) & " agregada a la cuota " & oCuota.Numero & "."
                PTent.ManageLoan.refrescarCuotas(curPrestamoRow.PrestamoID)
                ' Clearing the amount means a repeated Enter fails validation instead of saving
                ' the same mora twice.
                txtMonto.Text = ""
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
