' The frmPresTent form runs several menu and status tasks. It asks for a date range through a
' shared calendar dialog and hands it to the loans object to build an Excel collections breakdown.
' It opens the currency change form with the current employee and six currency values. It mirrors
' progress events from oSeguimientos onto the status strip and shows or hides an alerts label as
' focus moves. The calendar and this form exchange the caption and the chosen date through
' oConfig, not through return values.
#Region "Option Statements"

Option Explicit On
Option Strict On
Option Infer On

#End Region

#Region "Imports Statements"

Imports CoreBase
Imports Config
Imports Debug
Imports System.ComponentModel
Imports PresTion
Imports ProBase
Imports DocPortes
Imports CoreDB
Imports coreTypes
Imports System.Runtime.Remoting.Channels
Imports Documentos
Imports loanBase
Imports coreTech

#End Region

Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

#Region "Variables Propias"

#End Region

#Region "Reportes"

    Public Sub reporteDesgloseDeCobrosExcel() Handles DesgloseExcelToolStripMenuItem.Click
        Try
            ' Both bounds default to today's date with no time part, so a dialog confirmed without
            ' choosing a date leaves that bound on the current day.
            Dim fechaDesde As Date = oLoans.currentDate.Date
            Dim fechaHasta As Date = oLoans.currentDate.Date
            ' One calendar instance is shown twice. Before each ShowDialog the caption is set on
            ' oConfig, and afterwards the choice is read back from oConfig.selectedaDate and
            ' oConfig.selectedDate.
            Using myDate As New CoreBase.frmCalendar(oConfig, oLoans.currentTime)
            myDate.Top = getcurPoint.Y
            myDate.Left = getcurPoint.X
            oConfig.calendarTopText = ("Desde ")
            myDate.ShowDialog()
            If myDate.operacionCancelada = True Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If oConfig.selectedaDate = True Then
                fechaDesde = oConfig.selectedDate
            End If
            oConfig.calendarTopText = ("Hasta ")
            ' setHasta is set only before the second showing, so the first showing picks the start
            ' date.
            myDate.setHasta = True
            myDate.ShowDialog()
            If myDate.operacionCancelada = True Then
                debugg.handleMessage("La operación ha sido cancelada")
                Exit Sub
            End If
            If oConfig.selectedaDate = True Then
                fechaHasta = oConfig.selectedDate
            End If
            ' The caption is cleared so later uses of the shared calendar don't show "Hasta".
            oConfig.calendarTopText = ("")
            Me.Refresh()
            ' This call is reached only when both dialogs were confirmed, because a cancel in
            ' either one exits early.
            Call oLoans.DesgloseDeCobrosExcel(fechaDesde, fechaHasta)
            End Using
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Cambios en el tipo de Moneda -MENU-"

    Private Sub CambioDeMonedaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambioDeMonedaToolStripMenuItem.Click
        Dim frm As CoreBase.frmMonedaCambios = Nothing
        Try
            ' The arguments follow the constructor's parameter order: owner form, current employee
            ' ID, then the six currency values.
            frm = New CoreBase.frmMonedaCambios(Me,
                                                oConfig.curEmpleadoID,
                                                agregarTipoDeMonedas,
                                                editarTipoDeMonedas,
                                                cambiarEstadoTipoDeMonedas,
                                                revisarCambios,
                                                editarTasa,
                                                anularComprobante
                                                    )
            frm.Owner = Me
            frm.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex, True)
        Finally
            ' Finally disposes the dialog even when ShowDialog throws. It checks for Nothing
            ' because frm stays Nothing if the constructor fails.
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub

#End Region

#Region "Seguimientos"

    ''' <summary>
    ''' WithEvents lets updateStatus bind to actualizarEstatus through Handles, and assigning a new
    ''' instance rebinds the handler.
    ''' </summary>
    Public WithEvents oSeguimientos As Seguimientos

#Region "Manejadores de estatus"

    Private Sub updateStatus(ByVal valor As Integer, ByVal mensaje As String) Handles oSeguimientos.actualizarEstatus
        Try
            statusText.Text = mensaje
            ' For example, with Maximum 100, valor 40 sets the bar to 40, while valor 100 or more
            ' hides the bar instead of setting its value.
            If statusProgressBar.Maximum > valor Then
                statusProgressBar.ProgressBar.Value = valor
            Else
                statusProgressBar.Visible = False
            End If
            ' Refresh repaints at once instead of waiting for the message loop, so updates appear
            ' even while work keeps the UI thread busy.
            Me.Refresh()
            statusProgressBar.ProgressBar.Refresh()
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#End Region

#Region "Cambios de Enfoque"

    Private Sub oInicioControl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles oInicioControl.Enter
    End Sub

    Private Sub oInicioControl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oInicioControl.Leave
    End Sub

    ''' <summary>
    ''' The alerts history label is visible while the start control lacks focus and hidden while it
    ''' has focus.
    ''' </summary>
    Private Sub oInicioControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles oInicioControl.LostFocus
        Try
            lblHistorialAlertasInformativas.Visible = True
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

    Private Sub oInicioControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles oInicioControl.GotFocus
        Try
            lblHistorialAlertasInformativas.Visible = False
        Catch ex As Exception
            debugg.debugLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Cerrar Aplicación"

    ''' <summary>
    ''' End terminates the whole process, so closing this form ends the application.
    ''' </summary>
    Private Sub frmPresTent_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        End
    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

End Class
