-- 01_tables.sql: the COVES station database, tables only (T-SQL, SQL Server).
-- Every table and column the pages read or write, worked out from the SQL in the code.
-- Keys the inserts leave out are IDENTITY(1,1); dates the inserts leave out default to getdate();
-- columns the inserts leave out are NULL-able or have the default the readers expect.
-- Run in name order with 02_procedures.sql and 03_seed.sql on an empty database.

-- ---------------------------------------------------------------------------------------------
-- Station, its workstations, users and permissions
-- ---------------------------------------------------------------------------------------------

-- The service station. Every column a page reads must be non-NULL (labels are set directly from
-- the reader), so the columns the station page's insert leaves out have defaults.
CREATE TABLE TEstaciones (
    NumEs int NOT NULL,
    RazonSocial varchar(60) NOT NULL,
    Siglas varchar(15) NOT NULL,
    ClavePemex varchar(10) NOT NULL DEFAULT (''),
    RFC varchar(18) NOT NULL DEFAULT (''),
    Direccion varchar(50) NOT NULL DEFAULT (''),
    Colonia varchar(40) NOT NULL DEFAULT (''),
    Ciudad varchar(30) NOT NULL DEFAULT (''),
    Estado int NOT NULL DEFAULT (0),
    CodigoPostal varchar(35) NOT NULL DEFAULT (''),
    Telefono varchar(15) NOT NULL DEFAULT (''),
    Fax varchar(15) NOT NULL DEFAULT (''),
    IVA decimal(5,2) NOT NULL DEFAULT (16),
    HoraActPresupuestos datetime NOT NULL DEFAULT ('2001-01-01T00:00:00'),
    TimeOutImpresion int NOT NULL DEFAULT (30),
    PeriodoDeReintentos int NOT NULL DEFAULT (5),
    MontoImpAutomatica decimal(18,2) NOT NULL DEFAULT (0),
    IntervaloMinutosCoves int NOT NULL DEFAULT (5),
    OpcionesEstacion varchar(20) NOT NULL DEFAULT ('00000000000'),
    DespachoPorZonas int NOT NULL DEFAULT (0),
    HoraCorteGasolinera datetime NOT NULL DEFAULT ('2001-01-01T06:00:00'),
    PrecioEnVentasManuales int NOT NULL DEFAULT (0),
    NumImpAutoServicio int NOT NULL DEFAULT (0),
    DirIPCodiServer varchar(20) NOT NULL DEFAULT (''),
    PuertoCodiServer varchar(6) NOT NULL DEFAULT (''),
    DHCPServer varchar(20) NOT NULL DEFAULT (''),
    MascaraSubred varchar(20) NOT NULL DEFAULT (''),
    PuertaEnlace varchar(20) NOT NULL DEFAULT (''),
    PRIMARY KEY (NumEs)
)
GO

-- Mexican states (TEstaciones.Estado).
CREATE TABLE TEstados (
    Estado int NOT NULL,
    Descripcion varchar(40) NOT NULL,
    PRIMARY KEY (Estado)
)
GO

-- Workstations registered by the terminal program (Identificador.vb, estacionservicio).
CREATE TABLE TEstacionesTrabajo (
    Identificador varchar(100) NOT NULL,
    NumEs int NOT NULL DEFAULT (0),
    Identificador1 varchar(50) NULL,
    Identificador2 varchar(50) NULL,
    Fecha datetime NOT NULL DEFAULT (getdate()),
    FechaTC varchar(30) NULL,
    Firma varchar(40) NULL,
    PRIMARY KEY (Identificador)
)
GO

-- COVES users. The first sign-in creates 'Administrador' (number 1) and 'SAT' (number 2).
CREATE TABLE TUsuariosCoves (
    NumUsuarioCoves int IDENTITY(1,1) NOT NULL,
    Nombre varchar(30) NOT NULL,
    SobreNombre varchar(15) NOT NULL,
    Clave varchar(50) NOT NULL,
    TipoUsuarioCoves int NOT NULL DEFAULT (0),
    PRIMARY KEY (NumUsuarioCoves)
)
GO

