Imports Config

Namespace Global.CoreBase

    ''' <summary>Pide una fecha en un calendario mensual; la elegida queda en curConf.selectedDate.</summary>
    Public Class frmCalendar
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Starts True and is set back to True each time the form is shown; only elegir sets it to
        ''' False, so closing the window any other way counts as a cancellation.
        ''' </summary>
        Public operacionCancelada As Boolean = True
        ''' <summary>El segundo paso (la fecha final): no deja elegir antes de la fecha del primero.</summary>
        Public setHasta As Boolean = False

        Private oConfig As curConf
        Private fechaInicial As Date
        ''' <summary>
        ''' The date picked in the last step that was not setHasta. Date.MinValue means no first
        ''' date has been picked yet, and in that case the setHasta step leaves the calendar's lower
        ''' limit as it is.
        ''' </summary>
        Private desde As Date = Date.MinValue
        Friend WithEvents lblTop As New Label
        Friend WithEvents calMes As New MonthCalendar
        Friend WithEvents btnAceptar As New Button
        Friend WithEvents btnCancelar As New Button

        ''' <summary>
        ''' The time part of fecha is dropped. fechaInicial is put back into the calendar on every
        ''' first-step showing, so the calendar reopens on it rather than on the last pick.
        ''' </summary>
        Public Sub New(oConfig As curConf, fecha As Date)
            Me.oConfig = oConfig
            Me.fechaInicial = fecha.Date
            Me.Text = "Calendario"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.Manual
            lblTop.SetBounds(8, 6, 240, 20)
            lblTop.Font = New Font(Me.Font, FontStyle.Bold)
            calMes.Location = New Point(8, 30)
            calMes.MaxSelectionCount = 1
            calMes.SetDate(fechaInicial)
            btnAceptar.Text = "Aceptar"
            btnCancelar.Text = "Cancelar"
            btnAceptar.SetBounds(8, 200, 90, 26)
            btnCancelar.SetBounds(104, 200, 90, 26)
            Me.Controls.AddRange(New Control() {lblTop, calMes, btnAceptar, btnCancelar})
            Me.AcceptButton = btnAceptar
            Me.CancelButton = btnCancelar
            ' The width is at least 210 so both buttons fit, since Cancelar ends at x = 194, even
            ' when the calendar is narrower. The height set here is provisional; the
            ' VisibleChanged handler recomputes it on every showing.
            Me.ClientSize = New Size(Math.Max(calMes.Width + 16, 210), 234)
        End Sub

        ''' <summary>Cada vez que se muestra pone el texto de curConf.calendarTopText y prepara el paso;
        ''' al cancelarse lo borra, ya que quien lo puso sale sin borrarlo.</summary>
        Private Sub frmCalendar_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            Try
                If Not Me.Visible Then
                    If operacionCancelada Then curConf.calendarTopText = ""
                    Exit Sub
                End If
                operacionCancelada = True
                lblTop.Text = curConf.calendarTopText
                If setHasta Then
                    ' If no first date exists yet, the limit is not touched. Otherwise a current
                    ' selection earlier than desde is moved to desde: with desde on the 10th and
                    ' the calendar on the 5th, the calendar jumps to the 10th.
                    If desde <> Date.MinValue Then
                        calMes.MinDate = desde
                        If calMes.SelectionStart < desde Then calMes.SetDate(desde)
                    End If
                Else
                    ' The same form instance keeps MinDate and desde between showings, so a
                    ' first-step showing must lower the limit to the control's minimum. Without
                    ' this, a limit left by an earlier setHasta showing would block earlier dates.
                    calMes.MinDate = DateTimePicker.MinimumDateTime
                    calMes.SetDate(fechaInicial)
                End If
                ' Cleared on every showing so that a True left by an earlier pick is not read as a
                ' pick made in this one.
                curConf.selectedaDate = False
                ' The buttons were placed at a fixed Top of 200 in the constructor. Here they are
                ' moved to 8 px under the calendar's real bottom, and the form height is fitted to
                ' them.
                btnAceptar.Top = calMes.Bottom + 8
                btnCancelar.Top = btnAceptar.Top
                Me.ClientSize = New Size(Me.ClientSize.Width, btnAceptar.Bottom + 8)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, curConf.displayMessages)
            End Try
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            elegir()
        End Sub

        Private Sub calMes_DateSelected(sender As Object, e As DateRangeEventArgs) Handles calMes.DateSelected
            ' Un clic en un día ya lo elige; el botón Aceptar elige el día marcado.
            elegir()
        End Sub

        ''' <summary>
        ''' Both a day click and Aceptar end here. The date is stored without its time. Only a
        ''' first-step pick updates desde, so choosing the final date never moves the lower limit
        ''' used by the next setHasta showing.
        ''' </summary>
        Private Sub elegir()
            curConf.selectedDate = calMes.SelectionStart.Date
            curConf.selectedaDate = True
            If Not setHasta Then desde = calMes.SelectionStart.Date
            ' With this set to False, hiding the form keeps curConf.calendarTopText as it is.
            operacionCancelada = False
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            ' When the form is hidden, the VisibleChanged handler sees this flag and clears
            ' curConf.calendarTopText.
            operacionCancelada = True
            curConf.selectedaDate = False
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
        End Sub

    End Class

End Namespace
