Namespace Global.Debug

    ''' <summary>
    ''' Activación de la licencia: el código va al servidor de licencias (Servicios, que aquí
    ''' siempre rechaza); ninguna licencia se crea en esta instalación.
    ''' </summary>
    Public Class frmLincense
        Inherits System.Windows.Forms.Form

        Private oDataBase As CoreDB.DataBase
        ''' <summary>
        ''' Positions are fixed pixel values inside the 324-wide client area; the code box sits
        ''' under the caption label that the constructor adds.
        ''' </summary>
        Friend txtCodigo As New TextBox With {.Location = New Point(12, 34), .Width = 300}
        Friend lblEstado As New Label With {.Location = New Point(12, 64), .Size = New Size(300, 36)}
        ''' <summary>
        ''' WithEvents is what lets cmdActivar_Click attach through its Handles clause.
        ''' </summary>
        Friend WithEvents cmdActivar As New Button With {.Text = "Activar", .Location = New Point(156, 104), .AutoSize = True}
        ''' <summary>
        ''' Its DialogResult of Cancel closes the dialog when clicked, so no click handler is
        ''' needed.
        ''' </summary>
        Friend WithEvents cmdCerrar As New Button With {.Text = "Cerrar", .Location = New Point(238, 104), .AutoSize = True, .DialogResult = DialogResult.Cancel}

        Public Sub New(oDataBase As CoreDB.DataBase, oCredenciales As coreTypes.credentias, credenciales As coreTypes.credentias)
            Me.oDataBase = oDataBase
            Text = "Licencia"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(324, 140)
            Controls.AddRange(New Control() {New Label With {.Text = "Código de licencia:", .Location = New Point(12, 12), .AutoSize = True}, txtCodigo, lblEstado, cmdActivar, cmdCerrar})
            ' Enter runs Activar through AcceptButton, and Esc acts like Cerrar through
            ' CancelButton.
            AcceptButton = cmdActivar
            CancelButton = cmdCerrar
        End Sub

        Private Sub cmdActivar_Click(sender As Object, e As EventArgs) Handles cmdActivar.Click
            Try
                Dim oServidor As New Servicios.ServidorDeLicencias
                ' Input made only of whitespace counts as empty after Trim, so the server is not
                ' asked; the prompt goes in lblEstado and the form stays open.
                If txtCodigo.Text.Trim = "" Then
                    lblEstado.Text = "Favor ingresar el código de licencia."
                    Exit Sub
                End If
                ' Setting DialogResult to OK closes the modal form and returns OK from ShowDialog;
                ' on refusal the server's ultimoMensaje is shown and the user can try another
                ' code.
                If oServidor.activarLicencia(txtCodigo.Text.Trim) Then
                    DialogResult = DialogResult.OK
                Else
                    lblEstado.Text = oServidor.ultimoMensaje
                End If
            Catch ex As Exception
                ' Any exception is written to the log and shown to the user in a message box, and
                ' the dialog stays open.
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

    ''' <summary>Asistencia remota: la sesión la abre el sustituto de Servicios (no hay técnico).</summary>
    Public Class frmAcRemoto
        Inherits System.Windows.Forms.Form

        Friend lblEstado As New Label With {.Text = "Un técnico puede ver su pantalla para ayudarle.", .Location = New Point(12, 12), .Size = New Size(300, 36)}
        Friend WithEvents cmdConectar As New Button With {.Text = "Conectar", .Location = New Point(156, 56), .AutoSize = True}
        Friend WithEvents cmdCerrar As New Button With {.Text = "Cerrar", .Location = New Point(238, 56), .AutoSize = True, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Asistencia Remota"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(324, 92)
            Controls.AddRange(New Control() {lblEstado, cmdConectar, cmdCerrar})
            ' No AcceptButton is set, so pressing Enter does not start a session.
            CancelButton = cmdCerrar
        End Sub

        Private Sub cmdConectar_Click(sender As Object, e As EventArgs) Handles cmdConectar.Click
            Try
                Dim oAsistencia As New Servicios.AsistenciaRemota
                ' A failed start replaces the instructions in lblEstado with ultimoMensaje; a
                ' successful start changes nothing on the form and leaves it open.
                If Not oAsistencia.iniciarSesion() Then lblEstado.Text = oAsistencia.ultimoMensaje
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

    ''' <summary>Participar en mejorar el programa: activa el registro de depuración (debugg.depuracionActiva).</summary>
    Public Class frmEnableDebug
        Inherits System.Windows.Forms.Form

        Friend chkActivar As New CheckBox With {.Text = "Registrar los mensajes y errores para diagnóstico", .Location = New Point(12, 12), .AutoSize = True}
        Friend WithEvents cmdAceptar As New Button With {.Text = "Aceptar", .Location = New Point(156, 48), .AutoSize = True}
        Friend WithEvents cmdCancelar As New Button With {.Text = "Cancelar", .Location = New Point(238, 48), .AutoSize = True, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Participar en Mejorar"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(324, 84)
            Controls.AddRange(New Control() {chkActivar, cmdAceptar, cmdCancelar})
            AcceptButton = cmdAceptar
            CancelButton = cmdCancelar
            ' The box starts from the stored setting, so opening the form and cancelling leaves
            ' depuracionActiva as it was.
            chkActivar.Checked = debugg.depuracionActiva
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            Try
                ' The setting is written before DialogResult is set, so if saving throws, the
                ' error is shown and the form stays open instead of closing as accepted.
                debugg.depuracionActiva = chkActivar.Checked
                DialogResult = DialogResult.OK
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

    ''' <summary>Acerca del programa.</summary>
    Public Class frmACerca
        Inherits System.Windows.Forms.Form

        Friend lblDBName As New Label With {.AutoSize = True, .Location = New Point(12, 160)}
        Friend logoPictureBox As New PictureBox With {.Location = New Point(12, 12), .Size = New Size(300, 140), .SizeMode = PictureBoxSizeMode.Zoom}

        Public Sub New()
            ' The title and the version label both come from Application.ProductName, and the
            ' version label also shows Application.ProductVersion.
            Text = "Acerca de " & Application.ProductName
            ClientSize = New Size(324, 220)
            Controls.Add(logoPictureBox)
            Controls.Add(lblDBName)
            Controls.Add(New Label With {.AutoSize = True, .Location = New Point(12, 186), .Text = Application.ProductName & " " & Application.ProductVersion})
        End Sub

    End Class

End Namespace
