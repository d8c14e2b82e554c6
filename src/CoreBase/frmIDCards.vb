Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Las identificaciones de un cliente u otra entidad: agrega una y elige la principal.</summary>
    Public Class frmIDCards
        Inherits System.Windows.Forms.Form

        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        ''' <summary>
        ''' The entity whose cards are shown. Together with curEntidad, sent as a Short, it selects
        ''' the cards in the query and fills every new row.
        ''' </summary>
        Private curEntidadID As Integer
        Private curEmpleadoID As Integer
        Private curEntidad As Entidades
        ''' <summary>
        ''' The last table read by cargarIDCards. btnAgregar adds to it and btnPrincipal edits it,
        ''' and each then reloads it.
        ''' </summary>
        Private curIDCardsTable As ClientesDS.spIDCardsDataTable

        Friend WithEvents ListIDCards As New ListView
        Friend WithEvents lblTipo As New Label
        Friend WithEvents txtTipoDeID As New TextBox
        Friend WithEvents lblNumero As New Label
        Friend WithEvents txtNumero As New TextBox
        Friend WithEvents btnAgregar As New Button
        Friend WithEvents btnPrincipal As New Button
        Friend WithEvents btnCerrar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, entidadID As Integer, empleadoID As Integer, entidad As Entidades, nombre As String)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            curEntidadID = entidadID
            curEmpleadoID = empleadoID
            curEntidad = entidad
            prepararDialogo(Me, "Identificaciones de " & nombre)
            ClientSize = New Drawing.Size(420, 300)
            prepararLista(ListIDCards, 12, 12, 396, 170, seleccionMultiple:=False)
            ListIDCards.Columns.Add("Tipo", 60)
            ListIDCards.Columns.Add("Número", 220)
            ListIDCards.Columns.Add("Estado", 100)
            lblTipo.SetBounds(12, 196, 80, 20)
            lblTipo.Text = "Tipo:"
            txtTipoDeID.SetBounds(100, 192, 60, 22)
            ' The type starts at 0, the same value a non-numeric type falls back to in btnAgregar.
            txtTipoDeID.Text = "0"
            lblNumero.SetBounds(170, 196, 60, 20)
            lblNumero.Text = "Número:"
            txtNumero.SetBounds(236, 192, 172, 22)
            btnAgregar.SetBounds(12, 256, 100, 28)
            btnAgregar.Text = "&Agregar"
            btnPrincipal.SetBounds(120, 256, 130, 28)
            btnPrincipal.Text = "Hacer &Principal"
            btnCerrar.SetBounds(308, 256, 100, 28)
            btnCerrar.Text = "&Cerrar"
            Controls.AddRange(New Control() {ListIDCards, lblTipo, txtTipoDeID, lblNumero, txtNumero, btnAgregar, btnPrincipal, btnCerrar})
            ' Esc closes the window through btnCerrar.
            CancelButton = btnCerrar
            ' The list is filled in the constructor, so it is ready before the form is shown.
            cargarIDCards()
        End Sub

        Private Sub cargarIDCards()
            Try
                ' Replaces curIDCardsTable with a fresh read, so rows just saved show up as
                ' stored. A failure here is logged and leaves the list as it was.
                curIDCardsTable = oLoans.spIDCardsTA.spIDCardsEntidad(curEntidadID, CShort(curEntidad))
                ListIDCards.Items.Clear()
                For Each oCard In curIDCardsTable
                    Dim oItem As New ListViewItem(CStr(oCard.TipoDeID))
                    oItem.SubItems.Add(oCard.Numero)
                    oItem.SubItems.Add(If(oCard.Estado = estadosDeIDCard.Principal, "Principal", ""))
                    ' The Tag keeps the IDCardID, so btnPrincipal can match the selected row back
                    ' to the table.
                    oItem.Tag = oCard.IDCardID
                    ListIDCards.Items.Add(oItem)
                Next
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            Dim tipo As Short = 0
            Try
                ' A blank number stops the add with a message, and nothing is written.
                If txtNumero.Text.Trim = "" Then debugg.handleMessage("Debe escribir el número de la identificación.") : Exit Sub
                ' Short.TryParse sets tipo to 0 when the text is not a number or is outside the
                ' Short range, so such a type is saved as 0.
                Short.TryParse(txtTipoDeID.Text, tipo)
                Dim oCard As ClientesDS.spIDCardsRow = curIDCardsTable.NewspIDCardsRow
                oCard.EntidadID = curEntidadID
                oCard.Entidad = CShort(curEntidad)
                oCard.TipoDeID = tipo
                oCard.Numero = txtNumero.Text.Trim
                ' La primera identificación de la entidad es la principal.
                oCard.Estado = If(curIDCardsTable.Count = 0, CShort(estadosDeIDCard.Principal), 0S)
                ' The row is added to the table first so Update can insert it. Update gets only
                ' this row, so other rows of the table are not written here.
                curIDCardsTable.AddspIDCardsRow(oCard)
                oLoans.spIDCardsTA.Update(oCard)
                txtNumero.Text = ""
                ' Reloading reads back the inserted card and replaces the in-memory table.
                cargarIDCards()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnPrincipal_Click(sender As Object, e As EventArgs) Handles btnPrincipal.Click
            Try
                If ListIDCards.SelectedItems.Count = 0 Then debugg.handleMessage("Debe elegir una identificación.") : Exit Sub
                ' CLng turns the IDCardID kept in the Tag back into a number for the comparison
                ' below.
                Dim elegida As Long = CLng(ListIDCards.SelectedItems(0).Tag)
                For Each oCard In curIDCardsTable
                    ' Every card of the entity is rewritten: the chosen one becomes Principal and
                    ' each other one gets 0, so only the chosen card stays principal. Example:
                    ' with cards 7 and 9 and card 7 principal, choosing 9 sets 7 to 0 and 9 to
                    ' Principal.
                    oCard.Estado = If(oCard.IDCardID = elegida, CShort(estadosDeIDCard.Principal), 0S)
                Next
                ' Updating the whole table writes every row whose Estado the loop changed.
                oLoans.spIDCardsTA.Update(curIDCardsTable)
                cargarIDCards()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            Close()
        End Sub

    End Class

End Namespace
