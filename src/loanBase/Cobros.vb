Imports CoreDB
Imports coreTypes

Namespace Global.loanBase

    ''' <summary>Los cobros de un préstamo: la impresión de sus recibos.</summary>
    Public Class Cobros

        Public oLoans As loanManager
        Private spRecibosTA As New cobrosDSTableAdapters.spRecibosTableAdapter
        Private spAbonosTA As New cobrosDSTableAdapters.spAbonosTableAdapter
        Private spClientesTA As New ClientesDSTableAdapters.spClientesTableAdapter

        Public Sub New(loans As loanManager)
            oLoans = loans
        End Sub

        ''' <summary>
        ''' Imprime una copia del recibo con sus abonos (por Word: el texto va a la carpeta de
        ''' impresión). claseDeCopia dice qué copia es (EXTADM, la administrativa) y claseDeCobro
        ''' la clase de cobro que se anota en el recibo.
        ''' </summary>
        Public Sub printRecibo(recibo As String, claseDeCopia As claseDeRecibo, claseDeCobro As claseDeRecibo)
            ' FirstOrDefault gives Nothing when the receipt has no header row. The abonos are read
            ' separately, so a receipt can still be printed from its payments alone.
            Dim reciboRow As cobrosDS.spRecibosRow = spRecibosTA.spReciboID(recibo).FirstOrDefault()
            Dim abonos As cobrosDS.spAbonosDataTable = spAbonosTA.spAbonosRecibo(recibo)
            ' It is an error only when both sources are empty. If either one exists, it supplies
            ' the loan and the date below.
            If reciboRow Is Nothing AndAlso abonos.Count = 0 Then Throw New ArgumentException("No existe el recibo " & recibo & ".")

            ' The loan and the date come from the receipt row when there is one, and otherwise
            ' from the first abono.
            Dim prestamoID As String = If(reciboRow IsNot Nothing, reciboRow.PrestamoID, abonos(0).PrestamoID)
            Dim fecha As Date = If(reciboRow IsNot Nothing, reciboRow.Fecha, abonos(0).FechaTransaccion)
            Dim texto As New Text.StringBuilder
            texto.AppendLine("RECIBO DE COBRO " & recibo)
            texto.AppendLine(If(claseDeCopia = claseDeRecibo.EXTADM, "Copia administrativa", "Copia del cliente"))
            texto.AppendLine(If(claseDeCobro = claseDeRecibo.COB_INMEDIATOS, "Cobro inmediato", "Cobro"))
            texto.AppendLine("Fecha: " & fecha.ToString("dd/MM/yyyy HH:mm"))
            texto.AppendLine("Préstamo: " & prestamoID)
            texto.AppendLine("Cliente: " & spClientesTA.spClienteNombreCompletoPrestamoID(prestamoID))
            texto.AppendLine()
            Dim total As Decimal = 0
            For Each abonoRow As cobrosDS.spAbonosRow In abonos
                ' Reversed abonos are left out of both the listing and the total.
                If abonoRow.Estado = estados.reversed Then Continue For
                texto.AppendLine(nombreDeAbono(abonoRow.TipoDeAbono) & ": " & FormatCurrency(abonoRow.Abono))
                total += abonoRow.Abono
            Next
            ' With no abonos, the guard above ensures reciboRow exists, so the stored Monto
            ' becomes the total. If abonos exist but all are reversed, the total stays 0 and Monto
            ' is not used.
            If abonos.Count = 0 Then total = reciboRow.Monto
            texto.AppendLine()
            texto.AppendLine("Total: " & FormatCurrency(total))

            ' Word is reached by late binding, so the calls below are resolved only at run time.
            ' The text is saved as "Recibo <recibo>.txt" in the temp folder, printed, and then
            ' closed without saving again.
            Dim oWord As Object = CreateObject("Word.Application")
            Dim oDoc As Object = oWord.Documents.Add()
            oDoc.Content.Text = texto.ToString
            oDoc.SaveAs(IO.Path.Combine(IO.Path.GetTempPath(), "Recibo " & recibo & ".txt"))
            oDoc.PrintOut()
            oDoc.Close(False)
        End Sub

        ''' <summary>El concepto de un abono (TipoDeCobro repite valores: Moras = Cuota, interesVencido = Mora).</summary>
        Private Shared Function nombreDeAbono(tipo As Short) As String
            ' Select Case takes the first Case whose value matches, so when two enum members share
            ' a value the earlier line's text wins. Unlisted values fall to "Cargo".
            Select Case tipo
                Case TipoDeCobro.Cuota : Return "Cuota"
                Case TipoDeCobro.abonoDeCuotas : Return "Abono a cuota"
                Case TipoDeCobro.Mora : Return "Mora"
                Case TipoDeCobro.Gasto : Return "Gasto/Cargo"
                Case TipoDeCobro.Impuestos : Return "Impuesto"
                Case TipoDeCobro.OtroCobro : Return "Otro cobro"
                Case TipoDeCobro.Seguro : Return "Seguro"
                Case Else : Return "Cargo"
            End Select
        End Function

    End Class

End Namespace
