' Menu handlers that reload the loan list filtered by one criterion, each by calling
' downloadPrestamos with a filter value, an apartaciones kind, a second value (a Date upper bound
' or 0) and True. Handlers that need a value from the user first show a modal frmInput or
' frmCalendar placed at PTent.getcurPoint, then parse the text or read PTent.oConfig.selectedDate.
' frmCalendar returns its choice through the shared PTent.oConfig (selectedaDate, selectedDate,
' calendarTopText), so each dialog must close before that state is read. The other handlers act on
' the focused loan or hand off to PTent, and each one sends exceptions to debugLog.
Imports CoreDB.prestamosDS
Imports CoreBase
Imports loanBase.loanManager
Imports Config
Imports Config.curConf
Imports coreTypes
Imports Debug.debugg

Partial Public Class LoanControl
    Inherits coreCredits

    ''' <summary>
    ''' Each of the five Saldado handlers passes an estadoDePrestamo member with the
    ''' PrestamosEstadoDePrestamo kind, and 0 because no upper bound applies.
    ''' </summary>
    Private Sub SaldadosNotificadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldadosNotificadosToolStripMenuItem.Click
        Try
            downloadPrestamos(estadoDePrestamo.SaldadoNotificado, apartaciones.PrestamosEstadoDePrestamo, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldadosAdvertidosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldadosAdvertidosToolStripMenuItem.Click
        Try
            downloadPrestamos(estadoDePrestamo.SaldadoAdvertido, apartaciones.PrestamosEstadoDePrestamo, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldadosDemandadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldadosDemandadosToolStripMenuItem.Click
        Try
            downloadPrestamos(estadoDePrestamo.SaldadoDemandado, apartaciones.PrestamosEstadoDePrestamo, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldadosIntimadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldadosIntimadosToolStripMenuItem.Click
        Try
            downloadPrestamos(estadoDePrestamo.SaldadoIntimado, apartaciones.PrestamosEstadoDePrestamo, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub SaldadosEmbargadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldadosEmbargadosToolStripMenuItem.Click
        Try
            downloadPrestamos(estadoDePrestamo.SaldadoEmbargado, apartaciones.PrestamosEstadoDePrestamo, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other state handlers, this one passes the saldadosColectando value rather than a
    ''' single estadoDePrestamo member.
    ''' </summary>
    Private Sub SaldadosColectandoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldadosColectandoToolStripMenuItem.Click
        Try
            downloadPrestamos(saldadosColectando, apartaciones.PrestamosEstadoDePrestamo, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' PrestamosVencidos takes no filter value, so Nothing is passed and the kind alone selects the
    ''' loans.
    ''' </summary>
    Private Sub TérminoVencidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TérminoVencidoToolStripMenuItem.Click
        Try
            downloadPrestamos(Nothing, apartaciones.PrestamosVencidos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The focused ListView row's Text is used as the PrestamoID key. With no focused row,
    ''' FocusedItem is Nothing, and the NullReferenceException goes to debugLog. This menu passes
    ''' True to descontarMoras, and ModificarMoras passes False.
    ''' </summary>
    Private Sub DescontarMorasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescuentoManualToolStripMenuItem.Click
        Try
            PTent.descontarMoras(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The four frequency handlers differ only in the FrecuenciaDePagos member they pass with the
    ''' PrestamosFrecuenciaDePagos kind.
    ''' </summary>
    Private Sub SemanalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SemanalToolStripMenuItem.Click
        Try
            downloadPrestamos(FrecuenciaDePagos.semanal, apartaciones.PrestamosFrecuenciaDePagos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub DecenalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DecenalToolStripMenuItem.Click
        Try
            downloadPrestamos(FrecuenciaDePagos.decenal, apartaciones.PrestamosFrecuenciaDePagos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub QuincenalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuincenalToolStripMenuItem.Click
        Try
            downloadPrestamos(FrecuenciaDePagos.quincenal, apartaciones.PrestamosFrecuenciaDePagos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub MensualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MensualToolStripMenuItem.Click
        Try
            downloadPrestamos(FrecuenciaDePagos.mensual, apartaciones.PrestamosFrecuenciaDePagos, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Input dialog pattern shared by the numeric filters: place frmInput at the current point, set
    ''' its label, show it modally, then stop with a message if operacioCancelada is set. The
    ''' Finally block still runs on that Exit Sub, so the form is destroyed on every path.
    ''' </summary>
    Private Sub CuotasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CuotasToolStripMenuItem1.Click
        Dim oInput As New frmInput
        Dim num As Integer = 0
        Try
            oInput.Top = PTent.getcurPoint.Y
            oInput.Left = PTent.getcurPoint.X
            oInput.lblMonto.Text = "Cuotas"
            oInput.ShowDialog()
            If oInput.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            ' Text that does not parse as Integer (for example "12.5" or empty) leaves num at 0
            ' and skips the download without any message. "12" downloads loans filtered by 12
            ' cuotas.
            If Integer.TryParse(oInput.txtMonto.Text, num) Then
                downloadPrestamos(num, apartaciones.cuotas, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            Try
                ' Errors from destroy are swallowed so cleanup cannot replace or raise a second
                ' error after the handler's own Catch.
                oInput.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Parsed as Decimal, so an amount such as "1500.50" is accepted here, whereas the
    ''' Integer-based handlers would reject it.
    ''' </summary>
    Private Sub PagosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PagosToolStripMenuItem1.Click
        Dim oInput As New frmInput
        Dim num As Decimal = 0
        Try
            oInput.Top = PTent.getcurPoint.Y
            oInput.Left = PTent.getcurPoint.X
            oInput.lblMonto.Text = "Pagos"
            oInput.ShowDialog()
            If oInput.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            If Decimal.TryParse(oInput.txtMonto.Text, num) Then
                downloadPrestamos(num, apartaciones.pagos, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            Try
                oInput.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Pagos, but the amount is sent under the prestado kind.
    ''' </summary>
    Private Sub PrestadoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PrestadoToolStripMenuItem1.Click
        Dim oInput As New frmInput
        Dim num As Decimal = 0
        Try
            oInput.Top = PTent.getcurPoint.Y
            oInput.Left = PTent.getcurPoint.X
            oInput.lblMonto.Text = "Prestado"
            oInput.ShowDialog()
            If oInput.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            If Decimal.TryParse(oInput.txtMonto.Text, num) Then
                downloadPrestamos(num, apartaciones.prestado, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            Try
                oInput.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' frmCalendar shares PTent.oConfig, so the picked date is read from oConfig after the dialog
    ''' closes rather than from the form. This form is not passed to destroy in Finally.
    ''' </summary>
    Private Sub MesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MesToolStripMenuItem1.Click
        Try
            Dim ocal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            ocal.Top = PTent.getcurPoint.Y
            ocal.Left = PTent.getcurPoint.X
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            ' selectedaDate guards against downloading when the dialog closed without a date being
            ' chosen.
            If PTent.oConfig.selectedaDate Then
                downloadPrestamos(PTent.oConfig.selectedDate, apartaciones.pagosMensual, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The year is parsed as a plain Integer, so any integer text, such as "2", passes and is sent
    ''' as is under pagosAnual.
    ''' </summary>
    Private Sub AñoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AñoToolStripMenuItem.Click
        Dim oInput As New frmInput
        Dim num As Integer = 0
        Try
            oInput.Top = PTent.getcurPoint.Y
            oInput.Left = PTent.getcurPoint.X
            oInput.lblMonto.Text = "Año"
            oInput.ShowDialog()
            If oInput.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            If Integer.TryParse(oInput.txtMonto.Text, num) Then
                downloadPrestamos(num, apartaciones.pagosAnual, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            Try
                oInput.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Cuotas, but the number is sent under the termino kind.
    ''' </summary>
    Private Sub TérminoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TérminoToolStripMenuItem1.Click
        Dim oInput As New frmInput
        Dim num As Integer = 0
        Try
            oInput.Top = PTent.getcurPoint.Y
            oInput.Left = PTent.getcurPoint.X
            oInput.lblMonto.Text = "Término"
            oInput.ShowDialog()
            If oInput.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            If Integer.TryParse(oInput.txtMonto.Text, num) Then
                downloadPrestamos(num, apartaciones.termino, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            Try
                oInput.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Only sets reasignarMenuClicked; no list is downloaded here, so the flag takes effect
    ''' wherever it is later read.
    ''' </summary>
    Private Sub ReasignarToolStrip_Click(sender As Object, e As EventArgs) Handles ReasignarToolStrip.Click
        Try
            reasignarMenuClicked = True
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' enTermino, like Vencidos, needs no value, so Nothing is passed.
    ''' </summary>
    Private Sub EnTérminoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnTérminoToolStripMenuItem.Click
        Try
            downloadPrestamos(Nothing, apartaciones.enTermino, 0, True)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the focused loan, asks PTent.oLoans.descuentosEnMoras for the discount allowed for
    ''' the current employee's role, and reports the ceiling in the status label. Nothing in the
    ''' loan data is changed. This method has no Handles clause.
    ''' </summary>
    Private Sub CalcularDesuentoDeMorasToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim oLoanRow As spPrestamosRow = Nothing
        Dim oDescuento As DescuentosMoratorios = Nothing
        Try
            oLoanRow = curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text)
            oDescuento = PTent.oLoans.descuentosEnMoras(oLoanRow, PTent.oConfig.curEmpleadoCargo)
            ' The amount is formatted with oConfig.decimalPlaces, while the lookup uses
            ' PTent.oConfig, so both must agree on the number of decimals.
            lblstatus.Text = "El Préstamo " & oLoanRow.PrestamoID & " califica para un descuento moratorio no mayor de " & FormatCurrency(oDescuento.descuentoMoratorioMaximo, oConfig.decimalPlaces)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as DescuentoManual, but descontarMoras receives False.
    ''' </summary>
    Private Sub DescuentosMoratorioExcesivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificarMorasToolStripMenuItem.Click
        Try
            PTent.descontarMoras(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text), False)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Parsed as Int16: "40000" exceeds 32767, so TryParse fails and nothing is downloaded. "3"
    ''' downloads loans for sucursal 3.
    ''' </summary>
    Private Sub SucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SucursalToolStripMenuItem.Click
        Dim oInput As New frmInput
        Dim num As Int16 = 0
        Try
            oInput.Top = PTent.getcurPoint.Y
            oInput.Left = PTent.getcurPoint.X
            oInput.lblMonto.Text = "Sucursal"
            oInput.ShowDialog()
            If oInput.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            If Int16.TryParse(oInput.txtMonto.Text, num) Then
                downloadPrestamos(num, apartaciones.sucursal, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            Try
                oInput.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same month-picker flow as the payments month filter, but under preDesemMensual.
    ''' </summary>
    Private Sub MesToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles MesToolStripMenuItem2.Click
        Try
            Dim ocal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            ocal.Top = PTent.getcurPoint.Y
            ocal.Left = PTent.getcurPoint.X
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then
                downloadPrestamos(PTent.oConfig.selectedDate, apartaciones.preDesemMensual, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Year input as in the payments year filter, sent under preDesemAnual.
    ''' </summary>
    Private Sub AñoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles AñoToolStripMenuItem2.Click
        Dim oInput As New frmInput
        Dim num As Integer = 0
        Try
            oInput.Top = PTent.getcurPoint.Y
            oInput.Left = PTent.getcurPoint.X
            oInput.lblMonto.Text = "Año"
            oInput.ShowDialog()
            If oInput.operacioCancelada Then
                handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            If Integer.TryParse(oInput.txtMonto.Text, num) Then
                downloadPrestamos(num, apartaciones.preDesemAnual, 0, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
            Try
                oInput.destroy()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to apartarMonto with montoDePrimeraCuota instead of prompting here.
    ''' </summary>
    Private Sub PrestadoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles PrestadoToolStripMenuItem2.Click
        Try
            apartarMonto(apartaciones.montoDePrimeraCuota)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Date-range filter: the same frmCalendar is shown twice, first for "Desde" and then for
    ''' "Hasta". The range is passed as the first and third arguments of downloadPrestamos.
    ''' </summary>
    Private Sub FechaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechaToolStripMenuItem.Click
        Try
            Dim ocal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            Dim desde As Date = Nothing
            Dim hasta As Date = Nothing
            ocal.Top = PTent.getcurPoint.Y
            ocal.Left = PTent.getcurPoint.X
            ' calendarTopText lives on the shared config, so it is set before each ShowDialog to
            ' label the prompt.
            PTent.oConfig.calendarTopText = "Desde "
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            ' If the first dialog closes with no date selected, desde keeps the default Date
            ' value.
            If PTent.oConfig.selectedaDate Then
                desde = PTent.oConfig.selectedDate
            End If
            PTent.oConfig.calendarTopText = "Hasta "
            ' setHasta switches the reused form into its second, upper-bound mode before it is
            ' shown again.
            ocal.setHasta = True
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then
                hasta = PTent.oConfig.selectedDate
            End If
            ' The label text is cleared so later calendar prompts start without a Desde/Hasta
            ' caption.
            PTent.oConfig.calendarTopText = ""
            ' Only the flag left by the second dialog is checked here, so the download depends on
            ' a Hasta date having been chosen.
            If PTent.oConfig.selectedaDate Then
                downloadPrestamos(desde, apartaciones.fecha, hasta, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same two-step range as the Fecha filter, sent under the cobros kind.
    ''' </summary>
    Private Sub FechaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FechaToolStripMenuItem1.Click
        Try
            Dim ocal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            Dim desde As Date = Nothing
            Dim hasta As Date = Nothing
            ocal.Top = PTent.getcurPoint.Y
            ocal.Left = PTent.getcurPoint.X
            PTent.oConfig.calendarTopText = "Desde "
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then
                desde = PTent.oConfig.selectedDate
            End If
            PTent.oConfig.calendarTopText = "Hasta "
            ocal.setHasta = True
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then
                hasta = PTent.oConfig.selectedDate
            End If
            PTent.oConfig.calendarTopText = ""
            If PTent.oConfig.selectedaDate Then
                downloadPrestamos(desde, apartaciones.cobros, hasta, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same two-step range, sent under fechaActivados.
    ''' </summary>
    Private Sub FechaActivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechaActivosToolStripMenuItem.Click
        Try
            Dim ocal As New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
            Dim desde As Date = Nothing
            Dim hasta As Date = Nothing
            ocal.Top = PTent.getcurPoint.Y
            ocal.Left = PTent.getcurPoint.X
            PTent.oConfig.calendarTopText = "Desde "
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then
                desde = PTent.oConfig.selectedDate
            End If
            PTent.oConfig.calendarTopText = "Hasta "
            ocal.setHasta = True
            ocal.ShowDialog()
            If ocal.operacionCancelada Then
                handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If PTent.oConfig.selectedaDate Then
                hasta = PTent.oConfig.selectedDate
            End If
            PTent.oConfig.calendarTopText = ""
            If PTent.oConfig.selectedaDate Then
                downloadPrestamos(desde, apartaciones.fechaActivados, hasta, True)
            End If
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The four handlers from here to EnLegal pass displayMessages to debugLog instead of a fixed
    ''' True.
    ''' </summary>
    Private Sub PendientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PendientesToolStripMenuItem.Click
        Try
            downloadPrestamos(Nothing, apartaciones.pendiente, 0, True)
        Catch ex As Exception
            debugLog(ex, displayMessages, Nothing)
        End Try
    End Sub

    Private Sub ConfirmadasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfirmadasToolStripMenuItem.Click
        Try
            downloadPrestamos(Nothing, apartaciones.confirmada, 0, True)
        Catch ex As Exception
            debugLog(ex, displayMessages, Nothing)
        End Try
    End Sub

    Private Sub AnuladasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnuladasToolStripMenuItem.Click
        Try
            downloadPrestamos(Nothing, apartaciones.anulada, 0, True)
        Catch ex As Exception
            debugLog(ex, displayMessages, Nothing)
        End Try
    End Sub

    Private Sub EnLegalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnLegalToolStripMenuItem.Click
        Try
            ' Stores enlegal in apartaciones before the download, whereas the other handlers pass
            ' the kind only as an argument.
            apartaciones = apartaciones.enlegal
            downloadPrestamos(Nothing, apartaciones.enlegal, 0, True)
        Catch ex As Exception
            debugLog(ex, displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both balance menus call PTent.balanceCorriente: the current balance passes False and the
    ''' moratorium balance passes True.
    ''' </summary>
    Private Sub BalanceCorrienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceCorrienteToolStripMenuItem.Click
        Try
            PTent.balanceCorriente(False, Nothing)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub BalanceMoratorioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceMoratorioToolStripMenuItem.Click
        Try
            PTent.balanceCorriente(True, Nothing)
        Catch ex As Exception
            debugLog(ex, True, Nothing)
        End Try
    End Sub

End Class
