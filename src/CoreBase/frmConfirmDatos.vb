Imports Config

Namespace Global.CoreBase

    ''' <summary>El resultado de una confirmación de datos: isConfirmed dice si el usuario los confirmó.</summary>
    Public Class confirmation
        ''' <summary>
        ''' Starts False. The form's constructor also resets it, so an object reused from an earlier
        ''' confirmation starts out unconfirmed.
        ''' </summary>
        Public isConfirmed As Boolean = False
    End Class

    ''' <summary>Confirma los datos de una operación antes de guardarla: el usuario marca cada dato revisado.</summary>
    Public Class frmConfirmDatos
        Inherits System.Windows.Forms.Form

        ''' <summary>El usuario cambió "Confirmar siempre"; quien llama guarda el nuevo valor.</summary>
        Public Event resetConfirmacion(confirmarSiempre As Boolean)

        ''' <summary>
        ''' Public so the caller can add the data rows to itemListView and set this box before
        ''' showing the form.
        ''' </summary>
        Public WithEvents chkConfirmarSiempre As New CheckBox
        Public WithEvents itemListView As New ListView
        Friend WithEvents lblExplicacion As New Label
        Friend WithEvents btnConfirmar As New Button
        Friend WithEvents btnCancelar As New Button

        Private oConfirmacion As confirmation
        ''' <summary>
        ''' Stays True until the form is first shown. A Checked value the caller sets before
        ''' ShowDialog therefore does not raise resetConfirmacion; only changes made by the user do.
        ''' </summary>
        Private cargando As Boolean = True

        Public Sub New(oConfirmacion As confirmation)
            Me.oConfirmacion = oConfirmacion
            Me.oConfirmacion.isConfirmed = False
            prepararDialogo(Me, "Confirmar Datos", enBarraDeTareas:=False)
            lblExplicacion.Text = "Marque cada dato después de revisarlo."
            lblExplicacion.SetBounds(10, 8, 400, 20)
            itemListView.SetBounds(10, 30, 400, 240)
            itemListView.View = View.Details
            itemListView.CheckBoxes = True
            itemListView.FullRowSelect = True
            itemListView.Columns.Add("Dato", 140)
            itemListView.Columns.Add("Valor", 240)
            chkConfirmarSiempre.Text = "Confirmar siempre los datos de"
            chkConfirmarSiempre.SetBounds(10, 278, 400, 22)
            btnConfirmar.Text = "Confirmar"
            btnCancelar.Text = "Cancelar"
            btnConfirmar.SetBounds(228, 306, 86, 28)
            btnCancelar.SetBounds(324, 306, 86, 28)
            Me.Controls.AddRange(New Control() {lblExplicacion, itemListView, chkConfirmarSiempre, btnConfirmar, btnCancelar})
            Me.CancelButton = btnCancelar
            Me.ClientSize = New Size(420, 344)
        End Sub

        Private Sub frmConfirmDatos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            cargando = False
        End Sub

        Private Sub chkConfirmarSiempre_CheckedChanged(sender As Object, e As EventArgs) Handles chkConfirmarSiempre.CheckedChanged
            Try
                ' Reports the new value only. Saving it is left to the handler of
                ' resetConfirmacion.
                If Not cargando Then RaiseEvent resetConfirmacion(chkConfirmarSiempre.Checked)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        ''' <summary>
        ''' Every row must be checked. The first unchecked row is named to the user, and the dialog
        ''' stays open. An empty list confirms at once.
        ''' </summary>
        Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
            For Each lvItem As ListViewItem In itemListView.Items
                If Not lvItem.Checked Then
                    Debug.debugg.handleMessage("Falta por confirmar: " & lvItem.Text & ".")
                    Exit Sub
                End If
            Next
            oConfirmacion.isConfirmed = True
            ' Setting DialogResult closes the modal form and returns OK to ShowDialog.
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            ' Also reached with Escape, because this button is the form's CancelButton.
            oConfirmacion.isConfirmed = False
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
