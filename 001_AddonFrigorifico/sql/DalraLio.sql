-- Plant catalog DalraLio (T-SQL): releases ("liberaciones") of product and their reception into stock entries.

CREATE TABLE Liberacion_Enc (
    numdoc int NOT NULL PRIMARY KEY,
    bodega int NULL,
    fecha_docto datetime NULL,
    fecha_liberacion datetime NULL,
    firma_liberacion varchar(50) NULL,
    fecha_recepcion datetime NULL,
    firma_recepcion varchar(50) NULL,
    tipo_unidad_adi int NULL,
    estado int NULL DEFAULT 0,
    impreso varchar(1) NULL,
    entrada int NULL DEFAULT 0,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL,
    fecmod datetime NULL DEFAULT GETDATE()
)
GO

CREATE TABLE Liberacion_Det (
    numdoc int NOT NULL,
    numlin int NOT NULL,
    nota_venta int NULL,
    codigo_articulo varchar(30) NULL,
    cantidad_kilos decimal(18,4) NULL DEFAULT 0,
    cantidad_adi decimal(18,4) NULL DEFAULT 0,
    costo decimal(18,6) NULL DEFAULT 0,
    PRIMARY KEY (numdoc, numlin)
)
GO

-- One row per line of a release that has been received into a stock entry.
CREATE PROCEDURE sp_revaloriza_entradas
AS
BEGIN
    SET NOCOUNT ON
    SELECT d.cantidad_adi,
           d.costo AS costo_kg,
           d.cantidad_kilos,
           d.nota_venta,
           d.numdoc,
           e.entrada,
           d.numlin
    FROM   Liberacion_Det d
           INNER JOIN Liberacion_Enc e ON e.numdoc = d.numdoc
    WHERE  e.entrada > 0
    ORDER BY d.numdoc, d.numlin
END
GO

CREATE PROCEDURE sp_Actualiza_Costo_Liberacion
    @numdoc int,
    @numlin int,
    @costo decimal(18,6)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Liberacion_Det
    SET    costo = @costo
    WHERE  numdoc = @numdoc AND numlin = @numlin
END
GO

