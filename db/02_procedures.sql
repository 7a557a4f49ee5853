-- 02_procedures.sql: the stored procedures and scalar functions of the COVES station database
-- (T-SQL, SQL Server). Their behaviour is worked out from their callers: the parameters they get,
-- the work tables the callers read afterwards, and the base tables those are filled from.
-- Dates arrive as 'dd/mm/yyyy hh:mm' text under SET DATEFORMAT dmy and become datetime parameters.
-- Sales are TMovs rows with NumPosCarga > 0; receptions are TRecepcion rows with TipoRegistro 'DR';
-- stock is the sum of the tank readings (TExistenciasTanques) taken together (within 30 seconds),
-- as existencia_auna_fecha.aspx reads it.

-- ---------------------------------------------------------------------------------------------
-- Scalar functions
-- ---------------------------------------------------------------------------------------------

-- dbo.NumManguera: hose number of a load position for a product (the NumMangueraN of the slot
-- whose ProductoN is that product, 0 if none). Called by estado_dispensarios and autoservicio_visual.
CREATE FUNCTION dbo.NumManguera(@NumPosCarga int, @NumEs int, @Producto int)
RETURNS int
AS
BEGIN
    DECLARE @r int
    SELECT @r = CASE
                    WHEN @Producto <= 0 THEN 0
                    WHEN Producto1 = @Producto THEN NumManguera1
                    WHEN Producto2 = @Producto THEN NumManguera2
                    WHEN Producto3 = @Producto THEN NumManguera3
                    ELSE 0
                END
    FROM TPosCarga
    WHERE NumPosCarga = @NumPosCarga AND NumEs = @NumEs
    SET @r = ISNULL(@r, 0)
    RETURN @r
END
GO

-- dbo.FechaExistencia: time of the station's tank reading that stands for the stock at @Fecha (the
-- last one at or before it, else the first one after it; NULL when there is none). Used by the
-- stock reports below.
CREATE FUNCTION dbo.FechaExistencia(@NumEs int, @Fecha datetime)
RETURNS datetime
AS
BEGIN
    DECLARE @r datetime
    SELECT @r = MAX(Fecha) FROM TExistenciasTanques WHERE NumEs = @NumEs AND Fecha <= @Fecha
    IF @r IS NULL
        SELECT @r = MIN(Fecha) FROM TExistenciasTanques WHERE NumEs = @NumEs AND Fecha > @Fecha
    RETURN @r
END
GO

-- dbo.ExistenciaProducto: stock of a product (all its tanks) in the readings taken at @FechaLectura
-- (within 30 seconds, as existencia_auna_fecha groups them); 0 when there is none. Used by the
-- stock reports below.
CREATE FUNCTION dbo.ExistenciaProducto(@NumEs int, @Producto int, @FechaLectura datetime)
RETURNS decimal(18,3)
AS
BEGIN
    DECLARE @r decimal(18,3)
    SELECT @r = SUM(TExistenciasTanques.VolumenTotal)
    FROM TExistenciasTanques, TTanques
    WHERE TExistenciasTanques.NumEs = @NumEs
      AND TTanques.NumEs = TExistenciasTanques.NumEs
      AND TTanques.NumTanque = TExistenciasTanques.NumTanque
      AND TTanques.Producto = @Producto
      AND TExistenciasTanques.Fecha BETWEEN DATEADD(second, -30, @FechaLectura) AND DATEADD(second, 30, @FechaLectura)
    SET @r = ISNULL(@r, 0)
    RETURN @r
END
GO

-- ---------------------------------------------------------------------------------------------
-- Reports (003 reporte_dispensarios / reporte_dispensarios_excel)
-- ---------------------------------------------------------------------------------------------

-- ReporteConciliacionTanquesDispensarios: per product of the station, stock at the tank readings
-- that open and close the period, receptions and dispenser sales between them (sales with
-- Cancelado <= @Canceladas: 1 = not cancelled, 2 = all, 0 = only valid; sale types 6 and 7 left
-- out), theoretical stock and final stock. Fills TConciliacionTanquesDispensarios and returns it,
-- columns 0 and 1 being the reading dates. Called by reporte_dispensarios (type 1, binds the rows)
-- and reporte_dispensarios_excel (type 1, reads the table).
CREATE PROCEDURE ReporteConciliacionTanquesDispensarios
    @NumEs int,
    @FechaInicial datetime,
    @FechaFinal datetime,
    @Canceladas int
