Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.CoreBase

    ''' <summary>Las solicitudes de crédito en un estatus; la elegida pasa al contrato del préstamo nuevo.</summary>
    Public Class frmSolicitudes
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Lists the credit applications in one status and lets the user pick one for the loan
        ''' being built in the main window. The constructor builds the dialog, asks
        ''' spSolicitudesEstatus for the rows of the given status and adds one list line per row,
        ''' keeping the returned table in curSolicitudesTable. elegir is reached by the Elegir
        ''' button or a double click. It finds the row for the selected line in that table, stores
        ''' it in PTent.aContract and sets succesfulSelection before closing. Cancelar closes
        ''' without touching either, so the caller reads succesfulSelection after the dialog ends.
        ''' </summary>
        Private PTent As GarveLin.frmPresTent
        ''' <summary>Los préstamos de la ventana principal (PTent.oLoans, que se lee sin tipo: frmPresTent.CargaYCierre lo declara).</summary>
        Private oLoans As ProBase.loanDocuments
        Private curEstado As estadoDeSolicitud
        Private curModo As startSolicitudMode
        Private spSolicitudesEstatusTA As New cobrosDSTableAdapters.spSolicitudesEstatusTableAdapter
        ''' <summary>
        ''' Kept from the constructor so elegir can map a selected line back to its row. If loading
        ''' failed it stays Nothing, and elegir's lookup ends in its Catch.
        ''' </summary>
        Private curSolicitudesTable As prestamosDS.spSolicitudesDataTable
        ''' <summary>Se eligió una solicitud (está en PTent.aContract.SolicitudRow).</summary>
        Public succesfulSelection As Boolean = False

        Friend WithEvents ListSolicitudes As New ListView
        Friend WithEvents btnElegir As New Button
        Friend WithEvents btnCancelar As New Button

        Public Sub New(PTent As GarveLin.frmPresTent, estado As estadoDeSolicitud, modo As startSolicitudMode)
            Me.PTent = PTent
            oLoans = CObj(PTent).oLoans
            curEstado = estado
            curModo = modo
            prepararDialogo(Me, "Solicitudes de Crédito")
            ClientSize = New Drawing.Size(560, 320)
            prepararLista(ListSolicitudes, 12, 12, 536, 256, seleccionMultiple:=False)
            ListSolicitudes.Columns.Add("Solicitud", 80)
            ListSolicitudes.Columns.Add("Fecha", 90)
            ListSolicitudes.Columns.Add(Config.curConf.curConsumidor, 220)
            ListSolicitudes.Columns.Add("Monto", 110, HorizontalAlignment.Right)
            btnElegir.SetBounds(330, 280, 100, 28)
            btnElegir.Text = "&Elegir"
            btnCancelar.SetBounds(448, 280, 100, 28)
            btnCancelar.Text = "&Cancelar"
            Controls.AddRange(New Control() {ListSolicitudes, btnElegir, btnCancelar})
            AcceptButton = btnElegir
            CancelButton = btnCancelar
            Try
                curSolicitudesTable = spSolicitudesEstatusTA.spSolicitudesEstatus(CShort(estado))
                For Each oSolicitud In curSolicitudesTable
                    Dim oItem As New ListViewItem(CStr(oSolicitud.SolicitudID))
                    oItem.SubItems.Add(oSolicitud.Fecha.ToShortDateString)
                    ' A request tied to a client (ClienteID above zero) shows the client's stored
                    ' name. One without a client shows the free-text SolicitudCliente instead.
                    oItem.SubItems.Add(If(oSolicitud.ClienteID > 0, oLoans.spClientesTA.spClienteRetrieveNombre(oSolicitud.ClienteID), oSolicitud.SolicitudCliente))
                    oItem.SubItems.Add(FormatCurrency(oSolicitud.Monto))
                    ListSolicitudes.Items.Add(oItem)
                Next
                ' Any status other than Aprovadas is worded as "sometidas" in this message.
                If ListSolicitudes.Items.Count = 0 Then debugg.handleMessage("No hay solicitudes " & If(estado = estadoDeSolicitud.Aprovadas, "aprobadas", "sometidas") & " para gestionar.")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub elegir()
            Try
                If ListSolicitudes.SelectedItems.Count = 0 Then debugg.handleMessage("Debe elegir una solicitud.") : Exit Sub
                ' The first column holds CStr(SolicitudID), so the row is found by comparing that
                ' same text. First throws if no row matches, and the Catch logs it.
                Dim oSolicitud As prestamosDS.spSolicitudesRow = curSolicitudesTable.First(Function(s) CStr(s.SolicitudID) = ListSolicitudes.SelectedItems(0).Text)
                PTent.aContract.SolicitudRow = oSolicitud
                ' Both the contract's SolicitudRow and the loan row's SolicitudID are set, so the
                ' loan row carries the link by ID as well as through the in-memory row.
                PTent.aContract.PrestamoRow.SolicitudID = oSolicitud.SolicitudID
                succesfulSelection = True
                Close()
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        Private Sub btnElegir_Click(sender As Object, e As EventArgs) Handles btnElegir.Click
            elegir()
        End Sub

        Private Sub ListSolicitudes_DoubleClick(sender As Object, e As EventArgs) Handles ListSolicitudes.DoubleClick
            elegir()
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Close()
        End Sub

    End Class

End Namespace
