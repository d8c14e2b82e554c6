Imports CoreDB
Imports Debug

Namespace Global.ProBase

    ''' <summary>Los gastos y costos legales de un préstamo: los lista y carga uno nuevo.</summary>
    Public Class frmCostosLegales
        Inherits System.Windows.Forms.Form

        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' The loan whose costs are listed and to which new costs are added.
        ''' </summary>
        Private curPrestamoRow As prestamosDS.spPrestamosRow

        Friend WithEvents ListCostos As New ListView
        Friend WithEvents lblTipo As New Label
        Friend WithEvents cbxTipoDeCosto As New ComboBox
        Friend WithEvents lblMonto As New Label
        Friend WithEvents txtMonto As New TextBox
        Friend WithEvents lblFecha As New Label
        Friend WithEvents dtpFecha As New DateTimePicker
        Friend WithEvents btnAgregar As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, prestamoRow As prestamosDS.spPrestamosRow)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            Me.curPrestamoRow = prestamoRow
            Text = "Costos o Cargos del Préstamo " & prestamoRow.PrestamoID
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Drawing.Size(460, 330)
            ListCostos.SetBounds(12, 12, 436, 170)
            ListCostos.View = View.Details
            ListCostos.FullRowSelect = True
            ListCostos.Columns.Add("Fecha", 90)
            ListCostos.Columns.Add("Tipo", 150)
            ListCostos.Columns.Add("Costo", 100, HorizontalAlignment.Right)
            ListCostos.Columns.Add("Estado", 80)
            lblTipo.SetBounds(12, 196, 90, 20)
            lblTipo.Text = "Tipo:"
            cbxTipoDeCosto.SetBounds(110, 192, 200, 22)
            cbxTipoDeCosto.DropDownStyle = ComboBoxStyle.DropDownList
            cbxTipoDeCosto.DisplayMember = "Value"
            lblMonto.SetBounds(12, 226, 90, 20)
            lblMonto.Text = "Costo:"
            txtMonto.SetBounds(110, 222, 120, 22)
            lblFecha.SetBounds(12, 256, 90, 20)
            lblFecha.Text = "Fecha:"
            dtpFecha.SetBounds(110, 252, 240, 22)
            ' The date defaults to oLoans.currentDate, not the system clock.
            dtpFecha.Value = oLoans.currentDate
            btnAgregar.SetBounds(110, 290, 100, 28)
            btnAgregar.Text = "&Agregar"
            btnCerrar.SetBounds(348, 290, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {ListCostos, lblTipo, cbxTipoDeCosto, lblMonto, txtMonto, lblFecha, dtpFecha, btnAgregar, btnCerrar})
            CancelButton = btnCerrar
            Try
                For Each oTipo In oLoans.spTipoDeCostosTA.spTipoDeCostos()
                    cbxTipoDeCosto.Items.Add(New KeyValuePair(Of Short, String)(oTipo.TipoDeCostoID, oTipo.TipoDeCosto))
                Next
                ' When the table has no cost types, one entry with ID 0 is added. That keeps
                ' SelectedIndex 0 valid, so btnAgregar always has a type to read.
                If cbxTipoDeCosto.Items.Count = 0 Then cbxTipoDeCosto.Items.Add(New KeyValuePair(Of Short, String)(0, "Gasto legal"))
                cbxTipoDeCosto.SelectedIndex = 0
                ' Runs inside the same Try, so if the types query fails the list stays empty as
                ' well.
                cargarCostos()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds the list from the database each time, so it shows a cost right after btnAgregar
        ''' saves it.
        ''' </summary>
        Private Sub cargarCostos()
            ListCostos.Items.Clear()
            For Each oCosto In oLoans.spCostosLegalesTA.spCostosLegalesPrestamoID(curPrestamoRow.PrestamoID)
                ' Costs in state loanDocuments.cargoEliminado are hidden; every other cost is
                ' listed.
                If oCosto.Estado = loanDocuments.cargoEliminado Then Continue For
                Dim oItem As New ListViewItem(oCosto.Fecha.ToShortDateString)
                ' A null type name falls back to "Gasto legal", the same text used when no types
                ' exist.
                Dim nombre As String = oLoans.spTipoDeCostosTA.spRetrieveTipoDeCosto(oCosto.TipoDeCosto)
                oItem.SubItems.Add(If(nombre, "Gasto legal"))
                oItem.SubItems.Add(FormatCurrency(oCosto.Costo))
                ' cargoSaldado shows as Pagado and cargoDesactivado as Desactivado. Any other
                ' state shows as Pendiente.
                oItem.SubItems.Add(If(oCosto.Estado = loanDocuments.cargoSaldado, "Pagado", If(oCosto.Estado = loanDocuments.cargoDesactivado, "Desactivado", "Pendiente")))
                ListCostos.Items.Add(oItem)
            Next
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Dim monto As Decimal = 0
            Try
                ' TryParse follows the current culture. Empty, non-numeric, zero or negative input
                ' is rejected with a message. Example: "150.50" gives 150.5 where the decimal
                ' separator is a period.
                If Not Decimal.TryParse(txtMonto.Text, monto) OrElse monto <= 0 Then
                    debugg.handleMessage("Debe escribir un costo mayor que cero.")
                    Exit Sub
                End If
                ' The type key is a Short in the combo but is passed as a Byte. CByte throws an
                ' OverflowException for keys outside 0 to 255, and that exception is logged.
                oLoans.costosLegales(curPrestamoRow.PrestamoID, monto, dtpFecha.Value.Date,
                                           CByte(CType(cbxTipoDeCosto.SelectedItem, KeyValuePair(Of Short, String)).Key))
                ' The amount is cleared only after a successful save. The type and date stay as
                ' they are for the next entry.
                txtMonto.Text = ""
                cargarCostos()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
