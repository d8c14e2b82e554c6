Imports Config

Namespace Global.CoreBase

    ''' <summary>Prepara la automatización de documentos de oficina: dice qué procesador de documentos se usa y lo prueba.</summary>
    Public Class frmAutoOffice
        Inherits System.Windows.Forms.Form

        Friend WithEvents lblExplicacion As New Label
        Friend WithEvents btnProbar As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New()
            Me.Text = "Automatización de documentos"
            ' A fixed dialog without minimize or maximize, centered on the screen and kept above
            ' other windows.
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.TopMost = True
            lblExplicacion.Text = "Los contratos, recibos y estados de cuenta se preparan con el sustituto de Microsoft Word que trae el programa: " &
                "cada modelo es un archivo de texto cuyos campos se reemplazan con los datos del préstamo o de la cuenta; " &
                "el documento se guarda y la impresión deja una copia en la carpeta de impresión. No hace falta instalar Office."
            lblExplicacion.SetBounds(12, 12, 396, 100)
            btnProbar.Text = "Probar"
            btnCerrar.Text = "Continuar"
            btnProbar.SetBounds(222, 120, 90, 28)
            btnCerrar.SetBounds(318, 120, 90, 28)
            Me.Controls.AddRange(New Control() {lblExplicacion, btnProbar, btnCerrar})
            ' Enter chooses Continuar.
            Me.AcceptButton = btnCerrar
            Me.ClientSize = New Size(420, 160)
        End Sub

        ''' <summary>Crea el procesador de documentos como lo crean los documentos del programa.</summary>
        Private Sub btnProbar_Click(sender As Object, e As EventArgs) Handles btnProbar.Click
            Try
                ' Late binding: CreateObject starts the COM server registered as Word.Application,
                ' and Quit(False) closes it without saving. The message appears only when both
                ' calls succeed.
                Dim oWord As Object = CreateObject("Word.Application")
                oWord.Quit(False)
                Debug.debugg.handleMessage("El procesador de documentos está listo.")
            Catch ex As Exception
                ' If the object cannot be created or closed, the exception goes to debugLog and no
                ' success message appears.
                Debug.debugg.debugLog(ex, True)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            ' Setting DialogResult closes the form when it was shown with ShowDialog and returns
            ' OK to the caller.
            Me.DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
