Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.CoreBase

    ''' <summary>
    ''' Los ciclos de intereses de un préstamo: la tasa mensual de cada cuota sobre la base de su
    ''' interés, agrupada en ciclos de igual tasa; con permitirCambios pone otra tasa a un tramo de
    ''' cuotas pendientes.
    ''' </summary>
    Public Class frmInteresVariable
        Inherits System.Windows.Forms.Form

        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oPrestamos As ProBase.loanDocuments
        ''' <summary>El motor de los préstamos del llamador (fracción de mes de cada forma de pago).</summary>
        Private oLoans As loanBase.loanManager
        Private curPrestamoID As String
        Private curPrestamoRow As prestamosDS.spPrestamosRow
        ''' <summary>
        ''' The loan's installments as read by cargarCuotas. btnAplicar edits these rows and saves
        ''' the whole table.
        ''' </summary>
        Private curCuotasTable As prestamosDS.spCuotasDataTable
        ''' <summary>True desde la lista de préstamos: se puede cambiar la tasa; False (pantalla del contrato): sólo se ven los ciclos.</summary>
        Private permitirCambios As Boolean
        ''' <summary>
        ''' La base del interés de cada cuota (por CuotaID): lo que da la fórmula del préstamo
        ''' (calcularCuotas) con la tasa del contrato, dividido por esa tasa; sin ella, el capital
        ''' pendiente antes de la cuota.
        ''' </summary>
        Private oBase As New Dictionary(Of Long, Decimal)
        ''' <summary>Las cuotas con abonos vigentes (no se recalculan).</summary>
        Private oConAbonos As New HashSet(Of Long)

        Friend WithEvents lblPrestamo As New Label
        Friend WithEvents ListCuotas As New ListView
        Friend WithEvents ListCiclos As New ListView
        Friend WithEvents lblDesde As New Label
        Friend WithEvents nudDesde As New NumericUpDown
        Friend WithEvents lblHasta As New Label
        Friend WithEvents nudHasta As New NumericUpDown
        Friend WithEvents lblTasa As New Label
        Friend WithEvents txtTasa As New TextBox
        Friend WithEvents btnAplicar As New Button
        Friend WithEvents btnCerrar As New Button
        Friend WithEvents lblEstatus As New Label

        Public Sub New(PTent As GarveLin.frmPresTent, oLoans As loanBase.loanManager, prestamoID As String, permitirCambios As Boolean)
            Me.PTent = PTent
            oPrestamos = CObj(PTent).oLoans
            ' If no loan manager is passed, the one held by the main window's loans object is
            ' used.
            Me.oLoans = If(oLoans, oPrestamos.oLoans)
            curPrestamoID = prestamoID
            Me.permitirCambios = permitirCambios

            prepararDialogo(Me, "Ciclos de Intereses del Préstamo " & prestamoID)
            ClientSize = New Drawing.Size(720, 500)

            lblPrestamo.SetBounds(12, 10, 696, 34)
            prepararLista(ListCuotas, 12, 48, 470, 330)
            ListCuotas.Columns.Add("Cuota", 45)
            ListCuotas.Columns.Add("Vence", 75)
            ListCuotas.Columns.Add("Base", 85, HorizontalAlignment.Right)
            ListCuotas.Columns.Add("Capital", 70, HorizontalAlignment.Right)
            ListCuotas.Columns.Add("Interés", 70, HorizontalAlignment.Right)
            ListCuotas.Columns.Add("Tasa %", 55, HorizontalAlignment.Right)
            ListCuotas.Columns.Add("Estado", 60)
            prepararLista(ListCiclos, 490, 48, 218, 330)
            ListCiclos.Columns.Add("Desde", 55)
            ListCiclos.Columns.Add("Hasta", 55)
            ListCiclos.Columns.Add("Tasa mensual", 95, HorizontalAlignment.Right)
            lblDesde.SetBounds(12, 392, 80, 20)
            lblDesde.Text = "Desde cuota:"
            nudDesde.SetBounds(96, 388, 70, 22)
            lblHasta.SetBounds(180, 392, 80, 20)
            lblHasta.Text = "Hasta cuota:"
            nudHasta.SetBounds(264, 388, 70, 22)
            lblTasa.SetBounds(350, 392, 110, 20)
            lblTasa.Text = "Tasa % mensual:"
            txtTasa.SetBounds(462, 388, 80, 22)
            btnAplicar.SetBounds(556, 384, 152, 28)
            btnAplicar.Text = "&Aplicar Tasa"
            btnCerrar.SetBounds(608, 424, 100, 28)
            btnCerrar.Text = "&Cerrar"
            lblEstatus.SetBounds(12, 424, 580, 70)
            Controls.AddRange(New Control() {lblPrestamo, ListCuotas, ListCiclos, lblDesde, nudDesde, lblHasta, nudHasta, lblTasa, txtTasa,
                                             btnAplicar, btnCerrar, lblEstatus})
            CancelButton = btnCerrar
            ' Without permitirCambios, the range, rate and apply controls stay disabled, which
            ' leaves a view that only shows the cycles.
            For Each oControl As Control In New Control() {lblDesde, nudDesde, lblHasta, nudHasta, lblTasa, txtTasa, btnAplicar}
                oControl.Enabled = permitirCambios
            Next
            cargarCuotas()
        End Sub

        Private Function fraccionDeMes() As Decimal
            ' Gives the period length as a fraction of a month for the loan's payment frequency,
            ' following the roundMesesA30Dias parameter. tasaDe, the contract rate in cargarCuotas
            ' and btnAplicar all scale by it.
            Return oLoans.fraccionDeMes(curPrestamoRow.FrecuenciaDePagos, CBool(oPrestamos.downloadParametro(Parametros.roundMesesA30Dias, False)))
        End Function

        Private Function esActiva(oCuota As prestamosDS.spCuotasRow) As Boolean
            ' Deactivated and deleted installments are left out of every list, range and change.
            ' Paid and pending installments both count as active.
            Return oCuota.Estado <> ProBase.loanDocuments.cargoDesactivado And oCuota.Estado <> ProBase.loanDocuments.cargoEliminado
        End Function

        ''' <summary>La tasa mensual (%) del interés de la cuota sobre su base.</summary>
        Private Function tasaDe(oCuota As prestamosDS.spCuotasRow) As Decimal
            ' oBase must already hold this installment, and cargarCuotas fills it for every active
            ' one.
            Dim capital As Decimal = oBase(oCuota.CuotaID)
            Dim fraccion As Decimal = fraccionDeMes()
            ' A zero or negative base or fraction yields 0 rather than a division.
            If capital <= 0 Or fraccion <= 0 Then Return 0D
            ' Interest divided by the base gives the rate per period, and dividing by the fraction
            ' turns it into a monthly rate. Example: interest 150, base 10000 and fraction 0.5
            ' give 150/10000 = 0.015, then /0.5 = 0.03, then ×100 = 3.00%.
            Return Math.Round(oCuota.Interes / capital / fraccion * 100D, 2)
        End Function

        ''' <summary>
        ''' Lee el préstamo y sus cuotas activas con la base del interés de cada una (oBase); el
        ''' capital pendiente antes de una cuota es el capital de ella y de las que la siguen.
        ''' </summary>
        Private Sub cargarCuotas()
            Try
                ' Only the first row of the query is used. No row means the loan is not found, and
                ' nothing else is loaded.
                curPrestamoRow = oPrestamos.spPrestamosTA.spPrestamoID(curPrestamoID).FirstOrDefault()
                If curPrestamoRow Is Nothing Then
                    lblPrestamo.Text = "No existe el préstamo " & curPrestamoID & "."
                    btnAplicar.Enabled = False
                    Exit Sub
                End If
                lblPrestamo.Text = Config.curConf.curConsumidor & ": " & oPrestamos.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoID) &
                                   vbNewLine & "Préstamo " & curPrestamoID & "   Capital: " & FormatCurrency(curPrestamoRow.MontoPrestamo) &
                                   "   Tasa del contrato: " & curPrestamoRow.Interes & "% mensual"
                curCuotasTable = oPrestamos.spCuotasTA.spCuotasPrestamoID(curPrestamoID)
                ' Installments with a vigente payment go into oConAbonos. They show as Abonada,
                ' and btnAplicar never changes them.
                oConAbonos.Clear()
                For Each oAbono In oPrestamos.spAbonosTA.spAbonosPrestamoIDEstadoRows(estados.vigente, curPrestamoID)
                    oConAbonos.Add(oAbono.CuotaID)
                Next
                ' Active installments are sorted by number, because the running balance and the
                ' cycles below depend on this order.
                Dim oActivas = curCuotasTable.Where(Function(c) esActiva(c)).OrderBy(Function(c) c.Numero).ToList()
                oBase.Clear()
                ' The contract rate per period, as a fraction. Example: 5% monthly with a fraction
                ' of 0.5 gives 0.025.
                Dim tasaDelContrato As Decimal = curPrestamoRow.Interes / 100D * fraccionDeMes()
                ' The formula schedule is computed only for a positive rate, since each base is
                ' its interest divided by this rate.
                Dim oCalculo As prestamosDS.spCuotasDataTable = If(tasaDelContrato > 0, oPrestamos.calcularCuotas(curPrestamoRow), Nothing)
                ' Starts as the sum of all active principal, which is the balance before the first
                ' installment.
                Dim restante As Decimal = oActivas.Sum(Function(c) c.Principal)
                For Each oCuota In oActivas
                    ' Formula rows and stored installments are matched by Numero. With no match,
                    ' the running balance is used instead.
                    Dim oFormula As prestamosDS.spCuotasRow = If(oCalculo Is Nothing, Nothing, oCalculo.FirstOrDefault(Function(c) c.Numero = oCuota.Numero))
                    ' Example: formula interest 250 at 0.025 gives a base of 10000. Without a
                    ' formula, three installments with 100 principal each get bases 300, 200 and
                    ' 100.
                    oBase(oCuota.CuotaID) = If(oFormula Is Nothing, restante, Math.Round(oFormula.Interes / tasaDelContrato, 2))
                    ' Decremented after the base is stored, so each base includes the
                    ' installment's own principal.
                    restante -= oCuota.Principal
                Next

                ' Suspends redrawing of the installment list while it is refilled.
                ListCuotas.BeginUpdate()
                ListCuotas.Items.Clear()
                ListCiclos.Items.Clear()
                ' A Nothing cycle starts the first group, and tasaDelCiclo holds the rate of the
                ' group being extended.
                Dim oCiclo As ListViewItem = Nothing, tasaDelCiclo As Decimal = -1
                For Each oCuota In oActivas
                    Dim tasa As Decimal = tasaDe(oCuota)
                    Dim oItem As New ListViewItem(CStr(oCuota.Numero))
                    oItem.SubItems.Add(oCuota.Fecha.ToShortDateString)
                    oItem.SubItems.Add(FormatCurrency(oBase(oCuota.CuotaID)))
                    oItem.SubItems.Add(FormatCurrency(oCuota.Principal))
                    oItem.SubItems.Add(FormatCurrency(oCuota.Interes))
                    oItem.SubItems.Add(tasa.ToString("0.00"))
                    oItem.SubItems.Add(If(oCuota.Estado = ProBase.loanDocuments.cargoSaldado, "Saldada", If(oConAbonos.Contains(oCuota.CuotaID), "Abonada", "Pendiente")))
                    ListCuotas.Items.Add(oItem)
                    ' A new cycle starts whenever the rounded rate differs from the previous
                    ' installment's; otherwise only its Hasta moves on. Example: rates 3, 3, 4, 3
                    ' give cycles 1–2 at 3%, 3–3 at 4% and 4–4 at 3%, because a rate that returns
                    ' later opens a new cycle.
                    If oCiclo Is Nothing OrElse tasa <> tasaDelCiclo Then
                        oCiclo = New ListViewItem(CStr(oCuota.Numero))
                        oCiclo.SubItems.Add(CStr(oCuota.Numero))
                        oCiclo.SubItems.Add(tasa.ToString("0.00") & "%")
                        ListCiclos.Items.Add(oCiclo)
                        tasaDelCiclo = tasa
                    Else
                        oCiclo.SubItems(1).Text = CStr(oCuota.Numero)
                    End If
                Next
                ListCuotas.EndUpdate()

                ' With no active installments there is nothing to apply a rate to.
                If oActivas.Count = 0 Then
                    lblEstatus.Text = "El préstamo no tiene cuotas todavía."
                    btnAplicar.Enabled = False
                Else
                    ' The range is set before Value, because NumericUpDown rejects a Value outside
                    ' Minimum..Maximum.
                    nudDesde.Minimum = oActivas.First.Numero
                    nudDesde.Maximum = oActivas.Last.Numero
                    nudHasta.Minimum = oActivas.First.Numero
                    nudHasta.Maximum = oActivas.Last.Numero
                    ' The range starts at the first installment btnAplicar could change, meaning
                    ' pending with no vigente payment. If there is none, both ends point to the
                    ' last installment.
                    Dim primeraPendiente = oActivas.FirstOrDefault(Function(c) c.Estado = ProBase.loanDocuments.cargoPendiente And Not oConAbonos.Contains(c.CuotaID))
                    nudDesde.Value = If(primeraPendiente Is Nothing, oActivas.Last.Numero, primeraPendiente.Numero)
                    nudHasta.Value = oActivas.Last.Numero
                    ' Filled only while empty, so after a reload the rate just typed stays in the
                    ' box.
                    If txtTasa.Text = "" Then txtTasa.Text = CStr(curPrestamoRow.Interes)
                End If
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Pone la tasa mensual escrita a las cuotas pendientes y sin abonos del tramo: su interés
        ''' pasa a ser la tasa sobre su base (oBase) y su monto, capital más interés. El
        ''' capital de cada cuota no cambia. Guarda, anota el cambio y pone al día los balances.
        ''' </summary>
        Private Sub btnAplicar_Click(sender As Object, e As EventArgs) Handles btnAplicar.Click
            Dim tasa As Decimal = 0
            Try
                ' Checked again here so a window opened without permitirCambios never writes.
                If Not permitirCambios Then Exit Sub
                ' Rejects text that is not a number and negative rates. A rate of 0 is allowed and
                ' sets the interest to 0.
                If Not Decimal.TryParse(txtTasa.Text, tasa) OrElse tasa < 0 Then
                    debugg.handleMessage("Debe escribir una tasa mensual válida.")
                    txtTasa.Focus()
                    Exit Sub
                End If
                Dim desde As Integer = CInt(nudDesde.Value), hasta As Integer = CInt(nudHasta.Value)
                ' Both ends of the range are inclusive.
                If hasta < desde Then debugg.handleMessage("La cuota final debe ser mayor o igual que la inicial.") : Exit Sub
                Dim fraccion As Decimal = fraccionDeMes()
                Dim cambiadas As Integer = 0, omitidas As Integer = 0
                ' Only active installments numbered inside the range are examined. Inactive ones
                ' are neither changed nor counted as omitted.
                For Each oCuota In curCuotasTable.Where(Function(c) esActiva(c) And c.Numero >= desde And c.Numero <= hasta)
                    ' Paid installments, any other non-pending state, and installments with
                    ' vigente payments are counted as omitted and keep their interest.
                    If oCuota.Estado <> ProBase.loanDocuments.cargoPendiente Or oConAbonos.Contains(oCuota.CuotaID) Then
                        omitidas += 1
                        Continue For
                    End If
                    ' Example: base 10000 at 4% monthly with a fraction of 0.5 gives 10000 × 0.04
                    ' × 0.5 = 200, rounded to the configured decimal places.
                    oCuota.Interes = Math.Round(oBase(oCuota.CuotaID) * tasa / 100D * fraccion, Config.curConf.decimalPlaces)
                    ' The principal is kept, so only the interest part of the amount changes.
                    oCuota.Monto = oCuota.Principal + oCuota.Interes
                    cambiadas += 1
                Next
                ' Nothing is saved or noted when no installment qualified.
                If cambiadas = 0 Then
                    debugg.handleMessage("No hay cuotas pendientes sin abonos entre la " & desde & " y la " & hasta & ".")
                    Exit Sub
                End If
                ' Saved before reloading, because cargarCuotas reads the installments from the
                ' database again and the edits would otherwise be lost.
                oPrestamos.spCuotasTA.Update(curCuotasTable)
                ' The note records the rate, the range and how many installments changed.
                oPrestamos.guardarAnotaciones("Tasa de " & tasa & "% mensual aplicada a las cuotas " & desde & " a " & hasta & " (" & cambiadas & " cuotas).",
                                              curPrestamoID, 0, curPrestamoRow.ClienteID, oPrestamos.currentTime, False, tipoDeSeguimientos.Prestamo,
                                              False, Nothing, Config.curConf.curEmpleadoID, True)
                oPrestamos.ActualizarPrestamoBalances(curPrestamoRow, oPrestamos.currentTime, Nothing, False)
                cargarCuotas()
                ' Set after cargarCuotas, so the result message is what stays on screen.
                lblEstatus.Text = "Se aplicó la tasa de " & tasa & "% mensual a " & cambiadas & " cuotas." &
                                  If(omitidas > 0, " " & omitidas & " cuotas saldadas o con abonos no cambiaron.", "")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
