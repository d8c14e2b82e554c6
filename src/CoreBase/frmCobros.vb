Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Cobra los cargos pendientes de un préstamo: moras, seguros, gastos y cuotas, con su recibo.</summary>
    Public Class frmCobros
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The main window. It supplies oLoans and refreshes its loan tab after each charge is
        ''' recorded.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        Private curPrestamoRow As prestamosDS.spPrestamosRow
        Private esPrueba As Boolean
        ''' <summary>
        ''' Filled by oLoans.cargosPendientes and kept in the order it returns. mostrarReparto
        ''' overwrites AbonoPlaneado and DescuentoPlaneado on these same objects at every keystroke.
        ''' It stays Nothing until cargarCargos succeeds, and txtMonto_TextChanged checks for that.
        ''' </summary>
        Private curCargos As List(Of ProBase.loanDocuments.cargoDeCobro)
        ''' <summary>
        ''' The receipt class used for every print from this window, including reprints. The link
        ''' label switches it between its two values.
        ''' </summary>
        Private curClaseDeRecibo As claseDeRecibo = claseDeRecibo.COB_INMEDIATOS

        ''' <summary>Pide confirmación antes de registrar el cobro (parámetro Confirmar_Cobros_Por_Mensaje).</summary>
        Public confirmarCobros As Boolean = False
        ''' <summary>El último recibo emitido en esta ventana.</summary>
        Public curReciboID As String = Nothing

        Friend WithEvents lblPrestamo As New Label
        Friend WithEvents ListCargos As New ListView
        Friend WithEvents lblPendiente As New Label
        Friend WithEvents lblMonto As New Label
        Friend WithEvents txtMonto As New TextBox
        Friend WithEvents lblDescuento As New Label
        Friend WithEvents txtDescuento As New TextBox
        Friend WithEvents lnkReciboTipo As New LinkLabel
        Friend WithEvents chkImprimir As New CheckBox
        Friend WithEvents btnCobrar As New Button
        Friend WithEvents btnImprimirRecibo As New Button
        Friend WithEvents btnCerrar As New Button
        Friend WithEvents lblEstatus As New Label

        Public Sub New(PTent As GarveLin.frmPresTent, prestamoRow As prestamosDS.spPrestamosRow, esPrueba As Boolean)
            Me.PTent = PTent
            ' A late-bound member read on the form object, so it is resolved at run time rather
            ' than checked against the frmPresTent type.
            oLoans = CObj(PTent).oLoans
            Me.curPrestamoRow = prestamoRow
            Me.esPrueba = esPrueba

            prepararDialogo(Me, "Cobros del Préstamo " & prestamoRow.PrestamoID)
            ClientSize = New Drawing.Size(560, 440)

            lblPrestamo.SetBounds(12, 10, 536, 34)
            prepararLista(ListCargos, 12, 48, 536, 220)
            ListCargos.Columns.Add("Cargo", 150)
            ListCargos.Columns.Add("Número", 60)
            ListCargos.Columns.Add("Vence", 90)
            ListCargos.Columns.Add("Pendiente", 100, HorizontalAlignment.Right)
            ListCargos.Columns.Add("Abono", 100, HorizontalAlignment.Right)
            lblPendiente.SetBounds(12, 274, 536, 20)
            lblMonto.SetBounds(12, 304, 120, 20)
            lblMonto.Text = "Monto a cobrar:"
            txtMonto.SetBounds(140, 300, 140, 22)
            lblDescuento.SetBounds(12, 334, 120, 20)
            lblDescuento.Text = "Descuento en moras:"
            txtDescuento.SetBounds(140, 330, 140, 22)
            txtDescuento.Text = "0"
            lnkReciboTipo.SetBounds(300, 304, 248, 20)
            chkImprimir.SetBounds(300, 332, 248, 20)
            chkImprimir.Text = "Imprimir el recibo"
            ' The "print receipt" box starts from a company parameter, converted with CBool.
            chkImprimir.Checked = CBool(oLoans.downloadParametro(Parametros.imprimirRecibosPorDefecto, True))
            btnCobrar.SetBounds(12, 370, 120, 28)
            btnCobrar.Text = "&Cobrar"
            btnImprimirRecibo.SetBounds(140, 370, 140, 28)
            btnImprimirRecibo.Text = "&Imprimir Recibo"
            btnImprimirRecibo.Enabled = False
            btnCerrar.SetBounds(428, 370, 120, 28)
            btnCerrar.Text = "C&errar"
            lblEstatus.SetBounds(12, 408, 536, 24)
            Controls.AddRange(New Control() {lblPrestamo, ListCargos, lblPendiente, lblMonto, txtMonto, lblDescuento, txtDescuento,
                                             lnkReciboTipo, chkImprimir, btnCobrar, btnImprimirRecibo, btnCerrar, lblEstatus})
            AcceptButton = btnCobrar
            CancelButton = btnCerrar
            ' Turning discounts off also sets txtDescuento to "0". A caller that allows mora
            ' discounts has to set this property to True after construction.
            enableDescuentos = False
            mostrarClaseDeRecibo()
            ' Runs last, after the controls exist. It fills curCargos before it sets txtMonto, so
            ' the TextChanged handler triggered by that assignment already has charges to
            ' distribute.
            cargarCargos()
        End Sub

        ''' <summary>Permite descontar moras al cobrar (la función Asignar_Descuentos_a_Cuotas).</summary>
        Public Property enableDescuentos As Boolean
            Get
                Return txtDescuento.Enabled
            End Get
            Set(value As Boolean)
                txtDescuento.Enabled = value
                lblDescuento.Enabled = value
                ' Because the text changes, the planned distribution is recalculated without a
                ' discount (the TextChanged handler does this once curCargos is loaded).
                If Not value Then txtDescuento.Text = "0"
            End Set
        End Property

        ''' <summary>Muestra los cargos pendientes en el orden en que se cobran, con lo que les tocaría del monto escrito.</summary>
        Private Sub cargarCargos()
            Try
                curCargos = oLoans.cargosPendientes(curPrestamoRow.PrestamoID)
                lblPrestamo.Text = Config.curConf.curConsumidor & ": " & oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) &
                                   vbNewLine & "Préstamo " & curPrestamoRow.PrestamoID & "   Aprobado: " & FormatCurrency(curPrestamoRow.MontoAprobado)
                ' Sums the pending amount of every charge dated on or before the system's current
                ' date. Example: a 500 installment due yesterday, a 25 late fee due today and a
                ' 500 installment next month give Vencido 525 and Pendiente 1,025.
                Dim atrasado As Decimal = curCargos.Where(Function(c) c.Fecha.Date <= oLoans.currentDate).Sum(Function(c) c.Pendiente)
                lblPendiente.Text = "Pendiente: " & FormatCurrency(curCargos.Sum(Function(c) c.Pendiente)) & "    Vencido: " & FormatCurrency(atrasado) &
                                    "    Moras: " & FormatCurrency(curCargos.Where(Function(c) c.esMora).Sum(Function(c) c.Pendiente))
                ' Proposes the overdue total only when the amount box is empty. After a charge,
                ' btnCobrar_Click empties the box first, so the new overdue total is proposed.
                If txtMonto.Text = "" And atrasado > 0 Then txtMonto.Text = CStr(atrasado)
                mostrarReparto()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Recomputes the planned split for whatever is typed. Text that cannot be parsed counts as
        ''' 0, because TryParse leaves 0 on failure, and negative values are raised to 0.
        ''' </summary>
        Private Sub mostrarReparto()
            Dim monto As Decimal = 0, descuento As Decimal = 0
            Decimal.TryParse(txtMonto.Text, monto)
            Decimal.TryParse(txtDescuento.Text, descuento)
            ' Resets the planned amounts so each recalculation starts from zero rather than from
            ' the previous keystroke's plan.
            For Each oCargo In curCargos
                oCargo.AbonoPlaneado = 0
                oCargo.DescuentoPlaneado = 0
            Next
            ' The mora discount is distributed before the payment, and the payment is distributed
            ' over the same list afterwards.
            ProBase.loanDocuments.distribuirDescuentoEnMoras(curCargos, Math.Max(0D, descuento))
            ProBase.loanDocuments.distribuirCobro(curCargos, Math.Max(0D, monto))
            ListCargos.BeginUpdate()
            ListCargos.Items.Clear()
            For Each oCargo In curCargos
                Dim oItem As New ListViewItem(ProBase.loanDocuments.nombreDeCargo(oCargo.TipoDeCuota))
                oItem.SubItems.Add(CStr(oCargo.Numero))
                oItem.SubItems.Add(oCargo.Fecha.ToShortDateString)
                oItem.SubItems.Add(FormatCurrency(oCargo.Pendiente))
                ' The Abono column shows payment plus discount for each charge, and stays blank
                ' when neither reaches it.
                oItem.SubItems.Add(If(oCargo.AbonoPlaneado + oCargo.DescuentoPlaneado > 0, FormatCurrency(oCargo.AbonoPlaneado + oCargo.DescuentoPlaneado), ""))
                ' Red marks the same overdue rule used for the Vencido total.
                If oCargo.Fecha.Date <= oLoans.currentDate Then oItem.ForeColor = Drawing.Color.Red
                ListCargos.Items.Add(oItem)
            Next
            ListCargos.EndUpdate()
        End Sub

        ''' <summary>
        ''' Handles both boxes, so changing either the amount or the discount refreshes the list.
        ''' The guard skips events raised before the first load.
        ''' </summary>
        Private Sub txtMonto_TextChanged(sender As Object, e As EventArgs) Handles txtMonto.TextChanged, txtDescuento.TextChanged
            If curCargos IsNot Nothing Then mostrarReparto()
        End Sub

        Private Sub mostrarClaseDeRecibo()
            lnkReciboTipo.Text = "Recibo: " & If(curClaseDeRecibo = claseDeRecibo.COB_INMEDIATOS, "Cobro inmediato", "Extra administrativo")
        End Sub

        Private Sub lnkReciboTipo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkReciboTipo.LinkClicked
            curClaseDeRecibo = If(curClaseDeRecibo = claseDeRecibo.COB_INMEDIATOS, claseDeRecibo.EXTADM, claseDeRecibo.COB_INMEDIATOS)
            mostrarClaseDeRecibo()
        End Sub

        ''' <summary>
        ''' Validates in this order: the amount must parse and be above zero, then the discount is
        ''' checked only when discounts are enabled and the box is not blank. In every other case
        ''' descuento stays 0, because TryParse is never reached.
        ''' </summary>
        Private Sub btnCobrar_Click(sender As Object, e As EventArgs) Handles btnCobrar.Click
            Dim monto As Decimal = 0, descuento As Decimal = 0
            Try
                If Not Decimal.TryParse(txtMonto.Text, monto) OrElse monto <= 0 Then
                    debugg.handleMessage("Debe escribir un monto mayor que cero.")
                    txtMonto.Focus()
                    Exit Sub
                End If
                If enableDescuentos AndAlso txtDescuento.Text.Trim <> "" AndAlso Not Decimal.TryParse(txtDescuento.Text, descuento) Then
                    debugg.handleMessage("El descuento no es un monto válido.")
                    Exit Sub
                End If
                If confirmarCobros Then
                    If MsgBox("¿Desea cobrar " & FormatCurrency(monto) & If(descuento > 0, " con un descuento en moras de " & FormatCurrency(descuento), "") &
                              " al Préstamo " & curPrestamoRow.PrestamoID & "?", MsgBoxStyle.YesNo, "Confirmar Cobro") <> MsgBoxResult.Yes Then
                        lblEstatus.Text = "El cobro ha sido cancelado."
                        Exit Sub
                    End If
                End If
                ' Records the charge at oLoans.currentTime for the logged-in employee and keeps
                ' the returned receipt ID for printing and reprinting.
                curReciboID = oLoans.registrarCobro(curPrestamoRow, monto, descuento, Config.curConf.curEmpleadoID, oLoans.currentTime)
                lblEstatus.Text = "Cobro registrado con el recibo " & curReciboID & "."
                btnImprimirRecibo.Enabled = True
                ' Printing happens before the reload, while curReciboID still holds the new
                ' receipt.
                If chkImprimir.Checked Then imprimirRecibo()
                ' Emptying the box lets cargarCargos propose the new overdue amount. Resetting the
                ' discount clears the old one from the plan.
                txtMonto.Text = ""
                txtDescuento.Text = "0"
                cargarCargos()
                ' Las cuotas y los saldos de la pestaña de préstamos muestran el cobro.
                PTent.ManageLoan.refrescarCuotas(curPrestamoRow.PrestamoID)
            Catch ex As ArgumentException
                debugg.handleMessage(ex.Message)
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub imprimirRecibo()
            ' Prints with the receipt class selected at the moment of printing. Switching the link
            ' after a charge changes the class used for a reprint.
            oLoans.imprimirRecibo(curReciboID, True, curClaseDeRecibo)
            lblEstatus.Text = "Recibo " & curReciboID & " impreso."
        End Sub

        Private Sub btnImprimirRecibo_Click(sender As Object, e As EventArgs) Handles btnImprimirRecibo.Click
            Try
                ' Does nothing before the first charge in this window; the button itself stays
                ' disabled until then.
                If curReciboID IsNot Nothing Then imprimirRecibo()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

        Public Sub destroy()
            Dispose()
        End Sub

    End Class

End Namespace
