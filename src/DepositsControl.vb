' Declares the designer-side half of a Windows Forms user control: its component container, the
' context menu, menu items, toolbar buttons, separators and list column headers it exposes, and
' public fields for a form reference, the current account row and the current transaction row.
' Because each control field is Friend WithEvents, any Handles-bound handler in the partial class
' follows whatever object the field currently holds. One private thread field rounds out the
' shared state.
Imports CoreDB.CuentasDS
Imports Cts = CoreTech.Strings
Imports CoreBase

''' <summary>
''' Visuales exclusivos para el control de Depósitos
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DepositsControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new instance to any of these Friend WithEvents fields detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one, and setting one to Nothing
    ''' leaves no handler attached.
    ''' </summary>
    Friend WithEvents CoTituladoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApoderadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadoDeCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AnularTransacciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerComprobanteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificaciónDeCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirComprobanteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnAperturaToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CuentasCerradas As System.Windows.Forms.ToolStripButton
    Friend WithEvents SuspendidasToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripElegirPlazos As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A ColumnHeader's position comes from where it sits in its ListView's Columns collection, not
    ''' from the order of fields in this class.
    ''' </summary>
    Friend WithEvents Devengado As System.Windows.Forms.ColumnHeader
    Friend WithEvents listIntIncurrido As System.Windows.Forms.ColumnHeader
    Friend WithEvents CrearContratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrearContratoDeTitularToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContratoCertificadoFinancieroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarCopiaDeDocumentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerCopiasDeDocumentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarEstadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MicroLibretaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CerrarCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuspenderCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReactivarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This field and CongelarCuentaToolStripMenuItem1 hold separate objects, so a Handles clause
    ''' on one never fires for clicks on the other.
    ''' </summary>
    Friend WithEvents CongelarCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnularCuentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActualizarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrearNuevaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CongelarCuentaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Referencia al formulario principal
    ''' </summary>
    Public PTent As frmPresTent

    ''' <summary>
    ''' Fila global de la cuenta activa actualmente
    ''' </summary>
    Public curCuentaRow As spCuentasRow

    ''' <summary>
    ''' Typed dataset row like curCuentaRow, Nothing until assigned, so any code reading its columns
    ''' must check it first.
    ''' </summary>
    Public curTransRow As spTransaccionesRow

    ''' <summary>
    ''' Nothing until assigned, and a Thread can be started only once, so each run needs a new
    ''' instance; code running on it must marshal through Invoke before touching this control's UI.
    ''' </summary>
    Private createContratoTitularThread As System.Threading.Thread

End Class