CREATE TABLE TTipoUsuariosCoves (
    TipoUsuarioCoves int NOT NULL,
    Descripcion varchar(30) NOT NULL,
    PRIMARY KEY (TipoUsuarioCoves)
)
GO

-- Option (permission) catalog; Nivel is the indent level in the users' option lists.
CREATE TABLE TOpcionesCoves (
    Opcion int NOT NULL,
    Descripcion varchar(60) NOT NULL,
    Nivel int NOT NULL DEFAULT (0),
    PRIMARY KEY (Opcion)
)
GO

-- Options granted to each user. Exactly these two columns in this order: the code inserts
-- without a column list.
CREATE TABLE TOpcionesCovesAut (
    NumUsuarioCoves int NOT NULL,
    Opcion int NOT NULL,
    PRIMARY KEY (NumUsuarioCoves, Opcion)
)
GO

-- Audit log of the pages. NumUsuarioCoves is NULL-able: deleting a user reassigns its entries to
-- the user named 'BORRADO.' (Nombre; its SobreNombre 'BORRADO.' hides it from the user list),
-- which may not exist.
CREATE TABLE TBitacoraCoves (
    Folio int IDENTITY(1,1) NOT NULL,
    Fecha datetime NOT NULL DEFAULT (getdate()),
    NumUsuarioCoves int NULL,
    NumEs int NULL,
    NumPosCarga int NULL,
    NumTanque int NULL,
    NumDispensario int NULL,
    NumImpresora int NULL,
    NumRecepcion int NULL,
    NumControladorTanques int NULL,
    NumUsu int NULL,
    NumCambioDePrecio int NULL,
    Descripcion varchar(255) NULL,
    PRIMARY KEY (Folio)
)
GO

-- Log of the self-service page (autoservicio_visual).
CREATE TABLE TBitacora (
    Folio int IDENTITY(1,1) NOT NULL,
    Fecha datetime NOT NULL DEFAULT (getdate()),
    NumUsuario int NULL,
    NumPosCarga int NULL,
    Descripcion varchar(255) NULL,
    PRIMARY KEY (Folio)
)
GO

-- Program versions applied (AccesoCoves.VerificarVersionCoves).
CREATE TABLE TVersiones (
    SistemaCoves char(20) NOT NULL,
    FechaAplicacion datetime NOT NULL DEFAULT (getdate())
)
GO

-- Station configuration variables (configuracion.aspx).
CREATE TABLE TConfiguracion (
    ID int NOT NULL,
    Variable varchar(50) NOT NULL,
    Valor varchar(100) NOT NULL DEFAULT (''),
    Configurable int NOT NULL DEFAULT (1),
    PRIMARY KEY (ID)
)
GO

-- Electronic invoicing configuration variables (configuracion.aspx).
CREATE TABLE TConfiguracionFE (
    ID int NOT NULL,
    Variable varchar(50) NOT NULL,
    Valor varchar(100) NOT NULL DEFAULT (''),
    Configurable int NOT NULL DEFAULT (1),
    PRIMARY KEY (ID)
)
GO

-- Control dates of the station service (fechas_coves.aspx, read only).
CREATE TABLE TFechasCoves (
    NumEs int NOT NULL,
    NumControl int NOT NULL,
    Descripcion varchar(50) NOT NULL,
    Fecha datetime NULL,
    PRIMARY KEY (NumEs, NumControl)
)
GO

-- End dates of the purges done by dbo.vxc (depuracion_inicial reads Max(Fechaf)).
CREATE TABLE Tvr (
    Fechaf datetime NOT NULL
)
GO

-- ---------------------------------------------------------------------------------------------
-- Products, tanks, tank-gauge consoles, stock readings, receptions
-- ---------------------------------------------------------------------------------------------

-- Products. Tipo 1 = fuel offered at the load positions; Producto 0 'NINGUNO' is the "no product"
-- choice of the position pages (their lists are Tipo = 1 and start at the first row).
CREATE TABLE TProductos (
    Producto int NOT NULL,
    Descripcion varchar(20) NOT NULL,
    Tipo int NOT NULL DEFAULT (1),
    ClavePemex varchar(10) NOT NULL DEFAULT (''),
    PRIMARY KEY (Producto)
)
GO

