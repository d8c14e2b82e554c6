' Partial class of the main form that handles tab navigation, session and credential menu actions,
' and the help menu. Navigation methods select a tab page by fixed index, log any error through
' debugg.debugLog and rethrow it so the caller sees it. Session handlers open the credential and
' login forms, then refresh the title and the loan data once a user is loaded. Help handlers start
' external processes or small forms, and log failures without rethrowing. The group collection
' report depends on a flag that the combo box's Click handler clears before its DropDownClosed
' handler checks it.
Imports System.Data.SqlClient
Imports ProBase.ProDatabaseBase
Imports coreTypes.coreEnums
Imports coreTypes.coreDelegates
Imports coreTypes.CoreModule
Imports Documentos
Imports CoreDB
Imports coreTech
Imports ProBase
Imports Debug
Imports PresTion
Imports Config
Imports Config.curConf
Imports coreTypes
Imports CoreBase

Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

#Region "Delcaraciones"
    'CurConfig

    Public WithEvents oPlanControl As PlanControl
    'Form next splash
#End Region

#Region "Metodos del programa"

    ''' <summary>
    ''' Shows the outer tab page at index 1, then the first page of the client control's inner tab
    ''' set, and focuses it so the user can start typing. primerCliente only picks which guidance
    ''' message is shown: the longer first-client text or the shorter reminder.
    ''' </summary>
    Sub switchToNuevoCliente(Optional ByVal primerCliente As Boolean = False)
        Try
            ' Both tab controls are refreshed after their index changes so the new page repaints
            ' before the modal message below blocks the UI thread.
            Me.tabFrame.SelectedIndex = 1
            Me.tabFrame.Refresh()
            Me.oClientes.TabClientes.SelectedIndex = 0
            Me.oClientes.TabClientes.Refresh()
            Me.oClientes.TabClientes.Focus()
            If primerCliente = True Then
                ' The wording is built from curConf, so the product type and the consumer term
                ' shown here follow the current configuration.
                debugg.handleMessage(curConf.curPresTentType.ToString + " ha detectado que todavía no ha agregado el primer cliente.  Debe agregar un " + curConf.curConsumidor.ToLower + " antes de gestionar por lo menos un préstamo.  La mayoría de las funciones no están habilitadas hasta que no se gestione un préstamo.  Para agregar un " + curConf.curConsumidor.ToLower + " haga clic en nuevo cliente, llene las casillas correspondientes y haga clic en el ícono con la imagen de disco.  Si necesita utiilzar otro formato de identificación, haga clic en el enlace -Tipo ID- o haga clic en la flecha del ícono: Manejar Identificaciones del " + curConf.curConsumidor.ToLower + " y elija Manejar Formatos de ID.")
            Else
                debugg.handleMessage("Entre los datos del " + curConf.curConsumidor.ToLower + " para crear el préstamo.  Si necesita utiilzar otro formato de identificación, haga clic en el enlace -Tipo ID- o haga clic en la flecha del ícono: Manejar Identificaciones del " + curConf.curConsumidor.ToLower + " y elija Manejar Formatos de ID.")
            End If

        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each of the SwithTo methods sets the outer tab control to one fixed index (3, 5, 4, 6 and 7
    ''' in turn) and refreshes it. Changing the tab order in the designer changes which page each
    ''' method opens.
    ''' </summary>
    Sub SwithToCuentasAportes()
        Try
            Me.tabFrame.SelectedIndex = 3
            Me.tabFrame.Refresh()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    Sub SwithToContabilidad()
        Try
            Me.tabFrame.SelectedIndex = 5
            Me.tabFrame.Refresh()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    Sub SwithToSeguros()
        Try
            Me.tabFrame.SelectedIndex = 4
            Me.tabFrame.Refresh()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    Sub SwithToInventario()
        Try
            Me.tabFrame.SelectedIndex = 6
            Me.tabFrame.Refresh()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    Sub SwithToInicio()
        Try
            Me.tabFrame.SelectedIndex = 7
            Me.tabFrame.Refresh()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Declared WithEvents so its loadUser event reaches the loadUser handler below; both the lock
    ''' and the change-user menu items store their dialog in this field.
    ''' </summary>
    Private WithEvents oManejarCredenciales As frmManejarCredentials
    Private WithEvents oFrmAsistencia As frmAsistencia

#End Region

