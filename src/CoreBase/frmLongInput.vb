Namespace Global.CoreBase

    ''' <summary>Pide un texto largo (un número de cuenta, un nombre); lblMonto dice qué se pide.</summary>
    Public Class frmLongInput
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' True until Aceptar is pressed, so closing by Esc, Cancelar or the X all read as
        ''' cancelled.
        ''' </summary>
        Public operacioCancelada As Boolean = True

        Private oTabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        ''' <summary>
        ''' Shown at the left of the text box; the caller sets its Text to say what is being asked.
        ''' </summary>
        Friend lblMonto As New Label With {.Text = "Texto", .AutoSize = True, .Anchor = AnchorStyles.Left}
        ''' <summary>
        ''' The caller reads the answer from this box after the dialog closes.
        ''' </summary>
        Friend txtPais As New TextBox With {.Width = 320}
        Friend WithEvents cmdAceptar As New Button With {.Text = "Aceptar", .AutoSize = True}
        Friend WithEvents cmdCancelar As New Button With {.Text = "Cancelar", .AutoSize = True, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            prepararDialogo(Me, Application.ProductName, enBarraDeTareas:=False)
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            oTabla.Controls.Add(lblMonto, 0, 0)
            oTabla.Controls.Add(txtPais, 1, 0)
            oTabla.Controls.Add(cmdAceptar, 0, 1)
            oTabla.Controls.Add(cmdCancelar, 1, 1)
            Controls.Add(oTabla)
            AcceptButton = cmdAceptar
            CancelButton = cmdCancelar
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            ' Trimmed in place, so the caller reads the text without leading or trailing spaces.
            txtPais.Text = txtPais.Text.Trim
            operacioCancelada = False
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
            ' The button's DialogResult closes the form; this only restores the flag in case the
            ' form is reused.
            operacioCancelada = True
        End Sub

    End Class

End Namespace