-- Pemex states (tank state, and the state each operation mode reports).
CREATE TABLE TTEstadoPemex (
    EstadoPemex int NOT NULL,
    Descripcion varchar(30) NOT NULL,
    Siglas char(1) NOT NULL,
    PRIMARY KEY (EstadoPemex)
)
GO

CREATE TABLE TTanques (
    NumEs int NOT NULL,
    NumTanque int NOT NULL,
    NumTanqueVeederRoot int NOT NULL DEFAULT (0),
    Descripcion varchar(30) NOT NULL,
    Producto int NOT NULL,
    EstadoTanque int NOT NULL DEFAULT (1),
    Capacidad decimal(18,3) NOT NULL DEFAULT (0),
    VolumenFondaje decimal(18,3) NOT NULL DEFAULT (0),
    VolumenMinimo decimal(18,3) NOT NULL DEFAULT (0),
    NumControladorTanques int NOT NULL DEFAULT (0),
    PRIMARY KEY (NumEs, NumTanque)
)
GO

-- Tank-gauge console types.
CREATE TABLE TTipoConsolaTT (
    TipoConsolaTT int NOT NULL,
    Descripcion varchar(30) NOT NULL,
    PRIMARY KEY (TipoConsolaTT)
)
GO

-- Tank-gauge consoles (config_veeder inserts without the key and reads Select @@IDENTITY).
CREATE TABLE TControladoresTanques (
    NumControladorTanques int IDENTITY(1,1) NOT NULL,
    NumEs int NOT NULL,
    Descripcion varchar(30) NOT NULL,
    Puerto varchar(10) NOT NULL,
    Velocidad int NOT NULL,
    Paridad char(1) NOT NULL,
    BitsDatos int NOT NULL,
    BitsStop int NOT NULL,
    TimeOutTx int NOT NULL,
    TimeOutRx int NOT NULL,
    TipoConsolaTT int NOT NULL,
    PRIMARY KEY (NumControladorTanques)
)
GO

-- Tank stock readings, written by the station service.
CREATE TABLE TExistenciasTanques (
    NumMovTanque int IDENTITY(1,1) NOT NULL,
    NumEs int NOT NULL,
    NumTanque int NOT NULL,
    VolumenTotal decimal(18,3) NOT NULL DEFAULT (0),
    Temperatura decimal(9,2) NOT NULL DEFAULT (0),
    Fecha datetime NOT NULL DEFAULT (getdate()),
    PRIMARY KEY (NumMovTanque)
)
GO

-- Tank state changes, written by the station service and by tanque.aspx when a user changes a tank's
-- state (reporte_tanques lists them).
CREATE TABLE TEstadosTanques (
    NumEstadoTanque int IDENTITY(1,1) NOT NULL,
    NumEs int NOT NULL,
    NumTanque int NOT NULL,
    Descripcion varchar(60) NULL,
    EstadoTanque int NOT NULL DEFAULT (0),
    Fecha datetime NOT NULL DEFAULT (getdate()),
    PRIMARY KEY (NumEstadoTanque)
)
GO

-- Receptions. TipoRegistro: '0' header, 'DR' measured unloading, 'DD' document, '0X' folio jump.
-- DR and DD rows point at their header through NumRelacion. Manual receptions and documents are
-- inserted without the key (Select @@IDENTITY) and without FechaRegistro.
CREATE TABLE TRecepcion (
    NumRecepcion int IDENTITY(1,1) NOT NULL,
    NumEs int NOT NULL,
    NumTanque int NULL,
    TipoRegistro char(2) NOT NULL,
    NumRelacion int NULL,
    VolumenInicial decimal(18,3) NULL DEFAULT (0),
    VolumenFinal decimal(18,3) NULL DEFAULT (0),
    VolumenRecepcion decimal(18,3) NULL DEFAULT (0),
    TemperaturaFinal decimal(9,2) NULL DEFAULT (0),
    FechaRecepcion datetime NULL,
    FechaRegistro datetime NOT NULL DEFAULT (getdate()),
    RecepcionManual int NOT NULL DEFAULT (0),
    TerminalAlmacenamiento int NULL DEFAULT (0),
    TipoDocumento char(2) NULL DEFAULT (''),
    FechaDocumento datetime NULL,
    FolioDocumento int NULL DEFAULT (0),
    VolumenDocumentado decimal(18,3) NULL DEFAULT (0),
    ClaveVehiculo varchar(10) NULL,
    Enviado int NOT NULL DEFAULT (0),
    NumDocumentos int NOT NULL DEFAULT (0),
    PRIMARY KEY (NumRecepcion)
)
GO

