Imports CoreDB
Imports coreTypes
Imports Debug
Imports Word = Microsoft.Office.Interop.Word

Namespace Global.DocPortes

    ''' <summary>Los datos de una línea de libreta o de una libreta nueva.</summary>
    Public Class Comprobante

        Public CuentaID As String
        ''' <summary>
        ''' Culture name that moneda uses for inMontoTrans and inBalance. The constructor fills it
        ''' from Config.curConf.getCultureInfo(Nothing).
        ''' </summary>
        Public curMoneda As String
        ''' <summary>
        ''' Printed through Config.curConf.transaccionIDFormat in the 12-character transaction
        ''' column of a booklet line.
        ''' </summary>
        Public transNumber As Long
        Public inMontoTrans As Decimal
        ''' <summary>
        ''' Padded to 12 characters in the booklet line. PadRight never truncates, so a longer date
        ''' pushes the later columns to the right.
        ''' </summary>
        Public fechaCorta As String
        ''' <summary>
        ''' Chooses the amount column on a booklet line: withdrawals go in the second 16-character
        ''' column and deposits in the first.
        ''' </summary>
        Public esRetiro As Boolean
        Public inBalance As Decimal
        Public empleadoID As Integer
        Public solamenteImprimirLibreta As Boolean
        ''' <summary>
        ''' Shown in parentheses after the account number on a new booklet's cover.
        ''' </summary>
        Public elTipoMoneda As String
        Public Empresa As String

        Private ReadOnly oConfig As Config.curConf

        Public Sub New(curConfig As Config.curConf)
            oConfig = curConfig
            curMoneda = Config.curConf.getCultureInfo(Nothing)
        End Sub

    End Class

    ''' <summary>Las impresiones de las cuentas: comprobantes de transacciones y libretas (por la impresora de Word).</summary>
    Public Class Trans

        ''' <summary>
        ''' Source of the selected account: printRecibo only prints transactions of
        ''' PTent.oCuentasControl.curCuentaRow.
        ''' </summary>
        Private ReadOnly PTent As GarveLin.frmPresTent
        Private ReadOnly oLoans As New ProBase.loanDocuments

        Public Sub New(curPresTent As GarveLin.frmPresTent)
            PTent = curPresTent
        End Sub

        ' Guarda el texto en la carpeta de datos (Libretas o Comprobantes) y lo manda a la impresora.
        Private Function imprimir(carpeta As String, nombre As String, texto As String) As String
            Dim ruta As String = IO.Path.Combine(IOBase.carpetaDeDatos(carpeta), IOBase.nombreDeArchivo(nombre) & ".txt")
            ' A separate Word instance is started by late binding on every call, and the Finally
            ' block closes it.
            Dim oWord As Word.Application = CreateObject("Word.Application")
            Try
                Dim oDoc As Word.Document = oWord.Documents.Add()
                oDoc.Content.Text = texto
                oDoc.SaveAs(FileName:=ruta)
                oDoc.PrintOut()
                oDoc.Close(False)
            Finally
                ' Quitting in Finally ends the Word process even when saving or printing throws.
                ' The exception still reaches the caller, whose Catch logs it. Quit(False)
                ' discards the unsaved document without prompting.
                oWord.Quit(False)
            End Try
            ' The path is returned so the caller's status message can say where the text copy was
            ' kept.
            Return ruta
        End Function

        ''' <summary>
        ''' "C" plus Config.curConf.decimalPlaces is the currency format with that many decimals in
        ''' the given culture. For example, 1234.5 with 2 places and "en-US" gives "$1,234.50". An
        ''' unknown culture name makes the CultureInfo constructor throw.
        ''' </summary>
        Private Function moneda(monto As Decimal, cultura As String) As String
            Return monto.ToString("C" & Config.curConf.decimalPlaces, New Globalization.CultureInfo(cultura))
        End Function

        ''' <summary>Imprime el comprobante de una transacción de la cuenta seleccionada.</summary>
        Public Sub printRecibo(transaccionID As String)
            Try
                Dim oCuenta As CuentasDS.spCuentasRow = PTent.oCuentasControl.curCuentaRow
                If oCuenta Is Nothing Then Throw New Exception("Debe seleccionar la cuenta de la transacción.")
                ' Loading every current transaction of the account (Integer.MaxValue as the count)
                ' and then finding the ID limits the receipt to this account. A non-numeric
                ' transaccionID makes CLng throw, and the Catch logs it.
                Dim oTrans As CuentasDS.spTransaccionesRow = oLoans.spTransaccionesTA.spTopXTransaccionesCuentaID(Integer.MaxValue, oCuenta.CuentaID, estadoDeItem.Current).
                                                            FindByTransaccionID(CLng(transaccionID))
                If oTrans Is Nothing Then Throw New Exception("La transacción " & transaccionID & " no es de la cuenta " & oCuenta.CuentaID & ".")

                Dim texto As New Text.StringBuilder
                ' The company name parameter, with an empty default when it is not set.
                texto.AppendLine(CStr(oLoans.downloadParametro(Parametros.NombreDeEmpresa, "")))
                texto.AppendLine("Comprobante de " & If(oTrans.EsRetiro, "Retiro", "Depósito") & " No. " & Format(oTrans.TransaccionID, Config.curConf.transaccionIDFormat))
                texto.AppendLine("Cuenta: " & oCuenta.CuentaID & "   Titular: " & oLoans.spClientesTA.spClienteRetrieveNombre(oCuenta.TituladoID))
                ' The time is appended in 24-hour form after the configured date format.
                texto.AppendLine("Fecha: " & oTrans.FechaIniciada.ToString(Config.curConf.dateFormat & " HH:mm"))
                ' Amounts use the account's own currency culture here, not a Comprobante's
                ' curMoneda.
                texto.AppendLine("Monto: " & moneda(oTrans.Monto, oCuenta.MonedaCulture))
                texto.AppendLine("Balance: " & moneda(oTrans.Balance, oCuenta.MonedaCulture))
                texto.AppendLine()
                texto.AppendLine("Firma: ____________________________")
                ' Printing runs before the digital copy is saved, so a failed print leaves no
                ' digital copy and no confirmation message.
                Dim ruta As String = imprimir("Comprobantes", "Comprobante " & oTrans.TransaccionID, texto.ToString)
                oLoans.guardarDigitalCopia(CStr(oTrans.TransaccionID), "Comprobantes", DigitalFilesTypes.Recibos_Retiros, texto.ToString)
                debugg.handleMessage("El comprobante " & transaccionID & " se envió a la impresora (copia en " & ruta & ").")
            Catch ex As Exception
                ' Errors are logged and shown but not rethrown here, so the caller gets no sign of
                ' whether printing succeeded.
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Imprime en la libreta corriente de la cuenta la línea de la última transacción y la cuenta como impresa.</summary>
        Public Sub procesarMicroLibreta(oComprobante As Comprobante)
            Try
                ' Only the first current booklet of the account is used.
                Dim oLibreta As CuentasDS.spLibretasRow = oLoans.spLibretasTA.spLibretasCuentaIDEstado(oComprobante.CuentaID, estadoDeItem.Current).FirstOrDefault
                If oLibreta Is Nothing Then Throw New Exception("La cuenta " & oComprobante.CuentaID & " no tiene libreta corriente.")
                ' The next line follows the last printed one. After crearMicroLibreta resets
                ' LineaReciente to 0, the first line printed is 1.
                Dim linea As Integer = oLibreta.LineaReciente + 1
                Dim monto As String = moneda(oComprobante.inMontoTrans, oComprobante.curMoneda)
                Dim texto As String = linea.ToString.PadLeft(3) & "  " & oComprobante.fechaCorta.PadRight(12) &
                                      Format(oComprobante.transNumber, Config.curConf.transaccionIDFormat).PadRight(12) &
                                      If(oComprobante.esRetiro, "".PadRight(16) & monto.PadLeft(16), monto.PadLeft(16) & "".PadRight(16)) &
                                      moneda(oComprobante.inBalance, oComprobante.curMoneda).PadLeft(18)
                ' Printing comes before the counter is advanced, so if printing throws,
                ' LineaReciente keeps its value and the next attempt reuses the same line number.
                Dim ruta As String = imprimir("Libretas", "Libreta " & oComprobante.CuentaID & " " & oLibreta.LibretaID & " linea " & linea, texto)

                oLibreta.LineaReciente = linea
                ' The advanced line number is stored only after a successful print.
                oLoans.spLibretasTA.Update(oLibreta)
                debugg.handleMessage("Se imprimió la línea " & linea & " de la libreta de la cuenta " & oComprobante.CuentaID & " (copia en " & ruta & ").")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>Imprime la portada de una libreta nueva; la libreta corriente vuelve a empezar por la primera línea.</summary>
        Public Sub crearMicroLibreta(oComprobante As Comprobante)
            Try
                ' The account row is needed for the holder's name on the cover.
                Dim oCuenta As CuentasDS.spCuentasRow = oLoans.spCuentasTA.spCuentaID(oComprobante.CuentaID).FindByCuentaID(oComprobante.CuentaID)
                If oCuenta Is Nothing Then Throw New Exception("No se encuentra la cuenta " & oComprobante.CuentaID & ".")
                Dim oLibretas As CuentasDS.spLibretasDataTable = oLoans.spLibretasTA.spLibretasCuentaIDEstado(oComprobante.CuentaID, estadoDeItem.Current)
                Dim oLibreta As CuentasDS.spLibretasRow
                ' An existing current booklet is reused and reset. Otherwise a new row is created
                ' for the account, with the current time as its latest transaction date.
                If oLibretas.Count > 0 Then
                    oLibreta = oLibretas(0)
                Else
                    oLibreta = oLibretas.NewspLibretasRow
                    oLibreta.CuentaID = oComprobante.CuentaID
                    oLibreta.FechaTransReciente = oLoans.currentTime
                    oLibretas.AddspLibretasRow(oLibreta)
                End If
                oLibreta.LineaReciente = 0
                ' The opening balance is the account's balance over its current transactions.
                oLibreta.SaldoReciente = oLoans.spTransaccionesTA.spCuentaIDBalance(oComprobante.CuentaID, estadoDeItem.Current)
                ' Unlike procesarMicroLibreta, the booklet is saved before printing, so a failed
                ' cover print still leaves the reset line and the new balance stored.
                oLoans.spLibretasTA.Update(oLibreta)

                Dim texto As New Text.StringBuilder
                texto.AppendLine(oComprobante.Empresa)
                texto.AppendLine("Libreta de la cuenta " & oComprobante.CuentaID & " (" & oComprobante.elTipoMoneda & ")")
                texto.AppendLine("Titular: " & oLoans.spClientesTA.spClienteRetrieveNombre(oCuenta.TituladoID))
                texto.AppendLine("Fecha: " & Config.curConf.shortFecha(oLoans.currentDate))
                texto.AppendLine("Saldo al abrir la libreta: " & moneda(oLibreta.SaldoReciente, oComprobante.curMoneda))
                ' The timestamp in the name keeps covers of the same account from overwriting each
                ' other, unless two are printed within the same second.
                Dim ruta As String = imprimir("Libretas", "Libreta nueva " & oComprobante.CuentaID & " " & Format(oLoans.currentTime, "yyyy-MM-dd HHmmss"), texto.ToString)
                debugg.handleMessage("Se imprimió la portada de la libreta nueva de la cuenta " & oComprobante.CuentaID & " (copia en " & ruta & ").")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

    End Class

End Namespace
