Namespace Global.CoreDB.prestamosDSTableAdapters

    Partial Public Class spPrestamosTableAdapter

        ''' <summary>Cuántos préstamos están en una de esas etapas.</summary>
        Public Function spPrestamosCountEtapas(etapas() As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spPrestamos WHERE Etapa = ANY(@p0)", etapas))
        End Function

        ''' <summary>
        ''' Lo que falta por cobrar de los cargos de los préstamos vigentes (de una oficina, o de todas
        ''' con oficinaID 0): todos, o sólo los vencidos. Devuelve el monto y la cantidad de préstamos.
        ''' </summary>
        Public Function spBalancePendiente(etapas() As Short, pagado As Short, soloVencidos As Boolean, oficinaID As Integer) As DataTable
            Return llenar(New DataTable, "SELECT coalesce(sum(v.Monto - coalesce(v.Descuento, 0) - coalesce(a.Abonado, 0)), 0) AS Balance, count(DISTINCT p.PrestamoID) AS Prestamos " &
                          "FROM spPagosView v JOIN spPrestamos p ON p.PrestamoID = v.PrestamoID " &
                          "LEFT JOIN (SELECT CuotaID, sum(Abono) AS Abonado FROM spAbonos WHERE Estado <> 0 GROUP BY CuotaID) a ON a.CuotaID = v.PagoID " &
                          "WHERE p.Etapa = ANY(@p0) AND v.Estado <> @p1 AND (NOT @p2 OR v.Fecha < current_date) AND (@p3 = 0 OR p.OficinaID = @p3)",
                          etapas, pagado, soloVencidos, oficinaID)
        End Function

        ''' <summary>
        ''' Los préstamos que cumplen la condición de un listado (ver LoanControl.condicionDeListado);
        ''' la condición nombra sus valores @p0, @p1, ...
        ''' </summary>
        Public Function spPrestamosDonde(condicion As String, ParamArray valores() As Object) As prestamosDS.spPrestamosDataTable
            Return llenar(New prestamosDS.spPrestamosDataTable, "SELECT * FROM spPrestamos p WHERE " & condicion & " ORDER BY PrestamoID", valores)
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.CuentasDSTableAdapters

    Partial Public Class spCuentasTableAdapter

        ''' <summary>Cuántas cuentas están en uno de esos estados.</summary>
        Public Function spCuentasCountEstados(estados() As Short) As Integer
            Return CInt(escalar("SELECT count(*) FROM spCuentas WHERE Estado = ANY(@p0)", estados))
        End Function

    End Class

End Namespace

Namespace Global.CoreDB.ContactsDSTableAdapters

    Partial Public Class spDireccionesTableAdapter

        ''' <summary>Las provincias de las direcciones guardadas, sin repetir.</summary>
        Public Function spProvincias() As DataTable
            Return llenar(New DataTable, "SELECT DISTINCT Provincia FROM spDirecciones WHERE Provincia <> '' ORDER BY Provincia")
        End Function

    End Class

End Namespace