AS
BEGIN
    DECLARE @FechaIni datetime, @FechaFin datetime, @Producto int
    DECLARE @VolIni decimal(18,3), @VolRec decimal(18,3), @VolVen decimal(18,3), @VolFin decimal(18,3)

    DELETE FROM TConciliacionTanquesDispensarios

    SET @FechaIni = dbo.FechaExistencia(@NumEs, @FechaInicial)
    SET @FechaFin = dbo.FechaExistencia(@NumEs, @FechaFinal)

    IF @FechaIni IS NOT NULL AND @FechaFin IS NOT NULL AND @FechaFin >= @FechaIni
    BEGIN
        SELECT @Producto = MIN(Producto) FROM TProductos WHERE Tipo = 1 AND Producto > 0
        WHILE @Producto IS NOT NULL
        BEGIN
            IF EXISTS (SELECT * FROM TTanques WHERE NumEs = @NumEs AND Producto = @Producto)
            BEGIN
                SET @VolIni = dbo.ExistenciaProducto(@NumEs, @Producto, @FechaIni)
                SET @VolFin = dbo.ExistenciaProducto(@NumEs, @Producto, @FechaFin)

                SELECT @VolRec = ISNULL(SUM(TRecepcion.VolumenRecepcion), 0)
                FROM TRecepcion, TTanques
                WHERE TRecepcion.NumEs = @NumEs
                  AND TRecepcion.TipoRegistro = 'DR'
                  AND TTanques.NumEs = TRecepcion.NumEs
                  AND TTanques.NumTanque = TRecepcion.NumTanque
                  AND TTanques.Producto = @Producto
                  AND TRecepcion.FechaRecepcion > @FechaIni
                  AND TRecepcion.FechaRecepcion <= @FechaFin

                SELECT @VolVen = ISNULL(SUM(Volumen), 0)
                FROM TMovs
                WHERE NumEs = @NumEs
                  AND Producto = @Producto
                  AND NumPosCarga > 0
                  AND Cancelado <= @Canceladas
                  AND TipoVenta NOT IN (6, 7)
                  AND Fecha > @FechaIni
                  AND Fecha <= @FechaFin

                INSERT INTO TConciliacionTanquesDispensarios
                    (FechaInicial, FechaFinal, Producto, VolumenInicial, VolumenRecepcion, VolumenVentas, VolumenCalculado, VolumenFinal)
                VALUES
                    (@FechaIni, @FechaFin, @Producto, @VolIni, @VolRec, @VolVen, @VolIni + @VolRec - @VolVen, @VolFin)
            END
            SELECT @Producto = MIN(Producto) FROM TProductos WHERE Tipo = 1 AND Producto > @Producto
        END
    END

    SELECT 'Fecha Inicial' = FechaInicial,
           'Fecha Final' = FechaFinal,
           Producto = (SELECT Descripcion FROM TProductos WHERE Producto = TConciliacionTanquesDispensarios.Producto),
           'Existencia Inicial' = STR(VolumenInicial, 12, 3),
           'Recepciones' = STR(VolumenRecepcion, 12, 3),
           'Ventas Dispensarios' = STR(VolumenVentas, 12, 3),
           'Existencia Teorica' = STR(VolumenCalculado, 12, 3),
           'Existencia Final' = STR(VolumenFinal, 12, 3),
           Diferencia = STR(VolumenFinal - VolumenCalculado, 12, 3)
    FROM TConciliacionTanquesDispensarios
    ORDER BY TConciliacionTanquesDispensarios.Producto
END
GO

-- RPExistenciasDiarias: day by day from @FechaInicial (each day starts at its hour, the station's
-- cut hour) to @FechaFinal, per product of the station: opening stock, receptions, sales (not
-- cancelled, sale types 6 and 7 left out), theoretical stock, closing stock and difference. The
-- report page drops TMovsReportes and TMovsReportesSuma first, so they are created again here;
-- TMovsReportesSuma keeps the daily sales per product. Returns no rows: the caller selects
-- TMovsReportes in the same batch. Called by reporte_dispensarios (type 21).
CREATE PROCEDURE RPExistenciasDiarias
    @FechaInicial datetime,
    @FechaFinal datetime