-- ---------------------------------------------------------------------------------------------
-- Dispensers, load positions, printers and their catalogs
-- ---------------------------------------------------------------------------------------------

CREATE TABLE TTipoDisp (
    TipoDisp int NOT NULL,
    Descripcion varchar(30) NOT NULL,
    PRIMARY KEY (TipoDisp)
)
GO

CREATE TABLE TDispensarios (
    NumEs int NOT NULL,
    NumDispensario int NOT NULL,
    Descripcion varchar(20) NOT NULL,
    DireccionIP varchar(20) NOT NULL DEFAULT (' '),
    Mac varchar(20) NOT NULL DEFAULT (' '),
    TipoDisp int NOT NULL DEFAULT (0),
    VersionDISP varchar(20) NULL,
    VersionCodi varchar(20) NULL,
    PRIMARY KEY (NumEs, NumDispensario)
)
GO

-- Operation modes of a load position (1 stop, 2 COVES = normal, 3 self-service).
-- Descripcion is char(15): the position pages pick the item "COVES" + 10 spaces.
CREATE TABLE TTModoOperPC (
    ModoOperPC int NOT NULL,
    Descripcion char(15) NOT NULL,
    Mostrar int NOT NULL DEFAULT (1),
    EstadoPemex int NOT NULL DEFAULT (1),
    PRIMARY KEY (ModoOperPC)
)
GO

-- Live states of a load position (TPosCarga.EstadoActual, 0-14).
CREATE TABLE TTEstadoPC (
    EstadoPC int NOT NULL,
    Descripcion varchar(40) NOT NULL,
    PRIMARY KEY (EstadoPC)
)
GO

-- Load positions. alta_poscarga inserts only the configuration columns; the live columns the
-- station service keeps get defaults, and the company/driver/vehicle/dispatcher default to the
-- 0 rows the state query's inner joins need. FechaMov (last sale) of a new position is an old date: the
-- dispenser page offers to delete only positions with no sale in the last month.
CREATE TABLE TPosCarga (
    NumEs int NOT NULL,
    NumPosCarga int NOT NULL,
    NumDispensario int NOT NULL DEFAULT (0),
    Descripcion varchar(20) NOT NULL,
    ModoOperacion int NOT NULL DEFAULT (2),
    ModoActual int NOT NULL DEFAULT (2),
    EstadoActual int NOT NULL DEFAULT (0),
    Producto int NOT NULL DEFAULT (0),
    Producto1 int NOT NULL DEFAULT (0),
    Producto2 int NOT NULL DEFAULT (0),
    Producto3 int NOT NULL DEFAULT (0),
    NumManguera1 int NULL,
    NumManguera2 int NULL,
    NumManguera3 int NULL,
    NumLadoDisp int NOT NULL DEFAULT (1),
    NumImpresora int NOT NULL DEFAULT (0),
    PumpNumberEnabler int NOT NULL DEFAULT (0),
    Opciones varchar(20) NOT NULL DEFAULT ('0'),
    Monto decimal(18,2) NOT NULL DEFAULT (0),
    Volumen decimal(18,3) NOT NULL DEFAULT (0),
    Prepago decimal(18,2) NOT NULL DEFAULT (0),
    IdPrePago varchar(50) NULL,
    MontoAut decimal(18,2) NOT NULL DEFAULT (0),
    NumMov int NOT NULL DEFAULT (0),
    FechaMov datetime NOT NULL DEFAULT ('2001-01-01T00:00:00'),
    DisplayR1 varchar(40) NOT NULL DEFAULT (''),
    DisplayR2 varchar(40) NOT NULL DEFAULT (''),
    SecDespacho int NOT NULL DEFAULT (0),
    NumEmpresa int NOT NULL DEFAULT (0),
    NumConductor int NOT NULL DEFAULT (0),
    NumVehiculo int NOT NULL DEFAULT (0),
    NumDespachador int NOT NULL DEFAULT (0),
    FechaCorte datetime NULL,
    PRIMARY KEY (NumEs, NumPosCarga)
)
GO

