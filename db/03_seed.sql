-- 03_seed.sql: the plainest seed data of the COVES station database (T-SQL, SQL Server).
-- Catalogs the pages only read, the 0 rows the code's inner joins need, one station (NumEs 1),
-- and the options granted to user number 1. The users themselves are not seeded: the first
-- sign-in creates 'Administrador' (NumUsuarioCoves 1) and 'SAT' (2) (AccesoCoves.ValidarUsuarioCOVES).
-- Dates are written 'yyyy-mm-ddThh:mi:ss', which SQL Server reads the same under any DATEFORMAT.

-- The one service station.
INSERT INTO TEstaciones (NumEs, RazonSocial, Siglas, ClavePemex, RFC, Direccion, Colonia, Ciudad, Estado, CodigoPostal, Telefono, Fax, IVA, HoraActPresupuestos, TimeOutImpresion, PeriodoDeReintentos, MontoImpAutomatica, IntervaloMinutosCoves, OpcionesEstacion, DespachoPorZonas, HoraCorteGasolinera, PrecioEnVentasManuales, NumImpAutoServicio, DirIPCodiServer, PuertoCodiServer, DHCPServer, MascaraSubred, PuertaEnlace) VALUES (1, 'ESTACION DE SERVICIO', 'ES-0001', 'E00001', 'XAXX010101000', 'AV. PRINCIPAL 100', 'CENTRO', 'MONTERREY', 19, '64000', '8100000000', '8100000001', 16, '2001-01-01T07:00:00', 30, 5, 0, 5, '00000000000', 0, '2001-01-01T06:00:00', 0, 0, '127.0.0.1', '8000', '127.0.0.1', '255.255.255.0', '127.0.0.1')
GO

