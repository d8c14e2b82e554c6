Imports CoreDB
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Los saldos de un préstamo a una fecha de corte (loanManager.calcularSaldo): lo cobrado, lo atrasado, el capital y el balance.</summary>
    Public Class frmSaldos
        Inherits System.Windows.Forms.Form

        Private PTent As GarveLin.frmPresTent
        Private oLoans As ProBase.loanDocuments
        Private curPrestamoRow As prestamosDS.spPrestamosRow
        ''' <summary>Los últimos saldos calculados en esta ventana.</summary>
        Private oSaldos As loanBase.Saldos = Nothing

        Friend WithEvents lblPrestamo As New Label
        Friend WithEvents lblFecha As New Label
        Friend WithEvents dtpFechaDeCorte As New DateTimePicker
        Friend WithEvents chkIncluirCargos As New CheckBox
        Friend WithEvents chkHoyEsVencido As New CheckBox
        Friend WithEvents ListSaldos As New ListView
        Friend WithEvents btnCerrar As New Button

        ''' <summary>
        ''' The row is checked before any control is built, so no window is created when no loan was
        ''' chosen.
        ''' </summary>
        Public Sub New(oLoans As ProBase.loanDocuments, prestamoRow As prestamosDS.spPrestamosRow, PTent As GarveLin.frmPresTent)
            Me.PTent = PTent
            Me.oLoans = oLoans
            If prestamoRow Is Nothing Then Throw New ArgumentNullException("prestamoRow", "Debe elegir un préstamo.")
            curPrestamoRow = prestamoRow

            Text = "Detalle de Saldos del Préstamo " & prestamoRow.PrestamoID
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = True
            ClientSize = New Drawing.Size(460, 560)

            lblPrestamo.SetBounds(12, 10, 436, 34)
            lblFecha.SetBounds(12, 52, 100, 20)
            lblFecha.Text = "Fecha de corte:"
            dtpFechaDeCorte.SetBounds(116, 48, 130, 22)
            dtpFechaDeCorte.Format = DateTimePickerFormat.Short
            ' Setting these values fires the handlers below, but they skip recalculation because
            ' oSaldos is still Nothing at this point.
            dtpFechaDeCorte.Value = oLoans.currentDate
            chkIncluirCargos.SetBounds(12, 78, 436, 20)
            chkIncluirCargos.Text = "Incluir moras, gastos, seguros e impuestos"
            chkIncluirCargos.Checked = True
            chkHoyEsVencido.SetBounds(12, 100, 436, 20)
            chkHoyEsVencido.Text = "Lo que vence en la fecha de corte ya está atrasado"
            prepararLista(ListSaldos, 12, 126, 436, 384)
            ListSaldos.HeaderStyle = ColumnHeaderStyle.Nonclickable
            ListSaldos.Columns.Add("Concepto", 270)
            ListSaldos.Columns.Add("Monto", 140, HorizontalAlignment.Right)
            btnCerrar.SetBounds(348, 520, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {lblPrestamo, lblFecha, dtpFechaDeCorte, chkIncluirCargos, chkHoyEsVencido, ListSaldos, btnCerrar})
            CancelButton = btnCerrar
            ' The first calculation runs here, once every control holds its starting value; it
            ' also sets oSaldos, which enables recalculation on later changes.
            mostrarSaldos()
        End Sub

        ''' <summary>
        ''' Group header: bold text and an empty amount cell, so headers and lines line up in the
        ''' two columns.
        ''' </summary>
        Private Sub agregarGrupo(titulo As String)
            Dim oItem As New ListViewItem(titulo)
            oItem.Font = New Drawing.Font(ListSaldos.Font, Drawing.FontStyle.Bold)
            oItem.SubItems.Add("")
            ListSaldos.Items.Add(oItem)
        End Sub

        Private Sub agregarLinea(concepto As String, valor As String)
            ' The three leading spaces indent each line under its group header.
            Dim oItem As New ListViewItem("   " & concepto)
            oItem.SubItems.Add(valor)
            ListSaldos.Items.Add(oItem)
        End Sub

        Private Sub agregarMonto(concepto As String, monto As Decimal)
            ' Amounts use the configured number of decimal places, so every line is rounded the
            ' same way.
            agregarLinea(concepto, FormatCurrency(monto, Config.curConf.decimalPlaces))
        End Sub

        ''' <summary>Calcula los saldos a la fecha de corte y los muestra.</summary>
        Private Sub mostrarSaldos()
            Try
                lblPrestamo.Text = Config.curConf.curConsumidor & ": " & oLoans.spClientesTA.spClienteNombreCompletoPrestamoID(curPrestamoRow.PrestamoID) &
                                   vbNewLine & "Préstamo " & curPrestamoRow.PrestamoID & "   Aprobado: " & FormatCurrency(curPrestamoRow.MontoAprobado) &
                                   "   Cuotas: " & curPrestamoRow.CantidadDeCuotas
                ' A fresh Saldos object on each call, so no value from an earlier date or option
                ' is carried over.
                oSaldos = New loanBase.Saldos
                ' calcularSaldo fills oSaldos using only the date part of the cut-off, whether
                ' what falls due that day already counts as late, and whether charges are
                ' included.
                oLoans.oLoans.calcularSaldo(curPrestamoRow, dtpFechaDeCorte.Value.Date, chkHoyEsVencido.Checked, chkIncluirCargos.Checked, oSaldos, False)

                ' The list is cleared and refilled in one update, so changing an option redraws it
                ' only once.
                ListSaldos.BeginUpdate()
                ListSaldos.Items.Clear()
                With oSaldos
                    agregarGrupo("Cobrado")
                    agregarMonto("Capital", .rCapitalCobrado)
                    agregarMonto("Intereses", .rInteresCobrado)
                    agregarMonto("Gastos y cargos", .rCargosCobrado)
                    agregarMonto("Seguros", .rSegurosCobrado)
                    agregarMonto("Moras", .rMorasCobradas)
                    agregarMonto("Impuestos", .rImpuestoSaldados)
                    agregarMonto("Total cobrado", .rTotalCobrado)
                    agregarLinea("Cuotas saldadas", CStr(.cuotasSaldadas))

                    agregarGrupo("Atrasado al " & dtpFechaDeCorte.Value.ToShortDateString)
                    agregarLinea("Cuotas atrasadas", CStr(.cuotasAtrasadas))
                    agregarMonto("Monto en cuotas atrasadas", .montoEnPagosAtrasados)
                    agregarMonto("Capital atrasado", .rCapitalAtrasado)
                    agregarMonto("Intereses atrasados", .retInteresesAtrasados)
                    agregarMonto("Impuestos atrasados", .rImpuestosAtrasados)
                    ' The counts go into the labels, for example "Moras vencidas (2)" when two
                    ' late fees are overdue.
                    agregarMonto("Moras vencidas (" & .cantidadDeMorasVencidas & ")", .returnMorasVencidas)
                    agregarMonto("Gastos vencidos (" & .cantidadDeCostosVencidos & ")", .returnCostosVencidos)
                    agregarMonto("Seguros vencidos (" & .cantidadDeSegurosVencidos & ")", .montoSeguroVencidos)
                    agregarMonto("Total vencido (cuotas e impuestos)", .rTotalVencido)
                    agregarMonto("Total atrasado", .totalAtrasado)

                    agregarGrupo("Capital")
                    agregarMonto("Capital prestado", .rCapitalPrestado)
                    agregarMonto("Capital incurrido", .rCapitalIncurrido)
                    agregarMonto("Capital por incurrir", .rCapitalNoIncurrido)
                    agregarMonto("Capital pendiente", .rCapitalPendiente)

                    agregarGrupo("Balance")
                    agregarMonto("Balance para saldar", .curBalance)
                    agregarMonto("Deuda al término", .deudaAlTermino)
                End With
                ListSaldos.EndUpdate()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub opciones_Changed(sender As Object, e As EventArgs) Handles dtpFechaDeCorte.ValueChanged, chkIncluirCargos.CheckedChanged, chkHoyEsVencido.CheckedChanged
            ' Ignores the events raised while the constructor sets the starting values; after the
            ' first calculation, any change to the date or either box recalculates right away.
            If oSaldos IsNot Nothing Then mostrarSaldos()
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
