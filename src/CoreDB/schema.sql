-- GarveLin: estructura de la base de datos de una empresa (PostgreSQL).
-- Se aplica al crear la empresa; cada sentencia se puede repetir sin daño.

-- dataset: PresTentDS
CREATE TABLE IF NOT EXISTS spParametros (
    ParametroID integer PRIMARY KEY,
    Valor text NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS spInstalacion (
    InstalacionID text PRIMARY KEY,
    Pais text NOT NULL DEFAULT 'DO',
    Fecha timestamp NOT NULL DEFAULT now()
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

-- dataset: RecursosHDS
CREATE TABLE IF NOT EXISTS spEmpleados (
    EmpleadoID serial PRIMARY KEY,
    Nombre text NOT NULL DEFAULT '',
    Apellido text NOT NULL DEFAULT '',
    Cargo integer NOT NULL DEFAULT 1,
    OficinaID integer NOT NULL DEFAULT 1,
    Correo text NOT NULL DEFAULT '',
    Estado smallint NOT NULL DEFAULT 1
);

-- dataset: prestamosDS
CREATE TABLE IF NOT EXISTS spPrestamos (
    PrestamoID text PRIMARY KEY,
    ClienteID integer NOT NULL,
    OficinaID integer NOT NULL DEFAULT 1,
    Etapa smallint NOT NULL DEFAULT 1,
    Estado smallint NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS spTiposDePrestamos (
    TipoDePrestamoID smallint PRIMARY KEY,
    TipoDePrestamo text NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS spGarantias (
    GarantiaID bigserial PRIMARY KEY,
    ClienteID integer NOT NULL,
    Estado smallint NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS spOtrosParameters (
    ParameterID integer PRIMARY KEY,
    Valor text NOT NULL DEFAULT ''
);

-- dataset: cobrosDS
CREATE TABLE IF NOT EXISTS spAbonos (
    AbonoID bigserial PRIMARY KEY,
    CuotaID bigint NOT NULL,
    Abono numeric(18,2) NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 1
);

-- dataset: segurosDS
CREATE TABLE IF NOT EXISTS spSeguros (
    SeguroID bigserial PRIMARY KEY,
    PrestamoID text NOT NULL
);

-- dataset: CuentasDS
CREATE TABLE IF NOT EXISTS spCuentas (
    CuentaID text PRIMARY KEY,
    ClienteID integer NOT NULL,
    Estado smallint NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS spTransacciones (
    TransaccionID bigserial PRIMARY KEY,
    CuentaID text NOT NULL,
    Monto numeric(18,2) NOT NULL DEFAULT 0,
    Estado smallint NOT NULL DEFAULT 0
);