-- Dispenser state changes, written by the station service (report 10).
CREATE TABLE TEstadosDispensarios (
    NumEs int NOT NULL,
    NumDispensario int NOT NULL DEFAULT (0),
    NumPosCarga int NOT NULL DEFAULT (0),
    NumManguera int NOT NULL DEFAULT (0),
    Descripcion varchar(60) NULL,
    ModoOperacion int NOT NULL DEFAULT (0),
    Fecha datetime NOT NULL DEFAULT (getdate())
)
GO

-- Printers. EstadoConexion (0 Desconectado, 1 Conectado, 2 Fallando) defaults to 0: the add page
-- leaves it out and the edit page selects the list item with the stored value.
CREATE TABLE TImpresoras (
    NumEs int NOT NULL,
    NumImpresora int NOT NULL,
    Descripcion varchar(20) NOT NULL,
    TipoImpresora int NOT NULL DEFAULT (0),
    NombreODireccion varchar(40) NOT NULL DEFAULT (' '),
    Mac varchar(20) NOT NULL DEFAULT (''),
    EstadoConexion int NOT NULL DEFAULT (0),
    PRIMARY KEY (NumEs, NumImpresora)
)
GO

-- Self-service ticket print queue; one entry per sale ("ya esta en la Cola" on a duplicate).
CREATE TABLE TImpresionesPend (
    NumEs int NOT NULL,
    NumMov int NOT NULL,
    NumImpresora int NOT NULL DEFAULT (0),
    Monto decimal(18,2) NOT NULL DEFAULT (0),
    PRIMARY KEY (NumEs, NumMov)
)
GO

-- ---------------------------------------------------------------------------------------------
-- Customers, drivers, vehicles, dispatchers (row 0 = none, needed by the inner joins)
-- ---------------------------------------------------------------------------------------------

CREATE TABLE TEmpresas (
    NumEmpresa int NOT NULL,
    RazonSocial varchar(60) NOT NULL,
    Siglas varchar(15) NOT NULL DEFAULT (''),
    PRIMARY KEY (NumEmpresa)
)
GO

CREATE TABLE TConductores (
    NumConductor int NOT NULL,
    SobreNombre varchar(30) NOT NULL,
    PRIMARY KEY (NumConductor)
)
GO

CREATE TABLE TVehiculos (
    NumVehiculo int NOT NULL,
    Placas varchar(15) NOT NULL,
    PRIMARY KEY (NumVehiculo)
)
GO

-- Dispatchers. Nombre/SobreNombre 'BORRADO.' marks a deleted one. Saldo: negative = owes the
-- station (AbonoDespachador adds, CargoDespachador subtracts).
CREATE TABLE TDespachadores (
    NumDesp int NOT NULL,
    Nombre varchar(40) NOT NULL,
    SobreNombre varchar(20) NOT NULL,
    Identificador varchar(30) NOT NULL DEFAULT (''),
    Saldo decimal(18,2) NOT NULL DEFAULT (0),
    FechaUltCorte datetime NULL,
    PRIMARY KEY (NumDesp)
)
GO

-- ---------------------------------------------------------------------------------------------
-- Movements (sales and account movements), shifts, prices
-- ---------------------------------------------------------------------------------------------

-- Sale types (6 and 7 are left out of the sales reports).
CREATE TABLE TTipoVenta (
    TipoVenta int NOT NULL,
    Descripcion varchar(30) NOT NULL,
    PRIMARY KEY (TipoVenta)
)
GO