-- Plant parameters: one row (order-note, quote and release counters, rates).
CREATE TABLE Parametros (
    año int NULL DEFAULT 0, mes int NULL DEFAULT 0, coninventario int NULL DEFAULT 0, valida_oc int NULL DEFAULT 0, corre_notapedido int NULL DEFAULT 0,
    corre_cotizacion int NULL DEFAULT 0, corre_liberacion int NULL DEFAULT 0, modifica_fecha int NULL DEFAULT 0, anulacion int NULL DEFAULT 0, valida_cotizacion int NULL DEFAULT 0,
    interes_cotizacion decimal(18,4) NULL DEFAULT 0, version varchar(20) NULL,
    cierre_map decimal(18,4) NULL DEFAULT 0, materiales_insumos decimal(18,4) NULL DEFAULT 0, cliche decimal(18,4) NULL DEFAULT 0, conos decimal(18,4) NULL DEFAULT 0,
    tintap_map decimal(18,4) NULL DEFAULT 0, tintap_selderix decimal(18,4) NULL DEFAULT 0, tintap_hdb decimal(18,4) NULL DEFAULT 0, tintap_film decimal(18,4) NULL DEFAULT 0, tintap_fea decimal(18,4) NULL DEFAULT 0,
    solventep_map decimal(18,4) NULL DEFAULT 0, solventep_selderix decimal(18,4) NULL DEFAULT 0, solventep_hdb decimal(18,4) NULL DEFAULT 0, solventep_film decimal(18,4) NULL DEFAULT 0, solventep_fea decimal(18,4) NULL DEFAULT 0,
    tintad_map decimal(18,4) NULL DEFAULT 0, tintad_selderix decimal(18,4) NULL DEFAULT 0, tintad_hdb decimal(18,4) NULL DEFAULT 0, tintad_film decimal(18,4) NULL DEFAULT 0, tintad_fea decimal(18,4) NULL DEFAULT 0,
    solvented_map decimal(18,4) NULL DEFAULT 0, solvented_selderix decimal(18,4) NULL DEFAULT 0, solvented_hdb decimal(18,4) NULL DEFAULT 0, solvented_film decimal(18,4) NULL DEFAULT 0, solvented_fea decimal(18,4) NULL DEFAULT 0,
    extrusion_map decimal(18,4) NULL DEFAULT 0, extrusion_selderix decimal(18,4) NULL DEFAULT 0, extrusion_hdb decimal(18,4) NULL DEFAULT 0, extrusion_film decimal(18,4) NULL DEFAULT 0, extrusion_fea decimal(18,4) NULL DEFAULT 0,
    impresion_map decimal(18,4) NULL DEFAULT 0, impresion_selderix decimal(18,4) NULL DEFAULT 0, impresion_hdb decimal(18,4) NULL DEFAULT 0, impresion_film decimal(18,4) NULL DEFAULT 0, impresion_fea decimal(18,4) NULL DEFAULT 0,
    sellado_map decimal(18,4) NULL DEFAULT 0, sellado_selderix decimal(18,4) NULL DEFAULT 0, sellado_hdb decimal(18,4) NULL DEFAULT 0, sellado_film decimal(18,4) NULL DEFAULT 0, sellado_fea decimal(18,4) NULL DEFAULT 0,
    corte_map decimal(18,4) NULL DEFAULT 0, corte_selderix decimal(18,4) NULL DEFAULT 0, corte_hdb decimal(18,4) NULL DEFAULT 0, corte_film decimal(18,4) NULL DEFAULT 0, corte_fea decimal(18,4) NULL DEFAULT 0,
    tf01_map decimal(18,4) NULL DEFAULT 0, tm01_map decimal(18,4) NULL DEFAULT 0, tf02_map decimal(18,4) NULL DEFAULT 0, tm02_map decimal(18,4) NULL DEFAULT 0, tf03_map decimal(18,4) NULL DEFAULT 0, tm03_map decimal(18,4) NULL DEFAULT 0, tf04_map decimal(18,4) NULL DEFAULT 0, tm04_map decimal(18,4) NULL DEFAULT 0, tf05_map decimal(18,4) NULL DEFAULT 0, tm05_map decimal(18,4) NULL DEFAULT 0, tf06_map decimal(18,4) NULL DEFAULT 0, tm06_map decimal(18,4) NULL DEFAULT 0, tf07_map decimal(18,4) NULL DEFAULT 0, tm07_map decimal(18,4) NULL DEFAULT 0, tf08_map decimal(18,4) NULL DEFAULT 0, tm08_map decimal(18,4) NULL DEFAULT 0,
    tf09_map decimal(18,4) NULL DEFAULT 0, tm09_map decimal(18,4) NULL DEFAULT 0, tf10_map decimal(18,4) NULL DEFAULT 0, tm10_map decimal(18,4) NULL DEFAULT 0, tf11_map decimal(18,4) NULL DEFAULT 0, tm11_map decimal(18,4) NULL DEFAULT 0, tf12_map decimal(18,4) NULL DEFAULT 0, tm12_map decimal(18,4) NULL DEFAULT 0, tf13_map decimal(18,4) NULL DEFAULT 0, tm13_map decimal(18,4) NULL DEFAULT 0, tf14_map decimal(18,4) NULL DEFAULT 0, tm14_map decimal(18,4) NULL DEFAULT 0, tf15_map decimal(18,4) NULL DEFAULT 0, tm15_map decimal(18,4) NULL DEFAULT 0,
    tf01_selderix decimal(18,4) NULL DEFAULT 0, tm01_selderix decimal(18,4) NULL DEFAULT 0, tf02_selderix decimal(18,4) NULL DEFAULT 0, tm02_selderix decimal(18,4) NULL DEFAULT 0, tf03_selderix decimal(18,4) NULL DEFAULT 0, tm03_selderix decimal(18,4) NULL DEFAULT 0, tf04_selderix decimal(18,4) NULL DEFAULT 0, tm04_selderix decimal(18,4) NULL DEFAULT 0, tf05_selderix decimal(18,4) NULL DEFAULT 0, tm05_selderix decimal(18,4) NULL DEFAULT 0, tf06_selderix decimal(18,4) NULL DEFAULT 0, tm06_selderix decimal(18,4) NULL DEFAULT 0, tf07_selderix decimal(18,4) NULL DEFAULT 0, tm07_selderix decimal(18,4) NULL DEFAULT 0, tf08_selderix decimal(18,4) NULL DEFAULT 0, tm08_selderix decimal(18,4) NULL DEFAULT 0,
    tf09_selderix decimal(18,4) NULL DEFAULT 0, tm09_selderix decimal(18,4) NULL DEFAULT 0, tf10_selderix decimal(18,4) NULL DEFAULT 0, tm10_selderix decimal(18,4) NULL DEFAULT 0, tf11_selderix decimal(18,4) NULL DEFAULT 0, tm11_selderix decimal(18,4) NULL DEFAULT 0, tf12_selderix decimal(18,4) NULL DEFAULT 0, tm12_selderix decimal(18,4) NULL DEFAULT 0, tf13_selderix decimal(18,4) NULL DEFAULT 0, tm13_selderix decimal(18,4) NULL DEFAULT 0, tf14_selderix decimal(18,4) NULL DEFAULT 0, tm14_selderix decimal(18,4) NULL DEFAULT 0, tf15_selderix decimal(18,4) NULL DEFAULT 0, tm15_selderix decimal(18,4) NULL DEFAULT 0,
    tf01_hdb decimal(18,4) NULL DEFAULT 0, tm01_hdb decimal(18,4) NULL DEFAULT 0, tf02_hdb decimal(18,4) NULL DEFAULT 0, tm02_hdb decimal(18,4) NULL DEFAULT 0, tf03_hdb decimal(18,4) NULL DEFAULT 0, tm03_hdb decimal(18,4) NULL DEFAULT 0, tf04_hdb decimal(18,4) NULL DEFAULT 0, tm04_hdb decimal(18,4) NULL DEFAULT 0, tf05_hdb decimal(18,4) NULL DEFAULT 0, tm05_hdb decimal(18,4) NULL DEFAULT 0, tf06_hdb decimal(18,4) NULL DEFAULT 0, tm06_hdb decimal(18,4) NULL DEFAULT 0, tf07_hdb decimal(18,4) NULL DEFAULT 0, tm07_hdb decimal(18,4) NULL DEFAULT 0, tf08_hdb decimal(18,4) NULL DEFAULT 0, tm08_hdb decimal(18,4) NULL DEFAULT 0,
    tf09_hdb decimal(18,4) NULL DEFAULT 0, tm09_hdb decimal(18,4) NULL DEFAULT 0, tf10_hdb decimal(18,4) NULL DEFAULT 0, tm10_hdb decimal(18,4) NULL DEFAULT 0, tf11_hdb decimal(18,4) NULL DEFAULT 0, tm11_hdb decimal(18,4) NULL DEFAULT 0, tf12_hdb decimal(18,4) NULL DEFAULT 0, tm12_hdb decimal(18,4) NULL DEFAULT 0, tf13_hdb decimal(18,4) NULL DEFAULT 0, tm13_hdb decimal(18,4) NULL DEFAULT 0, tf14_hdb decimal(18,4) NULL DEFAULT 0, tm14_hdb decimal(18,4) NULL DEFAULT 0, tf15_hdb decimal(18,4) NULL DEFAULT 0, tm15_hdb decimal(18,4) NULL DEFAULT 0,
    tf01_film decimal(18,4) NULL DEFAULT 0, tm01_film decimal(18,4) NULL DEFAULT 0, tf02_film decimal(18,4) NULL DEFAULT 0, tm02_film decimal(18,4) NULL DEFAULT 0, tf03_film decimal(18,4) NULL DEFAULT 0, tm03_film decimal(18,4) NULL DEFAULT 0, tf04_film decimal(18,4) NULL DEFAULT 0, tm04_film decimal(18,4) NULL DEFAULT 0, tf05_film decimal(18,4) NULL DEFAULT 0, tm05_film decimal(18,4) NULL DEFAULT 0, tf06_film decimal(18,4) NULL DEFAULT 0, tm06_film decimal(18,4) NULL DEFAULT 0, tf07_film decimal(18,4) NULL DEFAULT 0, tm07_film decimal(18,4) NULL DEFAULT 0, tf08_film decimal(18,4) NULL DEFAULT 0, tm08_film decimal(18,4) NULL DEFAULT 0,
    tf09_film decimal(18,4) NULL DEFAULT 0, tm09_film decimal(18,4) NULL DEFAULT 0, tf10_film decimal(18,4) NULL DEFAULT 0, tm10_film decimal(18,4) NULL DEFAULT 0, tf11_film decimal(18,4) NULL DEFAULT 0, tm11_film decimal(18,4) NULL DEFAULT 0, tf12_film decimal(18,4) NULL DEFAULT 0, tm12_film decimal(18,4) NULL DEFAULT 0, tf13_film decimal(18,4) NULL DEFAULT 0, tm13_film decimal(18,4) NULL DEFAULT 0, tf14_film decimal(18,4) NULL DEFAULT 0, tm14_film decimal(18,4) NULL DEFAULT 0, tf15_film decimal(18,4) NULL DEFAULT 0, tm15_film decimal(18,4) NULL DEFAULT 0,
    tf01_fea decimal(18,4) NULL DEFAULT 0, tm01_fea decimal(18,4) NULL DEFAULT 0, tf02_fea decimal(18,4) NULL DEFAULT 0, tm02_fea decimal(18,4) NULL DEFAULT 0, tf03_fea decimal(18,4) NULL DEFAULT 0, tm03_fea decimal(18,4) NULL DEFAULT 0, tf04_fea decimal(18,4) NULL DEFAULT 0, tm04_fea decimal(18,4) NULL DEFAULT 0, tf05_fea decimal(18,4) NULL DEFAULT 0, tm05_fea decimal(18,4) NULL DEFAULT 0, tf06_fea decimal(18,4) NULL DEFAULT 0, tm06_fea decimal(18,4) NULL DEFAULT 0, tf07_fea decimal(18,4) NULL DEFAULT 0, tm07_fea decimal(18,4) NULL DEFAULT 0, tf08_fea decimal(18,4) NULL DEFAULT 0, tm08_fea decimal(18,4) NULL DEFAULT 0,
    tf09_fea decimal(18,4) NULL DEFAULT 0, tm09_fea decimal(18,4) NULL DEFAULT 0, tf10_fea decimal(18,4) NULL DEFAULT 0, tm10_fea decimal(18,4) NULL DEFAULT 0, tf11_fea decimal(18,4) NULL DEFAULT 0, tm11_fea decimal(18,4) NULL DEFAULT 0, tf12_fea decimal(18,4) NULL DEFAULT 0, tm12_fea decimal(18,4) NULL DEFAULT 0, tf13_fea decimal(18,4) NULL DEFAULT 0, tm13_fea decimal(18,4) NULL DEFAULT 0, tf14_fea decimal(18,4) NULL DEFAULT 0, tm14_fea decimal(18,4) NULL DEFAULT 0, tf15_fea decimal(18,4) NULL DEFAULT 0, tm15_fea decimal(18,4) NULL DEFAULT 0
)
GO
INSERT INTO Parametros (año, mes, corre_notapedido, corre_cotizacion, corre_liberacion, version) VALUES (2026, 1, 0, 0, 0, '1.0')
GO

