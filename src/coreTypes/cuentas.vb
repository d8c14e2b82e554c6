Namespace Global.coreTypes

    Partial Public Module enumerados

        ''' <summary>Estado de una cuenta de ahorros o aportes (columna Estado de spCuentas).</summary>
        ''' <remarks>
        ''' El código usa cuatro familias de nombres para los mismos estados; los alias las unen.
        ''' noSyncrozida = EnApertura = pendiente: frmCuenta guarda las cuentas nuevas como
        ''' noSyncrozida y doTrans pasa una cuenta pendiente a vigente en su primera transacción.
        ''' todos = 0 es "todas las cuentas"; DepositsControl.EventosCuentas usa 250 como estado desconocido.
        ''' </remarks>
        Public Enum estadoDeCuenta
            todos = 0
            vigente = 1
            estado_Activo = 1
            activa = 1
            inactivo = 2
            pendiente = 3
            EnApertura = 3
            noSyncrozida = 3
            vencida = 4
            trasladada = 5
            enmora = 6
            estado_Congelado = 7
            Congeladas = 7
            estado_Cerrado = 8
            Cerradas = 8
            estado_Suspendido = 9
            Suspendidas = 9
            estado_Anulado = 10
        End Enum

        ''' <summary>Tipo de cuenta (columna TipoDeCuenta de spCuentas).</summary>
        ''' <remarks>
        ''' frmCuenta guarda cbxTipoDeCuenta.SelectedIndex, así que los valores son el orden del
        ''' combo (3 = Certificado De Depósito, 6 = Cuenta de Cargos). General = 255 es "todos los
        ''' tipos" en los reportes.
        ''' </remarks>
        Public Enum TipoDeCuenta
            Socio = 0
            Ahorros = 1
            Corriente = 2
            Certificado = 3
            Aportes = 4
            AhorroProgramado = 5
            CuentaDeCargos = 6
            PlanFamilia = 7
            General = 255
        End Enum

        ''' <summary>Estado de una transacción (columna Estado de spTransacciones).</summary>
        ''' <remarks>Vigente = 1 = estadoDeItem.Current, el estado de las transacciones que se listan.</remarks>
        Public Enum TransaccionesEstado
            Vigente = 1
            Anulado = 2
        End Enum

        ''' <summary>Estado de las filas (transacciones, libretas) que se consultan.</summary>
        ''' <remarks>Current = 1: DepositsControl.ContratoCertificadoFinanciero pasa el literal 1 a spTopXTransaccionesCuentaID donde DepositsControl.Listados pasa Current.</remarks>
        Public Enum estadoDeItem
            Current = 1
        End Enum

        ''' <summary>Clase de transacción que abre frmTrans.</summary>
        Public Enum transaccion
            deposito = 0
            retiro = 1
        End Enum

        ''' <summary>Naturaleza contable de una transacción.</summary>
        ''' <remarks>Credito = 1, como el literal 1 que DepositsControl.ContratoCertificadoFinanciero pasa en la misma consulta; 0 es débito.</remarks>
        Public Enum eTransacciones
            Credito = 1
        End Enum

        ''' <summary>Tipo de la transacción más reciente de una libreta (TipoDeTransReciente).</summary>
        ''' <remarks>0 y 1 son depósito y retiro, como en transaccion: la libreta imprime el 1 como retiro.</remarks>
        Public Enum tipoDeTransaccion
            remesaParaDebitoProgramado = 1
        End Enum

        ''' <summary>Página de transacciones que carga distributeTransacciones.</summary>
        ''' <remarks>
        ''' DepositsControl.Listados compara con Reset/Recientes/Previas/First/Last/Actual y
        ''' DepositsControl.EventosCuentas pasa los nombres NAV_…; son alias.
        ''' </remarks>
        Public Enum modoNavegacion
            Reset = 0
            Recientes = 1
            NAV_Reciente = 1
            Previas = 2
            Nav_Previo = 2
            First = 3
            Nav_First = 3
            Last = 4
            NAV_Última = 4
            Actual = 5
            NAV_Actual = 5
        End Enum

        ''' <summary>Papel de un cliente en una cuenta: titular, cotitular o apoderado.</summary>
        ''' <remarks>Iguales a los números de papel de frmCuenta (0, 1 y 2).</remarks>
        Public Enum tipoDeTitulado
            titulado = 0
            cotitulado = 1
            apoderado = 2
        End Enum

        ''' <summary>Plazo de un certificado (columna TipoDePlazo de spCuentas).</summary>
        ''' <remarks>En el orden de cbxPlazo (frmCuenta.Designer).</remarks>
        Public Enum PlazosDeCertificados
            TresMeses = 0
            SeisMeses = 1
            NueveMeses = 2
            UnAño = 3
            UnoPuntoCincoAños = 4
            DosAños = 5
            TresAños = 6
            CuatroAños = 7
            CincoAños = 8
        End Enum

        ''' <summary>Moneda de una cuenta.</summary>
        ''' <remarks>En el orden de cbxMoneda (frmCuenta.Designer).</remarks>
        Public Enum nacionalidadDeMoneda
            nacional = 0
            dolar = 1
            euro = 2
        End Enum

    End Module

End Namespace