AS
BEGIN
    DECLARE @NumEs int, @Dia datetime, @DiaFin datetime, @Producto int, @FechaIni datetime, @FechaFin datetime
    DECLARE @VolIni decimal(18,3), @VolRec decimal(18,3), @VolVen decimal(18,3), @VolFin decimal(18,3)

    IF NOT EXISTS (SELECT * FROM dbo.sysobjects WHERE id = object_id(N'[dbo].[TMovsReportes]') AND OBJECTPROPERTY(id, N'IsUserTable') = 1)
        CREATE TABLE dbo.TMovsReportes (
            Fecha datetime NOT NULL,
            Producto varchar(20) NOT NULL,
            ExistenciaInicial decimal(18,3) NOT NULL DEFAULT (0),
            Recepciones decimal(18,3) NOT NULL DEFAULT (0),
            Ventas decimal(18,3) NOT NULL DEFAULT (0),
            ExistenciaTeorica decimal(18,3) NOT NULL DEFAULT (0),
            ExistenciaFinal decimal(18,3) NOT NULL DEFAULT (0),
            Diferencia decimal(18,3) NOT NULL DEFAULT (0)
        )
    IF NOT EXISTS (SELECT * FROM dbo.sysobjects WHERE id = object_id(N'[dbo].[TMovsReportesSuma]') AND OBJECTPROPERTY(id, N'IsUserTable') = 1)
        CREATE TABLE dbo.TMovsReportesSuma (
            Fecha datetime NOT NULL,
            Producto int NOT NULL,
            Volumen decimal(18,3) NOT NULL DEFAULT (0),
            Monto decimal(18,2) NOT NULL DEFAULT (0),
            Ventas int NOT NULL DEFAULT (0)
        )
    DELETE FROM TMovsReportes
    DELETE FROM TMovsReportesSuma

    SELECT @NumEs = MIN(NumEs) FROM TEstaciones WHERE NumEs > 0

    SET @Dia = @FechaInicial
    WHILE @Dia < @FechaFinal
    BEGIN
        SET @DiaFin = DATEADD(day, 1, @Dia)
        IF @DiaFin > @FechaFinal
            SET @DiaFin = @FechaFinal

        INSERT INTO TMovsReportesSuma (Fecha, Producto, Volumen, Monto, Ventas)
        SELECT @Dia, Producto, SUM(Volumen), SUM(Monto), COUNT(*)
        FROM TMovs
        WHERE NumEs = @NumEs
          AND NumPosCarga > 0
          AND Producto > 0
          AND Cancelado <= 1
          AND TipoVenta NOT IN (6, 7)
          AND Fecha >= @Dia
          AND Fecha < @DiaFin
        GROUP BY Producto

        SET @FechaIni = dbo.FechaExistencia(@NumEs, @Dia)
        SET @FechaFin = dbo.FechaExistencia(@NumEs, @DiaFin)

        IF @FechaIni IS NOT NULL
        BEGIN
            SELECT @Producto = MIN(Producto) FROM TProductos WHERE Tipo = 1 AND Producto > 0
            WHILE @Producto IS NOT NULL
            BEGIN
                IF EXISTS (SELECT * FROM TTanques WHERE NumEs = @NumEs AND Producto = @Producto)
                BEGIN
                    SET @VolIni = dbo.ExistenciaProducto(@NumEs, @Producto, @FechaIni)
                    SET @VolFin = dbo.ExistenciaProducto(@NumEs, @Producto, @FechaFin)

                    SELECT @VolRec = ISNULL(SUM(TRecepcion.VolumenRecepcion), 0)
                    FROM TRecepcion, TTanques
                    WHERE TRecepcion.NumEs = @NumEs
                      AND TRecepcion.TipoRegistro = 'DR'
                      AND TTanques.NumEs = TRecepcion.NumEs
                      AND TTanques.NumTanque = TRecepcion.NumTanque
                      AND TTanques.Producto = @Producto
                      AND TRecepcion.FechaRecepcion >= @Dia
                      AND TRecepcion.FechaRecepcion < @DiaFin

                    SELECT @VolVen = ISNULL(SUM(Volumen), 0)
                    FROM TMovsReportesSuma
                    WHERE Fecha = @Dia AND Producto = @Producto

                    INSERT INTO TMovsReportes
                        (Fecha, Producto, ExistenciaInicial, Recepciones, Ventas, ExistenciaTeorica, ExistenciaFinal, Diferencia)
                    SELECT @Dia, Descripcion, @VolIni, @VolRec, @VolVen, @VolIni + @VolRec - @VolVen, @VolFin,
                           @VolFin - (@VolIni + @VolRec - @VolVen)
                    FROM TProductos
                    WHERE Producto = @Producto
                END
                SELECT @Producto = MIN(Producto) FROM TProductos WHERE Tipo = 1 AND Producto > @Producto
            END
        END

        SET @Dia = DATEADD(day, 1, @Dia)
    END