-- Movements. TipoMov 2/3 = sales at a load position (NumPosCarga > 0), 4 = abono and 5 = cargo to a
-- dispatcher, 6 = folio adjustment. Cancelado: 0 valid, 1 cancelled but reported, 2 cancelled.
-- cambiar_folio inserts with SET IDENTITY_INSERT and leaves out date, position and product.
CREATE TABLE TMovs (
    NumMov int IDENTITY(1,1) NOT NULL,
    Fecha datetime NOT NULL DEFAULT (getdate()),
    NumEs int NOT NULL,
    NumPosCarga int NOT NULL DEFAULT (0),
    Producto int NOT NULL DEFAULT (0),
    TipoVenta int NOT NULL DEFAULT (0),
    TipoMov int NOT NULL DEFAULT (2),
    Descripcion varchar(60) NULL,
    Volumen decimal(18,3) NOT NULL DEFAULT (0),
    Monto decimal(18,2) NOT NULL DEFAULT (0),
    IEPS decimal(18,4) NOT NULL DEFAULT (0),
    Totalizador decimal(18,3) NOT NULL DEFAULT (0),
    Cancelado int NOT NULL DEFAULT (0),
    NumEmpresa int NOT NULL DEFAULT (0),
    NumConductor int NOT NULL DEFAULT (0),
    NumVehiculo int NOT NULL DEFAULT (0),
    NumDespachador int NOT NULL DEFAULT (0),
    NumUsuario int NOT NULL DEFAULT (0),
    NumDepto int NOT NULL DEFAULT (0),
    SaldoAnt decimal(18,2) NOT NULL DEFAULT (0),
    Saldo decimal(18,2) NOT NULL DEFAULT (0),
    PRIMARY KEY (NumMov)
)
GO

-- Comments of manual charges/payments (estacionservicio creates it when missing; same definition).
CREATE TABLE TDetallesMovs (
    NumDetalle int IDENTITY(1,1) NOT NULL,
    NumMov int NOT NULL,
    Descripcion char(15) NOT NULL,
    PRIMARY KEY (NumDetalle)
)
GO

-- Station shifts. The key is given by the inserter (estacionservicio inserts 'AVANCE FOLIO' rows
-- with an explicit number and no state: those placeholders are closed). Estado 0 = open.
CREATE TABLE TCortesTurno (
    NumCorteTurno int NOT NULL,
    NumEs int NOT NULL,
    Descripcion varchar(40) NULL,
    NumDespachador int NOT NULL DEFAULT (0),
    Estado int NOT NULL DEFAULT (1),
    PRIMARY KEY (NumCorteTurno)
)
GO

CREATE TABLE TCortesTurnoDetalle (
    NumCorteTurno int NOT NULL
)
GO

-- Shifts per load position (IDENTITY: estacionservicio sets IDENTITY_INSERT on it).
CREATE TABLE TCortesTurnoPC (
    NumCorteTurno int IDENTITY(1,1) NOT NULL,
    Descripcion varchar(40) NULL,
    VentaTotal decimal(18,2) NOT NULL DEFAULT (0),
    PRIMARY KEY (NumCorteTurno)
)
GO

-- Cash entries and withdrawals; NumCorteTurno 0 = not yet in a shift.
CREATE TABLE TEntradasSalidas (
    NumCorteTurno int NOT NULL DEFAULT (0)
)
GO

CREATE TABLE TTEstadoCambioPrecio (
    EstadoCambioPrecio int NOT NULL,
    Descripcion char(20) NOT NULL,
    PRIMARY KEY (EstadoCambioPrecio)
)
GO

-- Scheduled price changes (alta_cambio_precio inserts without the key and reads @@IDENTITY).
CREATE TABLE TCambiosDePrecio (
    NumCambioDePrecio int IDENTITY(1,1) NOT NULL,
    NumEs int NOT NULL,
    Estado int NOT NULL DEFAULT (0),
    FechaDeEjecucion datetime NOT NULL,
    TiempoLimiteEjecucion int NOT NULL DEFAULT (0),
    NumProductoA int NOT NULL DEFAULT (0),
    NumProductoB int NOT NULL DEFAULT (0),
    NumProductoC int NOT NULL DEFAULT (0),
    NumProductoD int NOT NULL DEFAULT (0),
    PrecioProductoA decimal(18,2) NOT NULL DEFAULT (0),
    PrecioProductoB decimal(18,2) NOT NULL DEFAULT (0),
    PrecioProductoC decimal(18,2) NOT NULL DEFAULT (0),
    PrecioProductoD decimal(18,2) NOT NULL DEFAULT (0),
    PRIMARY KEY (NumCambioDePrecio)
)
GO

