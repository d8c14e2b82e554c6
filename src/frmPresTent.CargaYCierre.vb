' Handles the main loan form's lifecycle: loading, activation, closing and the update check run
' from closing. It also handles events from the loan and confirmation objects. Load pulls
' parameters through oLoans into the shared Config.curConf object and reads an optional
' custom-words file, then starts the splash timer. Closing starts checkActualizaciones on a
' separate thread, then saves list column order, version and close flags into Config.curConf.
' Either path can call End and terminate the process. Most handlers log exceptions through
' Debug.debugg and return, while extractID and updateProgressBar log and then rethrow.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Text
Imports GarveLin.Config
Imports GarveLin.Debug
Imports CoreBase
Imports GarveLin.coreTypes
Imports ProBase
Imports GarveLin.loanBase
Imports CoreDB
Imports System.IO
Imports System.Threading

Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so OnModificarPrestamo and prestamoGuardado are routed to the handlers
    ''' below.
    ''' </summary>
    Public WithEvents oLoans As ProBase.loanDocuments
    ''' <summary>
    ''' Can still be Nothing when checkActualizaciones runs; that method then takes the instance
    ''' held by oLogin.
    ''' </summary>
    Private WithEvents oDataBase As CoreDB.DataBase
    Public WithEvents statusProgressBar As System.Windows.Forms.ToolStripProgressBar

    ''' <summary>
    ''' Its resetConfirmacion event is handled by resetConfirmation, which stores the flag as
    ''' parameter 22.
    ''' </summary>
    WithEvents confirmGData As frmConfirmDatos

    ''' <summary>
    ''' Refreshes the loan list for the modified ID; failures are only logged.
    ''' </summary>
    Private Sub oLoans_OnModificarPrestamo(prestamoID As String) Handles oLoans.OnModificarPrestamo
        Try
            ManageLoan.updatePrestamoList(prestamoID)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After a save, the code link is disabled and isCodigoManual cleared, so loan-code entry
    ''' leaves manual mode. The message reads the ID from aContract's current row.
    ''' </summary>
    Private Sub oLoans_prestamoGuardado() Handles oLoans.prestamoGuardado
        Try
            ManageLoan.lnkCodigoDePrestamo.Enabled = False
            ManageLoan.isCodigoManual = False
            Debug.debugg.handleMessage("El préstamo " & aContract.PrestamoRow.PrestamoID & " ha sido guardado satisfactoriamente.")
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a random ASCII code for an uppercase letter. Rnd() is in [0,1), so Int(Rnd()*26) is
    ''' 0..25 and adding 65 gives 65..90 ('A'..'Z'). For example, Rnd()=0.5 gives 13+65=78, 'N'. If
    ''' an exception is caught, the Integer default 0 is returned.
    ''' </summary>
    Public Shared ReadOnly Property getRChar As Integer
        Get
            Try
                Randomize()
                Randomize()
                getRChar = CInt(Int(Rnd() * 26) + 65)
            Catch ex As Exception
                Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Advances the bar one step per call, whatever progressValue is. A Value above Maximum makes
    ''' the setter throw, and that is logged and rethrown to the caller.
    ''' </summary>
    Private Sub updateProgressBar(progressValue As Integer)
        Try
            statusProgressBar.Visible = True
            statusProgressBar.Value += 1
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            Throw ex
        End Try
    End Sub

    Private Sub prestamoGuardado()
    End Sub

    ''' <summary>
    ''' Builds an ID of the form branch-index from SucursalID formatted with ofinaIDFormat, a
    ''' hyphen, and the next index from retrieveNextIndex formatted with prestamoIDFormat. With
    ''' format strings "00" and "000000", branch 3 and next index 42 would give "03-000042".
    ''' SucursalID is cast to the IndexesID enum to select the counter.
    ''' </summary>
    Public Function extractID(SucursalID As Short) As String
        Try
            Return Format(SucursalID, Config.curConf.ofinaIDFormat) & "-" & Format(oLoans.retrieveNextIndex(CType(SucursalID, coreTypes.IndexesID)), Config.curConf.prestamoIDFormat)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Records the position as "left|top", for example Left 120 and Top 45 give "120|45". This
    ''' happens only once progLoaded is set, so startup positions are not stored.
    ''' </summary>
    Private Sub frmPresTent_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            If progLoaded Then Config.curConf.presTentPos = CStr(Me.Left) & "|" & CStr(Me.Top)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
        End Try
    End Sub

    Private Sub frmPresTent_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub frmPresTent_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Try
            If progLoaded Then Config.curConf.presTentPos = CStr(Me.Left) & "|" & CStr(Me.Top)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears ejecutarPresTent and closes the login form; the catch block repeats the same two
    ''' steps.
    ''' </summary>
    Friend Sub terminarPresTent()
        Try
            Config.curConf.ejecutarPresTent = False
            oLogin.Close()
        Catch ex As Exception
            Config.curConf.ejecutarPresTent = False
            oLogin.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the window caption; once progLoaded is set it appends company name and current user.
    ''' The caption is returned even when an error is caught.
    ''' </summary>
    Public Function topTitle() As String
        Try
            If progLoaded Then
                Text = Application.ProductName & " " & Application.ProductVersion & " - " & nombreEmpresa & " - " & oConfig.curUsuario
            Else
                Text = Application.ProductName & " " & Application.ProductVersion
            End If
            topTitle = Text
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            topTitle = Text
        End Try
    End Function

    ''' <summary>
    ''' Compares the running version with the one recorded in the database and applies a patch if
    ''' accepted. In manual mode it applies versionActual+1 straight away. Whatever happens, the
    ''' Finally block ends the process if a patch was applied or manual mode is on.
    ''' </summary>
    Private Sub checkActualizaciones()
        Dim versionActual As Integer = 0
        Dim versionNueva As Integer = 0
        Dim actualizado As Boolean = False
        Try
            Debug.debugg.handleMessage("Entered checkActualizaciones", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
            If Config.curConf.doUPdates() Then
                ' Dots are removed and the digits read as one integer, so "2.1.5" becomes 215;
                ' versions are compared as these integers.
                versionActual = CInt(Config.curConf.PresTentVersion.Replace(".", ""))
                Debug.debugg.handleMessage("Versión corriente " & CStr(versionActual), "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                If actualizacionManual Then
                    actualizarConParche(CShort(versionActual + 1))
                Else
                    Debug.debugg.handleMessage("Not actualizacionManual", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                    If IsNothing(oDataBase) Then
                        Debug.debugg.handleMessage("IsNothing(oDataBase)", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                        oDataBase = oLogin.oDataBase
                        Debug.debugg.handleMessage("oDataBase reinstanced", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                    End If
                    Dim conString As String = oDataBase.retrievePresTentConString
                    Debug.debugg.handleMessage("presTentConString retrieved", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                    ' A new SqlConnection from the retrieved string replaces presTentConnect
                    ' before the versions query runs.
                    oDataBase.presTentConnect = New SqlConnection(conString)
                    Debug.debugg.handleMessage("oDataBase.presTentConnect reinstanced", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                    ' The table is fetched by curPresTentType and the row is then found with the
                    ' same value as its key.
                    oDataBase.spVersionesTable = oDataBase.spVersionesTA.spVersionesID(CInt(Config.curConf.curPresTentType))
                    oDataBase.spVersionRow = oDataBase.spVersionesTable.FindByVersionID(CInt(Config.curConf.curPresTentType))
                    If IsNothing(oDataBase.spVersionRow) Then
                        Debug.debugg.handleMessage("IsNothing(oDataBase.spVersionRow)", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                        Debug.debugg.handleMessage("curConf.curPresTentType " & CStr(Config.curConf.curPresTentType), "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                        Debug.debugg.handleMessage("oDataBase.spVersionesTable.Count " & CStr(oDataBase.spVersionesTable.Count), "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                    Else
                        versionNueva = oDataBase.spVersionRow.PresTechVersion
                    End If
                    ' If no row was found, versionNueva stays 0, so no update is offered for any
                    ' positive current version.
                    If versionNueva > versionActual Then
                        Debug.debugg.handleMessage("Nueva versión " & CStr(versionNueva), "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
                        ' Keeps the form on top while the prompt is shown, and again after a
                        ' refusal.
                        TopMost = True
                        If MsgBox("La versión " & CStr(versionNueva) & " está disponible.  ¿Desea actualizar.", MsgBoxStyle.YesNo, "Actualizar") = MsgBoxResult.Yes Then
                            actualizarConParche(CShort(versionNueva))
                            actualizado = True
                        Else
                            MyBase.Show()
                            TopMost = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
        Finally
            Debug.debugg.handleMessage("Ended checkActualizaciones", "checkActualizaciones", Config.curConf.developingMachine, Config.curConf.developingMachine)
            ' End in Finally terminates the process even when an exception was caught above.
            If actualizado Or actualizacionManual Then End
        End Try
    End Sub

    Private Sub frmPresTent_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The update check runs on its own thread while closing continues here. It may call
            ' End at any point, and Load disabled cross-thread checks so it can set form
            ' properties such as TopMost.
            actualizarThread = New System.Threading.Thread(AddressOf checkActualizaciones)
            actualizarThread.Start()
            ' Each installment-list column's DisplayIndex is copied into Config.curConf. Any error
            ' in this block is swallowed silently.
            If progLoaded Then
                Config.curConf.listCuotaNumeroDisplayIndex = ManageLoan.listCuotaNumero.DisplayIndex
                Config.curConf.listCuotaMontoDisplayIndex = ManageLoan.listCuotaMonto.DisplayIndex
                Config.curConf.listCuotaVenceDisplayIndex = ManageLoan.listCuotaVence.DisplayIndex
                Config.curConf.listCuotaMorasDisplayIndex = ManageLoan.listCuotaMoras.DisplayIndex
                Config.curConf.listCuotaSaldadaDisplayIndex = ManageLoan.listCuotaSaldada.DisplayIndex
                Config.curConf.listReciboDisplayIndex = ManageLoan.listRecibo.DisplayIndex
                Config.curConf.listCuotaSeguroDisplayIndex = ManageLoan.listCuotaSeguro.DisplayIndex
                Config.curConf.listCuotaTotalDisplayIndex = ManageLoan.listCuotaTotal.DisplayIndex
                Config.curConf.listCuotaDescuentoDisplayIndex = ManageLoan.listCuotaImpuesto.DisplayIndex
                Config.curConf.listCuotaPrincipalDisplayIndex = ManageLoan.listCuotaPrincipal.DisplayIndex
                Config.curConf.listCuotaInteresesDisplayIndex = ManageLoan.listCuotaIntereses.DisplayIndex
                Config.curConf.listCuotaCobradoDisplayIndex = ManageLoan.listCuotaCobrado.DisplayIndex
            End If
        Catch ex As Exception
        End Try
        Try
            ' Skipped when isRetirandoUsuario is set; otherwise the running ProductVersion is
            ' stored as PresTentVersion, the value checkActualizaciones parses.
            If Not isRetirandoUsuario Then
                If Not Config.curConf.PresTentUpdateLoaded Then Config.curConf.ejecutarPresTentTray = False
                Config.curConf.PresTentVersion = Application.ProductVersion
            End If
        Catch ex As Exception
            ' The End that follows means a failure in this block terminates the process.
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            End
        End Try
        Try
            ' Disabling and then re-enabling the Windows Forms timer restarts its interval from
            ' zero.
            tmrAutoClose.Enabled = False
            If Not isRetirandoUsuario Then
                Config.curConf.closePresTent = True
                tmrAutoClose.Enabled = True
                oLoans.cargarProvincia()
            End If
            ' On a development machine the other components' close flags are set and the process
            ' ends immediately.
            If Config.curConf.developingMachine Then
                Config.curConf.closefinconTray = True
                Config.curConf.closePreStatus = True
                End
            End If
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub

    Private Sub frmPresTent_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim datos() As Byte
        Dim codificador As New UTF8Encoding
        Try
            If Config.curConf.developingMachine Then Debug.debugg.handleMessage("Entered Load")
            ' Allows other threads, such as the update-check thread, to touch this form's controls
            ' without an exception.
            Control.CheckForIllegalCrossThreadCalls = False
            Try
                ' Parameter 16 is read as a decimal. If that fails, row 16 is inserted with
                ' "25000", but the value is not read again here, so costoEmbargo keeps its prior
                ' value.
                Config.curConf.costoEmbargo = oConfig.toDecimal(CStr(oLoans.spParametrosTA.spParametroID(16)), False, False)
            Catch ex As Exception
                Try
                    oLoans.spParametrosTA.Insert(16, "25000")
                Catch ex2 As Exception
                    Debug.debugg.debugLog(ex2, Config.curConf.developingMachine, Nothing)
                End Try
                Debug.debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
            End Try
            Try
                ' Every "a" becomes "y", so a stored format like "dd/MM/aaaa" becomes "dd/MM/yyyy"
                ' for .NET date formatting. On failure the same call is tried once more.
                Config.curConf.dateFormat = oLoans.downloadParametro(coreTypes.Parametros.FormatoFecha, Config.curConf.dateFormat).ToString().Replace("a", "y")
            Catch ex As Exception
                Try
                    Config.curConf.dateFormat = oLoans.downloadParametro(coreTypes.Parametros.FormatoFecha, Config.curConf.dateFormat).ToString().Replace("a", "y")
                Catch ex2 As Exception
                    Debug.debugg.debugLog(ex2, Config.curConf.developingMachine, Nothing)
                End Try
                Debug.debugg.debugLog(ex, Config.curConf.developingMachine, Nothing)
            End Try
            Config.curConf.presTentPos = CStr(Me.Left) & "|" & CStr(Me.Top)
            ' Only the width is meaningful; the second field is always written as 0.
            Config.curConf.formSize = CStr(Me.Width) & "|" & CStr(0)
            ' The optional file in the working directory is decoded as UTF-8. An empty or missing
            ' file leaves palabrasPersonalizadas unchanged.
            If File.Exists(Environment.CurrentDirectory & "\pd.pdi") Then
                datos = File.ReadAllBytes(Environment.CurrentDirectory & "\pd.pdi")
                If datos.Length > 0 Then palabrasPersonalizadas = codificador.GetString(datos)
            End If
        Catch ex As Exception
            Debug.debugg.debugLog(ex, True, Nothing)
        Finally
            Try
                ' Enabled in Finally so the splash timer starts even when loading failed.
                tmrCloseSplash.Enabled = True
            Catch exSplash As Exception
            End Try
        End Try
    End Sub

    Private Sub displayToolBars()
        Try
            oClientes.clienteToolStrip.Visible = True
            ManageLoan.LoansToolStrip.Visible = True
            ManageLoan.PrestamoToolStrip.Visible = True
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Offsets the cursor 30 pixels right and down in screen coordinates, then converts to client
    ''' coordinates. With the cursor at (500,300) and the client origin at screen (100,80), the
    ''' result is (430,250). On failure the raw screen position is returned.
    ''' </summary>
    Public Function getcurPoint() As Point
        Try
            Dim punto As New Point
            punto.X = MousePosition.X + 30
            punto.Y = MousePosition.Y + 30
            getcurPoint = Me.PointToClient(punto)
        Catch ex As Exception
            Debug.debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            getcurPoint = MousePosition
        End Try
    End Function

    Private Sub resetConfirmation(cambio As Boolean) Handles confirmGData.resetConfirmacion
        Try
            ' The Boolean is stored as its string form, "True" or "False", in parameter 22; errors
            ' are ignored.
            oLoans.spParametrosTA.spActualizarParametro(CStr(cambio), 22)
        Catch ex As Exception
        End Try
    End Sub

End Class
