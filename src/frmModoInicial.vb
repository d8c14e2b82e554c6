''' <summary>Primer inicio: esta computadora guarda los datos (servidor) o usa los de otra (terminal).</summary>
Public Class frmModoInicial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The default is Servidor, matching optServidor being checked. Callers read this value after
    ''' ShowDialog returns OK.
    ''' </summary>
    Public modoDeUso As coreTypes.modoDeUsos = coreTypes.modoDeUsos.Servidor
    Friend optServidor As New RadioButton With {.Text = "Esta computadora guarda los datos de la empresa", .Checked = True, .AutoSize = True, .Location = New Point(16, 16)}
    Friend optTerminal As New RadioButton With {.Text = "Usar los datos de otra computadora (servidor):", .AutoSize = True, .Location = New Point(16, 44)}
    ''' <summary>
    ''' The box is prefilled from curConf.servidorDB when the form is built. It stays enabled in
    ''' both modes.
    ''' </summary>
    Friend txtServidor As New TextBox With {.Text = Config.curConf.servidorDB, .Location = New Point(36, 70), .Width = 220}
    Friend WithEvents cmdAceptar As New Button With {.Text = "Aceptar", .Location = New Point(280, 104)}

    Public Sub New()
        Text = "Modo de Inicio"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(380, 140)
        Controls.AddRange(New Control() {optServidor, optTerminal, txtServidor, cmdAceptar})
        ' Enter runs cmdAceptar_Click.
        AcceptButton = cmdAceptar
    End Sub

    ''' <summary>
    ''' The trimmed text is returned whichever option is chosen.
    ''' </summary>
    Public ReadOnly Property servidor As String
        Get
            Return txtServidor.Text.Trim
        End Get
    End Property

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' Setting DialogResult closes the modal dialog with OK.
        modoDeUso = If(optServidor.Checked, coreTypes.modoDeUsos.Servidor, coreTypes.modoDeUsos.Terminal)
        DialogResult = DialogResult.OK
    End Sub

End Class
