Imports Config

Namespace Global.CoreBase

    ''' <summary>Los datos de contacto del distribuidor (representante) de esta instalación.</summary>
    Public Class frmDistContactos
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Shows the distributor's representative, WhatsApp number and affiliate code, all read
        ''' from debugg when the form is built, with a button that copies the WhatsApp number to the
        ''' clipboard.
        ''' </summary>
        Friend WithEvents lblRepresentante As New Label
        Friend WithEvents lblWhatsApp As New Label
        Friend WithEvents lblAfiliado As New Label
        Friend WithEvents btnCopiar As New Button
        Friend WithEvents btnCerrar As New Button

        Private oPTent As Form

        Public Sub New(oPTent As Form)
            Me.oPTent = oPTent
            Me.Text = "Contactos del Distribuidor"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            lblRepresentante.Text = "Representante: " & Debug.debugg.repName
            ' An empty number is shown as "(no indicado)" instead of leaving the label blank.
            lblWhatsApp.Text = "WhatsApp: " & If(Debug.debugg.repWhatsApp = "", "(no indicado)", Debug.debugg.repWhatsApp)
            lblAfiliado.Text = "Código de afiliado: " & Debug.debugg.codigoDeAfiliado
            lblRepresentante.SetBounds(12, 12, 320, 20)
            lblWhatsApp.SetBounds(12, 36, 320, 20)
            lblAfiliado.SetBounds(12, 60, 320, 20)
            btnCopiar.Text = "Copiar"
            btnCerrar.Text = "Cerrar"
            btnCopiar.SetBounds(150, 90, 86, 26)
            btnCerrar.SetBounds(246, 90, 86, 26)
            ' Copying is enabled only when there is a number, because Clipboard.SetText throws on
            ' an empty string.
            btnCopiar.Enabled = Debug.debugg.repWhatsApp <> ""
            Me.Controls.AddRange(New Control() {lblRepresentante, lblWhatsApp, lblAfiliado, btnCopiar, btnCerrar})
            Me.CancelButton = btnCerrar
            Me.ClientSize = New Size(344, 126)
        End Sub

        ''' <summary>Copia el número de WhatsApp del representante.</summary>
        Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
            Try
                ' Clipboard access can fail when another process holds the clipboard; the error is
                ' logged and shown according to displayMessages.
                Clipboard.SetText(Debug.debugg.repWhatsApp)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Me.Close()
        End Sub

    End Class

End Namespace