-- A release with its lines, warehouse, articles and the order notes they were released for.
CREATE PROCEDURE sp_Liberacion_Sel
    @numdoc int
AS
    SELECT d.numlin, e.bodega, b.nombod, e.fecha_docto, e.fecha_liberacion, e.fecha_recepcion, e.estado, e.impreso,
           d.codigo_articulo, a.nomart, d.nota_venta, d.cantidad_kilos, e.tipo_unidad_adi, NULL AS nomuni, NULL AS abruni, d.cantidad_adi,
           (SELECT SUM(l.cantidad) FROM Peldarex_91953000..CotNotaPedido_Detalle l
            WHERE l.coddoc = 2 AND l.numdoc = d.nota_venta AND l.cod_articulo = d.codigo_articulo) AS cantidad_pro,
           (SELECT SUM(x.cantidad_kilos) FROM Liberacion_Det x WHERE x.nota_venta = d.nota_venta AND x.codigo_articulo = d.codigo_articulo) AS cantidad_lib,
           n.fecha_ingreso, n.cotizacion, n.orden_compra, n.cliente, c.digcte, c.nomcte, d.costo, e.entrada,
           (SELECT SUM(x.cantidad_kilos * x.costo) FROM Liberacion_Det x WHERE x.numdoc = e.numdoc) AS costo_enc,
           d.cantidad_kilos * d.costo AS costo_tot_kg,
           CASE WHEN d.cantidad_adi > 0 THEN d.cantidad_kilos * d.costo / d.cantidad_adi ELSE 0 END AS costo_uni_adi
    FROM Liberacion_Enc e
         LEFT JOIN Liberacion_Det d ON d.numdoc = e.numdoc
         LEFT JOIN Peldarex_91953000..InvBodega b ON b.codbod = e.bodega
         LEFT JOIN Peldarex_91953000..InvArticulos a ON a.codbus = d.codigo_articulo
         LEFT JOIN Peldarex_91953000..CotNotaPedido n ON n.coddoc = 2 AND n.numdoc = d.nota_venta
         LEFT JOIN Peldarex_91953000..conCtacte c ON c.rutcte = n.cliente
    WHERE e.numdoc = @numdoc
    ORDER BY d.numlin
