-- Sales catalog ventas (T-SQL): the procedures over the company's sales documents.

-- The header of one sales document of the company.
CREATE PROCEDURE sp_Encabezado_Sel
    @coddoc int,
    @grudoc int,
    @numinv int
AS
BEGIN
    SELECT *
    FROM Peldarex_91953000..venEncabezado
    WHERE coddoc = @coddoc AND grudoc = @grudoc AND numinv = @numinv
END
GO

-- Saves one sales document header of the company (a new one, or over the stored one keeping its creation data).
CREATE PROCEDURE sp_Grabar_Encabezado_N
    @grudoc int, @coddoc int, @codsii int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,4), @codbod int, @boddes int, @codcen int, @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @codpag int, @plapag int, @codlis int, @codloc int, @codcon int, @codsuc int, @exento decimal(18,2), @codven int,
    @pattra varchar(20), @ruttra int, @digtra varchar(1), @dirdes varchar(100), @regdes varchar(50), @ciudes varchar(50), @comdes varchar(50),
    @coment varchar(250), @motivo int, @codana int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @fecref1 datetime, @fecref2 datetime, @fecref3 datetime, @bodori int = 0
AS
BEGIN
    DECLARE @estado int
    SET @estado = ISNULL((SELECT estado FROM Peldarex_91953000..venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv), 1)
    SET @loging = ISNULL((SELECT loging FROM Peldarex_91953000..venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv), @loging)
    SET @fecing = ISNULL((SELECT fecing FROM Peldarex_91953000..venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv), @fecing)
    DELETE Peldarex_91953000..venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv
    INSERT INTO Peldarex_91953000..venEncabezado (grudoc, coddoc, codsii, numinv, numleg, fecdoc, fecven, rutcte, tipref1, docref1, fecref1,
        tipref2, docref2, fecref2, tipref3, docref3, fecref3, codmon, monpar, codbod, boddes, codcen, flgimp, glosa, gloser,
        subtotal, descuentos, recargos, neto, iva, total, codpag, plapag, codlis, codloc, codcon, codsuc, exento, codven, estado,
        pattra, ruttra, digtra, dirdes, regdes, ciudes, comdes, coment, motivo, codana, loging, fecing, logmod, fecmod)
    VALUES (@grudoc, @coddoc, @codsii, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @fecref1,
        @tipref2, @docref2, @fecref2, @tipref3, @docref3, @fecref3, @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser,
        @subtotal, @descuentos, @recargos, @neto, @iva, @total, @codpag, @plapag, @codlis, @codloc, @codcon, @codsuc, @exento, @codven, @estado,
        @pattra, @ruttra, @digtra, @dirdes, @regdes, @ciudes, @comdes, @coment, @motivo, @codana, @loging, @fecing, @logmod, @fecmod)
END
GO

CREATE PROCEDURE sp_Grabar_Encabezado_A
    @grudoc int, @coddoc int, @codsii int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,4), @codbod int, @boddes int, @codcen int, @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @codpag int, @plapag int, @codlis int, @codloc int, @codcon int, @codsuc int, @exento decimal(18,2), @codven int,
    @pattra varchar(20), @ruttra int, @digtra varchar(1), @dirdes varchar(100), @regdes varchar(50), @ciudes varchar(50), @comdes varchar(50),
    @coment varchar(250), @motivo int, @codana int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @fecref1 datetime, @fecref2 datetime, @fecref3 datetime, @bodori int = 0
AS
    EXEC sp_Grabar_Encabezado_N @grudoc, @coddoc, @codsii, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @tipref2, @docref2,
        @tipref3, @docref3, @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser, @subtotal, @descuentos, @recargos, @neto,
        @iva, @total, @codpag, @plapag, @codlis, @codloc, @codcon, @codsuc, @exento, @codven, @pattra, @ruttra, @digtra, @dirdes, @regdes,
        @ciudes, @comdes, @coment, @motivo, @codana, @loging, @fecing, @logmod, @fecmod, @fecref1, @fecref2, @fecref3, @bodori
GO

CREATE PROCEDURE sp_Grabar_Encabezado_R
    @grudoc int, @coddoc int, @codsii int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,4), @codbod int, @boddes int, @codcen int, @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @codpag int, @plapag int, @codlis int, @codloc int, @codcon int, @codsuc int, @exento decimal(18,2), @codven int,
    @pattra varchar(20), @ruttra int, @digtra varchar(1), @dirdes varchar(100), @regdes varchar(50), @ciudes varchar(50), @comdes varchar(50),
    @coment varchar(250), @motivo int, @codana int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @fecref1 datetime, @fecref2 datetime, @fecref3 datetime, @bodori int = 0
AS
    EXEC sp_Grabar_Encabezado_N @grudoc, @coddoc, @codsii, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @tipref2, @docref2,
        @tipref3, @docref3, @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser, @subtotal, @descuentos, @recargos, @neto,
        @iva, @total, @codpag, @plapag, @codlis, @codloc, @codcon, @codsuc, @exento, @codven, @pattra, @ruttra, @digtra, @dirdes, @regdes,
        @ciudes, @comdes, @coment, @motivo, @codana, @loging, @fecing, @logmod, @fecmod, @fecref1, @fecref2, @fecref3, @bodori
GO

-- Print mark of a sales document of the company ('S' printed, '' not).
CREATE PROCEDURE sp_Marca_Impreso
    @coddoc int,
    @grudoc int,
    @numinv int,
    @flgimp varchar(1) = 'S'
AS
    UPDATE Peldarex_91953000..venEncabezado SET flgimp = @flgimp WHERE coddoc = @coddoc AND grudoc = @grudoc AND numinv = @numinv
GO
