Imports CoreDB
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Registra cómo se desembolsó un préstamo: la forma de desembolso y el número de cheque o transacción.</summary>
    Public Class frmRegCheck
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Main window that owns the loan; used again after saving to write its status bar.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' The row is changed in place and written back with spPrestamosTA.Update, so the caller's
        ''' row object sees the new values too.
        ''' </summary>
        Private curPrestamoRow As prestamosDS.spPrestamosRow

        Friend WithEvents lblTipo As New Label
        Friend WithEvents cbxTipoDeDesembolso As New ComboBox
        Friend WithEvents lblTrans As New Label
        Friend WithEvents txtDesembolsoTrans As New TextBox
        Friend WithEvents btnGuardar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, prestamoRow As prestamosDS.spPrestamosRow)
            Me.PTent = PTent
            ' Read through late binding on the main window; a missing oLoans member there surfaces
            ' only at run time.
            oLoans = CObj(PTent).oLoans
            Me.curPrestamoRow = prestamoRow
            prepararDialogo(Me, "Registrar Desembolso/Cheque del Préstamo " & prestamoRow.PrestamoID)
            ClientSize = New Drawing.Size(380, 130)
            lblTipo.SetBounds(12, 14, 130, 20)
            lblTipo.Text = "Forma de desembolso:"
            cbxTipoDeDesembolso.SetBounds(150, 10, 218, 22)
            cbxTipoDeDesembolso.DropDownStyle = ComboBoxStyle.DropDownList
            lblTrans.SetBounds(12, 46, 130, 20)
            lblTrans.Text = "Cheque/Transacción:"
            txtDesembolsoTrans.SetBounds(150, 42, 218, 22)
            btnGuardar.SetBounds(150, 88, 100, 28)
            btnGuardar.Text = "&Guardar"
            btnCancelar.SetBounds(268, 88, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {lblTipo, cbxTipoDeDesembolso, lblTrans, txtDesembolsoTrans, btnGuardar, btnCancelar})
            AcceptButton = btnGuardar
            CancelButton = btnCancelar
            Try
                ' Each payment type is added as an (ID, name) pair; if the loan already has a
                ' CheckNumber equal to that ID, it becomes the selected item, found as the last
                ' index just added.
                For Each oTipo In oLoans.spTipoDeCobrosTA.spTipoDeCobros()
                    cbxTipoDeDesembolso.Items.Add(New KeyValuePair(Of Integer, String)(oTipo.TipoDeCobroID, oTipo.TipoDeCobro))
                    If Not prestamoRow.IsCheckNumberNull AndAlso prestamoRow.CheckNumber = oTipo.TipoDeCobroID Then cbxTipoDeDesembolso.SelectedIndex = cbxTipoDeDesembolso.Items.Count - 1
                Next
                ' The combo shows the pair's Value, the name, while the Key stays available for
                ' saving.
                cbxTipoDeDesembolso.DisplayMember = "Value"
                ' An existing transaction number is shown so it can be edited rather than retyped.
                If Not prestamoRow.IsdesembolsoTransNull Then txtDesembolsoTrans.Text = prestamoRow.desembolsoTrans
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
            Try
                ' Nothing is selected when the loan had no CheckNumber or no matching type, so the
                ' user must choose one first.
                If cbxTipoDeDesembolso.SelectedItem Is Nothing Then
                    debugg.handleMessage("Debe elegir la forma de desembolso.")
                    Exit Sub
                End If
                ' CheckNumber holds the ID of the payment type chosen, not a cheque number; the
                ' cheque or transaction text goes to desembolsoTrans.
                curPrestamoRow.CheckNumber = CType(cbxTipoDeDesembolso.SelectedItem, KeyValuePair(Of Integer, String)).Key
                curPrestamoRow.desembolsoTrans = txtDesembolsoTrans.Text.Trim
                oLoans.spPrestamosTA.Update(curPrestamoRow)
                ' Late-bound, like oLoans above, to reach the main window's status bar.
                CObj(PTent).statusText.Text = "El desembolso del Préstamo " & curPrestamoRow.PrestamoID & " ha sido registrado."
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Close()
        End Sub

        Public Sub destroy()
            ' Lets the caller free the form's controls and resources when it is done with it.
            Dispose()
        End Sub

    End Class

End Namespace
