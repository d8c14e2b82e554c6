Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.ProBase

    ''' <summary>Renegocia o reacredita un préstamo: su saldo pendiente (y un monto adicional) en cuotas nuevas.</summary>
    Public Class frmRefinanciar
        Inherits System.Windows.Forms.Form

        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' The loan row being restructured. Its PrestamoID titles the window and the confirmation,
        ''' and its Interes, CantidadDeCuotas and FrecuenciaDePagos prefill the inputs.
        ''' </summary>
        Private curPrestamoRow As prestamosDS.spPrestamosRow
        Private curTipo As tipoDeRestructuracion
        Private oCoreCredit As Object
        ''' <summary>El préstamo quedó reestructurado.</summary>
        Public reestructurado As Boolean = False

        Friend WithEvents lblSaldo As New Label
        Friend WithEvents lblAdicional As New Label
        Friend WithEvents txtAdicional As New TextBox
        Friend WithEvents lblInteres As New Label
        Friend WithEvents txtInteres As New TextBox
        Friend WithEvents lblCuotas As New Label
        Friend WithEvents txtCuotas As New TextBox
        Friend WithEvents lblFrecuencia As New Label
        Friend WithEvents cbxFrecuencia As New ComboBox
        Friend WithEvents lblFecha As New Label
        Friend WithEvents dtpFecha As New DateTimePicker
        Friend WithEvents btnAceptar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, prestamoRow As prestamosDS.spPrestamosRow, tipo As tipoDeRestructuracion, oCoreCredit As Object)
            Me.PTent = PTent
            ' Read late-bound through CObj, so PTent must expose a public oLoans at run time.
            ' Every total, the default date and the restructuring itself go through this object.
            oLoans = CObj(PTent).oLoans
            Me.curPrestamoRow = prestamoRow
            Me.curTipo = tipo
            Me.oCoreCredit = oCoreCredit
            ' Any tipo other than Renegociar is titled "Reacreditar", so the Revolver type also
            ' shows that title.
            Text = If(tipo = tipoDeRestructuracion.Renegociar, "Renegociar", "Reacreditar") & " Préstamo " & prestamoRow.PrestamoID
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Drawing.Size(400, 270)
            lblSaldo.SetBounds(12, 10, 376, 36)
            Dim y As Integer = 54
            ' Each label and input pair takes one row, 32 pixels below the last. The rows start at
            ' y = 54, 86, 118, 150 and 182. The last input ends at 204, which leaves room for the
            ' buttons at 226. Each label sits 4 pixels lower so its text lines up with its input.
            For Each par In {New Control() {lblAdicional, txtAdicional}, New Control() {lblInteres, txtInteres}, New Control() {lblCuotas, txtCuotas},
                             New Control() {lblFrecuencia, cbxFrecuencia}, New Control() {lblFecha, dtpFecha}}
                par(0).SetBounds(12, y + 4, 150, 20)
                par(1).SetBounds(170, y, 218, 22)
                y += 32
            Next
            lblAdicional.Text = "Monto adicional:"
            txtAdicional.Text = "0"
            ' Only the Revolver type may add new money. For other types the field stays at "0",
            ' and that value is still parsed and passed on.
            txtAdicional.Enabled = tipo = tipoDeRestructuracion.Revolver
            lblInteres.Text = "Interés (% mensual):"
            txtInteres.Text = CStr(prestamoRow.Interes)
            lblCuotas.Text = "Cantidad de cuotas:"
            txtCuotas.Text = CStr(prestamoRow.CantidadDeCuotas)
            lblFrecuencia.Text = "Frecuencia de pagos:"
            cbxFrecuencia.DropDownStyle = ComboBoxStyle.DropDownList
            cbxFrecuencia.Items.AddRange([Enum].GetNames(GetType(FrecuenciaDePagos)))
            ' Clamps the stored frequency into the list range. With five names, a stored 7 selects
            ' index 4 and a stored -1 selects index 0. The index itself is later passed back as
            ' the frequency value.
            cbxFrecuencia.SelectedIndex = Math.Max(0, Math.Min(cbxFrecuencia.Items.Count - 1, prestamoRow.FrecuenciaDePagos))
            lblFecha.Text = "Inicio de las cuotas:"
            ' New installments default to starting on the loan module's current date, not the
            ' machine clock.
            dtpFecha.Value = oLoans.currentDate
            btnAceptar.SetBounds(170, 226, 100, 28)
            btnAceptar.Text = "&Aceptar"
            btnCancelar.SetBounds(288, 226, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblSaldo, lblAdicional, txtAdicional, lblInteres, txtInteres, lblCuotas, txtCuotas, lblFrecuencia, cbxFrecuencia,
                                             lblFecha, dtpFecha, btnAceptar, btnCancelar})
            AcceptButton = btnAceptar
            CancelButton = btnCancelar
            Try
                Dim oCargos = oLoans.cargosPendientes(prestamoRow.PrestamoID)
                ' Pendiente adds every unpaid charge. Vencido adds only charges due on or before
                ' currentDate. For example, charges of 100 due yesterday and 50 due tomorrow show
                ' Pendiente 150 and Vencido 100.
                lblSaldo.Text = "Pendiente: " & FormatCurrency(oCargos.Sum(Function(c) c.Pendiente)) & "    Vencido: " &
                                FormatCurrency(oCargos.Where(Function(c) c.Fecha.Date <= oLoans.currentDate).Sum(Function(c) c.Pendiente))
            Catch ex As Exception
                ' If the totals fail, the error is logged and the dialog still opens with an empty
                ' balance label.
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            Dim adicional As Decimal = 0, interes As Decimal = 0, cuotas As Integer = 0
            Try
                ' Inputs are checked in order and the first invalid one stops the click, before
                ' any confirmation or database work. Zero is allowed for the additional amount and
                ' the interest, but not for the number of installments.
                If Not Decimal.TryParse(txtAdicional.Text, adicional) OrElse adicional < 0 Then
                    debugg.handleMessage("El monto adicional no es válido.") : Exit Sub
                End If
                ' The percent sign is removed so that "3.5%" parses as 3.5.
                If Not Decimal.TryParse(txtInteres.Text.Replace("%", ""), interes) OrElse interes < 0 Then
                    debugg.handleMessage("El interés no es válido.") : Exit Sub
                End If
                If Not Integer.TryParse(txtCuotas.Text, cuotas) OrElse cuotas <= 0 Then
                    debugg.handleMessage("La cantidad de cuotas debe ser mayor que cero.") : Exit Sub
                End If
                If MsgBox("Las cuotas pendientes del Préstamo " & curPrestamoRow.PrestamoID & " serán reemplazadas. ¿Desea continuar?",
                          MsgBoxStyle.YesNo, Text) <> MsgBoxResult.Yes Then Exit Sub
                ' The time of day is dropped from the start date.
                Dim capital As Decimal = oLoans.reestructurarPrestamo(curPrestamoRow, curTipo, adicional, interes, cuotas, cbxFrecuencia.SelectedIndex,
                                                                            dtpFecha.Value.Date, Config.curConf.curEmpleadoID)
                ' Set right after the restructuring succeeds. If updating the status text then
                ' throws, the catch only logs the error and the window stays open, but the flag
                ' still shows the loan was changed.
                reestructurado = True
                ' statusText is also reached late-bound on the main window.
                CObj(PTent).statusText.Text = "El Préstamo " & curPrestamoRow.PrestamoID & " ha sido reestructurado por " & FormatCurrency(capital) & "."
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            ' Closes without touching reestructurado, so the caller sees False.
            Close()
        End Sub

    End Class

End Namespace