GO

-- Saves a release header (a new one, or over the stored one keeping its creation data).
CREATE PROCEDURE sp_Liberacion_Enc_Graba
    @numdoc int, @bodega int, @fecha_docto datetime, @fecha_liberacion datetime, @firma_liberacion varchar(50),
    @fecha_recepcion datetime, @firma_recepcion varchar(50), @tipo_unidad_adi int, @estado int, @entrada int, @login varchar(20)
AS
BEGIN
    IF EXISTS (SELECT 1 FROM Liberacion_Enc WHERE numdoc = @numdoc)
        UPDATE Liberacion_Enc
        SET    bodega = @bodega, fecha_docto = @fecha_docto, fecha_liberacion = @fecha_liberacion, firma_liberacion = @firma_liberacion,
               fecha_recepcion = @fecha_recepcion, firma_recepcion = @firma_recepcion, tipo_unidad_adi = @tipo_unidad_adi,
               estado = @estado, entrada = @entrada, logmod = @login, fecmod = GETDATE()
        WHERE  numdoc = @numdoc
    ELSE
        INSERT INTO Liberacion_Enc (numdoc, bodega, fecha_docto, fecha_liberacion, firma_liberacion, fecha_recepcion, firma_recepcion,
            tipo_unidad_adi, estado, impreso, entrada, loging, logmod)
        VALUES (@numdoc, @bodega, @fecha_docto, @fecha_liberacion, @firma_liberacion, @fecha_recepcion, @firma_recepcion,
            @tipo_unidad_adi, @estado, '', @entrada, @login, @login)
