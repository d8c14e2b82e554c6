Imports CoreDB
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Los tipos de préstamo (contratos): los lista, agrega uno y deja elegir uno.</summary>
    Public Class frmTipoDePrestamos
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Lists the loan types, adds new ones and lets the caller pick one. cargarTipos reads the
        ''' types through the main window's oLoans and keeps them in curTiposTable, which both
        ''' Agregar and elegir use. Agregar inserts one row and reloads. elegir stores the chosen
        ''' row on the main window's oLoans and, when one was given, on the caller's loanManager. It
        ''' also records the row's ID and sets TipoDePrestamoSeleccionado before closing.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>El objeto de préstamos del llamador: recibe la fila elegida en spTiposDePrestamoRow.</summary>
        Private oLoansDelLlamador As loanBase.loanManager
        Private curTiposTable As prestamosDS.spTiposDePrestamosDataTable
        ''' <summary>
        ''' curTipoDePrestamoID and TipoDePrestamoSeleccionado are set only by elegir; they keep 0
        ''' and False when the window is closed without a choice.
        ''' </summary>
        Public TipoDePrestamoSeleccionado As Boolean = False
        Public curTipoDePrestamoID As Short = 0

        Friend WithEvents ListTipos As New ListView
        Friend WithEvents lblNombre As New Label
        Friend WithEvents txtNombre As New TextBox
        Friend WithEvents lblDescripcion As New Label
        Friend WithEvents txtDescripcion As New TextBox
        Friend WithEvents btnAgregar As New Button
        Friend WithEvents btnElegir As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, oLoans As loanBase.loanManager)
            Me.PTent = PTent
            Me.oLoans = CObj(PTent).oLoans
            ' The caller's object may be Nothing, and elegir then sets only the main window's
            ' oLoans.
            Me.oLoansDelLlamador = oLoans
            prepararDialogo(Me, "Tipos de Préstamos")
            ClientSize = New Drawing.Size(440, 330)
            prepararLista(ListTipos, 12, 12, 416, 190, seleccionMultiple:=False)
            ListTipos.Columns.Add("ID", 50)
            ListTipos.Columns.Add("Tipo", 160)
            ListTipos.Columns.Add("Descripción", 200)
            lblNombre.SetBounds(12, 216, 90, 20)
            lblNombre.Text = "Tipo:"
            txtNombre.SetBounds(110, 212, 318, 22)
            lblDescripcion.SetBounds(12, 246, 90, 20)
            lblDescripcion.Text = "Descripción:"
            txtDescripcion.SetBounds(110, 242, 318, 22)
            btnAgregar.SetBounds(12, 288, 100, 28)
            btnAgregar.Text = "&Agregar"
            btnElegir.SetBounds(210, 288, 100, 28)
            btnElegir.Text = "&Elegir"
            btnCerrar.SetBounds(328, 288, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {ListTipos, lblNombre, txtNombre, lblDescripcion, txtDescripcion, btnAgregar, btnElegir, btnCerrar})
            CancelButton = btnCerrar
            ' The list is filled from inside the constructor, before the window is shown.
            cargarTipos()
        End Sub

        Private Sub cargarTipos()
            Try
                curTiposTable = oLoans.spTiposDePrestamosTA.spTiposDePrestamos()
                ListTipos.Items.Clear()
                For Each oTipo In curTiposTable
                    Dim oItem As New ListViewItem(CStr(oTipo.TipoDePrestamoID))
                    oItem.SubItems.Add(oTipo.TipoDePrestamo)
                    ' A type without a description shows an empty cell.
                    oItem.SubItems.Add(If(oTipo.IsDescripcionNull, "", oTipo.Descripcion))
                    ListTipos.Items.Add(oItem)
                Next
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Try
                If txtNombre.Text.Trim = "" Then debugg.handleMessage("Debe escribir el nombre del tipo de préstamo.") : Exit Sub
                Dim oTipo As prestamosDS.spTiposDePrestamosRow = curTiposTable.NewspTiposDePrestamosRow
                ' The next ID is one above the highest, or 1 for an empty table, so IDs 1, 2 and 7
                ' give 8. The sum is an Integer, so once the highest ID is 32767, CShort throws
                ' and the Catch logs it without adding a row.
                oTipo.TipoDePrestamoID = CShort(If(curTiposTable.Count = 0, 1, curTiposTable.Max(Function(t) t.TipoDePrestamoID) + 1))
                oTipo.TipoDePrestamo = txtNombre.Text.Trim
                ' An empty description is left unset, so the column stays null rather than holding
                ' an empty string.
                If txtDescripcion.Text.Trim <> "" Then oTipo.Descripcion = txtDescripcion.Text.Trim
                curTiposTable.AddspTiposDePrestamosRow(oTipo)
                ' Only the new row is written; cargarTipos then replaces curTiposTable with a
                ' fresh read from the database.
                oLoans.spTiposDePrestamosTA.Update(oTipo)
                txtNombre.Text = ""
                txtDescripcion.Text = ""
                cargarTipos()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub elegir()
            Try
                If ListTipos.SelectedItems.Count = 0 Then debugg.handleMessage("Debe elegir un tipo de préstamo.") : Exit Sub
                ' The first column holds CStr(TipoDePrestamoID), converted back to Short to match
                ' the key type.
                Dim oTipo As prestamosDS.spTiposDePrestamosRow = curTiposTable.FindByTipoDePrestamoID(CShort(ListTipos.SelectedItems(0).Text))
                curTipoDePrestamoID = oTipo.TipoDePrestamoID
                oLoans.spTiposDePrestamoRow = oTipo
                ' Both loan objects get the same row, so the main window and the caller see one
                ' choice.
                If oLoansDelLlamador IsNot Nothing Then oLoansDelLlamador.spTiposDePrestamoRow = oTipo
                TipoDePrestamoSeleccionado = True
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnElegir_Click(sender As Object, e As EventArgs) Handles btnElegir.Click
            elegir()
        End Sub

        Private Sub ListTipos_DoubleClick(sender As Object, e As EventArgs) Handles ListTipos.DoubleClick
            elegir()
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
