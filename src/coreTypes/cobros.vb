Namespace Global.coreTypes

    Partial Public Module enumerados

        ''' <summary>Tipo de un cargo del préstamo (spPagosView.TipoDeCuota) o de un abono (spAbonos.TipoDeAbono).</summary>
        ''' <remarks>
        ''' Los números salen de distributeCuotas (LoanControl.Cuotas y LoanControl.CuotasVersionAnterior):
        ''' la columna 3 de ListCuotas lleva 4 en las cuotas (y seguros) y 6 en los gastos, y
        ''' readAbonos y DesgloseMoratorio comparan esa columna con costoLegales y Moras, así que
        ''' Cuota = Moras = 4 y Gasto = Costo = costoLegales = 6. Las consultas de abonos usan los
        ''' códigos 6 (gasto), 12 (cuota), 5 (mora) y 13 (seguro), y 251 como "ninguno".
        ''' Gasto/Costo y Mora/interesVencido son los nombres de LoanControl.Cuotas y de LoanControl.CuotasVersionAnterior.
        ''' </remarks>
        Public Enum TipoDeCobro
            Cuota = 4
            Moras = 4
            Mora = 5
            interesVencido = 5
            Gasto = 6
            Costo = 6
            costoLegales = 6
            Impuestos = 7
            OtroCobro = 8
            CuotaNumero = 9
            abonoDeCuotas = 12
            Seguro = 13
            abonoDeCuotasMasSeguro = 14
            costoLegalesMasMoras = 16
            Ninguno = 251
        End Enum

        ''' <summary>Tipo de cuota en la columna 3 de ListCuotas y en las consultas de abonos.</summary>
        ''' <remarks>
        ''' LoanControl.CuotasVersionAnterior llama spAbonosCuotaIDMonto(id, 1, 12, TipoDeCuota.Cuota,
        ''' TipoDeCuota.Abono + TipoDeCuota.interesVencido) donde LoanControl.Cuotas escribe
        ''' (id, 1, 12, 4, 16): Cuota = 4 y Abono + interesVencido = 16. La columna 3 sólo lleva 4 o
        ''' 6, así que Pagos = 4 y Costos = Gastos = 6 (EliminarPago, EliminarCosto y DesactivarGasto
        ''' comparan con ella).
        ''' </remarks>
        Public Enum TipoDeCuota
            Cuota = 4
            Pagos = 4
            interesVencido = 5
            Costos = 6
            Gastos = 6
            Abono = 11
        End Enum

        ''' <summary>Clase de movimiento en las consultas de abonos.</summary>
        ''' <remarks>tipoDeCuota = 1: LoanControl.Cuotas pasa el literal 1 donde LoanControl.CuotasVersionAnterior pasa este valor.</remarks>
        Public Enum TipoDeMovimiento
            tipoDeCuota = 1
        End Enum

        ''' <summary>Tipo de impuesto de un préstamo o de una fila de impuesto (spPagosView.Tipo).</summary>
        ''' <remarks>
        ''' Impuesto vale 0. LoanControl.Cuotas compara el tipo con 18 (impuesto
        ''' sobre la mora) y 19 (sobre el seguro) y empieza con 255 (desconocido).
        ''' </remarks>
        Public Enum tipoDeImpuesto
            Impuesto = 0
            ITBMS = 1
            CuatroXMil = 2
            Viaticos = 3
            InteresIGV = 4
            ImpuestoSobreMora = 18
            ImpuestoSobreSeguro = 19
            Desconocido = 255
        End Enum

        ''' <summary>Estado de un abono (columna Estado de spAbonos).</summary>
        ''' <remarks>
        ''' vigente = 1: LoanControl.Busqueda carga los abonos con spAbonosPrestamoIDEstadoRows(1, id), y
        ''' readAbonos excluye los cuatro estados de pago y salta los reversed, así que el abono
        ''' normal no es ninguno de ellos.
        ''' </remarks>
        Public Enum estados
            reversed = 0
            vigente = 1
            cuotaPagadaPormora = 2
            cuotaPagada = 3
            abonoACuotas = 4
            cuotaCostosPagada = 5
        End Enum

        ''' <summary>Clase de recibo que imprime Cobros.printRecibo.</summary>
        Public Enum claseDeRecibo
            EXTADM = 0
            COB_INMEDIATOS = 1
        End Enum

        ''' <summary>Importes que muestra cada línea de la lista de préstamos (parámetro EstilosDeImportesEnListadosDePrestamos).</summary>
        ''' <remarks>
        ''' LoanControl.Contactos guarda 5 y 6 al elegir PrestadoCapitalCobradoCostoCobrado y
        ''' PrestadoPendienteAtrasado90PromedioCp180. Ninguno = 0 es el
        ''' estilo por omisión (curEstiloDeImporteEnLinea = Nothing), TOTALPRESTADO.
        ''' </remarks>
        Public Enum OpcionesEnLineaDeImportes
            Ninguno = 0
            TOTALPRESTADO = 0
            PRINCIPALPAGO = 1
            PRINCIPALVENCIDO = 2
            PRINCIPALVENCIDO90DIAS = 3
            PRINCIPAL = 4
            PrestadoCapitalCobradoCostoCobrado = 5
            PrestadoPendienteAtrasado90PromedioCp180 = 6
        End Enum

        ''' <summary>Fórmula de cálculo de un préstamo (columna Incurrimiento, Byte, de spPrestamos).</summary>
        ''' <remarks>
        ''' LoanControl.Cuotas escribe 1, 0, 8, 11, 10, 4 y 3 donde LoanControl.CuotasVersionAnterior escribe
        ''' PagoVariable, OpcionDesconocida, pagoVariableSaBea, LineaDeCredito, SaltoDePago,
        ''' CasiVariable y Variable. El combo cbxIncurrimiento lista "Linear", "Amortizado", "Sólo A
        ''' Interés" y "Amortización Cmpta" (0 a 3); con 2 la última cuota (capital al término)
        ''' siempre consulta sus abonos (LoanControl.Cuotas). Cada grupo de alias une el nombre del
        ''' menú de fórmulas (adjustFormulaMenu, LoanControl.Formulas), el que pasa su manejador y el del
        ''' filtro por método de cálculo (LoanControl.AjustesDeCuotas y LoanControl.MensajesPorWhatsApp). 250 es "desconocido".
        ''' </remarks>
        Public Enum Incurrimiento
            ' "Capital Linear"
            OpcionDesconocida = 0
            SobreSaldoAnterior = 0
            CapitalLineal = 0
            ' "Amortizado"
            PagoVariable = 1
            Amortizado = 1
            AmortisableEnCuota = 1
            ' "Capital Al Término"
            SóloAIntereses = 2
            CapitalAlTermino = 2
            ' "Amortización Compuesta"
            Variable = 3
            FinanceraDom = 3
            Amortisable = 3
            CasiVariable = 4
            ' "Saldo Insoluto"
            SobreSaldoInsoluto = 5
            CapitalIgualInteresDescendiente = 5
            SaldoInsoluto = 5
            ' "Cálculos Personalizados"
            Personalizado = 6
            ' "Capital Sin Término"
            SinTermino = 7
            Interes = 7
            CapitalSinTermino = 7
            pagoVariableSaBea = 8
            SaltoDePago = 10
            LineaDeCredito = 11
            ' "Capital Pendiente"
            SobreCapitalPendiente = 12
            NextCapital = 12
            CapitalPendiente = 12
            ' "Alquiler" (menú de fórmulas)
            aHumano = 13
            ChargeBacks = 13
            ' "Subscripción"
            aMáquinas = 14
            TipoCarteraSubscripcion = 14
            Subscripcion = 14
            ' "Arrendamiento"
            Alquiler = 15
            TipoCarteraLeasing = 15
            Arrendamiento = 15
            Desconocido = 250
        End Enum

        ''' <summary>Frecuencia de pago de las cuotas de un préstamo (columna FrecuenciaDePagos).</summary>
        ''' <remarks>En el orden del menú Forma De Pago (LoanControl.ResumenDeSaldos.Designer).</remarks>
        Public Enum FrecuenciaDePagos
            Diario = 0
            Interdiario = 1
            semanal = 2
            decenal = 3
            BiSemanal = 4
            quincenal = 5
            mensual = 6
            Bimestral = 7
            Trimestral = 8
            Semestral = 9
            Anual = 10
        End Enum

        ''' <summary>Fechas que toma un préstamo al desembolsarlo (parámetro Load_Fecha_Desembolsos).</summary>
        ''' <remarks>LoanControl.Desembolsos: 2 pone la fecha de hoy, 1 la pide en un calendario y 0 conserva las fechas de la fila.</remarks>
        Public Enum fechaDeDesembolsos
            conservarFechas = 0
            elegirFecha = 1
            fechaDeHoy = 2
        End Enum

        ''' <summary>Tipo de gasto legal que se carga a un préstamo (costosLegales).</summary>
        ''' <remarks>Se guarda como TipoDeCosto, clave de spTipoDeCostos, que empieza en 1.</remarks>
        Public Enum pagosDeGastos
            RegistroMercantil = 1
        End Enum

    End Module

End Namespace
