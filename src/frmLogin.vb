' Declares the state of the login window: the Windows Forms controls, menu items and timers it
' shows, references to worker threads and to other forms, and public fields and events that
' outside code can read or subscribe to. Nothing here runs, and every field starts at its type's
' default (Nothing, False or the enum's zero value) until something assigns it. Controls and
' helper objects declared WithEvents let methods with Handles clauses bind to their events, and
' those bindings follow whichever instance the field currently holds. The events declared near the
' end are raised with RaiseEvent, so listeners must subscribe before they fire.
#Region "Imports"

Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

Imports CoreDB.PresTentDS
Imports CoreDB.PresTentDSTableAdapters


Imports CoreBase
Imports CoreDB

Imports ProBase
Imports CorpVB

Imports CoreTech.SDATA

Imports System.Windows
Imports NetMsg.NET

Imports coreTypes
Imports coreTech

#End Region


Partial Public Class frmLogin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These two are held without WithEvents, so no Handles clause can bind to these forms' events,
    ''' and any event wiring to them needs AddHandler.
    ''' </summary>
    Friend PTent As GarveLin.frmPresTent
    Friend PTentEncap As GarveLin.frmPrestentMDI
    ''' <summary>
    ''' Reassigning any WithEvents field detaches Handles-bound handlers from the old instance and
    ''' attaches them to the new one, and assigning Nothing leaves those events unhandled.
    ''' </summary>
    Friend WithEvents tmrRestore As System.Windows.Forms.Timer


    Friend WithEvents lnkGuardarEmpresa As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCargarEmpresa As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents tmrSplash As System.Windows.Forms.Timer
    Friend WithEvents tmrAutoClose As System.Windows.Forms.Timer
    Friend WithEvents lnkAsistencia As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDemo As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tmrShow As System.Windows.Forms.Timer
    Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ServerContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SQLServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkUpdate As System.Windows.Forms.LinkLabel
    Friend WithEvents tmrLoading As System.Windows.Forms.Timer
    Friend WithEvents txtTarget As TextBox
    Friend WithEvents ContextMenuAyuda As ContextMenuStrip
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents lnkMultiEmpresas As LinkLabel
    Friend WithEvents cmdEntrar As Button
    Friend WithEvents RecuperarCredencialesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClaveUsandoUsuarioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CredencialesUsandoEmailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SistemaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrepararToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ServidorIPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents EncapsularToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TamañoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AyudaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ACercaDeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ParticiparEnMejorarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AdquirirSistemaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ComprarConTarjetaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ComprarSinPagarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AdquirirLicenciaGratisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ContactarnosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EntrenamientoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EntrenamientoGratisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VideosDeEntrenamientosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ManualDeUsoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AsistenciaRemotaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IniciarSesiónDeAsistenciaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ActualizarConParcheToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdPreparar As Button
    Friend WithEvents picRemoteServer As PictureBox
    Friend WithEvents cmdFix As Button
    Friend WithEvents pgrProgreso As ProgressBar
    Friend WithEvents lblStatus As Label
    Friend WithEvents ProgressBar2 As ProgressBar
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ActivarHospedajeDeDatosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdFix2 As Button
    Friend WithEvents cmdFix3 As Button
    Friend WithEvents cmdFix4 As Button

    Public nextSplash As SplashScreen
    ''' <summary>
    ''' In the usual Windows Forms pattern, non-visual components such as the timers, tooltip and
    ''' context menus are added to this container so they are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents credencialBox As System.Windows.Forms.GroupBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents cbxAcceso As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdAddUser As System.Windows.Forms.Button
    Friend WithEvents addUserBox As System.Windows.Forms.GroupBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A typed row of the spDebug table in the PresTentDS dataset; a DataRow belongs to its own
    ''' table, so putting it into another table needs a copy such as ImportRow rather than Rows.Add.
    ''' </summary>
    Friend tempDebugRow As CoreDB.PresTentDS.spDebugRow
    ''' <summary>
    ''' Windows Forms controls may only be changed on the thread that created them, so work running
    ''' on these threads must reach the controls above through Invoke or BeginInvoke.
    ''' </summary>
    Private activateThread As System.Threading.Thread
    Private refreshTread As System.Threading.Thread
    Private refreshBarThread As System.Threading.Thread
    ''' <summary>
    ''' Boolean flags default to False, so any code that reads them before they are set sees the
    ''' not-yet-done state.
    ''' </summary>
    Private isAuthenticationReloaded As Boolean
    ''' <summary>
    ''' Because this is an enum field, before assignment it holds the member whose value is zero
    ''' rather than any unset marker.
    ''' </summary>
    Public curModoDeUso As coreTypes.modoDeUsos
    ''' <summary>
    ''' These strings start as Nothing, so code comparing or concatenating them must allow for that
    ''' as well as for an assigned value.
    ''' </summary>
    Public CuentaSQLDB As String
    Public curPais As String
    Private oModoDeUso As frmModoInicial
    Private virtualFileText As String
    Private splashThread As System.Threading.Thread
    Private foundConection As Boolean
    ''' <summary>
    ''' RaiseEvent on an event with no subscribers does nothing, so any raise that happens before a
    ''' handler is attached is silently lost.
    ''' </summary>
    Public Event doRefresh As doRefreshEventHandler
    ''' <summary>
    ''' WithEvents lets this helper's events be handled by Handles clauses on the form, bound to
    ''' whichever instance the field holds.
    ''' </summary>
    Friend WithEvents oDBupdate As CoreDB.DBUpdate
    Public Event PrepareConnections As PrepareConnectionsEventHandler
    Private threadLoadConnections As System.Threading.Thread
    Private installServerThread As System.Threading.Thread
    Private loginLoaded As Boolean
    Public Event doUpdateRegs As doUpdateRegsEventHandler
    Public Event updateInfo As updateInfoEventHandler
    ''' <summary>
    ''' Uses the same WithEvents binding as oDBupdate, so replacing the form instance moves the
    ''' bound handlers to the new one.
    ''' </summary>
    Friend WithEvents oFrmAsistencia As CoreDB.frmAsistencia
    Public curSelectedCorp As String
End Class
