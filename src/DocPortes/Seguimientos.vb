Imports Debug
Imports CoreDB
Imports coreTypes

Namespace Global.DocPortes

    ''' <summary>Los seguimientos de los préstamos: la hoja de seguimiento impresa y los avisos por WhatsApp.</summary>
    Public Class Seguimientos

        Public Event actualizarEstatus(valor As Integer, mensaje As String)

        Public curPrestamoTable As prestamosDS.spPrestamosDataTable

        Private ReadOnly PTent As GarveLin.frmPresTent
        Private ReadOnly nombreEmpresa As String
        ' Una copia propia de los datos: procesarSeguimientosWhatsApp corre en otro hilo.
        Private ReadOnly oLoans As New ProBase.loanDocuments

        Public Sub New(curPresTent As GarveLin.frmPresTent, empresa As String)
            PTent = curPresTent
            nombreEmpresa = empresa
        End Sub

        ''' <summary>
        ''' La hoja de seguimiento de los préstamos de curPrestamoTable: por préstamo, el cliente, su
        ''' teléfono, las cuotas atrasadas y lo que debe. Se guarda en la carpeta de datos
        ''' (Seguimientos) y se dice dónde.
        ''' </summary>
        Public Sub procesarSeguimientosSeleccion()
            Try
                Dim texto As New Text.StringBuilder
                Dim cuenta As Integer = 0
                texto.AppendLine(nombreEmpresa)
                texto.AppendLine("Seguimientos de Préstamos al " & Config.curConf.shortFecha(oLoans.currentDate))
                texto.AppendLine()

                For Each oRow As prestamosDS.spPrestamosRow In curPrestamoTable
                    cuenta += 1
                    Dim oSaldo As ProBase.loanDocuments.saldoDePrestamo = oLoans.calcularSaldoDelDocumento(oRow.PrestamoID)
                    texto.AppendLine(oRow.PrestamoID & "  " & oLoans.spClientesTA.spClienteRetrieveNombre(oRow.ClienteID))
                    texto.AppendLine("    Teléfono: " & oLoans.retrieveWhatsAPPphoneNumber(oRow.ClienteID))
                    texto.AppendLine("    Cuotas atrasadas: " & oSaldo.cuotasAtrasadas & "   Atrasado: " & FormatCurrency(oSaldo.montoAtrasado, Config.curConf.decimalPlaces) &
                                     "   Balance: " & FormatCurrency(oSaldo.balance, Config.curConf.decimalPlaces))
                    texto.AppendLine("    Próximo pago: " & If(oSaldo.proximoVencimiento = Date.MinValue, "-", Config.curConf.shortFecha(oSaldo.proximoVencimiento)) &
                                     "   Anotaciones: ______________________________________")
                    RaiseEvent actualizarEstatus(cuenta, "Seguimiento " & cuenta & " de " & curPrestamoTable.Count & "...")
                Next

                Dim ruta As String = IO.Path.Combine(IOBase.carpetaDeDatos("Seguimientos"),
                                                     "Seguimientos " & Format(oLoans.currentTime, "yyyy-MM-dd HHmmss") & ".txt")
                IO.File.WriteAllText(ruta, texto.ToString, New Text.UTF8Encoding(False))
                RaiseEvent actualizarEstatus(cuenta, "Seguimientos procesados.")
                debugg.handleMessage("La hoja de seguimientos de " & cuenta & " préstamo(s) está en " & ruta & ".")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Manda por WhatsApp un aviso de seguimiento a cada cliente de curPrestamoTable que tiene
        ''' cuotas atrasadas. Corre en su propio hilo; el estatus se informa en el hilo de la ventana.
        ''' </summary>
        Public Sub procesarSeguimientosWhatsApp()
            Dim enviados As Integer = 0
            Dim cuenta As Integer = 0
            Try
                For Each oRow As prestamosDS.spPrestamosRow In curPrestamoTable.Rows.Cast(Of prestamosDS.spPrestamosRow).ToArray()
                    cuenta += 1
                    Dim oSaldo As ProBase.loanDocuments.saldoDePrestamo = oLoans.calcularSaldoDelDocumento(oRow.PrestamoID)
                    If oSaldo.cuotasAtrasadas > 0 Then
                        Dim telefono As String = oLoans.retrieveWhatsAPPphoneNumber(oRow.ClienteID)
                        If telefono <> "" Then
                            Dim mensaje As String = "Saludos " & oLoans.spClientesTA.spClienteRetrieveNombre(oRow.ClienteID) & ", de " & nombreEmpresa & ". " &
                                "Su préstamo " & oRow.PrestamoID & " tiene " & oSaldo.cuotasAtrasadas & " cuota(s) atrasada(s) por " &
                                FormatCurrency(oSaldo.montoAtrasado, Config.curConf.decimalPlaces) & ". Le esperamos para ponerse al día."
                            BuzonDeSalida.enviar("WhatsApp", telefono, mensaje)
                            enviados += 1
                        End If
                    End If
                    informar(cuenta, "Seguimiento por WhatsApp " & cuenta & " de " & curPrestamoTable.Count & "...")
                Next
                informar(cuenta, enviados & " seguimiento(s) por WhatsApp dejado(s) en " & BuzonDeSalida.carpeta() & ".")
            Catch ex As Exception
                debugg.debugLog(ex, True, Nothing)
            End Try
        End Sub

        ' El estatus se levanta en el hilo de la ventana principal, que es el que lo muestra.
        Private Sub informar(valor As Integer, mensaje As String)
            If PTent IsNot Nothing AndAlso PTent.IsHandleCreated AndAlso PTent.InvokeRequired Then
                PTent.Invoke(New Action(Sub() RaiseEvent actualizarEstatus(valor, mensaje)))
            Else
                RaiseEvent actualizarEstatus(valor, mensaje)
            End If
        End Sub

    End Class

End Namespace
