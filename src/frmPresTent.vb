' Declares the main window's shared state and its designer-built controls. The state covers
' configuration and contract objects, a notification component, several dataset and row
' references, one Thread reference per background job, and Boolean flags and counters. The
' controls are tab pages, a menu strip with its items, a status strip, timers, a tooltip, an image
' list and list-view columns. Fields marked WithEvents can have their events bound with Handles
' clauses, and assigning a new object to such a field moves those bindings to it. Every field
' starts at its type's default (Nothing for objects, strings and arrays, False, 0) until code
' assigns it.
Imports CoreDB.RecursosHDS
Imports loanBase.Pagos
Imports coreTypes
Imports ProBase.RecursosTableAdapters
Imports GarveLin.frmPresTent.TimeMode
Imports DocPortes
Imports coreTech
Imports ProBase.Saldos
Imports ProBase.Recurso
Imports Config
Imports FluentFTP
Imports HDS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPresTent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One statement declares two Public fields of different types. Both are Nothing until
    ''' assigned, so code that reads either must assign it first or test it for Nothing.
    ''' </summary>
    Public oConfig As curConf, aContract As loanBase.unContrato
    ''' <summary>
    ''' WithEvents lets this class handle the Notificaciones object's events with Handles clauses.
    ''' Assigning a new instance unhooks those handlers from the old object and hooks them to the
    ''' new one, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents oDocPortes As Notificaciones

    Public curEmpleadoRow As coreTech.Empleado
    Public nextSplash As SplashScreen
    ''' <summary>
    ''' An array field stays Nothing until an array is assigned or it is sized with ReDim. Reading
    ''' its Length or an element before then throws NullReferenceException.
    ''' </summary>
    Public prestamosReport() As loanBase.cLoan
    ''' <summary>
    ''' These dataset and row references are Public and start as Nothing. Any code holding this form
    ''' can replace them, so a reader here gets whatever was assigned last.
    ''' </summary>
    Public oEmbargoSet As embargoSet
    Public oFuerzaPublicaSet As fuerzaPublicaSet
    Public oEdictoSet As edictoSet
    Public oSubastaSet As subastaSet
    Public oAlguacilRow As spEmpleadosRow
    Public oDacionEnPago As dacionEnPagoSet
    ''' <summary>
    ''' Contiene el login utilizado para acceder al sistema.
    ''' </summary>
    ''' <remarks></remarks>
    Public oLogin As frmLogin
    ''' <summary>
    ''' Friend makes this field reachable only from code in the same assembly, unlike the Public
    ''' fields above it.
    ''' </summary>
    Friend oSaldos As loanBase.Saldos
    ''' <summary>
    ''' A Thread object can be started only once, and calling Start again on the same instance
    ''' throws ThreadStateException. Each run therefore needs a new Thread assigned here, and
    ''' IsAlive on the old one tells whether its run is still going.
    ''' </summary>
    Public createContractThread As Threading.Thread
    ''' <summary>
    ''' In VB.NET a trailing As clause types every name before it, so all three are Thread
    ''' references. Dim at class level makes them private.
    ''' </summary>
    Dim createCobroReportThread, listaDeClientesThread, ajusteDeBalancesThread As Threading.Thread
    ''' <summary>
    ''' The shared As clause makes all six names Thread references, including recobrarTread as
    ''' spelled. Each is Nothing until a thread is assigned.
    ''' </summary>
    Dim reporteCrediticioThread, crearFacturasThread, recobrarTread, updateFilesThread, updateThread, defaultParamThread As Threading.Thread
    ''' <summary>
    ''' String fields start as Nothing rather than holding text. String.IsNullOrEmpty treats an
    ''' unset value and a blank one the same way.
    ''' </summary>
    Public descripcionDeOposicion As String
    ''' <summary>
    ''' This flag and the Booleans below default to False, so each stays off until code sets it to
    ''' True.
    ''' </summary>
    Public progLoaded As Boolean
    Public palabrasPersonalizadas As String
    Public cuotaPrestamoID As String
    Public paraGerente As Boolean
    Public creatingInforme As Boolean
    Public managingNotifications As Boolean
    Public GuardarNotificacion As Boolean
    Public operationsRead As Boolean
    Public cobrandoReporte As Boolean
    Public directorLoaded As Boolean
    Public enListaDePrestamos As Boolean
    Public accesoMultisucursal As Boolean
    Public verInfoDePrestamo As Boolean
    ''' <summary>
    ''' Private counter that starts at 0.
    ''' </summary>
    Dim currentLoans As Integer
    Public nombreEmpresa As String

    ''' <summary>
    ''' Private Thread reference. The single-start rule noted above applies here too.
    ''' </summary>
    Dim actualizarThread As Threading.Thread
    Dim actualizacionManual As Boolean

    ''' <summary>
    ''' A typed DataTable that is Nothing until a table is created or assigned. Its rows come back
    ''' typed as the table's own row class, not plain DataRow.
    ''' </summary>
    Private curTiposDePrestamos As CoreDB.prestamosDS.spTiposDePrestamosDataTable
    Dim foundGarante As Boolean
    ''' <summary>
    ''' Decimal holds base-ten values exactly, so 0.1 + 0.2 gives exactly 0.3 here, which Double
    ''' does not. It starts at 0.
    ''' </summary>
    Dim costosDeCierre As Decimal
    Dim AutoInfoResumida As Boolean
    ''' <summary>
    ''' Long is 64-bit, so it holds values beyond Integer's 2,147,483,647 limit. It starts at 0.
    ''' </summary>
    Dim showOfferInterval As Long
    Dim offerShown As Boolean
    ''' <summary>
    ''' The fully qualified System.Threading.Thread is the same type as the Threading.Thread fields
    ''' above.
    ''' </summary>
    Dim displayAdsThread As System.Threading.Thread
    Dim doAdDisplay As Boolean
    ''' <summary>
    ''' Handles clauses on optionBox follow whichever form instance is currently assigned to the
    ''' field.
    ''' </summary>
    Friend WithEvents optionBox As PresTion.frmPresTion
    Dim impuestosThread As System.Threading.Thread
    Dim isRetirandoUsuario As Boolean
    Dim ImplementarAutorizacionesThread As System.Threading.Thread

    ''' <summary>
    ''' Until code assigns it, this limit is 0.
    ''' </summary>
    Dim maxLoans As Integer
    ''' <summary>
    ''' A WithEvents reference, so events of the assigned frmSize instance can be handled through
    ''' Handles clauses on oFrmSize.
    ''' </summary>
    Friend WithEvents oFrmSize As CoreBase.frmSize

    ''' <summary>
    ''' Same WithEvents binding, applied to the assigned backuPTent instance.
    ''' </summary>
    Friend WithEvents oRespaldo As Respaldos.backuPTent
    Dim respaldoThread As System.Threading.Thread

    Dim importThread As System.Threading.Thread
    ''' <summary>
    ''' Declared without WithEvents, so Handles clauses cannot target this dialog and its events can
    ''' only be wired with AddHandler. ShowDialog returns DialogResult.OK when the user confirms a
    ''' file.
    ''' </summary>
    Dim oFileOpen As OpenFileDialog
    Dim recalcularMorasThread As System.Threading.Thread

    ''' <summary>
    ''' The link array is Nothing until assigned. The shared As clause makes both index fields
    ''' Integer, and both start at 0.
    ''' </summary>
    Dim EntrenamientoLinks() As String
    Dim EntrenamientoLinkString As String
    Dim entrenamientoIndex, maxEntrenamientoIndex As Integer

    ''' <summary>
    ''' Same layout as the training fields above: an array that is Nothing until assigned, a string,
    ''' and two Integer fields at 0.
    ''' </summary>
    Dim GuiaLinks() As String
    Dim GuiaLinkString As String
    Dim GuiaIndex, maxGuiaIndex As Integer
    ''' <summary>
    ''' The minutes count starts at 0 and the folder path starts as Nothing.
    ''' </summary>
    Dim backupMinutes As Integer
    Dim folderForLocalBackup As String

    ''' <summary>
    ''' Through the shared As clause all six names are private Booleans that default to False.
    ''' </summary>
    Dim editarTipoDeMonedas, agregarTipoDeMonedas, anularComprobante, cambiarEstadoTipoDeMonedas, revisarCambios, editarTasa As Boolean
    Dim seguimientosThread As System.Threading.Thread

    ''' <summary>
    ''' The container that designer-created non-visual components are registered with. Disposing it
    ''' disposes each registered component together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The TabControl hosts TabPage objects such as the three declared next. A page shows only
    ''' while it is in the control's TabPages collection.
    ''' </summary>
    Friend WithEvents tabFrame As System.Windows.Forms.TabControl
    Friend WithEvents TabReHumanos As System.Windows.Forms.TabPage
    Friend WithEvents TabPrestamos As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A single ToolTip component can show tip text for many controls, each set with SetToolTip.
    ''' </summary>
    Friend WithEvents descriptionTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A ColumnHeader is one column of a ListView in Details view. Its Text and Width set the
    ''' header shown.
    ''' </summary>
    Friend WithEvents listPromoDir As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' An ImageList hands out images by index or key to the controls that reference it.
    ''' </summary>
    Friend WithEvents PresTentImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' The MenuStrip holds the menu items declared below. They are Friend WithEvents so their Click
    ''' events can be handled with Handles clauses.
    ''' </summary>
    Friend WithEvents presTentMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents EmpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A StatusStrip docks at the bottom of the form and holds status items.
    ''' </summary>
    Friend WithEvents statusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents InformesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TotalAtrasadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MontoPorCobrarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoDeCobrosGeneralToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, so its handler
    ''' can update controls without Invoke. It does not fire while that thread is blocked.
    ''' </summary>
    Friend WithEvents tmrAutoClose As System.Windows.Forms.Timer
    ''' <summary>
    ''' Same timer type, so the same UI-thread rule for Tick applies.
    ''' </summary>
    Friend WithEvents tmrCloseSplash As System.Windows.Forms.Timer
    Friend WithEvents ListaDeClientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripComboBox hosts a combo box inside the menu strip. Its items and selection are
    ''' reached through its ComboBox and Items members.
    ''' </summary>
    Friend WithEvents ToolStripComboBox4 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PrestamosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImplementarMorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReasignarRepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Two more ListView columns, following the same rules as listPromoDir.
    ''' </summary>
    Friend WithEvents RefReferente As System.Windows.Forms.ColumnHeader
    Friend WithEvents RefCelular As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' VB identifiers may contain accented letters such as é. The exact spelling must be kept
    ''' wherever this field is referenced.
    ''' </summary>
    Friend WithEvents PréstamoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IngresosCobradosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator only draws a divider between items and raises no click of its own.
    ''' </summary>
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrestamosPorMesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrestamosSaldadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManejarSolicitudesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CobrosDeOficinaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmpresaDatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OficinasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpcionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsuarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarUsuarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarClaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrancarSistemaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AgregarUsuarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cerrarSesionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SegumientosPendientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TabClientes As System.Windows.Forms.TabPage
    Friend WithEvents CorrienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificadoDeDepósitosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A numbered designer name gives no hint of what the item is for. Only its type,
    ''' ToolStripMenuItem, is fixed here.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SucursalSocio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SucursalAhorros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SucursalCorriente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SucursalCertificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajeroSocio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajeroAhorros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajeroCorriente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CajeroCertificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AgregarPréstamoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManejarPréstamoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' DepositsControl is held through WithEvents, so Handles clauses on oCuentasControl can bind
    ''' to its events.
    ''' </summary>
    Friend WithEvents oCuentasControl As DepositsControl
    Friend WithEvents DesglosesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The trailing digits on this name and the next keep them distinct from other fields with the
    ''' same base name.
    ''' </summary>
    Friend WithEvents CuentasToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransaccionesToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator52 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IngresosAlCorteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PréstamosAlCorteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A separate field from SaldosCorrientesToolStripMenuItem1 further down, distinguished only by
    ''' the suffix.
    ''' </summary>
    Friend WithEvents SaldosCorrientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormatosDeIDsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiasFeriadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator54 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComprobantesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IngresosCobrablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator55 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A separate field from DesgloseExcelToolStripMenuItem further down, differing by one letter.
    ''' The two must not be confused.
    ''' </summary>
    Friend WithEvents DesglosesExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldosCorrientesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadosAlCorteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A tab page paired with the segurosControl field declared after it.
    ''' </summary>
    Friend WithEvents TabSeguros As System.Windows.Forms.TabPage
    ''' <summary>
    ''' segurosControl is held through WithEvents, so its events can be bound with Handles on
    ''' oSeguros.
    ''' </summary>
    Friend WithEvents oSeguros As CoreBase.segurosControl
    Friend WithEvents ActivosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorSucursalesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator56 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PorEncargadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarWebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoDeCostosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ServiciosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RespaldosFTPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HospedajeDeDatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SolicitudesWebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PromocionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgramarSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcesarSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadoDeUsoSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EstadoDeEmpleadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarDatosMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Further numbered items whose names carry no meaning. Only their type is fixed here.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator78 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator82 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator83 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator87 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Singular "Desglose", unlike the plural DesglosesExcelToolStripMenuItem above.
    ''' </summary>
    Friend WithEvents DesgloseExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcesarPréstamosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator88 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator89 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EstadoDeResultadosHastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CatálogoDeBalancesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EntradasAutomatizablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each menu item from here to the end is a Friend WithEvents field. Its Click can be handled
    ''' once an instance is assigned.
    ''' </summary>
    Friend WithEvents PruebaReporteDePrestamosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator90 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReporteDeCarteraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesactivadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlcancePorWhatsAppToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LimitarCobrosAEmpleadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnCarteraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator91 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator92 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' These names also use accented letters. References must match the exact spelling.
    ''' </summary>
    Friend WithEvents RelaciónDeInventarioCorrienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelaciónDeVentasDelInventarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