END
GO

-- VentasDiarias: day by day from @FechaInicial (each day starts at its hour, the station's cut
-- hour) to @FechaFinal, the dispenser sales of fuel products as report 16 (ResumenVentas) sums
-- them: all volume, volume with Cancelado <= 1 ("SAT"), their difference, and the same three for
-- the amount. Only days with sales get a row. Fills TVentasDiarias (column 0 the day, 1-6 numbers);
-- called by reporte_dispensarios (type 19), which then selects the table.
CREATE PROCEDURE VentasDiarias
    @FechaInicial datetime,
    @FechaFinal datetime
AS
BEGIN
    DECLARE @Dia datetime, @DiaFin datetime

    DELETE FROM TVentasDiarias

    SET @Dia = @FechaInicial
    WHILE @Dia < @FechaFinal
    BEGIN
        SET @DiaFin = DATEADD(day, 1, @Dia)
        IF @DiaFin > @FechaFinal
            SET @DiaFin = @FechaFinal

        IF EXISTS (SELECT * FROM TMovs
                   WHERE NumPosCarga > 0
                     AND Producto IN (SELECT Producto FROM TProductos WHERE Tipo = 1 AND Producto > 0)
                     AND Fecha >= @Dia AND Fecha < @DiaFin)
            INSERT INTO TVentasDiarias (Fecha, VolumenTotal, VolumenSAT, DifVolumen, MontoTotal, MontoSAT, DifMonto)
            SELECT @Dia,
                   SUM(Volumen),
                   SUM(CASE WHEN Cancelado <= 1 THEN Volumen ELSE 0 END),
                   SUM(CASE WHEN Cancelado <= 1 THEN 0 ELSE Volumen END),
                   SUM(Monto),
                   SUM(CASE WHEN Cancelado <= 1 THEN Monto ELSE 0 END),
                   SUM(CASE WHEN Cancelado <= 1 THEN 0 ELSE Monto END)
            FROM TMovs
            WHERE NumPosCarga > 0
              AND Producto IN (SELECT Producto FROM TProductos WHERE Tipo = 1 AND Producto > 0)
              AND Fecha >= @Dia AND Fecha < @DiaFin

        SET @Dia = DATEADD(day, 1, @Dia)
    END
END
GO

-- ReporteTotalizadoresCoves: for each position and product in TPosCargaASP (which the report page
-- rebuilds from the chosen positions), the pump totalizer at the start (first sale's totalizer
-- minus its volume) and at the end of the period, their difference, the volume of the registered
-- sales and the absolute difference between the two, from the sales that carry a totalizer (the
-- same figures the Excel variant computes directly). Fills TPosCargaAux; called by
-- reporte_dispensarios (type 5), which then selects it.
CREATE PROCEDURE ReporteTotalizadoresCoves
    @FechaInicial datetime,
    @FechaFinal datetime
AS
BEGIN
    DELETE FROM TPosCargaAux

    INSERT INTO TPosCargaAux (NumEs, NumPosCarga, Producto, DescProd, TotalizadorInicial, TotalizadorFinal, DiferenciaTot, Ventas, Diferencia)
    SELECT NumEs, NumPosCarga, Producto, DescProd, 0, 0, 0, 0, 0
    FROM TPosCargaASP

    UPDATE TPosCargaAux
    SET TotalizadorInicial = ISNULL((SELECT MIN(Totalizador - Volumen) FROM TMovs
                                     WHERE TMovs.NumEs = TPosCargaAux.NumEs
                                       AND TMovs.NumPosCarga = TPosCargaAux.NumPosCarga
                                       AND TMovs.Producto = TPosCargaAux.Producto
                                       AND TMovs.Totalizador > 0
                                       AND TMovs.Fecha BETWEEN @FechaInicial AND @FechaFinal), 0),
        TotalizadorFinal = ISNULL((SELECT MAX(Totalizador) FROM TMovs
                                   WHERE TMovs.NumEs = TPosCargaAux.NumEs
                                     AND TMovs.NumPosCarga = TPosCargaAux.NumPosCarga
                                     AND TMovs.Producto = TPosCargaAux.Producto
                                     AND TMovs.Totalizador > 0
                                     AND TMovs.Fecha BETWEEN @FechaInicial AND @FechaFinal), 0),
        Ventas = ISNULL((SELECT SUM(Volumen) FROM TMovs
                         WHERE TMovs.NumEs = TPosCargaAux.NumEs
                           AND TMovs.NumPosCarga = TPosCargaAux.NumPosCarga
                           AND TMovs.Producto = TPosCargaAux.Producto
                           AND TMovs.Totalizador > 0
                           AND TMovs.Fecha BETWEEN @FechaInicial AND @FechaFinal), 0)

    UPDATE TPosCargaAux
    SET DiferenciaTot = TotalizadorFinal - TotalizadorInicial

    UPDATE TPosCargaAux
    SET Diferencia = ABS(Ventas - DiferenciaTot)
