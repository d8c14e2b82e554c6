-- GarveLin: estructura de la base de datos de una empresa (PostgreSQL).
-- Se aplica al crear la empresa; cada sentencia se puede repetir sin daño.
--
-- Una línea de comentario "dataset:" dice a qué DataSet tipado (src/CoreDB/<nombre>.vb)
-- pertenecen las tablas que le siguen. Una línea de comentario "alias: Otro = Columna" dentro de
-- una tabla da a la fila tipada una propiedad más con otro nombre para la misma columna. Una
-- vista lleva antes, en comentario, un bloque "typed view" con las columnas de su tabla tipada.
-- Los códigos (PrestamoID, CuentaID) son texto como "001-000123"; ClienteID y EmpleadoID son
-- enteros; los cargos, abonos y garantías llevan IDs bigint.

-- dataset: PresTentDS
CREATE TABLE IF NOT EXISTS spParametros (
    ParametroID integer PRIMARY KEY,
    Valor text NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS spInstalacion (
    InstalacionID text PRIMARY KEY,
    Pais text NOT NULL DEFAULT 'DO',
    Fecha timestamp NOT NULL DEFAULT now()
    -- alias: EmpresaPais = Pais
);

CREATE TABLE IF NOT EXISTS spUsuarios (
    Usuario text PRIMARY KEY,
    Clave text NOT NULL,
    EmpleadoID integer NOT NULL,
    Correo text NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS spVersiones (
    VersionID integer PRIMARY KEY,
    PresTechVersion integer NOT NULL
);

CREATE TABLE IF NOT EXISTS spDebug (
    DebugID serial PRIMARY KEY,
    Fecha timestamp NOT NULL DEFAULT now(),
    Mensaje text NOT NULL DEFAULT ''
);

-- Contadores de la empresa (números de préstamo, de cuenta, de solicitud...): el último valor
-- dado por cada IndiceID.
CREATE TABLE IF NOT EXISTS spIndices (
    IndiceID integer PRIMARY KEY,
    Valor bigint NOT NULL DEFAULT 0
);

-- dataset: RecursosHDS
CREATE TABLE IF NOT EXISTS spEmpleados (
    EmpleadoID serial PRIMARY KEY,
    Nombre text NOT NULL DEFAULT '',
    Apellido text NOT NULL DEFAULT '',
    Cargo integer NOT NULL DEFAULT 1,
    OficinaID integer NOT NULL DEFAULT 1,
    Correo text NOT NULL DEFAULT '',
    Estado smallint NOT NULL DEFAULT 1,
    Genero smallint NOT NULL DEFAULT 0,
    Titulo text NOT NULL DEFAULT '',
    Funcion text NOT NULL DEFAULT ''
    -- alias: Nombres = Nombre
    -- alias: Apellidos = Apellido
);

-- Las funciones (Funciones) que un empleado tiene autorizadas.
CREATE TABLE IF NOT EXISTS spAutorizaciones (
    AutorizacionID serial PRIMARY KEY,
    EmpleadoID integer NOT NULL,
    Funcion integer NOT NULL
);
CREATE INDEX IF NOT EXISTS spAutorizaciones_EmpleadoID ON spAutorizaciones (EmpleadoID);

-- Las oficinas (sucursales) de la empresa; Estado 1 = abierta (EstadoDeSucursal), 0 = cerrada.
-- La oficina 1 es la principal, la de los empleados y préstamos sin otra (OficinaID DEFAULT 1).
CREATE TABLE IF NOT EXISTS spOficinas (
    OficinaID integer PRIMARY KEY,
    Oficina text NOT NULL DEFAULT '',
    Estado smallint NOT NULL DEFAULT 1,
    Direccion text NOT NULL DEFAULT '',
    Ciudad text NOT NULL DEFAULT '',
    Provincia text NOT NULL DEFAULT '',
    Telefono text NOT NULL DEFAULT '',
    Fecha timestamp NOT NULL DEFAULT now()
);
INSERT INTO spOficinas (OficinaID, Oficina) VALUES (1, 'Oficina Principal') ON CONFLICT (OficinaID) DO NOTHING;

-- dataset: ClientesDS
CREATE TABLE IF NOT EXISTS spClientes (
    ClienteID serial PRIMARY KEY,
    Nombres text NOT NULL DEFAULT '',
    Apellidos text NOT NULL DEFAULT '',
    Apodo text,
    Genero smallint NOT NULL DEFAULT 0,
    EstadoCivil smallint NOT NULL DEFAULT 0,
    FechaDeNacimiento timestamp NOT NULL DEFAULT now(),
    PaisNacimiento text NOT NULL DEFAULT '',
    Profesion text NOT NULL DEFAULT '',
    OficinaID integer NOT NULL DEFAULT 1,
    Estado smallint NOT NULL DEFAULT 1,
    FechaCreado timestamp NOT NULL DEFAULT now()
);

-- Documentos de identidad de un cliente, empleado u otra entidad (Entidad + EntidadID).
-- TipoDeID es el tipo de documento (0 = cédula); Estado 1 = la identificación principal
-- (estadosDeIDCard.Principal).
CREATE TABLE IF NOT EXISTS spIDCards (
    IDCardID bigserial PRIMARY KEY,
    EntidadID bigint NOT NULL,
    Entidad smallint NOT NULL,
    TipoDeID smallint NOT NULL DEFAULT 0,
    Numero text NOT NULL DEFAULT '',
    Estado smallint NOT NULL DEFAULT 0,
    FechaDeVencimiento timestamp
);
CREATE INDEX IF NOT EXISTS spIDCards_Entidad ON spIDCards (EntidadID, Entidad);

-- dataset: ContactsDS
-- Direcciones, teléfonos, correos, empleos y referencias de una entidad (Entidad + EntidadID);
-- Estado dice qué dirección es (residencia, laboral, ...).
CREATE TABLE IF NOT EXISTS spDirecciones (
    DireccionID bigserial PRIMARY KEY,
    EntidadID bigint NOT NULL,
    Entidad smallint NOT NULL,
    Estado smallint NOT NULL DEFAULT 0,
    Direccion text NOT NULL DEFAULT '',
    Sector text NOT NULL DEFAULT '',
    Ciudad text NOT NULL DEFAULT '',
    Provincia text NOT NULL DEFAULT '',
    Pais text NOT NULL DEFAULT '',
    CodigoPostal text,
    Referencia text
);
CREATE INDEX IF NOT EXISTS spDirecciones_Entidad ON spDirecciones (EntidadID, Entidad);

CREATE TABLE IF NOT EXISTS spTelefonia (
    TelefonoID bigserial PRIMARY KEY,
    EntidadID bigint NOT NULL,
    Entidad smallint NOT NULL,
    Numero text NOT NULL DEFAULT '',
    Tipo smallint NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1
);

CREATE TABLE IF NOT EXISTS spEmail (
    EmailID bigserial PRIMARY KEY,
    EntidadID bigint NOT NULL,
    Entidad smallint NOT NULL,
    Email text NOT NULL DEFAULT '',
    Tipo smallint NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1
);

CREATE TABLE IF NOT EXISTS spEmpleo (
    EmpleoID bigserial PRIMARY KEY,
    EntidadID bigint NOT NULL,
    Entidad smallint NOT NULL DEFAULT 0,
    TipoDeRecurso integer NOT NULL DEFAULT 0,
    Empresa text NOT NULL DEFAULT '',
    Cargo text NOT NULL DEFAULT '',
    Ingreso numeric(18,2) NOT NULL DEFAULT 0,
    Telefono text,
    Direccion text,
    FechaDeIngreso timestamp,
    Estado smallint NOT NULL DEFAULT 1
);

CREATE TABLE IF NOT EXISTS spReferencias (
    ReferenciaID bigserial PRIMARY KEY,
    EntidadID bigint NOT NULL,
    Entidad smallint NOT NULL,
    Nombre text NOT NULL DEFAULT '',
    Relacion text NOT NULL DEFAULT '',
    Telefono text NOT NULL DEFAULT '',
    Estado smallint NOT NULL DEFAULT 1
);

-- dataset: prestamosDS
CREATE TABLE IF NOT EXISTS spPrestamos (
    PrestamoID text PRIMARY KEY,
    ClienteID integer NOT NULL,
    OficinaID integer NOT NULL DEFAULT 1,
    Etapa smallint NOT NULL DEFAULT 1,
    Estado smallint NOT NULL DEFAULT 0,
    GaranteID integer,
    -- ClienteID del segundo garante, guardado como texto
    PrestamoGID text,
    SolicitudID integer NOT NULL DEFAULT 0,
    EmpleadoID integer NOT NULL DEFAULT 0,
    DirectorID integer NOT NULL DEFAULT 0,
    EjecutivoID integer NOT NULL DEFAULT 0,
    EmitidoPorEID integer NOT NULL DEFAULT 0,
    NotarioID integer,
    FirmaLegalID integer,
    AlguacilID integer,
    TestigoUnoID integer,
    TestigoDosID integer,
    TipoDePrestamo smallint NOT NULL DEFAULT 0,
    TipoDeActo smallint NOT NULL DEFAULT 0,
    modoDePrestamo smallint NOT NULL DEFAULT 0,
    -- nombre de la cultura de la moneda (es-DO, es-US, ...)
    Moneda text NOT NULL DEFAULT 'es-DO',
    MontoPrestamo numeric(18,2) NOT NULL DEFAULT 0,
    MontoAprobado numeric(18,2) NOT NULL DEFAULT 0,
    MontoPorPagos numeric(18,2) NOT NULL DEFAULT 0,
    MontoCobrado numeric(18,2) NOT NULL DEFAULT 0,
    MontoEstimadoAlTermino numeric(18,2) NOT NULL DEFAULT 0,
    CostosDeCierre numeric(18,2) NOT NULL DEFAULT 0,
    TipoDeCargo smallint,
    -- por ciento mensual
    Interes numeric(18,6) NOT NULL DEFAULT 0,
    Termino numeric(18,2) NOT NULL DEFAULT 0,
    CantidadDeCuotas integer NOT NULL DEFAULT 0,
    FrecuenciaDePagos integer NOT NULL DEFAULT 0,
    Incurrimiento smallint NOT NULL DEFAULT 0,
    excluirDiasFestivos boolean NOT NULL DEFAULT false,
    perdonMoratorioTermino smallint NOT NULL DEFAULT 0,
    FrecuenciaMoratoria integer NOT NULL DEFAULT 0,
    PorcentajeMoratorio numeric(18,6) NOT NULL DEFAULT 0,
    PorcionMoratoriaPorCuota numeric(18,2) NOT NULL DEFAULT 0,
    -- tipo de desembolso (TipoDeCobroID) y su transacción
    CheckNumber integer,
    desembolsoTrans text,
    Fecha timestamp NOT NULL DEFAULT now(),
    FechaInicioDeIncurrimiento timestamp NOT NULL DEFAULT now(),
    FechaSaldado timestamp,
    EstadoModificado timestamp,
    enProid boolean NOT NULL DEFAULT false,
    Placa text,
    Chasis text
);
CREATE INDEX IF NOT EXISTS spPrestamos_ClienteID ON spPrestamos (ClienteID);
CREATE INDEX IF NOT EXISTS spPrestamos_GaranteID ON spPrestamos (GaranteID);

CREATE TABLE IF NOT EXISTS spTiposDePrestamos (
    TipoDePrestamoID smallint PRIMARY KEY,
    TipoDePrestamo text NOT NULL DEFAULT '',
    Descripcion text,
    Estado smallint NOT NULL DEFAULT 1
);

CREATE TABLE IF NOT EXISTS spSolicitudes (
    SolicitudID integer PRIMARY KEY,
    ClienteID integer NOT NULL DEFAULT 0,
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    SolicitudCliente text NOT NULL DEFAULT '',
    SolicitudGarante text,
    Transaccion text,
    TipoDePrestamo smallint NOT NULL DEFAULT 0,
    SometidoPorEmpleadoID integer NOT NULL DEFAULT 0,
    AprobadoPorEmpleadoID integer,
    Fecha timestamp NOT NULL DEFAULT now(),
    FechaProcesada timestamp,
    Estatus smallint NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS spGarantias (
    GarantiaID bigserial PRIMARY KEY,
    ClienteID integer NOT NULL,
    Estado smallint NOT NULL DEFAULT 0,
    Condicion smallint NOT NULL DEFAULT 0,
    Cantidad integer NOT NULL DEFAULT 1,
    Articulo text NOT NULL DEFAULT '',
    ValorUnidad numeric(18,2) NOT NULL DEFAULT 0,
    -- GarantiaTipoID
    Tipo integer,
    Marca text,
    Modelo text,
    Serie text,
    Descripcion text,
    Fecha timestamp NOT NULL DEFAULT now()
);
CREATE INDEX IF NOT EXISTS spGarantias_ClienteID ON spGarantias (ClienteID);

CREATE TABLE IF NOT EXISTS spGarantiasTipo (
    GarantiaTipoID integer PRIMARY KEY,
    GarantiaTipo text NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS spOtrosParameters (
    ParameterID integer PRIMARY KEY,
    Valor text NOT NULL DEFAULT ''
);

-- Carteras (grupos o rutas) de préstamos de un empleado, y los préstamos de cada una.
CREATE TABLE IF NOT EXISTS spGrupos (
    GrupoID serial PRIMARY KEY,
    Grupo text NOT NULL DEFAULT '',
    EmpleadoID integer NOT NULL DEFAULT 0,
    Tipo smallint NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1,
    Fecha timestamp NOT NULL DEFAULT now()
);

CREATE TABLE IF NOT EXISTS spGruposPrestamos (
    GrupoID integer NOT NULL,
    PrestamoID text NOT NULL,
    PRIMARY KEY (GrupoID, PrestamoID)
);

-- El impuesto que se cobra en un préstamo; ImpuestoPorcentaje es una fracción (0.18 = 18 %).
CREATE TABLE IF NOT EXISTS spImpuestoPrestamos (
    PrestamoID text PRIMARY KEY,
    TipoDeImpuesto smallint NOT NULL DEFAULT 0,
    ImpuestoPorcentaje numeric(18,6) NOT NULL DEFAULT 0,
    MontoMinimo numeric(18,2) NOT NULL DEFAULT 0
);

-- Los cargos de un préstamo están en varias tablas (cuotas, moras, seguros, impuestos, costos y
-- otros cobros) con un mismo juego de columnas; sus IDs salen de una misma secuencia, así que un
-- ID (PagoID en spPagosView, CuotaID en spAbonos) nombra un solo cargo de cualquiera de ellas.
-- TipoDeCuota es el TipoDeCobro del cargo (por omisión el de su tabla: Cuota 4, Mora 5, Gasto 6,
-- Impuestos 7, OtroCobro 8, Seguro 13) y Tipo su subtipo (tipoDeImpuesto en los impuestos, el
-- TipoDeCobro en los otros cobros). Numero es el número de la cuota a la que pertenece el cargo
-- (0 = de todo el préstamo). Estado 4 = saldado.
CREATE SEQUENCE IF NOT EXISTS spPagosID_seq;

-- Las cuotas del préstamo (Fecha = vencimiento).
CREATE TABLE IF NOT EXISTS spCuotas (
    CuotaID bigint PRIMARY KEY DEFAULT nextval('spPagosID_seq'),
    PrestamoID text NOT NULL,
    Numero integer NOT NULL DEFAULT 0,
    TipoDeCuota smallint NOT NULL DEFAULT 4,
    Tipo smallint NOT NULL DEFAULT 0,
    FechaInicio timestamp NOT NULL DEFAULT now(),
    Fecha timestamp NOT NULL DEFAULT now(),
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Principal numeric(18,2) NOT NULL DEFAULT 0,
    Interes numeric(18,2) NOT NULL DEFAULT 0,
    Descuento numeric(18,2),
    Estado smallint NOT NULL DEFAULT 0,
    FechaSaldada timestamp,
    Recibo text
);
CREATE INDEX IF NOT EXISTS spCuotas_PrestamoID ON spCuotas (PrestamoID, Numero);

-- dataset: cobrosDS
-- Abonos (pagos parciales o totales) a un cargo: CuotaID es el ID del cargo (ver spPagosView);
-- TipoDeAbono es un TipoDeCobro; Estado 1 = vigente, 0 = reversado (coreTypes.estados).
CREATE TABLE IF NOT EXISTS spAbonos (
    AbonoID bigserial PRIMARY KEY,
    CuotaID bigint NOT NULL,
    Abono numeric(18,2) NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1,
    PrestamoID text NOT NULL,
    TipoDeAbono smallint NOT NULL DEFAULT 0,
    TipoDeMovimiento smallint NOT NULL DEFAULT 1,
    FechaTransaccion timestamp NOT NULL DEFAULT now(),
    Recibo text NOT NULL DEFAULT '',
    EmpleadoID integer NOT NULL DEFAULT 0
);
CREATE INDEX IF NOT EXISTS spAbonos_CuotaID ON spAbonos (CuotaID);
CREATE INDEX IF NOT EXISTS spAbonos_PrestamoID ON spAbonos (PrestamoID);

-- Cargos por mora; CuotaID es la cuota atrasada.
CREATE TABLE IF NOT EXISTS spMoras (
    MoraID bigint PRIMARY KEY DEFAULT nextval('spPagosID_seq'),
    PrestamoID text NOT NULL,
    CuotaID bigint,
    Numero integer NOT NULL DEFAULT 0,
    TipoDeCuota smallint NOT NULL DEFAULT 5,
    Tipo smallint NOT NULL DEFAULT 0,
    Fecha timestamp NOT NULL DEFAULT now(),
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Descuento numeric(18,2),
    Estado smallint NOT NULL DEFAULT 0,
    FechaSaldada timestamp,
    Recibo text
);
CREATE INDEX IF NOT EXISTS spMoras_PrestamoID ON spMoras (PrestamoID);

-- Impuestos cobrados sobre una cuota o un costo; Tipo es el tipoDeImpuesto.
CREATE TABLE IF NOT EXISTS spImpuestos (
    ImpuestoID bigint PRIMARY KEY DEFAULT nextval('spPagosID_seq'),
    PrestamoID text NOT NULL,
    CuotaID bigint,
    Numero integer NOT NULL DEFAULT 0,
    TipoDeCuota smallint NOT NULL DEFAULT 7,
    Tipo smallint NOT NULL DEFAULT 0,
    Fecha timestamp NOT NULL DEFAULT now(),
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Descuento numeric(18,2),
    Estado smallint NOT NULL DEFAULT 0,
    FechaSaldada timestamp,
    Recibo text
);
CREATE INDEX IF NOT EXISTS spImpuestos_PrestamoID ON spImpuestos (PrestamoID);

-- Gastos y costos legales cargados al préstamo (Costo es el monto del cargo).
CREATE TABLE IF NOT EXISTS spCostosLegales (
    CostosLegalesID bigint PRIMARY KEY DEFAULT nextval('spPagosID_seq'),
    PrestamoID text NOT NULL,
    TipoDeCosto smallint NOT NULL DEFAULT 0,
    Costo numeric(18,2) NOT NULL DEFAULT 0,
    Numero integer NOT NULL DEFAULT 0,
    TipoDeCuota smallint NOT NULL DEFAULT 6,
    Tipo smallint NOT NULL DEFAULT 0,
    Fecha timestamp NOT NULL DEFAULT now(),
    Descuento numeric(18,2),
    Estado smallint NOT NULL DEFAULT 0,
    FechaSaldada timestamp,
    Recibo text,
    EmpleadoID integer NOT NULL DEFAULT 0
);
CREATE INDEX IF NOT EXISTS spCostosLegales_PrestamoID ON spCostosLegales (PrestamoID);

CREATE TABLE IF NOT EXISTS spTipoDeCostos (
    TipoDeCostoID smallint PRIMARY KEY,
    TipoDeCosto text NOT NULL DEFAULT ''
);

-- Otros cobros e intereses vencidos que se suman a una cuota (Tipo = TipoDeCobro).
CREATE TABLE IF NOT EXISTS spOtrosCobros (
    OtroCobroID bigint PRIMARY KEY DEFAULT nextval('spPagosID_seq'),
    PrestamoID text NOT NULL,
    Numero integer NOT NULL DEFAULT 0,
    TipoDeCuota smallint NOT NULL DEFAULT 8,
    Tipo smallint NOT NULL DEFAULT 0,
    Fecha timestamp NOT NULL DEFAULT now(),
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Descuento numeric(18,2),
    Estado smallint NOT NULL DEFAULT 0,
    FechaSaldada timestamp,
    Recibo text
);
CREATE INDEX IF NOT EXISTS spOtrosCobros_PrestamoID ON spOtrosCobros (PrestamoID);

-- Recibos emitidos; OficinaID 0 = sin sucursal anotada.
CREATE TABLE IF NOT EXISTS spRecibos (
    ReciboID text PRIMARY KEY,
    PrestamoID text NOT NULL DEFAULT '',
    OficinaID integer NOT NULL DEFAULT 0,
    EmpleadoID integer NOT NULL DEFAULT 0,
    Fecha timestamp NOT NULL DEFAULT now(),
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1
);
CREATE INDEX IF NOT EXISTS spRecibos_PrestamoID ON spRecibos (PrestamoID);

-- Formas de cobro o de desembolso (efectivo, cheque, transferencia...).
CREATE TABLE IF NOT EXISTS spTipoDeCobros (
    TipoDeCobroID integer PRIMARY KEY,
    TipoDeCobro text NOT NULL DEFAULT '',
    anotarTransaccion boolean NOT NULL DEFAULT false
);

-- dataset: segurosDS
-- El seguro de un préstamo; sus cuotas están en spSegurosPagos.
CREATE TABLE IF NOT EXISTS spSeguros (
    SeguroID bigserial PRIMARY KEY,
    PrestamoID text NOT NULL,
    MontoCosto numeric(18,2) NOT NULL DEFAULT 0,
    CantidadDeCuotas integer NOT NULL DEFAULT 0,
    Aseguradora text,
    Poliza text,
    Fecha timestamp NOT NULL DEFAULT now(),
    Estado smallint NOT NULL DEFAULT 1
);
CREATE INDEX IF NOT EXISTS spSeguros_PrestamoID ON spSeguros (PrestamoID);

CREATE TABLE IF NOT EXISTS spSegurosPagos (
    SeguroPagoID bigint PRIMARY KEY DEFAULT nextval('spPagosID_seq'),
    PrestamoID text NOT NULL,
    SeguroID bigint,
    Numero integer NOT NULL DEFAULT 0,
    TipoDeCuota smallint NOT NULL DEFAULT 13,
    Tipo smallint NOT NULL DEFAULT 0,
    Fecha timestamp NOT NULL DEFAULT now(),
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Descuento numeric(18,2),
    Estado smallint NOT NULL DEFAULT 0,
    FechaSaldada timestamp,
    Recibo text
);
CREATE INDEX IF NOT EXISTS spSegurosPagos_PrestamoID ON spSegurosPagos (PrestamoID);

-- dataset: prestamosDS
-- Todos los cargos de un préstamo en una lista. Orden 0 son las cuotas y 1 los demás cargos, que
-- se refieren a ellas: ordenar por Orden, Numero, PagoID pone cada cuota antes que sus cargos.
-- typed view spPagosView (
--     PagoID bigint PRIMARY KEY,
--     PrestamoID text NOT NULL,
--     TipoDeCuota smallint NOT NULL,
--     Tipo smallint NOT NULL,
--     Numero integer NOT NULL,
--     Monto numeric(18,2) NOT NULL,
--     Principal numeric(18,2) NOT NULL,
--     Descuento numeric(18,2),
--     Estado smallint NOT NULL,
--     Fecha timestamp NOT NULL,
--     FechaSaldada timestamp,
--     Recibo text,
--     Orden smallint NOT NULL
-- );
CREATE OR REPLACE VIEW spPagosView AS
    SELECT CuotaID AS PagoID, PrestamoID, TipoDeCuota, Tipo, Numero, Monto, Principal, Descuento,
           Estado, Fecha, FechaSaldada, Recibo, 0::smallint AS Orden
      FROM spCuotas
    UNION ALL
    SELECT MoraID, PrestamoID, TipoDeCuota, Tipo, Numero, Monto, 0::numeric(18,2), Descuento,
           Estado, Fecha, FechaSaldada, Recibo, 1::smallint
      FROM spMoras
    UNION ALL
    SELECT ImpuestoID, PrestamoID, TipoDeCuota, Tipo, Numero, Monto, 0::numeric(18,2), Descuento,
           Estado, Fecha, FechaSaldada, Recibo, 1::smallint
      FROM spImpuestos
    UNION ALL
    SELECT CostosLegalesID, PrestamoID, TipoDeCuota, Tipo, Numero, Costo, 0::numeric(18,2), Descuento,
           Estado, Fecha, FechaSaldada, Recibo, 1::smallint
      FROM spCostosLegales
    UNION ALL
    SELECT SeguroPagoID, PrestamoID, TipoDeCuota, Tipo, Numero, Monto, 0::numeric(18,2), Descuento,
           Estado, Fecha, FechaSaldada, Recibo, 1::smallint
      FROM spSegurosPagos
    UNION ALL
    SELECT OtroCobroID, PrestamoID, TipoDeCuota, Tipo, Numero, Monto, 0::numeric(18,2), Descuento,
           Estado, Fecha, FechaSaldada, Recibo, 1::smallint
      FROM spOtrosCobros;

-- dataset: CuentasDS
-- Cuentas de ahorro, certificados y aportes. ClienteID es el titular (TituladoID); Tasa es una
-- fracción (5.5 % = 0.055).
CREATE TABLE IF NOT EXISTS spCuentas (
    CuentaID text PRIMARY KEY,
    ClienteID integer NOT NULL,
    Estado smallint NOT NULL DEFAULT 0,
    CoTituladoID integer,
    ApoderadoID integer,
    TipoDeCuenta integer NOT NULL DEFAULT 0,
    TipoDeRetiro integer NOT NULL DEFAULT 0,
    CicloIncurrimiento integer NOT NULL DEFAULT 0,
    Tasa numeric(18,6) NOT NULL DEFAULT 0,
    InteresCapitalizable boolean NOT NULL DEFAULT false,
    MonedaCulture text NOT NULL DEFAULT 'es-DO',
    SucursalID smallint NOT NULL DEFAULT 1,
    GestionadaPorEmpleadoID integer NOT NULL DEFAULT 0,
    FechaCreada timestamp NOT NULL DEFAULT now(),
    FechaEstado timestamp NOT NULL DEFAULT now(),
    UltimoIncurrimiento timestamp NOT NULL DEFAULT now(),
    FechaCerrada timestamp,
    TipoDePlazo integer,
    FechaPlazo timestamp
    -- alias: TituladoID = ClienteID
);
CREATE INDEX IF NOT EXISTS spCuentas_ClienteID ON spCuentas (ClienteID);

-- Movimientos de una cuenta: Numero es su número dentro de la cuenta, Balance el saldo tras él,
-- Tipo el TipoDeCobroID y Razon el TransRelacionID; Estado 1 = vigente (TransaccionesEstado).
CREATE TABLE IF NOT EXISTS spTransacciones (
    TransaccionID bigserial PRIMARY KEY,
    CuentaID text NOT NULL,
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1,
    Numero integer NOT NULL DEFAULT 0,
    EsRetiro boolean NOT NULL DEFAULT false,
    Balance numeric(18,2) NOT NULL DEFAULT 0,
    Tipo integer NOT NULL DEFAULT 0,
    Razon integer NOT NULL DEFAULT 0,
    IngresoDevengado numeric(18,2) NOT NULL DEFAULT 0,
    IngresoIncurrido numeric(18,2) NOT NULL DEFAULT 0,
    FechaIniciada timestamp NOT NULL DEFAULT now(),
    EmpleadoID integer NOT NULL DEFAULT 0,
    Recibo text
);
CREATE INDEX IF NOT EXISTS spTransacciones_CuentaID ON spTransacciones (CuentaID, Numero);

-- La cuenta que recibe los intereses de un certificado de depósito.
CREATE TABLE IF NOT EXISTS spCuentasCertificadoDepositos (
    CertificadoDeDepositosCuentaID text PRIMARY KEY,
    CuentaIDparaDevengarIntereses text NOT NULL DEFAULT ''
);

-- Libretas de una cuenta, con su última línea impresa.
CREATE TABLE IF NOT EXISTS spLibretas (
    LibretaID serial PRIMARY KEY,
    CuentaID text NOT NULL,
    Estado smallint NOT NULL DEFAULT 1,
    LineaReciente integer NOT NULL DEFAULT 0,
    TransReciente bigint NOT NULL DEFAULT 0,
    MontoReciente numeric(18,2) NOT NULL DEFAULT 0,
    FechaTransReciente timestamp NOT NULL DEFAULT now(),
    TipoDeTransReciente smallint NOT NULL DEFAULT 0,
    SaldoReciente numeric(18,2) NOT NULL DEFAULT 0,
    EmpleadoIDReciente integer NOT NULL DEFAULT 0
);
CREATE INDEX IF NOT EXISTS spLibretas_CuentaID ON spLibretas (CuentaID);

-- Conceptos de las transacciones.
CREATE TABLE IF NOT EXISTS spTransRelaciones (
    TransRelacionID integer PRIMARY KEY,
    Relacion text NOT NULL DEFAULT ''
);

-- dataset: ninguno
-- (tablas que sólo se leen con SQL, sin DataSet tipado)

-- Montos congelados de una cuenta (Congelar Monto).
CREATE TABLE IF NOT EXISTS spCuentasCongelados (
    CongeladoID serial PRIMARY KEY,
    CuentaID text NOT NULL,
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Razon text,
    Fecha timestamp NOT NULL DEFAULT now(),
    EmpleadoID integer NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1,
    FechaLiberado timestamp,
    LiberadoPorEmpleadoID integer
);
CREATE INDEX IF NOT EXISTS spCuentasCongelados_CuentaID ON spCuentasCongelados (CuentaID);

-- El diario contable: dos líneas (débito y crédito) por entrada.
CREATE TABLE IF NOT EXISTS spEntradasDeDiario (
    EntradaID bigserial PRIMARY KEY,
    Fecha timestamp NOT NULL DEFAULT now(),
    CuentaContable text NOT NULL,
    Debito numeric(18,2) NOT NULL DEFAULT 0,
    Credito numeric(18,2) NOT NULL DEFAULT 0,
    Moneda text NOT NULL DEFAULT 'es-DO',
    Origen text NOT NULL DEFAULT '',
    Referencia text,
    Concepto text,
    EmpleadoID integer NOT NULL DEFAULT 0,
    Anulacion boolean NOT NULL DEFAULT false
);
CREATE INDEX IF NOT EXISTS spEntradasDeDiario_Referencia ON spEntradasDeDiario (Origen, Referencia);
