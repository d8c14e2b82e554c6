Namespace Global.coreTypes

    Partial Public Module enumerados

        ''' <summary>Cargo de un empleado o recurso (columna Cargo de spEmpleados).</summary>
        ''' <remarks>
        ''' Gerente = 1: ImplementarAutorizaciones da todo al cargo 1 y el primer empleado de una
        ''' empresa nueva se crea con cargo 1. cargoInactivo = 0 es el "ninguno" que rellena
        ''' retrieveteam. Los usr…Juris son el mismo cargo que Notario, FirmaLegal y Alguacil: los
        ''' combos de reasignación (LoanControl.Retiros) y frmGetRecurso (LoanControl.DocumentosLegales) eligen a los
        ''' mismos empleados para NotarioID, FirmaLegalID y AlguacilID.
        ''' </remarks>
        Public Enum RecursoRol
            cargoInactivo = 0
            Gerente = 1
            Alguacil = 2
            usrAlguacilJuris = 2
            Cliente = 3
            FirmaLegal = 4
            usrAbogadoJuris = 4
            Mensajero = 5
            Notario = 6
            usrNotarioJuris = 6
            Secretario = 7
        End Enum

        ''' <summary>Estado de un empleado (columna Estado de spEmpleados).</summary>
        ''' <remarks>activo = 1, el valor por omisión de la columna; 0 es inactivo.</remarks>
        Public Enum empleadoEstado
            activo = 1
        End Enum

        ''' <summary>Clase de entidad a la que pertenecen direcciones, teléfonos, identificaciones y copias digitales.</summary>
        ''' <remarks>
        ''' Clientes = 1: LoanControl.Garantes cuenta las identificaciones con Entidades.Clientes y luego
        ''' las lee con el literal 1, y LoanControl.Edicion pasa 1 a spIDCardPrimaria. DepositsControl.ContratoCertificadoFinanciero y
        ''' DepositsControl.ContratoDeTitular usan dos familias de nombres para las mismas filas: contacto = clientes (el titular),
        ''' empresa = oficinas (se busca con OficinaID) y gerente = empleados (se busca con EmpleadoID).
        ''' </remarks>
        Public Enum Entidades
            Clientes = 1
            Cliente = 1
            contacto = 1
            empleados = 2
            gerente = 2
            oficinas = 3
            empresa = 3
            Prestamos = 4
            Solicitudes = 5
        End Enum

        ''' <summary>Estado de una identificación (columna Estado de spIDCards).</summary>
        ''' <remarks>Principal = 1; 0 es una identificación que no es la principal.</remarks>
        Public Enum estadosDeIDCard
            Principal = 1
        End Enum

        ''' <summary>Tipo de identificación (nombres de DepositsControl.ContratoCertificadoFinanciero).</summary>
        ''' <remarks>cedula = 0: LoanControl pasa 0 a spIDCardPrimaria donde DepositsControl.ContratoDeTitular pasa la cédula.</remarks>
        Public Enum IDCards
            cedula = 0
            pasaporteID = 1
        End Enum

        ''' <summary>Tipo de identificación (nombres de DepositsControl.ContratoDeTitular); mismos valores que IDCards.</summary>
        Public Enum eTipoDeID
            CedulaDeIdentidad = 0
            pasaporte = 1
        End Enum

        ''' <summary>Género de un cliente o empleado (nombres de DepositsControl.ContratoCertificadoFinanciero).</summary>
        Public Enum Generos
            femenino = 0
            masculino = 1
        End Enum

        ''' <summary>Género de un cliente o empleado (nombres de DepositsControl.ContratoDeTitular); mismos valores que Generos.</summary>
        Public Enum eGenero
            Femenino = 0
            Masculino = 1
        End Enum

        ''' <summary>Clase de una dirección (columna Estado de spDirecciones).</summary>
        ''' <remarks>
        ''' corriente = residencia: la dirección del titular se busca como residencia en
        ''' DepositsControl.ContratoCertificadoFinanciero y como corriente en DepositsControl.ContratoDeTitular.
        ''' </remarks>
        Public Enum estadoDeDireccion
            residencia = 0
            corriente = 0
            laboral = 1
        End Enum

        ''' <summary>Clase de una dirección de correo.</summary>
        Public Enum EstadoDeEmail
            defaultEmailAddress = 0
            trabajo = 1
        End Enum

        ''' <summary>Clase de un teléfono.</summary>
        Public Enum EstadoTelefonico
            residencia = 0
            celular = 1
            trabajo = 2
        End Enum

        ''' <summary>Estado de una sucursal (oficina).</summary>
        ''' <remarks>abierta = 1, como el activo de los empleados; 0 es cerrada.</remarks>
        Public Enum EstadoDeSucursal
            abierta = 1
        End Enum

        ''' <summary>Contador con que se numeran solicitudes, préstamos y cuentas (processIndex, retrieveNextIndex).</summary>
        ''' <remarks>
        ''' frmPresTent.CargaYCierre numera los préstamos con CType(SucursalID, IndexesID): los números bajos
        ''' son los contadores de préstamos de cada oficina. Los contadores con nombre empiezan en
        ''' 1001 para no compartir contador con una oficina.
        ''' </remarks>
        Public Enum IndexesID
            SolicitudID = 1001
            autoSolicitudID = 1002
            garanteSolicitud = 1003
            cuentaID = 1004
        End Enum

        ''' <summary>Clase de número que genera processIndex.</summary>
        ''' <remarks>operativeID = 2: LoanControl.Garantes y LoanControl.NuevoPrestamo pasan el literal 2 donde frmCuenta pasa operativeID.</remarks>
        Public Enum IDtype
            operativeID = 2
        End Enum

        ''' <summary>Qué carga frmItemList al abrirse.</summary>
        ''' <remarks>regularLoad = 0: LoanControl.Desgloses pasa 0 para elegir un cliente, como LoanControl.Garantes con regularLoad.</remarks>
        Public Enum loadingOption
            regularLoad = 0
            Full = 1
            loadTableNoEvents = 2
            testigosParaPrestamos = 3
            cargarEmpleados = 4
            EmpleadosActivos = 5
            empleado = 6
        End Enum

        ''' <summary>Clase de seguimiento (anotación) que se guarda sobre un préstamo o una cuenta.</summary>
        ''' <remarks>
        ''' Normal = 0: LoanControl.Retiros pasa Nothing en las notas de cambio de estado, donde
        ''' LoanControl.TiposDePrestamo pasa Normal.
        ''' </remarks>
        Public Enum tipoDeSeguimientos
            Normal = 0
            General = 1
            Prestamo = 2
            Ahorros = 3
        End Enum

    End Module

End Namespace