#Region ""

    ''' <summary>
    ''' Opens the credential-change dialog, pre-filled with the current login and the employee's
    ''' display name. Whatever login the dialog leaves in lblCurUser is copied back into
    ''' oConfig.curUsuario, and topTitle then redraws the title with it.
    ''' </summary>
    Private Overloads Sub CambiarClaveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CambiarClaveToolStripMenuItem.Click
        Dim oFrmManejarCredentials = New ProBase.frmCambioCredentials(oDataBase)
        Dim curUsuario As Empleado = Nothing
        Try
            oFrmManejarCredentials.lblCurUser.Text = oConfig.curUsuario
            ' The employee is looked up by oConfig.curEmpleadoID; the label shows whatever
            ' ToString returns for that Empleado.
            curUsuario = oLoans.retrieveEmpleado(oConfig.curEmpleadoID)
            oFrmManejarCredentials.lblNombre.Text = curUsuario.ToString
            oFrmManejarCredentials.Owner = Me
            oFrmManejarCredentials.ShowDialog()
            oConfig.curUsuario = oFrmManejarCredentials.lblCurUser.Text
            topTitle()
        Catch ex As Exception
            debugg.debugLog(ex)
        Finally
            ' Cleanup errors are swallowed. If retrieveEmpleado failed, curUsuario is still
            ' Nothing and its destroy call is skipped.
            Try
                If curUsuario IsNot Nothing Then curUsuario.destroy()
                oFrmManejarCredentials.destroy()
            Catch eex As System.Exception
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Locks the session by opening the credential form modally with True as its second argument.
    ''' The change-user handler opens the same form with False.
    ''' </summary>
    Private Sub TrancarSistemaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TrancarSistemaToolStripMenuItem.Click
        Try
            Me.oManejarCredenciales = New frmManejarCredentials(oConfig, True)
            oManejarCredenciales.Owner = Me
            Me.oManejarCredenciales.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        Finally
            Try
                oManejarCredenciales.destroy()
            Catch ex As System.Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the credential form raises loadUser, once someone has signed in through it. It
    ''' redraws the title, then reloads teams and then loans in that order, so the main view shows
    ''' the signed-in user's data.
    ''' </summary>
    Private Sub loadUser() Handles oManejarCredenciales.loadUser
        Try
            topTitle()
            ManageLoan.loadTeams()
            ManageLoan.readPrestamos()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
        End Try
    End Sub

    Private Sub CambiarUsuarioToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CambiarUsuarioToolStripMenuItem.Click
        Try
            Me.oManejarCredenciales = New frmManejarCredentials(oConfig, False)
            oManejarCredenciales.Owner = Me
            Me.oManejarCredenciales.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        Finally
            Try
                oManejarCredenciales.destroy()
            Catch eex As System.Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Logs out without closing the main form: it is hidden and a new login form is shown.
    ''' isRetirandoUsuario is set first, so any code that checks it while the form is hiding already
    ''' sees the logout in progress.
    ''' </summary>
    Private Sub cerrarSesionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles cerrarSesionToolStripMenuItem.Click
        Dim curlogin As New frmLogin
        Try
            isRetirandoUsuario = True
            curlogin.Show()
            Me.Hide()
        Catch ex As Exception
            debugg.debugLog(ex, curConf.displayMessages)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Saves the window position as "Left|Top"; for example, Left 120 and Top 45 give "120|45".
    ''' ResizeEnd writes the same value, so whichever event fires last sets it.
    ''' </summary>
    Private Sub frmPresTent_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        Try
            curConf.presTentPos = Me.Left & "|" & Me.Top
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current license description in the status bar, not in a dialog.
    ''' </summary>
    Private Sub PlanCorrienteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PlanCorrienteToolStripMenuItem.Click
        Try
            Me.statusText.Text = oPlanControl.licenciaCorriente
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' TryParse leaves idDeNegocio at 0 when the affiliate code is not a number. Only a value above
    ''' 100 adds the affiliate segment to the page path: "250" does, while "57" or an empty code
    ''' opens the generic page.
    ''' </summary>
    Private Sub OtrosPlanesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OtrosPlanesToolStripMenuItem.Click
        Dim idDeNegocio As Integer = 0
        Try
            Integer.TryParse(debugg.codigoDeAfiliado, idDeNegocio)
            If idDeNegocio > 100 Then
                Shell("Explorer.exe https://loan-help.example/" & idDeNegocio & "/ComprarGarvelinOferta.aspx", AppWinStyle.NormalFocus)
            Else
                Shell("Explorer.exe https://loan-help.example/ComprarGarvelinOferta.aspx", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a companion executable from the application's startup folder with Shell, so its path
    ''' depends on where this program was launched from.
    ''' </summary>
    Private Sub MantenimientosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MantenimientosToolStripMenuItem.Click
        Try
            Shell(Application.StartupPath + "\PresTatus.exe", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The SMS tool is only launched when an SMS key parameter is stored. In VB, comparing a String
    ''' to Nothing with = is also true for an empty string, so a blank stored key counts as no
    ''' account.
    ''' </summary>
    Private Sub AlertasSMSToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AlertasSMSToolStripMenuItem.Click
        Dim SmsApiKey As String = Nothing
        Try
            SmsApiKey = oLoans.downloadParametro(Parametros.smsApiKey)
            If SmsApiKey = Nothing Then
                debugg.handleMessage("No tiene cuenta SMS para el envío de mensajes de textos.")
            Else
                Shell(Application.StartupPath + "\PresText.exe", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This and the similar help handlers open a fixed web page by handing the address to the
    ''' Windows shell, which opens it in the default handler.
    ''' </summary>
    Private Sub AñadirRecursosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AñadirRecursosToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://loan-help.example/ComoPrestamos/Agregar-Recurso-Humano.aspx", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub AñadirClienteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AñadirClienteToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://loan-help.example/ComoPrestamos/Como-Agregar-Un-Cliente.aspx", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub ManejarSolicitudToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ManejarSolicitudToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://loan-help.example/ComoPrestamos/Agregar-Manejar-Solicitudes.aspx", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub EmitirPréstamoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EmitirPréstamoToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://loan-help.example/ComoPrestamos/Como-Emitir-Un-Prestamo.aspx", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With no representative name set, the contact web form opens. Otherwise a non-modal contact
    ''' form opens, centered on and owned by this form so it stays above it.
    ''' </summary>
    Private Sub ContactarnosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ContactarnosToolStripMenuItem.Click
        Dim oFrmDistContactos As frmDistContactos = Nothing
        Try
            If debugg.repName = Nothing Then
                Shell("explorer.exe https://loan-help.example/contactForm.aspx", AppWinStyle.NormalFocus)
            Else
                oFrmDistContactos = New frmDistContactos(Me)
                oFrmDistContactos.Owner = Me
                oFrmDistContactos.StartPosition = FormStartPosition.CenterParent
                oFrmDistContactos.Show()
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub ManejarCobrosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ManejarCobrosToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://loan-help.example/ComoPrestamos/Como-hacer-Cobros.aspx", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub ManejarCostosLegalesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ManejarCostosLegalesToolStripMenuItem.Click
        Try
            Shell("explorer.exe https://loan-help.example/ComoPrestamos/manejo-de-costos-legales.aspx", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any failure inside informeDeCobros is logged here and not rethrown, so the menu click never
    ''' ends in an unhandled error.
    ''' </summary>
    Private Sub InformeParaCobrosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InformeParaCobrosToolStripMenuItem.Click
        Try
            informeDeCobros()
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing updatingBoxes on a user click lets the DropDownClosed handler below run the report.
    ''' A drop-down closed while ManageLoan is still filling the boxes keeps the flag set and is
    ''' ignored.
    ''' </summary>
    Private Sub infoCobrosComboBox_Click(sender As System.Object, e As System.EventArgs) Handles infoCobrosComboBox.Click
        Try
            ManageLoan.updatingBoxes = False
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub infoCobrosComboBox_DropDownClosed(sender As Object, e As System.EventArgs) Handles infoCobrosComboBox.DropDownClosed
        Try
            ' All three conditions must hold: this form loaded, ManageLoan loaded, and no box
            ' update in progress. The non-short-circuit And evaluates every part, which is
            ' harmless here because they are plain flags.
            If progLoaded = True And ManageLoan.updatingBoxes = False And ManageLoan.progLoaded = True Then
                If Me.infoCobrosComboBox.ComboBox.SelectedItem IsNot Nothing Then
                    ' SelectedItem is used late-bound, so every item placed in this combo box must
                    ' expose a carteraIndex member. Loans are grouped for that portfolio index in
                    ' the currently configured currency.
                    Dim infoTable As prestamosDS.spPrestamosDataTable = oLoans.spPrestamosTA.spPrestamosAgrupados(Me.infoCobrosComboBox.ComboBox.SelectedItem.carteraIndex, _
                                                                                 oConfig.curMoneda)
                    ' The report is titled with the item's ToString text and uses the by-group
                    ' report type.
                    oLoans.InformeDeCobros(infoTable, tipoDeInformes.porGrupo, Me.infoCobrosComboBox.ComboBox.SelectedItem.ToString)
                Else
                    debugg.handleMessage("Debe elegir un grupo. Si todavía no ha creado uno, valla al menú grupos y luego a Crear Gurpo para crear un grupo o ruta")
                End If
            End If
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A form shown with ShowDialog is not disposed when it closes, so it is disposed in Finally.
    ''' The null check covers a failure in its constructor.
    ''' </summary>
    Private Sub ACercaDeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ACercaDeToolStripMenuItem.Click
        Dim oFrmAcerca As frmACerca = Nothing
        Try
            oFrmAcerca = New frmACerca
            oFrmAcerca.lblDBName.Text = oDataBase.retrieveDataBase
            ' Reuses the logo image already loaded by the splash form instead of loading it again.
            oFrmAcerca.logoPictureBox.Image = nextSplash.logoPictureBox.Image
            oFrmAcerca.ShowDialog()
        Catch ex As Exception
            debugg.debugLog(ex)
        Finally
            If oFrmAcerca IsNot Nothing Then oFrmAcerca.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other launchers, this one passes a bare file name, so Windows resolves it from
    ''' the current directory or the search path, not the startup folder.
    ''' </summary>
    Private Sub CalcularPréstamosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalcularPréstamosToolStripMenuItem.Click
        Try
            Shell("PresCalc.exe", AppWinStyle.NormalFocus)
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

    Private Sub frmPresTent_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
        Try
            curConf.presTentPos = Me.Left & "|" & Me.Top
        Catch ex As Exception
            debugg.debugLog(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Status-bar label, written to by the current-plan menu item.
    ''' </summary>
    Public WithEvents statusText As System.Windows.Forms.ToolStripStatusLabel

End Class
