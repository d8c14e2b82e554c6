Namespace Global.CoreDB.cobrosDSTableAdapters

    ''' <summary>Consultas de abonos que usan los cobros (ProBase.loanDocuments, parte Cobros).</summary>
    Partial Public Class spAbonosTableAdapter

        ''' <summary>Los abonos de un cargo que están en un estado.</summary>
        Public Function spAbonosCuotaIDEstado(cuotaID As Long, estado As Short) As cobrosDS.spAbonosDataTable
            Return llenar(New cobrosDS.spAbonosDataTable,
                          "SELECT * FROM spAbonos WHERE CuotaID = @p0 AND Estado = @p1 ORDER BY FechaTransaccion, AbonoID", cuotaID, estado)
        End Function

        ''' <summary>Los abonos de un recibo, en el orden en que se aplicaron.</summary>
        Public Function spAbonosRecibo(recibo As String) As cobrosDS.spAbonosDataTable
            Return llenar(New cobrosDS.spAbonosDataTable,
                          "SELECT * FROM spAbonos WHERE Recibo = @p0 ORDER BY AbonoID", recibo)
        End Function

        ''' <summary>Pasa a otro estado los abonos de un cargo que están en un estado (reversar, reactivar).</summary>
        Public Function spAbonosUpdateEstadoCuotaID(estadoNuevo As Short, cuotaID As Long, estadoActual As Short) As Integer
            Return ejecutar("UPDATE spAbonos SET Estado = @p0 WHERE CuotaID = @p1 AND Estado = @p2", estadoNuevo, cuotaID, estadoActual)
        End Function

        ''' <summary>El préstamo al que pertenece un cargo (PagoID de spPagosView), o Nothing.</summary>
        Public Function spPagoIDPrestamoID(pagoID As Long) As String
            Return CStr(escalar("SELECT PrestamoID FROM spPagosView WHERE PagoID = @p0", pagoID))
        End Function

    End Class

    ''' <summary>Consultas de recibos que usan los cobros.</summary>
    Partial Public Class spRecibosTableAdapter

        Public Function spReciboID(reciboID As String) As cobrosDS.spRecibosDataTable
            Return llenar(New cobrosDS.spRecibosDataTable, "SELECT * FROM spRecibos WHERE ReciboID = @p0", reciboID)
        End Function

        Public Function spRecibosPrestamoID(prestamoID As String) As cobrosDS.spRecibosDataTable
            Return llenar(New cobrosDS.spRecibosDataTable, "SELECT * FROM spRecibos WHERE PrestamoID = @p0 ORDER BY Fecha, ReciboID", prestamoID)
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.cobrosDSTableAdapters

    ''' <summary>Las solicitudes de crédito por estatus (para frmSolicitudes; sus filas son de prestamosDS).</summary>
    Public Class spSolicitudesEstatusTableAdapter
        Inherits TableAdapterBase

        Public Function spSolicitudesEstatus(estatus As Short) As prestamosDS.spSolicitudesDataTable
            Return llenar(New prestamosDS.spSolicitudesDataTable, "SELECT * FROM spSolicitudes WHERE Estatus = @p0 ORDER BY Fecha, SolicitudID", estatus)
        End Function

    End Class

End Namespace