END
GO

-- ---------------------------------------------------------------------------------------------
-- Station administration (011 estacionservicio, 017 depuracion_inicial)
-- ---------------------------------------------------------------------------------------------

-- FinalizarTurno: closes an open station shift (Estado 0 -> 1) and stamps the dispatcher's last
-- cut date. The third value (always 0 from the caller) is not used. Called by estacionservicio
-- when dispatch by zones is switched off ("Exec FinalizarTurno <turno>, <despachador>, 0").
CREATE PROCEDURE FinalizarTurno
    @NumCorteTurno int,
    @NumDespachador int,
    @Opcion int
AS
BEGIN
    UPDATE TCortesTurno
    SET Estado = 1
    WHERE NumCorteTurno = @NumCorteTurno AND Estado = 0

    UPDATE TDespachadores
    SET FechaUltCorte = GETDATE()
    WHERE NumDesp = @NumDespachador AND NumDesp > 0
END
GO

-- AbonoDespachador: credits @Monto to a dispatcher's balance (Saldo + @Monto) and records the
-- movement in TMovs (TipoMov 4, previous and new balance, no position or product). Called by
-- estacionservicio's automatic adjustment for negative balances ('ABONO AJUSTE AUTOMATICO').
CREATE PROCEDURE AbonoDespachador
    @NumEs int,
    @NumDespachador int,
    @NumUsuario int,
    @Monto decimal(18,2),
    @Descripcion varchar(60)
AS
BEGIN
    DECLARE @SaldoAnt decimal(18,2)
    SELECT @SaldoAnt = Saldo FROM TDespachadores WHERE NumDesp = @NumDespachador
    IF @SaldoAnt IS NULL
        RETURN
    SET @Monto = ISNULL(@Monto, 0)

    UPDATE TDespachadores
    SET Saldo = @SaldoAnt + @Monto
    WHERE NumDesp = @NumDespachador

    INSERT INTO TMovs (Fecha, NumEs, NumPosCarga, Producto, TipoVenta, TipoMov, Descripcion, Volumen, Monto, Cancelado,
                       NumEmpresa, NumConductor, NumVehiculo, NumDespachador, NumUsuario, NumDepto, SaldoAnt, Saldo)
    VALUES (GETDATE(), @NumEs, 0, 0, 0, 4, @Descripcion, 0, @Monto, 0,
            0, 0, 0, @NumDespachador, @NumUsuario, 0, @SaldoAnt, @SaldoAnt + @Monto)
END
GO

-- CargoDespachador: charges @Monto to a dispatcher's balance (Saldo - @Monto) and records the
-- movement in TMovs (TipoMov 5). Called by estacionservicio's automatic adjustment for zero or
-- positive balances ('CARGO AJUSTE AUTOMATICO').
CREATE PROCEDURE CargoDespachador
    @NumEs int,
    @NumDespachador int,
    @NumUsuario int,
    @Monto decimal(18,2),
    @Descripcion varchar(60)
