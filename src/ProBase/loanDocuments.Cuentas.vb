Imports CoreDB
Imports coreTypes
Imports Debug

Namespace Global.ProBase

    ''' <summary>Las cuentas de ahorro: el diario de sus depósitos y retiros.</summary>
    Partial Public Class loanDocuments

        ''' <summary>La cuenta contable del efectivo, contrapartida de cada depósito o retiro.</summary>
        Private Const cuentaContableCaja As String = "Caja"

        ''' <summary>
        ''' Asienta en el diario un depósito o un retiro: el depósito carga Caja y abona la cuenta del
        ''' cliente ("Cuenta " &amp; CuentaID); el retiro, al revés. Con anular asienta la entrada
        ''' contraria, con la fecha y el empleado de ahora (la transacción fue anulada).
        ''' </summary>
        Public Sub RegistrarEntradaDeDiarioDeDepositoORetiro(transRow As CuentasDS.spTransaccionesRow, anular As Boolean)
            Dim cuentaCliente As String = Nothing, cuentaDebito As String = Nothing, cuentaCredito As String = Nothing
            Dim concepto As String = Nothing, moneda As String = Config.curConf.curMoneda
            Dim fecha As Date = currentTime
            Dim empleadoID As Integer = Config.curConf.curEmpleadoID
            Dim oCuentaRow As CuentasDS.spCuentasRow = Nothing
            Try
                If transRow Is Nothing Then Exit Sub

                cuentaCliente = "Cuenta " & transRow.CuentaID
                ' Un depósito entra a caja (débito) y se le debe al cliente (crédito); un retiro o
                ' la anulación de un depósito lo invierten, y la anulación de un retiro lo repone.
                If transRow.EsRetiro Xor anular Then
                    cuentaDebito = cuentaCliente
                    cuentaCredito = cuentaContableCaja
                Else
                    cuentaDebito = cuentaContableCaja
                    cuentaCredito = cuentaCliente
                End If

                concepto = If(transRow.EsRetiro, "Retiro ", "Depósito ") & Format(transRow.TransaccionID, Config.curConf.transaccionIDFormat) & " de la cuenta " & transRow.CuentaID
                If anular Then
                    concepto = "Anulación del " & concepto
                Else
                    fecha = transRow.FechaIniciada
                    empleadoID = transRow.EmpleadoID
                End If

                oCuentaRow = spCuentasTA.spCuentaID(transRow.CuentaID).FirstOrDefault()
                If oCuentaRow IsNot Nothing Then moneda = oCuentaRow.MonedaCulture

                spTransaccionesTA.spInsertarEntradaDeDiario(fecha, cuentaDebito, cuentaCredito, transRow.Monto, moneda, transRow.TransaccionID, concepto, empleadoID, anular)

            Catch ex As Exception
                debugg.debugLog(ex, Config.curConf.displayMessages, Nothing)
            End Try
        End Sub

    End Class

End Namespace