END
GO

CREATE PROCEDURE sp_Liberacion_Det_Graba
    @numdoc int, @numlin int, @nota_venta int, @codigo_articulo varchar(30),
    @cantidad_kilos decimal(18,4), @cantidad_adi decimal(18,4), @costo decimal(18,6)
AS
BEGIN
    DELETE Liberacion_Det WHERE numdoc = @numdoc AND numlin = @numlin
    INSERT INTO Liberacion_Det (numdoc, numlin, nota_venta, codigo_articulo, cantidad_kilos, cantidad_adi, costo)
    VALUES (@numdoc, @numlin, @nota_venta, @codigo_articulo, @cantidad_kilos, @cantidad_adi, @costo)
END
GO

-- The stock entry (inventory document number) that received the release.
CREATE PROCEDURE sp_Graba_EntradaLiberacion
    @numdoc int,
    @entrada int,
    @fecha_recepcion datetime
AS
    UPDATE Liberacion_Enc SET entrada = @entrada, fecha_recepcion = @fecha_recepcion, fecmod = GETDATE() WHERE numdoc = @numdoc
GO

-- @tipo 1 deletes the release's lines (to save them again), 2 the whole release.
CREATE PROCEDURE sp_Liberacion_Del
    @numdoc int,
    @tipo int,
    @tipo_eliminacion int = 0
AS
BEGIN
    DELETE Liberacion_Det WHERE numdoc = @numdoc
    IF @tipo = 2
        DELETE Liberacion_Enc WHERE numdoc = @numdoc
END
GO

-- Print mark of a release (@tipo 3): 'S' printed, '' not.
CREATE PROCEDURE sp_Marca_Impreso
    @tipo int,
    @numdoc int,
    @impreso varchar(1)
AS
    UPDATE Liberacion_Enc SET impreso = @impreso WHERE numdoc = @numdoc
GO

-- The highest release number stored (0 when none).
CREATE PROCEDURE sp_Ultimo_Docto
    @tipo int
AS
    SELECT ISNULL(MAX(numdoc), 0) AS numdoc FROM Liberacion_Enc
GO

-- The stock entry that received release @numdoc.
CREATE PROCEDURE sp_BuscaLiberacionenEntrada
    @numdoc int
AS
    SELECT entrada AS numinv FROM Liberacion_Enc WHERE numdoc = @numdoc AND entrada > 0
GO