AS
BEGIN
    DECLARE @SaldoAnt decimal(18,2)
    SELECT @SaldoAnt = Saldo FROM TDespachadores WHERE NumDesp = @NumDespachador
    IF @SaldoAnt IS NULL
        RETURN
    SET @Monto = ISNULL(@Monto, 0)

    UPDATE TDespachadores
    SET Saldo = @SaldoAnt - @Monto
    WHERE NumDesp = @NumDespachador

    INSERT INTO TMovs (Fecha, NumEs, NumPosCarga, Producto, TipoVenta, TipoMov, Descripcion, Volumen, Monto, Cancelado,
                       NumEmpresa, NumConductor, NumVehiculo, NumDespachador, NumUsuario, NumDepto, SaldoAnt, Saldo)
    VALUES (GETDATE(), @NumEs, 0, 0, 0, 5, @Descripcion, 0, @Monto, 0,
            0, 0, 0, @NumDespachador, @NumUsuario, 0, @SaldoAnt, @SaldoAnt - @Monto)
END
GO

-- InicializarEstacion: starts the station's operation afresh. Clears the operating history
-- (movements, receptions, stock readings, tank and dispenser states, print queue, shifts, cash
-- entries, self-service log), resets the live state of the load positions and the dispatchers'
-- balances, sets the COVES control dates to now and logs the event; catalogs, configuration, users
-- and the audit log stay. Called by estacionservicio's "Inicializar estacion" button.
CREATE PROCEDURE InicializarEstacion
AS
BEGIN
    DELETE FROM TDetallesMovs
    DELETE FROM TImpresionesPend
    DELETE FROM TMovs
    DELETE FROM TRecepcion
    DELETE FROM TExistenciasTanques
    DELETE FROM TEstadosTanques
    DELETE FROM TEstadosDispensarios
    DELETE FROM TCortesTurnoDetalle
    DELETE FROM TCortesTurno
    DELETE FROM TCortesTurnoPC
    DELETE FROM TEntradasSalidas
    DELETE FROM TBitacora

    UPDATE TPosCarga
    SET EstadoActual = 0, Producto = 0, Monto = 0, Volumen = 0, Prepago = 0, IdPrePago = NULL, MontoAut = 0,
        NumMov = 0, FechaMov = GETDATE(), DisplayR1 = '', DisplayR2 = '', SecDespacho = 0,
        NumEmpresa = 0, NumConductor = 0, NumVehiculo = 0, NumDespachador = 0, FechaCorte = GETDATE()

    UPDATE TDespachadores
    SET Saldo = 0, FechaUltCorte = GETDATE()

    UPDATE TFechasCoves
    SET Fecha = GETDATE()

    INSERT INTO TBitacoraCoves (NumEs, Descripcion)
    SELECT NumEs, 'Inicializacion de Estacion' FROM TEstaciones WHERE NumEs > 0
END
GO

-- vxc: the initial purge. Deletes the operating records dated between @FechaInicial (the end of
-- the previous purge) and @FechaFinal: movements (with their comments and print-queue entries),
-- receptions (with the documents of the purged headers), stock readings, tank and dispenser
-- states; then records @FechaFinal in Tvr as the new last purge date. Called by
-- depuracion_inicial ("Exec dbo.vxc @FechaInicial, @FechaFinal", inside a transaction).
CREATE PROCEDURE vxc
    @FechaInicial datetime,
    @FechaFinal datetime
AS
BEGIN
    DELETE FROM TDetallesMovs
    WHERE NumMov IN (SELECT NumMov FROM TMovs WHERE Fecha BETWEEN @FechaInicial AND @FechaFinal)

    DELETE FROM TImpresionesPend
    WHERE NumMov IN (SELECT NumMov FROM TMovs WHERE Fecha BETWEEN @FechaInicial AND @FechaFinal)

    DELETE FROM TMovs
    WHERE Fecha BETWEEN @FechaInicial AND @FechaFinal

    DELETE FROM TRecepcion
    WHERE TipoRegistro = 'DD'
      AND NumRelacion IN (SELECT NumRecepcion FROM TRecepcion
                          WHERE TipoRegistro = '0' AND FechaRecepcion BETWEEN @FechaInicial AND @FechaFinal)

    DELETE FROM TRecepcion
    WHERE FechaRecepcion BETWEEN @FechaInicial AND @FechaFinal

    DELETE FROM TExistenciasTanques
    WHERE Fecha BETWEEN @FechaInicial AND @FechaFinal

    DELETE FROM TEstadosTanques
    WHERE Fecha BETWEEN @FechaInicial AND @FechaFinal

    DELETE FROM TEstadosDispensarios
    WHERE Fecha BETWEEN @FechaInicial AND @FechaFinal

    INSERT INTO Tvr (Fechaf) VALUES (@FechaFinal)
END
GO
