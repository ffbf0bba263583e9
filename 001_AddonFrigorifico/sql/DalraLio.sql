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
