Namespace Global.coreTypes

    Partial Public Module enumerados

        ''' <summary>Parámetros de la empresa que se leen y guardan con downloadParametro y changeParametro.</summary>
        ''' <remarks>
        ''' Su número es la clave ParametroID de spParametros, la misma tabla de
        ''' ParametrosSistemaEnum (1 a 8) y de los números que el código escribe directamente: 16
        ''' (costo de embargo), 22 (confirmación de cuentas, ParametrosID), 76 (oficina de los
        ''' recibos ya completada), 84 y 86 (nombre y número de la identificación de la empresa).
        ''' Esos van nombrados aquí o en ParametrosID; los demás empiezan en 100 para no chocar.
        ''' Alias (dos nombres para un mismo ajuste, con el mismo uso en el código):
        ''' NombreDeEmpresa = spPresTentEmpresaRes (el nombre de la empresa);
        ''' impuestoTipo, impuestoPorcentaje, impuestoMontoMinimo e impuestoNombre (LoanControl.Edicion) =
        ''' tipoDeImpuesto, PorcentajeImpuesto, PorcentajeImpuestoMonto y NombreImpuesto
        ''' (LoanControl.NuevoPrestamo); autoSolicitud (LoanControl.Garantes) = autoSolicitudID (LoanControl.NuevoPrestamo), el
        ''' Boolean del número automático de solicitud; PorcientoMoratorioFijo (lo guarda
        ''' LoanControl.Formulas) = cargoPorMora (LoanControl.NuevoPrestamo lo lee como % de mora de un préstamo
        ''' nuevo); CalculoEnLineaDeImportes = EstilosDeImportesEnListadosDePrestamos
        ''' (LoanControl.Contactos guarda allí 5 y 6, que son valores de OpcionesEnLineaDeImportes);
        ''' PaisPorDefectoCodigoMonetario = curMoneda y PaisReferenciaCodigoMonetario =
        ''' curMonedaExtranjera (mismo país por omisión y mismo uso en LoanControl.Formulas y LoanControl.TiposDePrestamo).
        ''' </remarks>
        Public Enum Parametros
            NombreDeEmpresa = 1
            costoEmbargo = 16
            recibosConSucursal = 76
            empresaIDNombre = 84
            empresaIDNumero = 86
            ' Préstamos
            PrestamoPlacaNombre = 100
            PrestamoSerieNombre = 101
            modoDePrestamo = 102
            tipoDeImpuesto = 103
            impuestoTipo = 103
            PorcentajeImpuesto = 104
            impuestoPorcentaje = 104
            PorcentajeImpuestoMonto = 105
            impuestoMontoMinimo = 105
            NombreImpuesto = 106
            impuestoNombre = 106
            roundMesesA30Dias = 107
            cargoPorMora = 108
            PorcientoMoratorioFijo = 108
            cantidadPrestamosMaximos = 109
            autoSolicitud = 110
            autoSolicitudID = 110
            gestionDePrestamos = 111
            permitirEliminarGastos = 112
            FormatoFecha = 113
            smsApiKey = 114
            EstilosDeImportesEnListadosDePrestamos = 115
            CalculoEnLineaDeImportes = 115
            Contabilidad_Usar = 116
            Contabilidad_Cuenta_Desembolsos = 117
            DecimalesRedondeo = 118
            DecimalesFinancieros = 119
            ImprimirPagareConCapital = 120
            promesaIndependiente = 121
            Load_Fecha_Desembolsos = 122
            Proxima_Fecha_Cuota_Inicial = 123
            TipoDeRecursoPorDefecto = 124
            curMoneda = 125
            PaisPorDefectoCodigoMonetario = 125
            codigoMonetarioNacionalID = 126
            curMonedaExtranjera = 127
            PaisReferenciaCodigoMonetario = 127
            ' Cuentas
            imprimir_Contratos = 128
            imprimirRecibosPorDefecto = 129
            fechaAsFecha = 130
            ' Menús de Empresa de la ventana principal
            distribucionDeExcedentes = 300
            comprobantesFiscales = 301
            diasFestivos = 302
        End Enum

        ''' <summary>Parámetros de cuentas que se leen con spParametrosTA.spParametroID.</summary>
        ''' <remarks>
        ''' Misma tabla que Parametros. confirmacionDeCuentaNueva = 22: frmPresTent.CargaYCierre guarda la
        ''' casilla "confirmar siempre" de frmConfirmDatos en el parámetro 22 con el mismo código que
        ''' frmCuenta usa con este nombre. nacionalidadDeMoneda es el país de la moneda nacional,
        ''' el mismo ajuste que Parametros.curMoneda (125).
        ''' </remarks>
        Public Enum ParametrosID
            confirmacionDeCuentaNueva = 22
            nacionalidadDeMoneda = 125
        End Enum

        ''' <summary>Parámetro de cobros que se lee con spParametrosTA.spParametroID.</summary>
        ''' <remarks>Misma tabla que Parametros; 131 no lo usa otro parámetro.</remarks>
        Public Enum parametroID
            Confirmar_Cobros_Por_Mensaje = 131
        End Enum

        ''' <summary>Parámetros del sistema que se leen con spParametrosTA.spParametroID.</summary>
        ''' <remarks>
        ''' Misma tabla que Parametros. ObSocioEconimico es el valor por omisión que recibe
        ''' frmAddJob en LoanControl.MensajesPorWhatsApp; en la misma llamada LoanControl.Contactos pasa
        ''' Parametros.TipoDeRecursoPorDefecto (124).
        ''' </remarks>
        Public Enum parametrosDelSistema
            ObSocioEconimico = 124
        End Enum

        ''' <summary>Funciones que se autorizan por cargo (columna Funcion de spAutorizaciones).</summary>
        ''' <remarks>
        ''' Empiezan en 1. AplicarMora12 y CancelarDocumentos5 toman el número de su nombre; las demás siguen el
        ''' orden de la lista.
        ''' </remarks>
        Public Enum Funciones
            ReadWeb = 1
            abrirCuentas = 2
            abrirCuentasColores = 3
            adelantarInteres = 4
            CancelarDocumentos5 = 5
            administrarEmpleados = 6
            administrarOficinas = 7
            administrarRoles = 8
            administrarUsuarios = 9
            agregarCheque = 10
            agregarCredito = 11
            AplicarMora12 = 12
            agregarSeguro = 13
            agregarTipoDeMonedas = 14
            agregarUsuarios = 15
            anular = 16
            anularComprobante = 17
            anularCuotaDeSeguro = 18
            apartados = 19
            aprobados = 20
            aprobadosYDesmbolsados = 21
            asignarRev = 22
            balanceCorriente = 23
            balanceMoratorio = 24
            borrarUsuario = 25
            borrarWeb = 26
            cambiarEstadosDeTipoDeMonedas = 27
            cambiarTipoDePrestamo = 28
            cancelar = 29
            cargosLegales = 30
            compraDeDivisas = 31
            configuracionesDeGestion = 32
            crearCuentas = 33
            crearWeb = 34
            cuentasCobrables = 35
            declinado = 36
            depositosRetiros = 37
            desembolsados = 38
            desgloseDeCobros = 39
            editarConfiguraciones = 40
            editarEmpresaDatos = 41
            editarEstados = 42
            editarPrestamo = 43
            editarTasas = 44
            editarTipoDeMonedas = 45
            eliminarCostos = 46
            eliminarPagos = 47
            eliminarSeguros = 48
            excluirFechasFeriadas = 49
            gestionarCobros = 50
            gestionarContabilidad = 51
            gestionarContratos = 52
            gestionarContratosComentarios = 53
            gestionarDatos = 54
            gestionarDocumentos = 55
            gestionarInformes = 56
            gestionarPreAprobaciones = 57
            gestionarPrestamos = 58
            importarDatos = 59
            inventario = 60
            limitadoACobros = 61
            manejarCajas = 62
            mensajeSMS = 63
            modelosDeContratos = 64
            modelosDeRecibos = 65
            modificarEstado = 66
            modificarFechas = 67
            modificarMonto = 68
            modificarMoras = 69
            modificarPagos = 70
            modificarTermino = 71
            permitirOtrosIngresos = 72
            reAsignarAbogado = 73
            reAsignarAlguacil = 74
            reAsignarEncargados = 75
            reAsignarNotario = 76
            reAsignarOtros = 77
            reAsignarROUPdLV = 78
            reAsignarRep = 79
            reAsignarSup = 80
            reacreditarCuota = 81
            reactivar = 82
            reasignarSucursal = 83
            refinanciar = 84
            renegociar = 85
            reportarDataCredito = 86
            retirarComoPerdido = 87
            retirarPerdiendo = 88
            retirarPorBR = 89
            revisarCambios = 90
            revisarClientes = 91
            revisarTasas = 92
            solicitudDeFondos = 93
            solicitudDeFondosBorrarSoloComentario = 94
            solicitudDeFondosEditar = 95
            solicitudDeFondosReAsignar = 96
            sucursalCorriente = 97
            sucursalMoratorioCorriente = 98
            tiposDeCargos = 99
            verInfoPrestamo = 100
            Asignar_Descuentos_a_Cuotas = 101
            Cambiar_Tipo_de_Recibo = 102
            Cobrar_Prestamos = 103
            Cobrar_Préstamos_En_Estado_Legal = 104
            balanceLoanAccounts = 105
            showPrestamosTotals = 106
            GestionarPréstamos = 107
            confirmaDatosDeCuenta = 108
            accesoMultisucursal = 109
        End Enum

    End Module

End Namespace
