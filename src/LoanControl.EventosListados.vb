Imports CoreBase
Imports CoreDB.prestamosDS
Imports coreTypes
Imports Debug

''' <summary>
''' Los eventos de la lista de préstamos: el menú de la lista, las
''' formas de pago, % Cobrado, Sin Saldar, Empatados y Estados de los contratos cargados, Acto En Proceso, "Apartar Este"
''' por método de cálculo y tipo de contrato, y la asignación de abogado y alguacil.
''' </summary>
Partial Public Class LoanControl

    ''' <summary>Al salir el ratón de la lista se oculta la descripción; los botones flotantes siguen para poder pulsarlos.</summary>
    Private Sub ListPrestamos_MouseLeave(sender As Object, e As EventArgs) Handles ListPrestamos.MouseLeave
        Try
            PTent.descriptionTip.Hide(PTent)
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
        End Try
    End Sub

    ''' <summary>Mientras el menú de la lista está abierto no se leen los abonos de las cuotas (ver ListCuotas_ItemMouseHover).</summary>
    Private Sub ContextMenuPrestamos_Opened(sender As Object, e As EventArgs) Handles ContextMenuPrestamos.Opened
        Try
            isPrestamosMenuShown = True
            PTent.descriptionTip.Hide(PTent)
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
        End Try
    End Sub

    Private Sub ContextMenuPrestamos_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles ContextMenuPrestamos.Closed
        Try
            isPrestamosMenuShown = False
        Catch ex As Exception
            debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
        End Try
    End Sub

#Region "Apartar por forma de pago"

    Private Sub DiarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiarioToolStripMenuItem.Click
        apartarFormaDePago(FrecuenciaDePagos.Diario)
    End Sub

    Private Sub BiSemanalToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BiSemanalToolStripMenuItem1.Click
        apartarFormaDePago(FrecuenciaDePagos.BiSemanal)
    End Sub

    Private Sub BiMestralToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BiMestralToolStripMenuItem1.Click
        apartarFormaDePago(FrecuenciaDePagos.Bimestral)
    End Sub

    Private Sub TriMestralToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TriMestralToolStripMenuItem1.Click
        apartarFormaDePago(FrecuenciaDePagos.Trimestral)
    End Sub

    Private Sub SemestralToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SemestralToolStripMenuItem1.Click
        apartarFormaDePago(FrecuenciaDePagos.Semestral)
    End Sub

    Private Sub AnualToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AnualToolStripMenuItem1.Click
        apartarFormaDePago(FrecuenciaDePagos.Anual)
    End Sub

    ''' <summary>Los préstamos vigentes con esa forma de pago, como Semanal y Mensual (LoanControl.Apartados).</summary>
    Private Sub apartarFormaDePago(forma As FrecuenciaDePagos)
        Try
            downloadPrestamos(forma, apartaciones.PrestamosFrecuenciaDePagos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

#Region "Reapartar los contratos cargados"

    ''' <summary>De los contratos cargados, los que llevan cobrado al menos el por ciento que se entra de lo estimado al término.</summary>
    Private Sub CobradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CobradoToolStripMenuItem.Click
        Dim inputForm As New frmInput
        Dim porCiento As Decimal = 0
        Try
            inputForm.Top = PTent.getcurPoint.Y
            inputForm.Left = PTent.getcurPoint.X
            inputForm.lblMonto.Text = "% Cobrado"
            inputForm.ShowDialog()
            If inputForm.operacioCancelada Then
                debugg.handleMessage("La operación ha sido cancelada.")
                Exit Sub
            End If
            If Decimal.TryParse(inputForm.txtMonto.Text.Replace("%", "").Trim, porCiento) Then
                apartarCargados(Function(fila) fila.MontoEstimadoAlTermino > 0 AndAlso fila.MontoCobrado * 100 / fila.MontoEstimadoAlTermino >= porCiento)
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            inputForm.destroy()
        End Try
    End Sub

    ''' <summary>De los contratos cargados, los que todavía deben algo de lo estimado al término.</summary>
    Private Sub SinSaldarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SinSaldarToolStripMenuItem.Click
        Try
            apartarCargados(Function(fila) fila.MontoCobrado < fila.MontoEstimadoAlTermino)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deja en la lista sólo los contratos cargados que cumplen la condición; detiene antes el
    ''' listado que esté cargando, para que no la reemplace.
    ''' </summary>
    Private Sub apartarCargados(cumple As Func(Of spPrestamosRow, Boolean))
        If fillPrestamosThread IsNot Nothing Then fillPrestamosThread.Abort()
        fillPrestamosThread = Nothing
        Dim oTabla As New spPrestamosDataTable
        For Each fila As spPrestamosRow In curPrestamosTable
            If cumple(fila) Then oTabla.ImportRow(fila)
        Next
        refilterTable = True
        mostrarListado(oTabla)
    End Sub

#End Region

    ''' <summary>Empatados: de los contratos cargados, los que ya recuperaron el principal prestado.</summary>
    Private Sub EmpatadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpatadosToolStripMenuItem.Click
        Try
            apartarCargados(Function(fila) fila.MontoCobrado >= fila.MontoAprobado)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Reapartar ▸ Estados: lo mismo que su igual de Apartar ▸ Estados, sólo entre los contratos cargados.</summary>
    Private Sub ReapartarEstados_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click, ToolStripMenuItem4.Click, ToolStripMenuItem5.Click,
            ToolStripMenuItem6.Click, ToolStripMenuItem7.Click, ToolStripMenuItem9.Click, ToolStripMenuItem10.Click, ToolStripMenuItem11.Click, ToolStripMenuItem12.Click,
            ToolStripMenuItem13.Click, ToolStripMenuItem15.Click, ToolStripMenuItem16.Click, ToolStripMenuItem17.Click, ToolStripMenuItem18.Click, ToolStripMenuItem19.Click,
            ToolStripMenuItem22.Click, ToolStripMenuItem23.Click, ToolStripMenuItem24.Click, ToolStripMenuItem25.Click, ToolStripMenuItem26.Click, ToolStripMenuItem28.Click,
            ToolStripMenuItem29.Click, ToolStripMenuItem30.Click, ToolStripMenuItem31.Click, ToolStripMenuItem32.Click, ToolStripMenuItem33.Click, ToolStripMenuItem34.Click,
            ToolStripMenuItem35.Click, ToolStripMenuItem36.Click, ToolStripMenuItem38.Click, ToolStripMenuItem39.Click, ToolStripMenuItem40.Click, ToolStripMenuItem41.Click,
            ToolStripMenuItem42.Click
        Try
            reapartarEntreCargados = True
            gemeloEnApartar(CType(sender, ToolStripItem)).PerformClick()
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            reapartarEntreCargados = False
        End Try
    End Sub

    ''' <summary>El menú de Apartar ▸ Estados en el mismo lugar que oItem en Reapartar ▸ Estados (los dos tienen el mismo orden).</summary>
    Private Function gemeloEnApartar(oItem As ToolStripItem) As ToolStripItem
        If oItem Is ToolStripMenuItem1 Then Return EstadosToolStripMenuItem
        Dim oPadre As ToolStripMenuItem = CType(oItem.OwnerItem, ToolStripMenuItem)
        Return CType(gemeloEnApartar(oPadre), ToolStripMenuItem).DropDownItems(oPadre.DropDownItems.IndexOf(oItem))
    End Function

    ''' <summary>Apartar ▸ Estados ▸ Corrientes ▸ Acto En Proceso.</summary>
    Private Sub ActoEnProcesoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActoEnProcesoToolStripMenuItem.Click
        Try
            downloadPrestamos(actoEnProceso, apartaciones.currentEstadosDePrestamos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#Region "Apartar Este"

    ''' <summary>Los préstamos vigentes calculados con el mismo método que el préstamo elegido.</summary>
    Private Sub MétodoDeCálculoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MétodoDeCálculoToolStripMenuItem.Click
        Try
            downloadPrestamos(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text).Incurrimiento, apartaciones.Desarrollos, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    ''' <summary>Los préstamos del mismo tipo de contrato que el préstamo elegido.</summary>
    Private Sub TipoDePréstamoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDePréstamoToolStripMenuItem.Click
        Try
            downloadPrestamos(curPrestamosTable.FindByPrestamoID(ListPrestamos.FocusedItem.Text).TipoDePrestamo, apartaciones.TIPODEPRESTAMO, 0, True)
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

#End Region

#Region "Asignar abogado y alguacil"

    ''' <summary>Como AsignarNotarioToolStrip: sólo un clic en la lista deja que el cambio de elección asigne.</summary>
    Private Sub AsignarAbogadoComboBox_Click(sender As Object, e As EventArgs) Handles AsignarAbogadoComboBox.Click, AsignarAlguacilComboBox.Click
        Try
            reasignarMenuClicked = True
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        End Try
    End Sub

    Private Sub AsignarAbogadoComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AsignarAbogadoComboBox.SelectedIndexChanged
        asignarRecursoLegal(AsignarAbogadoComboBox, Sub(fila, empleadoID) fila.FirmaLegalID = empleadoID, "Firma Legal o Abogado")
    End Sub

    Private Sub AsignarAlguacilComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AsignarAlguacilComboBox.SelectedIndexChanged
        asignarRecursoLegal(AsignarAlguacilComboBox, Sub(fila, empleadoID) fila.AlguacilID = empleadoID, "Alguacil")
    End Sub

    ''' <summary>
    ''' Pone el empleado elegido en la lista (un coreTech.Empleado) en cada préstamo seleccionado,
    ''' lo guarda y refresca la lista, como la asignación de notario (LoanControl.Contratos).
    ''' </summary>
    Private Sub asignarRecursoLegal(oCombo As ToolStripComboBox, asignar As Action(Of spPrestamosRow, Integer), papel As String)
        Dim dtPrestamosTable As New spPrestamosDataTable
        Dim prestamosUpdated As Integer = 0
        Try
            If progLoaded And reasignarMenuClicked And Not fillingLoanList Then
                If oCombo.ComboBox.SelectedItem Is Nothing Then Exit Sub
                Dim empleadoID As Integer = oCombo.ComboBox.SelectedItem.EmpleadoID
                For Each loanItem As ListViewItem In ListPrestamos.SelectedItems
                    Dim updatedPrestamoRow As spPrestamosRow = dtPrestamosTable.NewspPrestamosRow
                    updatedPrestamoRow.ItemArray = curPrestamosTable.FindByPrestamoID(loanItem.Text).ItemArray
                    asignar(updatedPrestamoRow, empleadoID)
                    PTent.oLoans.actualizarPrestamo(updatedPrestamoRow)
                    dtPrestamosTable.AddspPrestamosRow(updatedPrestamoRow)
                    dtPrestamosTable.AcceptChanges()
                    prestamosUpdated += 1
                Next
                updatePrestamoList(dtPrestamosTable)
                debugg.handleMessage(prestamosUpdated & " Préstamos han sido asignados satisfactoriamente a " & oCombo.ComboBox.SelectedItem.ToString & " como " & papel & ".")
            End If
        Catch ex As Exception
            debugg.debugLog(ex, True, Nothing)
        Finally
            reasignarMenuClicked = False
        End Try
    End Sub

#End Region

End Class
