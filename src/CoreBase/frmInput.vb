Imports Config

Namespace Global.CoreBase

    ''' <summary>Pide un valor en una línea; lblMonto dice cuál.</summary>
    Public Class frmInput
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Starts True, so closing the window any way other than Aceptar leaves it marked as
        ''' cancelled.
        ''' </summary>
        Public operacioCancelada As Boolean = True
        ''' <summary>
        ''' Public so the caller sets the prompt. Its text is also reused in the blank-value
        ''' message.
        ''' </summary>
        Public WithEvents lblMonto As New Label
        ''' <summary>
        ''' Public so the caller can preset the value and read what was entered.
        ''' </summary>
        Public WithEvents txtMonto As New TextBox
        Friend WithEvents btnAceptar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New()
            Me.Text = "Entrar valor"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            ' A manual start position leaves the window wherever the caller's Location puts it.
            Me.StartPosition = FormStartPosition.Manual
            lblMonto.SetBounds(10, 10, 260, 20)
            txtMonto.SetBounds(10, 32, 260, 22)
            btnAceptar.Text = "Aceptar"
            btnCancelar.Text = "Cancelar"
            btnAceptar.SetBounds(90, 64, 86, 26)
            btnCancelar.SetBounds(184, 64, 86, 26)
            Me.Controls.AddRange(New Control() {lblMonto, txtMonto, btnAceptar, btnCancelar})
            Me.AcceptButton = btnAceptar
            Me.CancelButton = btnCancelar
            Me.ClientSize = New Size(280, 100)
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            ' A blank or whitespace-only value is refused and the dialog stays open. For example,
            ' a label reading "el monto" gives "Debe entrar el monto.".
            If txtMonto.Text.Trim = "" Then
                Debug.debugg.handleMessage("Debe entrar " & lblMonto.Text & ".")
                Exit Sub
            End If
            ' The flag is cleared before DialogResult closes the dialog, so the flag and the
            ' dialog result agree when the caller reads them.
            operacioCancelada = False
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            operacioCancelada = True
            Me.DialogResult = DialogResult.Cancel
        End Sub

        ''' <summary>
        ''' Releases the form and its controls; call it once the caller has read txtMonto.
        ''' </summary>
        Public Sub destroy()
            Me.Dispose()
        End Sub

    End Class

    ''' <summary>Pide una descripción de varias líneas; lblDescripcion dice de qué.</summary>
    Public Class frmDescInput
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Same convention as frmInput: True unless Aceptar was pressed.
        ''' </summary>
        Public operacioCancelada As Boolean = True
        Public WithEvents lblDescripcion As New Label
        ''' <summary>
        ''' Multiline with a vertical scroll bar. The caller reads its text after the dialog closes.
        ''' </summary>
        Public WithEvents txtInput As New TextBox
        Friend WithEvents btnAceptar As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New()
            Me.Text = "Descripción"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            lblDescripcion.SetBounds(10, 10, 380, 34)
            txtInput.Multiline = True
            txtInput.ScrollBars = ScrollBars.Vertical
            txtInput.SetBounds(10, 48, 380, 120)
            btnAceptar.Text = "Aceptar"
            btnCancelar.Text = "Cancelar"
            btnAceptar.SetBounds(210, 178, 86, 26)
            btnCancelar.SetBounds(304, 178, 86, 26)
            Me.Controls.AddRange(New Control() {lblDescripcion, txtInput, btnAceptar, btnCancelar})
            ' Only Esc is mapped to a button here; no AcceptButton is set.
            Me.CancelButton = btnCancelar
            Me.ClientSize = New Size(400, 214)
        End Sub

        ''' <summary>
        ''' Unlike frmInput, an empty description is accepted.
        ''' </summary>
        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            operacioCancelada = False
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            ' Cancelar deja la descripción vacía.
            operacioCancelada = True
            txtInput.Text = ""
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