-- Mexican states (INEGI numbering).
INSERT INTO TEstados (Estado, Descripcion) VALUES (1, 'AGUASCALIENTES')
INSERT INTO TEstados (Estado, Descripcion) VALUES (2, 'BAJA CALIFORNIA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (3, 'BAJA CALIFORNIA SUR')
INSERT INTO TEstados (Estado, Descripcion) VALUES (4, 'CAMPECHE')
INSERT INTO TEstados (Estado, Descripcion) VALUES (5, 'COAHUILA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (6, 'COLIMA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (7, 'CHIAPAS')
INSERT INTO TEstados (Estado, Descripcion) VALUES (8, 'CHIHUAHUA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (9, 'DISTRITO FEDERAL')
INSERT INTO TEstados (Estado, Descripcion) VALUES (10, 'DURANGO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (11, 'GUANAJUATO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (12, 'GUERRERO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (13, 'HIDALGO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (14, 'JALISCO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (15, 'ESTADO DE MEXICO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (16, 'MICHOACAN')
INSERT INTO TEstados (Estado, Descripcion) VALUES (17, 'MORELOS')
INSERT INTO TEstados (Estado, Descripcion) VALUES (18, 'NAYARIT')
INSERT INTO TEstados (Estado, Descripcion) VALUES (19, 'NUEVO LEON')
INSERT INTO TEstados (Estado, Descripcion) VALUES (20, 'OAXACA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (21, 'PUEBLA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (22, 'QUERETARO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (23, 'QUINTANA ROO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (24, 'SAN LUIS POTOSI')
INSERT INTO TEstados (Estado, Descripcion) VALUES (25, 'SINALOA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (26, 'SONORA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (27, 'TABASCO')
INSERT INTO TEstados (Estado, Descripcion) VALUES (28, 'TAMAULIPAS')
INSERT INTO TEstados (Estado, Descripcion) VALUES (29, 'TLAXCALA')
INSERT INTO TEstados (Estado, Descripcion) VALUES (30, 'VERACRUZ')
INSERT INTO TEstados (Estado, Descripcion) VALUES (31, 'YUCATAN')
INSERT INTO TEstados (Estado, Descripcion) VALUES (32, 'ZACATECAS')
GO

-- Products. 0 'NINGUNO' first: the position pages' product lists (Tipo = 1) start at the first row,
-- and every other list and report filters Producto > 0.
INSERT INTO TProductos (Producto, Descripcion, Tipo, ClavePemex) VALUES (0, 'NINGUNO', 1, '0')
INSERT INTO TProductos (Producto, Descripcion, Tipo, ClavePemex) VALUES (1, 'MAGNA', 1, '32011')
INSERT INTO TProductos (Producto, Descripcion, Tipo, ClavePemex) VALUES (2, 'PREMIUM', 1, '32012')
INSERT INTO TProductos (Producto, Descripcion, Tipo, ClavePemex) VALUES (3, 'DIESEL', 1, '34006')
GO

-- Pemex states (tanks; the state each operation mode reports).
INSERT INTO TTEstadoPemex (EstadoPemex, Descripcion, Siglas) VALUES (0, 'FUERA DE OPERACION', 'F')
INSERT INTO TTEstadoPemex (EstadoPemex, Descripcion, Siglas) VALUES (1, 'OPERANDO', 'O')
INSERT INTO TTEstadoPemex (EstadoPemex, Descripcion, Siglas) VALUES (2, 'MANTENIMIENTO', 'M')
GO

-- Operation modes of a load position; 1 and 2 must be shown (listar_modo_operacion labels them).
INSERT INTO TTModoOperPC (ModoOperPC, Descripcion, Mostrar, EstadoPemex) VALUES (1, 'DETENIDO', 1, 0)
INSERT INTO TTModoOperPC (ModoOperPC, Descripcion, Mostrar, EstadoPemex) VALUES (2, 'COVES', 1, 1)
INSERT INTO TTModoOperPC (ModoOperPC, Descripcion, Mostrar, EstadoPemex) VALUES (3, 'AUTOSERVICIO', 1, 1)
GO

-- Live states of a load position (TPosCarga.EstadoActual).
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (0, 'SIN INSTRUCCIONES')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (1, 'ESPERANDO')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (2, 'DETENIDO MANUAL')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (3, 'DETENIDO POR VOLUMEN')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (4, 'DETENIDO POR MONTO')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (5, 'DETENIDO POR PRECIO')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (6, 'LISTA PARA CARGAR')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (7, 'DESPACHANDO')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (8, 'FIN DE DESPACHO')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (9, 'PREPAGO AUTORIZANDO')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (10, 'ESPERANDO RETIRAR PISTOLA')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (11, 'FIN DE AUTORIZACION')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (12, 'PREPAGO INCOMPLETO')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (13, 'POLL NIVEL')
INSERT INTO TTEstadoPC (EstadoPC, Descripcion) VALUES (14, 'AUTORIZADO')
GO

-- Tank-gauge console types.
INSERT INTO TTipoConsolaTT (TipoConsolaTT, Descripcion) VALUES (1, 'VEEDER ROOT TLS-350')
INSERT INTO TTipoConsolaTT (TipoConsolaTT, Descripcion) VALUES (2, 'VEEDER ROOT TLS-300')
INSERT INTO TTipoConsolaTT (TipoConsolaTT, Descripcion) VALUES (3, 'VEEDER ROOT TLS-450')
GO

-- Dispenser types.
INSERT INTO TTipoDisp (TipoDisp, Descripcion) VALUES (1, 'WAYNE')
INSERT INTO TTipoDisp (TipoDisp, Descripcion) VALUES (2, 'GILBARCO')
INSERT INTO TTipoDisp (TipoDisp, Descripcion) VALUES (3, 'TOKHEIM')
INSERT INTO TTipoDisp (TipoDisp, Descripcion) VALUES (4, 'BENNETT')
GO

-- Sale types (6 and 7 are not sales: the reports leave them out).
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (0, 'CONTADO')
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (1, 'CREDITO')
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (2, 'TARJETA BANCARIA')
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (3, 'VALES')
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (4, 'PREPAGO')
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (5, 'AUTOCONSUMO')
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (6, 'JARREO')
INSERT INTO TTipoVenta (TipoVenta, Descripcion) VALUES (7, 'CALIBRACION')
GO

-- User types (TipoUsuarioCoves: 0 administrator, 3 SAT as the sign-in creates them).
INSERT INTO TTipoUsuariosCoves (TipoUsuarioCoves, Descripcion) VALUES (0, 'ADMINISTRADOR')
INSERT INTO TTipoUsuariosCoves (TipoUsuarioCoves, Descripcion) VALUES (1, 'SUPERVISOR')
INSERT INTO TTipoUsuariosCoves (TipoUsuarioCoves, Descripcion) VALUES (2, 'DESPACHADOR')
INSERT INTO TTipoUsuariosCoves (TipoUsuarioCoves, Descripcion) VALUES (3, 'SAT')
GO

-- Price-change states (TCambiosDePrecio.Estado; a new change is 0). listar_cambios_precio paints
-- the rows whose state reads 'Cancelado' (a case-sensitive comparison in the page).
INSERT INTO TTEstadoCambioPrecio (EstadoCambioPrecio, Descripcion) VALUES (0, 'PENDIENTE')
INSERT INTO TTEstadoCambioPrecio (EstadoCambioPrecio, Descripcion) VALUES (1, 'EN EJECUCION')
INSERT INTO TTEstadoCambioPrecio (EstadoCambioPrecio, Descripcion) VALUES (2, 'APLICADO')
INSERT INTO TTEstadoCambioPrecio (EstadoCambioPrecio, Descripcion) VALUES (3, 'Cancelado')
INSERT INTO TTEstadoCambioPrecio (EstadoCambioPrecio, Descripcion) VALUES (4, 'ERROR')
GO

-- Row 0 of the tables the pump-state query joins with INNER joins (TPosCarga defaults to 0).
INSERT INTO TEmpresas (NumEmpresa, RazonSocial, Siglas) VALUES (0, 'PUBLICO EN GENERAL', 'PUBLICO')
GO

INSERT INTO TConductores (NumConductor, SobreNombre) VALUES (0, 'NINGUNO')
GO

INSERT INTO TVehiculos (NumVehiculo, Placas) VALUES (0, 'NINGUNO')
GO

INSERT INTO TDespachadores (NumDesp, Nombre, SobreNombre, Identificador, Saldo) VALUES (0, 'NINGUNO', 'NINGUNO', '0', 0)
GO

-- Option catalog: the codes the pages check (Permiso) and the menus list (coves.aspx, menu_arriba).
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (11, 'Programacion de Autoservicio', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (12, 'General', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (13, 'Clientes', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (14, 'Bitacora', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (43, 'Usuarios', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (41, 'Eliminar Usuarios', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (42, 'Modificar Usuarios', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (51, 'Reportes', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (53, 'Configuracion', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (55, 'Cambios de Precio', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (69, 'Nuevo Cambio de Precio', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (57, 'Reportes Generales', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (93, 'Reportes por Posicion de Carga y Totalizadores', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (95, 'Reportes Simplificados', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (97, 'Reportes Completos', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (99, 'Reportes Diferenciales', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (63, 'Reportes Personalizados', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (67, 'Autoservicio', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (71, 'Modo de Operacion de Posiciones de Carga', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (73, 'Registrar Merma', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (91, 'Administracion de la Estacion y Bitacora', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (120, 'SQL VELLARO', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (101, 'Tanques y Recepciones', 0)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (103, 'Existencias', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (105, 'Recepciones', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (107, 'Estado de Dispensarios', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (109, 'Recepcion Manual', 1)
INSERT INTO TOpcionesCoves (Opcion, Descripcion, Nivel) VALUES (110, 'Capturar Recepciones', 1)
GO

-- User number 1 (the 'Administrador' the first sign-in creates) gets every option.
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 11)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 12)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 13)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 14)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 41)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 42)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 43)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 51)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 53)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 55)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 57)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 63)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 67)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 69)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 71)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 73)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 91)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 93)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 95)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 97)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 99)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 101)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 103)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 105)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 107)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 109)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 110)
INSERT INTO TOpcionesCovesAut (NumUsuarioCoves, Opcion) VALUES (1, 120)
GO

-- Configuration variables the configuration page edits.
INSERT INTO TConfiguracion (ID, Variable, Valor, Configurable) VALUES (1, 'DirectorioArchivosSAT', 'C:\controlvolumetrico', 1)
INSERT INTO TConfiguracion (ID, Variable, Valor, Configurable) VALUES (2, 'DiasRespaldo', '30', 1)
INSERT INTO TConfiguracion (ID, Variable, Valor, Configurable) VALUES (3, 'ImprimirTicketAutoservicio', '1', 1)
GO

INSERT INTO TConfiguracionFE (ID, Variable, Valor, Configurable) VALUES (1, 'SerieFactura', 'A', 1)
INSERT INTO TConfiguracionFE (ID, Variable, Valor, Configurable) VALUES (2, 'FolioInicialFactura', '1', 1)
INSERT INTO TConfiguracionFE (ID, Variable, Valor, Configurable) VALUES (3, 'LugarExpedicion', 'MONTERREY, NUEVO LEON', 1)
GO

-- Control dates of the station service (fechas_coves.aspx).
INSERT INTO TFechasCoves (NumEs, NumControl, Descripcion, Fecha) VALUES (1, 1, 'ULTIMO ARCHIVO DE VENTAS', '2009-01-01T00:00:00')
INSERT INTO TFechasCoves (NumEs, NumControl, Descripcion, Fecha) VALUES (1, 2, 'ULTIMO ARCHIVO DE RECEPCIONES', '2009-01-01T00:00:00')
INSERT INTO TFechasCoves (NumEs, NumControl, Descripcion, Fecha) VALUES (1, 3, 'ULTIMO ARCHIVO DE EXISTENCIAS', '2009-01-01T00:00:00')
GO

-- The purge control row: depuracion_inicial needs a last purge date to start from.
INSERT INTO Tvr (Fechaf) VALUES ('2009-01-01T00:00:00')
GO