-- ---------------------------------------------------------------------------------------------
-- Report work tables (permanent tables, rebuilt on each report run)
-- ---------------------------------------------------------------------------------------------

-- Filled by ReporteConciliacionTanquesDispensarios; read by the Excel report (type 1).
CREATE TABLE TConciliacionTanquesDispensarios (
    FechaInicial datetime NULL,
    FechaFinal datetime NULL,
    Producto int NOT NULL,
    VolumenInicial decimal(18,3) NOT NULL DEFAULT (0),
    VolumenRecepcion decimal(18,3) NOT NULL DEFAULT (0),
    VolumenVentas decimal(18,3) NOT NULL DEFAULT (0),
    VolumenCalculado decimal(18,3) NOT NULL DEFAULT (0),
    VolumenFinal decimal(18,3) NOT NULL DEFAULT (0)
)
GO

-- Filled by VentasDiarias; report 19 reads Select * (column 0 a date, 1-6 numbers).
CREATE TABLE TVentasDiarias (
    Fecha datetime NOT NULL,
    VolumenTotal decimal(18,3) NOT NULL DEFAULT (0),
    VolumenSAT decimal(18,3) NOT NULL DEFAULT (0),
    DifVolumen decimal(18,3) NOT NULL DEFAULT (0),
    MontoTotal decimal(18,2) NOT NULL DEFAULT (0),
    MontoSAT decimal(18,2) NOT NULL DEFAULT (0),
    DifMonto decimal(18,2) NOT NULL DEFAULT (0)
)
GO

-- Report 21 drops TMovsReportes and TMovsReportesSuma before each run; RPExistenciasDiarias
-- creates them again with these same definitions.
CREATE TABLE TMovsReportes (
    Fecha datetime NOT NULL,
    Producto varchar(20) NOT NULL,
    ExistenciaInicial decimal(18,3) NOT NULL DEFAULT (0),
    Recepciones decimal(18,3) NOT NULL DEFAULT (0),
    Ventas decimal(18,3) NOT NULL DEFAULT (0),
    ExistenciaTeorica decimal(18,3) NOT NULL DEFAULT (0),
    ExistenciaFinal decimal(18,3) NOT NULL DEFAULT (0),
    Diferencia decimal(18,3) NOT NULL DEFAULT (0)
)
GO

CREATE TABLE TMovsReportesSuma (
    Fecha datetime NOT NULL,
    Producto int NOT NULL,
    Volumen decimal(18,3) NOT NULL DEFAULT (0),
    Monto decimal(18,2) NOT NULL DEFAULT (0),
    Ventas int NOT NULL DEFAULT (0)
)
GO

-- Report 5 drops TPosCargaASP and rebuilds it with SELECT ... INTO (the chosen positions and
-- their products); ReporteTotalizadoresCoves reads it and fills TPosCargaAux.
CREATE TABLE TPosCargaASP (
    NumEs int NOT NULL,
    NumPosCarga int NOT NULL,
    Producto int NOT NULL,
    DescProd varchar(20) NOT NULL
)
GO

CREATE TABLE TPosCargaAux (
    NumEs int NOT NULL,
    NumPosCarga int NOT NULL,
    Producto int NOT NULL,
    DescProd varchar(20) NOT NULL,
    TotalizadorInicial decimal(18,3) NOT NULL DEFAULT (0),
    TotalizadorFinal decimal(18,3) NOT NULL DEFAULT (0),
    DiferenciaTot decimal(18,3) NOT NULL DEFAULT (0),
    Ventas decimal(18,3) NOT NULL DEFAULT (0),
    Diferencia decimal(18,3) NOT NULL DEFAULT (0)
)
GO
