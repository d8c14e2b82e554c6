Imports Config
Imports CoreDB

Namespace Global.ProBase

    ''' <summary>Traba la sesión hasta que su usuario entre de nuevo su clave, o cambia el usuario de la sesión (spUsuarios).</summary>
    Public Class frmManejarCredentials
        Inherits System.Windows.Forms.Form

        ''' <summary>La sesión cambió de usuario: la ventana principal recarga lo suyo.</summary>
        Public Event loadUser()

        Private oConfig As curConf
        ''' <summary>
        ''' True locks the session until its own user enters the password. False lets any user sign
        ''' in and take over the session.
        ''' </summary>
        Private trancar As Boolean
        Private spUsuariosTA As New PresTentDSTableAdapters.spUsuariosTableAdapter
        Private spEmpleadosTA As New RecursosHDSTableAdapters.spEmpleadosTableAdapter
        Friend WithEvents lblExplicacion As New Label
        Friend WithEvents lblUsuario As New Label
        Friend WithEvents txtUsuario As New TextBox
        Friend WithEvents lblClave As New Label
        Friend WithEvents txtClave As New TextBox
        Friend WithEvents btnEntrar As New Button
        Friend WithEvents btnCancelar As New Button
        ''' <summary>
        ''' Set only after a correct password; FormClosing reads it.
        ''' </summary>
        Private entrado As Boolean = False

        Public Sub New(oConfig As curConf, trancar As Boolean)
            Me.oConfig = oConfig
            Me.trancar = trancar
            Me.Text = If(trancar, "Sistema trabado", "Cambiar usuario")
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            lblExplicacion.Text = If(trancar, "El sistema está trabado. Entre la clave de " & curConf.curUsuario & " para seguir.", "Entre el usuario y la clave de quien va a usar el sistema.")
            lblExplicacion.SetBounds(12, 10, 300, 34)
            lblUsuario.Text = "Usuario" : lblUsuario.SetBounds(12, 52, 70, 20)
            txtUsuario.SetBounds(86, 50, 226, 22)
            lblClave.Text = "Clave" : lblClave.SetBounds(12, 82, 70, 20)
            txtClave.SetBounds(86, 80, 226, 22)
            txtClave.UseSystemPasswordChar = True
            btnEntrar.Text = "Entrar"
            btnCancelar.Text = "Cancelar"
            btnEntrar.SetBounds(130, 114, 86, 28)
            btnCancelar.SetBounds(226, 114, 86, 28)
            ' When locked, the user name is fixed to the session user, and both Cancelar and the
            ' control box are hidden. Entering the password is then the only way to close the
            ' form.
            If trancar Then
                txtUsuario.Text = curConf.curUsuario
                txtUsuario.ReadOnly = True
                btnCancelar.Visible = False
                Me.ControlBox = False
            End If
            Me.Controls.AddRange(New Control() {lblExplicacion, lblUsuario, txtUsuario, lblClave, txtClave, btnEntrar, btnCancelar})
            ' No CancelButton is set, so Esc does not close the form in either mode.
            Me.AcceptButton = btnEntrar
            Me.ClientSize = New Size(324, 152)
        End Sub

        Private Sub frmManejarCredentials_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            If trancar Then txtClave.Focus() Else txtUsuario.Focus()
        End Sub

        Private Sub btnEntrar_Click(sender As Object, e As EventArgs) Handles btnEntrar.Click
            Try
                ' The user name is trimmed but the password is not, and the password is compared
                ' as plain text with the stored Clave.
                Dim oUsuarios As PresTentDS.spUsuariosDataTable = spUsuariosTA.spUsuario(txtUsuario.Text.Trim)
                If oUsuarios.Count = 0 OrElse oUsuarios(0).Clave <> txtClave.Text Then
                    ' A wrong attempt clears only the password and keeps the form open.
                    txtClave.Clear()
                    Debug.debugg.handleMessage("El usuario o la clave no es correcto.")
                    Exit Sub
                End If
                ' In locked mode only the password is checked. The session values change only when
                ' switching users.
                If Not trancar Then
                    ' Takes the first employee row for the user's EmpleadoID. If there is none,
                    ' the (0) index throws before any session value is changed, and the error is
                    ' logged.
                    Dim oEmpleado As RecursosHDS.spEmpleadosRow = spEmpleadosTA.spEmpleadoID(oUsuarios(0).EmpleadoID)(0)
                    curConf.curUsuario = oUsuarios(0).Usuario
                    curConf.curEmpleadoID = oEmpleado.EmpleadoID
                    curConf.curEmpleadoCargo = oEmpleado.Cargo
                    curConf.curEmpleadoOficinaID = oEmpleado.OficinaID
                End If
                entrado = True
                Me.DialogResult = DialogResult.OK
                ' Raised after DialogResult is set. The modal form closes only after this handler
                ' returns, so the listeners run with the new user already in curConf.
                If Not trancar Then RaiseEvent loadUser()
            Catch ex As Exception
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Me.DialogResult = DialogResult.Cancel
        End Sub

        ''' <summary>Trabado, la ventana no se cierra sin la clave.</summary>
        Private Sub frmManejarCredentials_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            ' Cancels a close only when it is locked, no correct password has been entered yet,
            ' and the user started the close. Closes for other reasons, such as Windows shutting
            ' down, still go through.
            If trancar And Not entrado And e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
        End Sub

        Public Sub destroy()
            Me.Dispose()
        End Sub

    End Class

End Namespace
