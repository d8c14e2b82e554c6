Imports Config

Namespace Global.CoreBase

    ''' <summary>Elige el tamaño de la letra de las ventanas.</summary>
    Public Class frmSize
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Raised with the chosen size when Aplicar is pressed; the subscriber decides how the new
        ''' size is applied.
        ''' </summary>
        Public Event cambiarFont(fontSize As Integer)

        Friend WithEvents lblTamano As New Label
        Friend WithEvents nudTamano As New NumericUpDown
        Friend WithEvents lblMuestra As New Label
        Friend WithEvents btnAplicar As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New()
            prepararDialogo(Me, "Tamaño de la letra", enBarraDeTareas:=False)
            lblTamano.Text = "Tamaño:"
            lblTamano.SetBounds(10, 14, 60, 20)
            nudTamano.Minimum = 6
            nudTamano.Maximum = 24
            ' The saved size is rounded and clamped to the 6–24 range the control accepts, so 30
            ' becomes 24 and 5.6 becomes 6, and setting Value does not throw.
            nudTamano.Value = CDec(Math.Min(24, Math.Max(6, Math.Round(curConf.presTentWindowsSize))))
            nudTamano.SetBounds(74, 12, 60, 22)
            lblMuestra.Text = "Préstamos y cuentas"
            lblMuestra.SetBounds(10, 44, 260, 40)
            btnAplicar.Text = "Aplicar"
            btnCerrar.Text = "Cerrar"
            btnAplicar.SetBounds(90, 92, 86, 26)
            btnCerrar.SetBounds(184, 92, 86, 26)
            Me.Controls.AddRange(New Control() {lblTamano, nudTamano, lblMuestra, btnAplicar, btnCerrar})
            Me.AcceptButton = btnAplicar
            Me.CancelButton = btnCerrar
            Me.ClientSize = New Size(280, 128)
            ' Shows the sample text at the starting size; later changes are shown by the
            ' ValueChanged handler.
            lblMuestra.Font = New Font(Me.Font.FontFamily, CSng(nudTamano.Value))
        End Sub

        Private Sub nudTamano_ValueChanged(sender As Object, e As EventArgs) Handles nudTamano.ValueChanged
            lblMuestra.Font = New Font(Me.Font.FontFamily, CSng(nudTamano.Value))
        End Sub

        Private Sub btnAplicar_Click(sender As Object, e As EventArgs) Handles btnAplicar.Click
            Try
                ' Applying does not close the window, so the user can try several sizes; Enter
                ' does the same because this is the AcceptButton.
                RaiseEvent cambiarFont(CInt(nudTamano.Value))
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Me.Close()
        End Sub

    End Class

End Namespace
