Imports CoreDB
Imports CoreTypes
Imports CoreBase
Imports Documentos
Imports Debug
Imports Respaldos
Imports PresTion

Partial Public Class LoanControl
    Inherits coreCredits
#Region "Declaraciones"

    ''' <summary>
    ''' Every control here is declared WithEvents, so any method that names it in a Handles clause
    ''' is attached whenever the field is assigned. Renaming a field means renaming it in those
    ''' clauses as well.
    ''' </summary>
    Friend WithEvents lblDirectorFinanciero As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' A ToolStripComboBox wraps an ordinary ComboBox, which its ComboBox property exposes for
    ''' settings the tool strip item does not pass through.
    ''' </summary>
    Friend WithEvents cbxRepPrestamosToolStrip As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' A control shows inside this box only once it is in the box's Controls collection, and its
    ''' Location is then measured from the box's corner rather than from the form.
    ''' </summary>
    Friend WithEvents cuotasBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each ListViewItem's Text fills the first column and its SubItems fill the following columns
    ''' in the order of the Columns collection, so reordering the headers changes which value lands
    ''' under which heading.
    ''' </summary>
    Friend WithEvents ListCuotas As System.Windows.Forms.ListView
    ''' <summary>
    ''' Declaring these column headers does not place them in ListCuotas; they only show once added
    ''' to its Columns collection.
    ''' </summary>
    Friend WithEvents listCuotaID As System.Windows.Forms.ColumnHeader
    Friend WithEvents listCuotaNumero As System.Windows.Forms.ColumnHeader
    Friend WithEvents listCuotaMonto As System.Windows.Forms.ColumnHeader
    Friend WithEvents listCuotaVence As System.Windows.Forms.ColumnHeader
    Friend WithEvents listCuotaPagada As System.Windows.Forms.ColumnHeader
    Friend WithEvents listCuotaSaldada As System.Windows.Forms.ColumnHeader
    Friend WithEvents listRecibo As System.Windows.Forms.ColumnHeader
    Friend WithEvents listCuotaImpuesto As System.Windows.Forms.ColumnHeader
    Friend WithEvents listCuotaPrestamoID As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' The only difference between prestamosBox here and prestamoBox further down is one letter,
    ''' and they are separate controls.
    ''' </summary>
    Friend WithEvents prestamosBox As System.Windows.Forms.GroupBox
    Friend WithEvents ListPrestamos As System.Windows.Forms.ListView
    ''' <summary>
    ''' Like the instalment columns, this header shows in ListPrestamos only after it is added to
    ''' that list's Columns collection.
    ''' </summary>
    Friend WithEvents listPrestamosCodigo As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' The field has the same name as its type, so inside this class a bare ProgressBar means the
    ''' field and the type has to be written fully qualified, as it is here.
    ''' </summary>
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' Tab pages such as TabCrearPrestamo appear only after they are added to this control's
    ''' TabPages collection.
    ''' </summary>
    Friend WithEvents TabLoanTech As System.Windows.Forms.TabControl
    Friend WithEvents DeudaEnEmbargoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComparaciónAEmbargoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A separator draws a divider wherever it sits in its parent's item collection, and the number
    ''' in its name has no effect on where that is.
    ''' </summary>
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FijaciónDeEdictoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentaPorSubastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SolicitudDeFurezaPúblicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActoDeCarenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GruposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AñadirAGrupoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Until a choice is made, SelectedIndex on this combo box is -1, so code that reads it has to
    ''' allow for that value.
    ''' </summary>
    Friend WithEvents ToolStripAddGrupoBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RetirarDeGrupoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This box, like the one for adding, gives -1 as SelectedIndex when nothing is chosen.
    ''' </summary>
    Friend WithEvents ToolStripSubtractGrupoBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RetirarDeGruposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PonerEnColecciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EquiposMenu As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Although the name ends in MenuStrip, this is a single menu item, and its sub-items belong in
    ''' its DropDownItems collection.
    ''' </summary>
    Friend WithEvents EquipoMenuStrip As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The trailing 1 is part of these field names and has to be written exactly wherever they are
    ''' referenced.
    ''' </summary>
    Friend WithEvents TodosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EjecutivosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DirectivosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbogadosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GerentesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabCrearPrestamo As System.Windows.Forms.TabPage
    ''' <summary>
    ''' With the default DropDown style a user can type text that is not one of the Items, which
    ''' leaves Text set and SelectedIndex at -1.
    ''' </summary>
    Friend WithEvents cbxNotario As System.Windows.Forms.ComboBox
    Friend WithEvents cbxIncurrimiento As System.Windows.Forms.ComboBox
    Friend WithEvents cbxTipoActo As System.Windows.Forms.ComboBox
    Friend WithEvents prestamoBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' The same typed-text behaviour applies to both loan combo boxes unless their DropDownStyle is
    ''' set to DropDownList.
    ''' </summary>
    Friend WithEvents cbxModoDePrestamo As System.Windows.Forms.ComboBox
    Friend WithEvents cbxTipoDePrestamo As System.Windows.Forms.ComboBox
#End Region

End Class
