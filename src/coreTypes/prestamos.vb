Namespace Global.coreTypes

    Partial Public Module enumerados

        ''' <summary>Criterio con que se apartan (filtran) los préstamos o las cuentas de una lista.</summary>
        ''' <remarks>
        ''' Todas vale 0. buscarPorEstatus = 9 porque los botones de estado
        ''' de LoanControl.DocumentosLegales pasan el literal 9 a prestamosEstatus, donde
        ''' LoanControl.Desgloses pasa apartaciones.buscarPorEstatus. [Nothing] (escrito
        ''' apartaciones.nothing en DepositsControl.Listados) y Ninguna significan "sin consulta".
        ''' </remarks>
        Public Enum apartaciones
            Todas = 0
            [Nothing] = 1
            Ninguna = 1
            ' Cuentas (DepositsControl)
            TituladoID = 2
            Estado = 3
            CuentaID = 4
            CuentasEnPlazos = 5
            PlazosAlcanzados = 6
            ' Préstamos
            clientes = 7
            clienteID = 8
            buscarPorEstatus = 9
            Cliente = 10
            buscarPorCliente = 11
            Declinados = 12
            pasadas = 13
            ETAPA = 14
            VIGENTESCOBRADO = 15
            PRESTAMOS = 16
            TIPODEPRESTAMO = 17
            rangoDeFecha = 18
            Incobrables = 19
            GarantiasEjecutadas = 20
            Desarrollos = 21
            Todos = 22
            DefaultSort = 23
            Mayor = 24
            Menor = 25
            APARTADO_POR_ESTADO = 26
            APARTADO_POR_GARANTE = 27
            APARTADO_POR_MAYOR_DE = 28
            APARTADO_POR_MAYOR_DE_BALANCE = 29
            APARTADO_POR_MAYOR_DE_CUOTA = 30
            APARTADO_POR_MENOR_DE = 31
            APARTADO_POR_MENOR_DE_BALANCE = 32
            APARTADO_POR_MENOR_DE_CUOTA = 33
            APARTADO_SIN_PAGO = 34
            cobros = 35
            confirmada = 36
            anulada = 37
            cuotas = 38
            currentClientes = 39
            currentEstadosDeCobros = 40
            currentEstadosDePrestamos = 41
            currentMontosAprobado = 42
            currentPagos = 43
            currentTerminos = 44
            currentcantidadesDeCuotas = 45
            CurrentFrecuenciasDePagos = 46
            enTermino = 47
            enlegal = 48
            fecha = 49
            fechaActivados = 50
            filtroPorMes = 51
            frmCuotas = 52
            frmEstadoDeCuenta = 53
            frmMuestraPrestamo = 54
            montoDePrimeraCuota = 55
            pagos = 56
            pagosAnual = 57
            pagosMensual = 58
            pendiente = 59
            preDesemAnual = 60
            preDesemMensual = 61
            prestado = 62
            PrestamoEmpleado = 63
            PrestamosEstadoDePrestamo = 64
            PrestamosFrecuenciaDePagos = 65
            PrestamosSucursal = 66
            PrestamosVencidos = 67
            sucursal = 68
            termino = 69
        End Enum

        ''' <summary>Estado de un préstamo (columna Estado, Byte, de spPrestamos).</summary>
        ''' <remarks>
        ''' Fijados por LoanControl.Desembolsos y LoanControl.DocumentosLegales: Autorizado = 1 (Aprobar pone Estado 1 y sólo
        ''' se desembolsa con Estado 1), emitido = 53 (Desembolsar pone 53), Declinado = 54
        ''' (Declinar pone 54) y cumpliendo = 0 (Reactivar llama modificarEstado(row, 0, 1), que
        ''' devuelve el préstamo a la etapa activa). Los demás siguen el orden de la lista.
        ''' </remarks>
        Public Enum estadoDePrestamo
            cumpliendo = 0
            Autorizado = 1
            Anulado = 2
            Ejecucion = 3
            EnFijacionDeEdicto = 4
            EnSubasta = 5
            Intimado = 6
            Perdido = 7
            Refinanciado = 8
            Renegociado = 9
            SaldadoAdvertido = 10
            SaldadoDemandado = 11
            SaldadoEmbargado = 12
            SaldadoIntimado = 13
            SaldadoNotificado = 14
            Sespendido = 15
            advertenciaAnulada = 16
            advertido = 17
            atrasado = 18
            demandaAnulada = 19
            demandado = 20
            embargado = 21
            embargando = 22
            enAdvertencia = 23
            enDemanda = 24
            enIntimacion = 25
            enNotificacion = 26
            incumpliendo = 27
            intimacionAnulada = 28
            notificacionAnulada = 29
            notificado = 30
            quebrado = 31
            saldadoAtrasado = 32
            saldadoCumpliendo = 33
            saldadoPrematuro = 34
            sinRenovacion = 35
            Sometido = 36
            retiradoPorDacionEnPago = 37
            emitido = 53
            Declinado = 54
        End Enum

        ''' <summary>Etapa de un préstamo (columna Etapa, Byte, de spPrestamos).</summary>
        ''' <remarks>
        ''' Fijados por el código: _Inactivo = 0 (Declinar y Anular ponen Etapa 0), Activo = 1
        ''' (Aprobar y Desembolsar y Reactivar ponen 1), Suspendido = 10 (Suspender llama
        ''' modificarEstado(row, Sespendido, 10)). updatePrestamoList (LoanControl.ActualizacionDeListado) conserva en
        ''' la lista sólo las etapas 1, 4, 5, 8 y 9: son las cinco etapas vivas (Activo, Legal,
        ''' ventanillaDeCobranza, Por_Legalizar, DemandaPorlegalizar). Inactivos y Saldados son
        ''' los plurales que usan los filtros de LoanControl.AjustesDeCuotas.
        ''' </remarks>
        Public Enum etapaDePrestamo
            _Inactivo = 0
            Inactivos = 0
            Activo = 1
            Saldado = 2
            Saldados = 2
            prestamoTerminado = 3
            Legal = 4
            ventanillaDeCobranza = 5
            Perdonado = 6
            Deuda_Saldada = 7
            Por_Legalizar = 8
            DemandaPorlegalizar = 9
            Suspendido = 10
            retirado = 11
        End Enum

        ''' <summary>Etapas que cuentan como préstamo activo al limitar los préstamos de un cliente.</summary>
        ''' <remarks>
        ''' Se pasan como Byte a spPrestamosCountClienteIDEtapas junto con Etapas.cancelado, así que
        ''' usan los números de etapaDePrestamo: CreditoIniciado = 1 (Activo), CreditSuspended = 10
        ''' (la etapa de Suspender). ReadyToApproveCredit no tiene etapa en el código y recibe 12.
        ''' </remarks>
        Public Enum etapasDePrestamo
            CreditoIniciado = 1
            CreditSuspended = 10
            ReadyToApproveCredit = 12
        End Enum

        ''' <summary>Otras etapas de préstamo que se cuentan en el límite de préstamos activos.</summary>
        ''' <remarks>Mismo espacio de números que etapaDePrestamo; 13 no lo usa ninguna otra etapa.</remarks>
        Public Enum Etapas
            cancelado = 13
        End Enum

        ''' <summary>Estado de una garantía (columna Estado de spGarantias).</summary>
        ''' <remarks>fillGarantia sólo lista las garantías Activa; Activa = 0 es el valor por omisión de la columna.</remarks>
        Public Enum EstadoDeGarantia
            Activa = 0
            Embargada = 1
            EnGarantia = 2
            Inactiva = 3
            Subastada = 4
        End Enum

        ''' <summary>Condición física de una garantía (columna Condicion de spGarantias).</summary>
        ''' <remarks>En el orden del menú Condición de LoanControl.MenuPrestamosAcciones.Designer; se muestra con [Enum].GetName.</remarks>
        Public Enum GarantiaCondicion
            Excelente = 0
            MuyBuena = 1
            Buena = 2
            MediaBuena = 3
            Acabada = 4
            Eliminada = 5
        End Enum

        ''' <summary>Qué se busca y qué vista se abre al buscar un préstamo.</summary>
        ''' <remarks>
        ''' porClienteID, porPrestamoID y porTitulo valen 0 a 2. Cliente,
        ''' Codeudor y Codeudor2do (menú Tipo De Deudor) los atiende también buscarPrestamo.
        ''' </remarks>
        Public Enum tipoDeBusqueda
            porClienteID = 0
            porPrestamoID = 1
            porTitulo = 2
            Cliente = 3
            Codeudor = 4
            Codeudor2do = 5
        End Enum

        ''' <summary>Modo en que la pantalla de préstamos gestiona el préstamo en curso.</summary>
        Public Enum tipoDeGestion
            Tradicional = 0
            crearPrestamo = 1
            edicion = 2
            Revision = 3
        End Enum

        ''' <summary>Clase de reestructuración que abre frmRefinanciar.</summary>
        Public Enum tipoDeRestructuracion
            Renegociar = 0
            Revolver = 1
        End Enum

        ''' <summary>Modo de gestión de préstamos de la empresa (parámetros gestionDePrestamos y modoDePrestamo).</summary>
        ''' <remarks>
        ''' deshabilitada = 0: LoanControl.NuevoPrestamo dice que sin parámetro el modo queda en 0 y el préstamo
        ''' se arma solo, sin elegir una solicitud.
        ''' </remarks>
        Public Enum gestionDePrestamos
            deshabilitada = 0
            Lanbemex = 1
            Syvavan = 2
            PrestamosSolicitados = 3
            ambos = 4
        End Enum

        ''' <summary>Estado de las solicitudes que lista frmSolicitudes.</summary>
        ''' <remarks>
        ''' Aprovadas = 3: LoanControl.NuevoPrestamo guarda la solicitud automática con Estatus 3 (aprobada).
        ''' Sometidas = 0: Someter Solicitud las guarda así y Manejar Solicitudes las lista.
        ''' </remarks>
        Public Enum estadoDeSolicitud
            Sometidas = 0
            Aprovadas = 3
        End Enum

        ''' <summary>Estatus de una solicitud de crédito (spSolicitudUpdateStatus).</summary>
        ''' <remarks>Misma columna Estatus que estadoDeSolicitud, donde 3 es aprobada.</remarks>
        Public Enum Credstatus
            Suspendido = 4
        End Enum

        ''' <summary>Cómo arranca frmSolicitudes.</summary>
        Public Enum startSolicitudMode
            ElegirCliente = 0
        End Enum

        ''' <summary>De quién son las garantías que edita frmGarantiaPro.</summary>
        ''' <remarks>
        ''' LoanControl.TerminosYGarantias pasa 0 para las del cliente (producto) y 1 para las del garante;
        ''' LoanControl.Desembolsos pasa 2 para las del segundo codeudor.
        ''' </remarks>
        Public Enum tipoDePerfil
            producto = 0
            garante = 1
            segundoGarante = 2
            Prestamos = 3
        End Enum

        ''' <summary>Clase de cartera (grupo de préstamos) de un empleado.</summary>
        Public Enum tipoDeCarteras
            Menu = 0
        End Enum

        ''' <summary>Motivo del retiro de un préstamo al saldarlo (saldarPrestamoEstado).</summary>
        Public Enum estadoCtaDeretiro
            Otro = 0
        End Enum

    End Module

End Namespace
