Imports Config
Imports CoreDB

Namespace Global.ProBase

    ''' <summary>Cambia la clave del usuario de la sesión (lblCurUser) en spUsuarios.</summary>
    Public Class frmCambioCredentials
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Public, and nothing here sets its text, yet btnCambiar_Click looks the user up by it. It
        ''' must therefore hold the user name before Cambiar is pressed.
        ''' </summary>
        Public WithEvents lblCurUser As New Label
        Public WithEvents lblNombre As New Label
        Friend WithEvents lblActual As New Label
        Friend WithEvents txtActual As New TextBox
        Friend WithEvents lblNueva As New Label
        Friend WithEvents txtNueva As New TextBox
        Friend WithEvents lblRepetir As New Label
        Friend WithEvents txtRepetir As New TextBox
        Friend WithEvents btnCambiar As New Button
        Friend WithEvents btnCancelar As New Button

        Private oDataBase As DataBase

        Public Sub New(oDataBase As DataBase)
            Me.oDataBase = oDataBase
            Me.Text = "Cambiar Clave"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            lblCurUser.SetBounds(12, 10, 300, 20)
            lblCurUser.Font = New Font(Me.Font, FontStyle.Bold)
            lblNombre.SetBounds(12, 32, 300, 20)
            lblActual.Text = "Clave actual" : lblActual.SetBounds(12, 64, 100, 20)
            txtActual.SetBounds(116, 62, 196, 22)
            lblNueva.Text = "Clave nueva" : lblNueva.SetBounds(12, 94, 100, 20)
            txtNueva.SetBounds(116, 92, 196, 22)
            lblRepetir.Text = "Repetir clave" : lblRepetir.SetBounds(12, 124, 100, 20)
            txtRepetir.SetBounds(116, 122, 196, 22)
            For Each txt As TextBox In New TextBox() {txtActual, txtNueva, txtRepetir}
                txt.UseSystemPasswordChar = True
            Next
            btnCambiar.Text = "Cambiar"
            btnCancelar.Text = "Cancelar"
            btnCambiar.SetBounds(130, 156, 86, 28)
            btnCancelar.SetBounds(226, 156, 86, 28)
            Me.Controls.AddRange(New Control() {lblCurUser, lblNombre, lblActual, txtActual, lblNueva, txtNueva, lblRepetir, txtRepetir, btnCambiar, btnCancelar})
            Me.AcceptButton = btnCambiar
            Me.CancelButton = btnCancelar
            Me.ClientSize = New Size(324, 194)
        End Sub

        Private Sub btnCambiar_Click(sender As Object, e As EventArgs) Handles btnCambiar.Click
            Try
                ' The user is looked up by the label text. The current password is then compared
                ' as plain text with the stored Clave.
                Dim oUsuarios As PresTentDS.spUsuariosDataTable = oDataBase.spUsuariosTA.spUsuario(lblCurUser.Text)
                ' A missing user and a wrong password give the same message.
                If oUsuarios.Count = 0 OrElse oUsuarios(0).Clave <> txtActual.Text Then
                    Debug.debugg.handleMessage("La clave actual no es correcta.")
                    Exit Sub
                End If
                ' Checks run in order: current password, then a length of at least 4 (so "abc"
                ' fails), then equality with the repetition. The first failure shows a message and
                ' keeps the form open.
                If txtNueva.Text.Length < 4 Then
                    Debug.debugg.handleMessage("La clave nueva debe tener por lo menos 4 caracteres.")
                    Exit Sub
                End If
                If txtNueva.Text <> txtRepetir.Text Then
                    Debug.debugg.handleMessage("La clave nueva y su repetición no son iguales.")
                    Exit Sub
                End If
                ' The change is written for the Usuario of the row found, not for the label text.
                oDataBase.spUsuariosTA.spUsuarioCambiarClave(oUsuarios(0).Usuario, txtNueva.Text)
                Debug.debugg.handleMessage("La clave ha sido cambiada.")
                ' Only a successful change closes the form with OK. An exception is logged and the
                ' form stays open.
                Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Me.DialogResult = DialogResult.Cancel
        End Sub

        Public Sub destroy()
            Me.Dispose()
        End Sub

    End Class

End Namespace
