' Event handlers for the loan form, covering several areas. Two handlers switch the currency of a
' loan being created. Others act on the focused or selected loans in ListPrestamos, each located
' through curPrestamosTable.FindByPrestamoID. Some produce reports for a date picked in
' frmCalendar, which returns the date through PTent.oConfig.selectedaDate and selectedDate. The
' rest change the amount style or filter the loan list. Handlers share curPrestamoRow and
' PTent.statusProgressBar and pass exceptions to debugg instead of letting them escape.
Imports coreTypes
Imports CoreBase
Imports loanBase
Imports coreTech
Imports ProBase
Imports CoreDB
Imports Config
Imports Respaldos
Imports Documentos
Imports DocPortes
Imports Debug
Imports PresTion
Imports System.Globalization
Imports System.Threading
Partial Public Class LoanControl
    Inherits coreCredits

    ''' <summary>
    ''' Acts only while progLoaded and prestamoComenzado are both true, so the click does nothing
    ''' outside loan creation. The national currency takes two parameter lookups: the default
    ''' currency code for oConfig.curPais, then the ID of that code, which getCultureInfo turns into
    ''' a culture name. That name goes to oConfig.curMoneda and to the contract row, so formatting
    ''' and the saved loan agree.
    ''' </summary>
    Private Sub MonedaNacionalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonedaNacionalToolStripMenuItem.Click
        Dim curNacional As String = Nothing
        Try
            If progLoaded And prestamoComenzado Then
                curNacional = CType(PTent.oLoans.downloadParametro(Parametros.PaisPorDefectoCodigoMonetario, oConfig.curPais), String)
                oConfig.curMoneda = Config.curConf.getCultureInfo(CType(PTent.oLoans.downloadParametro(Parametros.codigoMonetarioNacionalID, curNacional), String))
                ' Switching the thread culture changes what FormatCurrency produces on this thread
                ' from here on, and the link text on the next lines depends on that.
                Thread.CurrentThread.CurrentCulture = New CultureInfo(oConfig.curMoneda)

                PTent.aContract.PrestamoRow.Moneda = oConfig.curMoneda
                ' FormatCurrency(0, 0) formats zero with no decimals in the new culture, and
                ' removing every "0" leaves only the symbol and its spacing. For example, "$0"
                ' becomes "$", which is shown after the currency name.
                lnkMoneda.Text = Config.curConf.getMonedaFromCultureInfo(oConfig.curMoneda, 2) & " " & FormatCurrency(0, 0).Replace("0", "")
                ' Payment methods are marked again and the amount's lost-focus handling runs
                ' again, so both see the currency that was just set.
                marcarFormasDePagos(Me.formaDePagos, True)
                MontoLostFocus()

            End If
        Catch ex As Exception
            debugg.handleMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as the national-currency handler with two differences. The code comes
    ''' from the reference-country parameter, looked up with "Estados Unidos" as its key. That code
    ''' goes straight to getCultureInfo, without the second ID lookup.
    ''' </summary>
    Private Sub MonedaExtrangeraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonedaExtrangeraToolStripMenuItem.Click
        Dim curExtranjera As String = Nothing
        Try
            If progLoaded And prestamoComenzado Then
                curExtranjera = CType(PTent.oLoans.downloadParametro(Parametros.PaisReferenciaCodigoMonetario, "Estados Unidos"), String)
                oConfig.curMoneda = Config.curConf.getCultureInfo(curExtranjera)
                Thread.CurrentThread.CurrentCulture = New CultureInfo(oConfig.curMoneda)
                PTent.aContract.PrestamoRow.Moneda = oConfig.curMoneda
                lnkMoneda.Text = Config.curConf.getMonedaFromCultureInfo(oConfig.curMoneda, 2) & " " & FormatCurrency(0, 0).Replace("0", "")
                marcarFormasDePagos(Me.formaDePagos, True)
                MontoLostFocus()
            End If
        Catch ex As Exception
            debugg.handleMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the refinancing dialog for the focused loan in Revolver mode, owned by PTent. The
    ''' quotas are refreshed only when the dialog reports reestructurado. With no focused item,
    ''' FocusedItem is Nothing, and the resulting exception goes to debugg.debugLog.
    ''' </summary>
    Private Sub RevolverToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RevolverToolStripMenuItem.Click
        Dim frmResctructuracion As frmRefinanciar = Nothing
        Try

            frmResctructuracion = New frmRefinanciar(PTent, curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text), tipoDeRestructuracion.Revolver, oCoreCredit)
            frmResctructuracion.Owner = PTent
            frmResctructuracion.ShowDialog()
            If frmResctructuracion.reestructurado Then refrescarCuotas(ListPrestamos.FocusedItem.Text)

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the focused loan as settled without recording payments. The order matters: confirm
    ''' first, capture the old state, pick the date, then change and save the row. After saving, it
    ''' logs an annotation, opens the notes form, and finally drops the loan from the list.
    ''' </summary>
    Private Sub CambiarASaldadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarASaldadoToolStripMenuItem.Click
        Dim mensaje, rowEstado, rowNuevoEstado, curMessage As String
        rowEstado = Nothing
        rowNuevoEstado = Nothing
        curMessage = Nothing
        Try

            curPrestamoRow = curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)
            If (MsgBox("¿Está seguro que desea cambiar el estado del Préstamo " & curPrestamoRow.PrestamoID & " a saldado sin ingresar más pagos?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
                Exit Sub
            End If
            ' The old state's readable name is taken here, before Estado is overwritten, so the
            ' message can name both the old and the new state.
            rowEstado = curConf.toPhrase(System.Enum.GetName(GetType(estadoDePrestamo), curPrestamoRow.Estado))


            Dim frmFechaSaldado As New frmCalendar(oConfig, PTent.oLoans.currentTime)
            frmFechaSaldado.Top = PTent.getcurPoint.Y
            frmFechaSaldado.Left = PTent.getcurPoint.X
            ' The calendar's caption is placed on the shared configuration object rather than on
            ' the form instance.
            PTent.oConfig.calendarTopText = "Saldado el "

            frmFechaSaldado.ShowDialog()
            If Not frmFechaSaldado.operacionCancelada Then
                ' FechaSaldado changes only when a date was actually picked. Otherwise the row
                ' keeps its previous value, and that is the date printed in the message.
                If PTent.oConfig.selectedaDate Then
                    curPrestamoRow.FechaSaldado = PTent.oConfig.selectedDate
                End If

                oPrestamos.desactivarPendientes(curPrestamoRow.PrestamoID)
                ' The new Estado is derived from the current one together with
                ' estadoCtaDeretiro.Otro, so the result depends on the state the loan had before.
                curPrestamoRow.Estado = oPrestamos.oPrestamos.saldarPrestamoEstado(curPrestamoRow.Estado, estadoCtaDeretiro.Otro)
                curPrestamoRow.Etapa = etapaDePrestamo.Saldado
                ' enProid is set before the update, so it is stored in the same write as the new
                ' state and stage.
                curPrestamoRow.enProid = True
                ' Written without OnModificarPrestamo, whose list refresh would drop the row read
                ' below; removeFromPrestamoList takes it out of the list at the end.
                oPrestamos.spPrestamosTA.UpdatePrestamo(curPrestamoRow)

                rowNuevoEstado = curConf.toPhrase(System.Enum.GetName(GetType(estadoDePrestamo), curPrestamoRow.Estado))
                mensaje = "El estado del Préstamo " & curPrestamoRow.PrestamoID & " ha sido cambiado desde "
                mensaje &= rowEstado & " a " & rowNuevoEstado & " al día " & curPrestamoRow.FechaSaldado.ToLongDateString
                ' curMessage adds the employee's name and is stored as an annotation straight
                ' away. The shorter mensaje gets " debido a " appended and pre-fills the notes
                ' form, so the user types the reason after it.
                curMessage = mensaje & " por " & oPrestamos.spEmpleadosTA.spEmpleadoNombre(PTent.oConfig.curEmpleadoID)
                oPrestamos.guardarAnotaciones(curMessage, curPrestamoRow.PrestamoID, Nothing, curPrestamoRow.ClienteID)
                mensaje &= " debido a "
                Dim frmNotas As New frmAnotaciones
                frmNotas.notasMode(curPrestamoRow.PrestamoID, curPrestamoRow.ClienteID, PTent.oConfig.curEmpleadoID, tipoDeSeguimientos.Normal, PTent)
                frmNotas.txtNotas.Text = mensaje
                frmNotas.ShowDialog()
                ' The loan leaves the list after the notes dialog closes, whatever the user did in
                ' that dialog.
                removeFromPrestamoList(curPrestamoRow)

            Else
                ' A cancelled calendar leaves the row untouched. The confirmation earlier returns
                ' before any change, too.
                debugg.handleMessage("La operación ha sido cancelada")
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub chkAutoLoad_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoLoad.CheckedChanged
        Try
            ' Stores the checkbox state in curConf.autoCargarPrestamos on every change, whether it
            ' was checked or unchecked.
            curConf.autoCargarPrestamos = chkAutoLoad.Checked
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EditarPréstamoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarPréstamoToolStripMenuItem.Click
        Try
            ' Opens editing of the current loan in tipoDeGestion.Revision mode.
            editarPrestamo(tipoDeGestion.Revision)


        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ReacreditarCuotaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReacreditarCuotaToolStripMenuItem.Click
        Try
            ' The loan is found through the third column of the focused quota, and the first
            ' column's text is passed as the quota to re-credit. Reordering the ListCuotas columns
            ' would break both lookups. distributeCuotas then redraws that loan's quotas.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(Me.ListCuotas.FocusedItem.SubItems(2).Text)
            oPrestamos.reacreditarCuota(Me.ListCuotas.FocusedItem.Text, curPrestamoRow, PTent.oConfig.curEmpleadoID, PTent.statusText.Text)
            Me.distributeCuotas(curPrestamoRow)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the type chosen in the dialog to every selected loan, not just the focused one. The
    ''' form is closed right after ShowDialog, and TipoDePrestamoSeleccionado is read from the
    ''' closed instance.
    ''' </summary>
    Private Sub CambiarTipoDePréstamoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarTipoDePréstamoToolStripMenuItem.Click
        Dim max As Decimal
        max = Nothing
        Dim frmTipoDePrestamo As frmTipoDePrestamos = Nothing
        Try
            frmTipoDePrestamo = New frmTipoDePrestamos(PTent, oPrestamos.oLoans)
            frmTipoDePrestamo.Owner = PTent
            frmTipoDePrestamo.ShowDialog()
            frmTipoDePrestamo.Close()
            If frmTipoDePrestamo.TipoDePrestamoSeleccionado Then

                ' Assigning Nothing to the Integer Value resets it to 0. The maximum is the number
                ' of selected loans, so each loop pass advances the bar by one.
                Me.PTent.statusProgressBar.Value = Nothing
                Me.PTent.statusProgressBar.Maximum = Me.ListPrestamos.SelectedItems.Count
                Me.PTent.statusProgressBar.Visible = True
                For Each Item In Me.ListPrestamos.SelectedItems()

                    ' The type ID comes from oPrestamos.oLoans.spTiposDePrestamoRow, not from the
                    ' form. CByte limits it to 0–255; a larger ID raises an OverflowException,
                    ' which goes to debugLog, and loans already updated stay changed.
                    oPrestamos.spPrestamosTA.spUpdatePrestamoTipo(CByte(oPrestamos.oLoans.spTiposDePrestamoRow.TipoDePrestamoID), Item.text)
                    curPrestamoRow = curPrestamosTable.FindByPrestamoID(Item.text)
                    ' The in-memory row is updated after the database, so the list matches the
                    ' stored type without being reloaded.
                    curPrestamoRow.TipoDePrestamo = CByte(oPrestamos.oLoans.spTiposDePrestamoRow.TipoDePrestamoID)
                    Me.PTent.statusProgressBar.Value += 1
                Next


            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        Finally
            ' The Finally block hides the bar on every path: success, an error, or no type
            ' selected.
            Me.PTent.statusProgressBar.Visible = False
        End Try
    End Sub

    Private Sub EliminarSegurosActivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarSegurosActivosToolStripMenuItem.Click
        Try
            ' Removes the active insurances of the focused loan, then redistributes its quotas so
            ' the list shows the change.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)
            oPrestamos.eliminarSegurosActivos(curPrestamoRow.PrestamoID)
            Me.distributeCuotas(curPrestamoRow)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try

    End Sub


    Private Sub CertificaciónDeSaldoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificaciónDeSaldoToolStripMenuItem.Click
        Try
            ' The certificate is built by oLoans from the focused loan's row, with PTent passed in
            ' as well.
            curPrestamoRow = curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text)
            PTent.oLoans.CertificacionDeSaldo(curPrestamoRow, PTent)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Lets the user manage loan types in a dialog, then reloads the type table and rebuilds the
    ''' combo box, whether or not a type was selected.
    ''' </summary>
    Private Sub lnkTipoDePrestamos_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkTipoDePrestamos.LinkClicked
        Dim frmTipoDePrestamo As frmTipoDePrestamos = Nothing
        Dim curTipoDePrestamo As TipoDePrestamos = Nothing

        Try
            frmTipoDePrestamo = New frmTipoDePrestamos(PTent, oPrestamos.oLoans)
            frmTipoDePrestamo.Owner = PTent
            frmTipoDePrestamo.ShowDialog()
            frmTipoDePrestamo.Close()
            oPrestamos.spTiposDePrestamosTable = oPrestamos.spTiposDePrestamosTA.spTiposDePrestamos
            ' With an empty table, the combo keeps its old items and no index is set. With rows,
            ' the combo is cleared and refilled.
            If (oPrestamos.spTiposDePrestamosTable.Count > 0) Then
                Me.PTent.statusProgressBar.Value = Nothing
                Me.PTent.statusProgressBar.Visible = True
                Me.PTent.statusProgressBar.Maximum = oPrestamos.spTiposDePrestamosTable.Count
                Me.cbxTipoDePrestamo.Items.Clear()
                For Each row In oPrestamos.spTiposDePrestamosTable
                    ' Each row is assigned to oPrestamos.spTiposDePrestamoRow before it is
                    ' wrapped, so that field holds the last row once the loop ends.
                    oPrestamos.spTiposDePrestamoRow = row
                    curTipoDePrestamo = New TipoDePrestamos(oPrestamos.spTiposDePrestamoRow)
                    cbxTipoDePrestamo.Items.Add(curTipoDePrestamo)
                    Me.PTent.statusProgressBar.Value += 1

                Next
                ' After rebuilding, the first type in table order is always selected.
                cbxTipoDePrestamo.SelectedIndex = 0
            End If

        Catch ex As Exception
            debugg.debugLog(ex)

        Finally
            Me.PTent.statusProgressBar.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the loan list filtered by the type chosen in the dialog. Nothing is reloaded if no
    ''' type was chosen.
    ''' </summary>
    Private Sub tipoDePrestamosBtn_Click(sender As Object, e As EventArgs) Handles tipoDePrestamosBtn.Click
        Dim frmTipoDePrestamo As frmTipoDePrestamos = Nothing
        Try
            frmTipoDePrestamo = New frmTipoDePrestamos(PTent, oPrestamos.oLoans)
            frmTipoDePrestamo.Owner = PTent
            frmTipoDePrestamo.ShowDialog()
            frmTipoDePrestamo.Close()
            If frmTipoDePrestamo.TipoDePrestamoSeleccionado Then
                Me.downloadPrestamos(frmTipoDePrestamo.curTipoDePrestamoID, apartaciones.TIPODEPRESTAMO)
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try


    End Sub

    Private Sub InsolutoCapitalIgualInterésDescendienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsolutoCapitalIgualInterésDescendienteToolStripMenuItem.Click
        Try
            ' Selects the CapitalIgualInteresDescendiente formula through adjustFormulaMenu,
            ' passing True.
            Me.adjustFormulaMenu(Incurrimiento.CapitalIgualInteresDescendiente, True)
        Catch ex As Exception
            debugg.handleMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles between the new-quotas panel and the two guarantee panels, which are never shown
    ''' together. The link text names the view that the next click will show.
    ''' </summary>
    Private Sub verCuotas()
        Try
            If Me.cuotasNuevasBox.Visible Then
                Me.cuotasNuevasBox.Visible = False
                Me.GarantiaClienteBox.Visible = True
                Me.GarantiaGaranteBox.Visible = True
                Me.lnkSwitchCuotas.Text = "Ver Cuotas"

            Else
                Me.lnkSwitchCuotas.Text = "Ver Garantías"
                Me.cuotasNuevasBox.Visible = True
                Me.GarantiaClienteBox.Visible = False
                Me.GarantiaGaranteBox.Visible = False

            End If
        Catch ex As Exception
            debugg.handleMessage(ex.Message)
        End Try
    End Sub

    Private Sub lnkSwitchCuotas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSwitchCuotas.LinkClicked
        Try
            ' verCuotas catches its own exceptions through debugg.handleMessage.
            verCuotas()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Produces a loan-status report for the selected loans as of a chosen date. If the calendar
    ''' returns without a picked date, the report uses today's date from currentDate.Date.
    ''' </summary>
    Private Sub EstadoDePréstamosEnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDePréstamosEnToolStripMenuItem.Click
        Dim fecha As Date
        Dim frmFechaCert As frmCalendar
        Dim PuestosPrestamos As prestamosDS.spPrestamosDataTable
        Try
            If (Me.ListPrestamos.SelectedItems.Count > 0) Then
                fecha = PTent.oLoans.currentDate.Date
                frmFechaCert = New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
                frmFechaCert.Top = PTent.getcurPoint.Y
                frmFechaCert.Left = PTent.getcurPoint.X
                PTent.oConfig.calendarTopText = "Fecha "

                frmFechaCert.ShowDialog()
                If Not frmFechaCert.operacionCancelada Then
                    If PTent.oConfig.selectedaDate Then
                        fecha = PTent.oConfig.selectedDate
                    End If
                    PuestosPrestamos = New prestamosDS.spPrestamosDataTable
                    For Each prestamoItem As ListViewItem In ListPrestamos.SelectedItems
                        ' ImportRow copies each selected row into a new table, so the report
                        ' receives only the selection and curPrestamosTable is left as it is.
                        PuestosPrestamos.ImportRow(curPrestamosTable.FindByPrestamoID(prestamoItem.Text))
                    Next
                    ' The Yes answer chooses the email template and passes True as the last
                    ' argument. No chooses the plain template and passes False.
                    If (MsgBox("Enviar por Email", MsgBoxStyle.YesNo, "Estado de Préstamo") = MsgBoxResult.Yes) Then
                        PTent.oLoans.procesarEstadoDePrestamos(PuestosPrestamos, PTent, True, templateFiles.estadoDePrestamosColumna1Email, fecha, True)

                    Else
                        PTent.oLoans.procesarEstadoDePrestamos(PuestosPrestamos, PTent, True, templateFiles.estadoDePrestamosColumna1, fecha, False)
                    End If

                Else
                    debugg.handleMessage("La operación ha sido cancelada")
                End If
            Else
                ' With nothing selected, the message goes only to the status bar and no dialog
                ' opens.
                PTent.statusText.Text = "Debe seleccionar por lo menos un Préstamo."
            End If

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as the status report above, but uses the rate-breakdown templates: the
    ''' email variant on Yes, the plain one on No.
    ''' </summary>
    Private Sub EstadoDePréstamosYDesgloseEnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDePréstamosYDesgloseEnToolStripMenuItem.Click
        Dim fecha As Date
        Dim frmFechaCert As frmCalendar
        Dim PuestosPrestamos As prestamosDS.spPrestamosDataTable
        Try
            If (Me.ListPrestamos.SelectedItems.Count > 0) Then
                fecha = PTent.oLoans.currentDate.Date
                frmFechaCert = New frmCalendar(PTent.oConfig, PTent.oLoans.currentTime)
                frmFechaCert.Top = PTent.getcurPoint.Y
                frmFechaCert.Left = PTent.getcurPoint.X
                PTent.oConfig.calendarTopText = "Fecha "

                frmFechaCert.ShowDialog()
                If Not frmFechaCert.operacionCancelada Then
                    If PTent.oConfig.selectedaDate Then
                        fecha = PTent.oConfig.selectedDate
                    End If
                    PuestosPrestamos = New prestamosDS.spPrestamosDataTable
                    For Each prestamoItem As ListViewItem In ListPrestamos.SelectedItems
                        PuestosPrestamos.ImportRow(curPrestamosTable.FindByPrestamoID(prestamoItem.Text))
                    Next
                    If (MsgBox("Enviar por Email", MsgBoxStyle.YesNo, "Estado de Préstamo") = MsgBoxResult.Yes) Then
                        PTent.oLoans.procesarEstadoDePrestamos(PuestosPrestamos, PTent, True, templateFiles.estadoDePrestamosDesgloseDeTasasEmail, fecha, True)

                    Else
                        PTent.oLoans.procesarEstadoDePrestamos(PuestosPrestamos, PTent, True, templateFiles.estadoDePrestamosDesgloseDeTasas, fecha, False)
                    End If

                Else
                    debugg.handleMessage("La operación ha sido cancelada")
                End If
            Else
                PTent.statusText.Text = "Debe seleccionar por lo menos un Préstamo."
            End If

        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PrestadoEstimadoCobradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestadoEstimadoCobradoToolStripMenuItem.Click
        Try
            ' Saves the style as a parameter, then sets the in-memory field, then readPrestamos
            ' redraws the list with the new amounts. The handlers below follow the same three
            ' steps.
            PTent.oLoans.changeParametro(Parametros.EstilosDeImportesEnListadosDePrestamos, OpcionesEnLineaDeImportes.TOTALPRESTADO)
            curEstiloDeImporteEnLinea = OpcionesEnLineaDeImportes.TOTALPRESTADO
            Me.readPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PrestadoCorrienteVencidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestadoCorrienteVencidoToolStripMenuItem.Click
        Try
            ' Stores PRINCIPALPAGO as the amount style for the loan list.
            PTent.oLoans.changeParametro(Parametros.EstilosDeImportesEnListadosDePrestamos, OpcionesEnLineaDeImportes.PRINCIPALPAGO)
            curEstiloDeImporteEnLinea = OpcionesEnLineaDeImportes.PRINCIPALPAGO
            Me.readPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PrestadoVencidoCobradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestadoVencidoCobradoToolStripMenuItem.Click
        Try
            ' Stores PRINCIPALVENCIDO as the amount style for the loan list.
            PTent.oLoans.changeParametro(Parametros.EstilosDeImportesEnListadosDePrestamos, OpcionesEnLineaDeImportes.PRINCIPALVENCIDO)
            curEstiloDeImporteEnLinea = OpcionesEnLineaDeImportes.PRINCIPALVENCIDO
            Me.readPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub lnkDetallesDeImportes_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDetallesDeImportes.LinkClicked
        Try
            ' Places the menu 80 pixels below the link's top edge and 340 pixels to the left of
            ' the mouse's X position.
            curLocaltion.Y = Me.lnkDetallesDeImportes.Top + 80
            curLocaltion.X = Control.MousePosition.X - 340

            Me.estiloDeImportesContextMenu.Show(Me, curLocaltion)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PrestadoVencidoAtrasado90CobradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestadoVencidoAtrasado90CobradoToolStripMenuItem.Click
        Try
            ' Stores PRINCIPALVENCIDO90DIAS as the amount style for the loan list.
            PTent.oLoans.changeParametro(Parametros.EstilosDeImportesEnListadosDePrestamos, OpcionesEnLineaDeImportes.PRINCIPALVENCIDO90DIAS)
            curEstiloDeImporteEnLinea = OpcionesEnLineaDeImportes.PRINCIPALVENCIDO90DIAS
            Me.readPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub PrestadoVencidoCapital90Costos90Seguros90CobradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrestadoVencidoCapital90Costos90Seguros90CobradoToolStripMenuItem.Click
        Try
            ' Although the item's name mentions 90-day splits, this handler stores PRINCIPAL.
            PTent.oLoans.changeParametro(Parametros.EstilosDeImportesEnListadosDePrestamos, OpcionesEnLineaDeImportes.PRINCIPAL)
            curEstiloDeImporteEnLinea = OpcionesEnLineaDeImportes.PRINCIPAL
            Me.readPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub EtapaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EtapaToolStripMenuItem.Click
        Try
            ' Reloads the list filtered by the stage of the focused loan, read from its row in
            ' curPrestamosTable.
            downloadPrestamos(curPrestamosTable.FindByPrestamoID(Me.ListPrestamos.FocusedItem.Text).Etapa, apartaciones.ETAPA, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub ActivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivosToolStripMenuItem.Click
        Try
            ' Reloads the list with Activo as the value and VIGENTESCOBRADO as the filter kind.
            downloadPrestamos(etapaDePrestamo.Activo, apartaciones.VIGENTESCOBRADO, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub VigentesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VigentesToolStripMenuItem.Click
        Try
            ' Reloads the list with no filter value and the PRESTAMOS filter kind.
            downloadPrestamos(Nothing, apartaciones.PRESTAMOS, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub
End Class
