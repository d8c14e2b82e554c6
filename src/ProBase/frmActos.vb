Imports DocPortes

Namespace Global.ProBase

    ''' <summary>La disposición de los formularios de actos legales: una etiqueta y un campo por fila, y Aceptar / Cancelar.</summary>
    Friend Module actosLayout

        ''' <summary>
        ''' Sets up the dialog frame and a starting client height of 60. That height is exactly what
        ''' the helpers below expect: agregarCampo puts each row 48 above the bottom, and
        ''' agregarBotones puts the buttons 36 above it.
        ''' </summary>
        Friend Sub prepararFormulario(oForm As Form, titulo As String)
            oForm.Text = titulo
            oForm.FormBorderStyle = FormBorderStyle.FixedDialog
            oForm.MaximizeBox = False
            oForm.MinimizeBox = False
            oForm.StartPosition = FormStartPosition.CenterParent
            ' This must run before the first agregarCampo. Of the 60 pixels, 60 − 48 = 12 becomes
            ' the top margin of the first row, and the remaining 48 at the foot are kept for the
            ' buttons.
            oForm.ClientSize = New Size(460, 60)
        End Sub

        ''' <summary>Añade la etiqueta y el control debajo de lo que ya tiene el formulario.</summary>
        Friend Sub agregarCampo(oForm As Form, etiqueta As String, oControl As Control, Optional alto As Integer = 23)
            ' Each row starts 48 above the current bottom, which is just under the previous row,
            ' because every call grows the form by the row's height plus 8. Example: from a height
            ' of 60, a 23-pixel row goes at 12 and the form becomes 91. The next row then goes at
            ' 43.
            Dim arriba As Integer = oForm.ClientSize.Height - 48
            Dim oEtiqueta As New Label With {.Text = etiqueta, .Left = 12, .Top = arriba + 3, .Width = 140}
            oControl.Left = 160
            oControl.Top = arriba
            oControl.Width = 285
            ' alto is the row height. Multiline fields pass 70, all others keep the default of 23.
            oControl.Height = alto
            oForm.Controls.Add(oEtiqueta)
            oForm.Controls.Add(oControl)
            ' Growing the client height is what pushes the next row and the buttons down. A row
            ' added after agregarBotones would start at height − 48, above the buttons' top at
            ' height − 36, and overlap them. So the buttons must come last.
            oForm.ClientSize = New Size(oForm.ClientSize.Width, oForm.ClientSize.Height + alto + 8)
        End Sub

        ''' <summary>Los botones Aceptar y Cancelar, al pie.</summary>
        Friend Sub agregarBotones(oForm As Form, cmdAceptar As Button, cmdCancelar As Button)
            cmdAceptar.Text = "&Aceptar"
            cmdCancelar.Text = "&Cancelar"
            ' Only Cancelar carries a DialogResult. Aceptar closes the dialog only when its Click
            ' handler sets OK after validating, so a failed check leaves the form open.
            cmdCancelar.DialogResult = DialogResult.Cancel
            ' Both buttons sit 36 above the bottom, inside the 48 pixels agregarCampo leaves free.
            ' They are 80 wide, with Cancelar ending 12 from the right edge and Aceptar 8 to its
            ' left.
            cmdAceptar.SetBounds(oForm.ClientSize.Width - 180, oForm.ClientSize.Height - 36, 80, 26)
            cmdCancelar.SetBounds(oForm.ClientSize.Width - 92, oForm.ClientSize.Height - 36, 80, 26)
            oForm.Controls.Add(cmdAceptar)
            oForm.Controls.Add(cmdCancelar)
            ' With AcceptButton and CancelButton set, Enter and Esc act as clicks on these
            ' buttons. Esc therefore also runs cmdCancelar's Click handler and clears the act's
            ' data.
            oForm.AcceptButton = cmdAceptar
            oForm.CancelButton = cmdCancelar
        End Sub

        Friend Function campoDeMonto(monto As Decimal) As NumericUpDown
            ' The amount field takes its decimal places from Config.curConf.decimalPlaces and
            ' allows up to 999999999. Minimum stays at the NumericUpDown default of 0, and
            ' assigning a Value outside the range throws. So a negative or too large monto makes
            ' the constructor fail.
            Return New NumericUpDown With {.Maximum = 999999999D, .DecimalPlaces = Config.curConf.decimalPlaces, .ThousandsSeparator = True, .Value = monto}
        End Function

        ''' <summary>
        ''' Returns True when the field is empty or only blanks, after warning the user and focusing
        ''' the field. Callers chain it with OrElse, so only the first missing field is reported and
        ''' the click handler exits.
        ''' </summary>
        Friend Function faltaTexto(oCampo As TextBox, nombre As String) As Boolean
            If oCampo.Text.Trim <> "" Then Return False
            MsgBox("Debe escribir " & nombre & ".", MsgBoxStyle.Exclamation)
            oCampo.Focus()
            Return True
        End Function

    End Module

    ''' <summary>
    ''' Lo común de los formularios de actos de un préstamo: la fecha del acto, Aceptar / Cancelar y los datos
    ''' del acto, que se borran al abrir el formulario y al cancelar.
    ''' </summary>
    Public MustInherit Class frmActo
        Inherits Form

        ''' <summary>
        ''' The main window whose act fields (oEmbargoSet and the like) the subclasses fill or
        ''' clear. It must be set before borrarDatos runs.
        ''' </summary>
        Protected ReadOnly PTent As GarveLin.frmPresTent
        Protected ReadOnly prestamoID As String
        Friend WithEvents dtpFecha As New DateTimePicker
        Friend WithEvents cmdAceptar As New Button
        Friend WithEvents cmdCancelar As New Button

        ''' <summary>Prepara el formulario con el título del acto y la fecha como primer campo.</summary>
        Protected Sub New(curPresTent As GarveLin.frmPresTent, curPrestamoID As String, titulo As String, etiquetaFecha As String)
            ' borrarDatos runs from this base constructor, before the subclass's own field
            ' initializers. An override may therefore touch PTent or a plain field, but never the
            ' subclass's controls.
            PTent = curPresTent
            prestamoID = curPrestamoID
            ' Los datos de un acto anterior no deben servir para este: se llenan de nuevo.
            borrarDatos()
            ' The title carries the loan ID. The date picker always becomes the first row, at top
            ' 12, before the subclass adds its own rows after MyBase.New returns.
            prepararFormulario(Me, titulo & " - Préstamo " & prestamoID)
            agregarCampo(Me, etiquetaFecha, dtpFecha)
        End Sub

        ''' <summary>Quita los datos de este acto (de PTent o del formulario).</summary>
        Protected MustOverride Sub borrarDatos()

        ''' <summary>
        ''' Runs before the dialog closes with Cancel, so after a cancel the act's data is Nothing.
        ''' Closing with the title-bar X skips this handler, but the constructor has already cleared
        ''' the data.
        ''' </summary>
        Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
            borrarDatos()
        End Sub

    End Class

    ''' <summary>Los datos del embargo ejecutivo de un préstamo; los deja en PTent.oEmbargoSet.</summary>
    Public Class frmEmbargo
        Inherits frmActo

        Friend WithEvents txtLugar As New TextBox
        Friend WithEvents txtBienes As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical}
        ''' <summary>
        ''' Starts at Config.curConf.costoEmbargo as the default cost. That value must fall between
        ''' 0 and 999999999, or campoDeMonto throws.
        ''' </summary>
        Friend WithEvents nudCosto As NumericUpDown = campoDeMonto(Config.curConf.costoEmbargo)

        Public Sub New(curPresTent As GarveLin.frmPresTent, curPrestamoID As String)
            MyBase.New(curPresTent, curPrestamoID, "Embargo Ejecutivo", "Fecha del embargo")
            agregarCampo(Me, "Lugar del embargo", txtLugar)
            agregarCampo(Me, "Bienes embargados", txtBienes, 70)
            agregarCampo(Me, "Costo del embargo", nudCosto)
            ' Added after every row so the buttons sit below the last one.
            agregarBotones(Me, cmdAceptar, cmdCancelar)
        End Sub

        Protected Overrides Sub borrarDatos()
            ' Clears the embargo on the main window, so a cancelled or unfinished dialog leaves no
            ' earlier data there.
            PTent.oEmbargoSet = Nothing
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            ' Only the place and the goods are required; the cost may stay at zero.
            If faltaTexto(txtLugar, "el lugar del embargo") OrElse faltaTexto(txtBienes, "los bienes embargados") Then Exit Sub
            ' Built only after both checks pass. The date keeps just its day part, and the text
            ' fields are trimmed.
            PTent.oEmbargoSet = New embargoSet With {.prestamoID = prestamoID, .fechaDeEmbargo = dtpFecha.Value.Date, .lugarDelEmbargo = txtLugar.Text.Trim,
                                                    .bienesEmbargados = txtBienes.Text.Trim, .costoDelEmbargo = nudCosto.Value}
            ' OK closes the modal dialog with PTent.oEmbargoSet filled.
            DialogResult = DialogResult.OK
        End Sub

    End Class

    ''' <summary>Los datos de la solicitud de fuerza pública de un préstamo; los deja en PTent.oFuerzaPublicaSet.</summary>
    Public Class frmFuerzaPublica
        Inherits frmActo

        Friend WithEvents txtAutoridad As New TextBox
        Friend WithEvents txtLugar As New TextBox
        Friend WithEvents txtMotivo As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical}

        Public Sub New(curPresTent As GarveLin.frmPresTent, curPrestamoID As String)
            MyBase.New(curPresTent, curPrestamoID, "Solicitud de Fuerza Pública", "Fecha de la solicitud")
            agregarCampo(Me, "Autoridad (fiscal)", txtAutoridad)
            agregarCampo(Me, "Lugar de ejecución", txtLugar)
            agregarCampo(Me, "Motivo", txtMotivo, 70)
            agregarBotones(Me, cmdAceptar, cmdCancelar)
        End Sub

        Protected Overrides Sub borrarDatos()
            PTent.oFuerzaPublicaSet = Nothing
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            ' The motive is optional: an empty Motivo is stored as an empty string.
            If faltaTexto(txtAutoridad, "la autoridad a la que se dirige") OrElse faltaTexto(txtLugar, "el lugar de ejecución") Then Exit Sub
            PTent.oFuerzaPublicaSet = New fuerzaPublicaSet With {.prestamoID = prestamoID, .fechaDeSolicitud = dtpFecha.Value.Date, .autoridad = txtAutoridad.Text.Trim,
                                                                .lugarDeEjecucion = txtLugar.Text.Trim, .motivo = txtMotivo.Text.Trim}
            DialogResult = DialogResult.OK
        End Sub

    End Class

    ''' <summary>Los datos de la fijación de un edicto; los deja en PTent.oEdictoSet.</summary>
    Public Class frmEdicto
        Inherits frmActo

        Friend WithEvents txtTribunal As New TextBox
        Friend WithEvents txtLugar As New TextBox

        Public Sub New(curPresTent As GarveLin.frmPresTent, curPrestamoID As String)
            MyBase.New(curPresTent, curPrestamoID, "Fijación de Edicto", "Fecha de fijación")
            agregarCampo(Me, "Tribunal", txtTribunal)
            agregarCampo(Me, "Lugar de fijación", txtLugar)
            agregarBotones(Me, cmdAceptar, cmdCancelar)
        End Sub

        Protected Overrides Sub borrarDatos()
            PTent.oEdictoSet = Nothing
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            ' Both the court and the place are required before the edicto is stored.
            If faltaTexto(txtTribunal, "el tribunal") OrElse faltaTexto(txtLugar, "el lugar de fijación") Then Exit Sub
            PTent.oEdictoSet = New edictoSet With {.prestamoID = prestamoID, .fechaDeFijacion = dtpFecha.Value.Date, .tribunal = txtTribunal.Text.Trim,
                                                  .lugarDeFijacion = txtLugar.Text.Trim}
            DialogResult = DialogResult.OK
        End Sub

    End Class

    ''' <summary>Los datos de la venta por subasta de los bienes de un préstamo; los deja en PTent.oSubastaSet.</summary>
    Public Class frmSubasta
        Inherits frmActo

        Friend WithEvents dtpHora As New DateTimePicker With {.Format = DateTimePickerFormat.Time, .ShowUpDown = True}
        Friend WithEvents txtLugar As New TextBox
        Friend WithEvents txtBienes As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical}
        ''' <summary>
        ''' The base price starts at zero and is not checked, so zero is accepted.
        ''' </summary>
        Friend WithEvents nudPrecioBase As NumericUpDown = campoDeMonto(0D)

        Public Sub New(curPresTent As GarveLin.frmPresTent, curPrestamoID As String)
            MyBase.New(curPresTent, curPrestamoID, "Venta por Subasta", "Fecha de la subasta")
            ' The time picker opens at 10:00 today. Only its hour and minute are used when the
            ' data is built.
            dtpHora.Value = Today.AddHours(10)
            agregarCampo(Me, "Hora", dtpHora)
            agregarCampo(Me, "Lugar", txtLugar)
            agregarCampo(Me, "Bienes a subastar", txtBienes, 70)
            agregarCampo(Me, "Precio base", nudPrecioBase)
            agregarBotones(Me, cmdAceptar, cmdCancelar)
        End Sub

        Protected Overrides Sub borrarDatos()
            PTent.oSubastaSet = Nothing
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            If faltaTexto(txtLugar, "el lugar de la subasta") OrElse faltaTexto(txtBienes, "los bienes a subastar") Then Exit Sub
            ' The hour is stored apart from the date, as 24-hour text, for example "10:00" or
            ' "15:30".
            PTent.oSubastaSet = New subastaSet With {.prestamoID = prestamoID, .fechaDeSubasta = dtpFecha.Value.Date, .horaDeSubasta = dtpHora.Value.ToString("HH:mm"),
                                                    .lugarDeSubasta = txtLugar.Text.Trim, .bienesASubastar = txtBienes.Text.Trim, .precioBase = nudPrecioBase.Value}
            DialogResult = DialogResult.OK
        End Sub

    End Class

    ''' <summary>Los bienes que el deudor entrega en pago del préstamo; quedan en oDacionEnPago.</summary>
    Public Class frmDacion
        Inherits frmActo

        ''' <summary>Los datos de la dación; Nothing si se canceló.</summary>
        Public oDacionEnPago As dacionEnPagoSet

        ''' <summary>
        ''' Kept only for its PrestamoID when the result is built.
        ''' </summary>
        Private ReadOnly curPrestamoRow As CoreDB.prestamosDS.spPrestamosRow
        Friend WithEvents txtBienes As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical}
        Friend WithEvents nudValor As NumericUpDown = campoDeMonto(0D)

        Public Sub New(curPresTent As GarveLin.frmPresTent, prestamoRow As CoreDB.prestamosDS.spPrestamosRow)
            MyBase.New(curPresTent, prestamoRow.PrestamoID, "Dación en Pago", "Fecha de la dación")
            curPrestamoRow = prestamoRow
            agregarCampo(Me, "Bienes entregados", txtBienes, 70)
            agregarCampo(Me, "Valor de los bienes", nudValor)
            agregarBotones(Me, cmdAceptar, cmdCancelar)
        End Sub

        Protected Overrides Sub borrarDatos()
            ' Unlike the other acts, this clears the form's own public result rather than a field
            ' of PTent.
            oDacionEnPago = Nothing
        End Sub

        Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
            If faltaTexto(txtBienes, "los bienes entregados") Then Exit Sub
            ' Here the value is required: zero is rejected, and negatives cannot be entered
            ' because the field's minimum is 0.
            If nudValor.Value <= 0 Then
                MsgBox("Debe escribir el valor de los bienes.", MsgBoxStyle.Exclamation)
                nudValor.Focus()
                Exit Sub
            End If
            ' The loan ID comes from the row again; it is the same value the base received as
            ' prestamoID.
            oDacionEnPago = New dacionEnPagoSet With {.prestamoID = curPrestamoRow.PrestamoID, .fechaDeDacion = dtpFecha.Value.Date,
                                                     .bienesEntregados = txtBienes.Text.Trim, .valorDeLosBienes = nudValor.Value}
            DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
