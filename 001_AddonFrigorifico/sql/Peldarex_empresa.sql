-- Company catalog Peldarex_<empresa_id> (T-SQL): warehouses, inventory and sales documents, animal movements and report templates.

CREATE TABLE Bodega (
    codbod int NOT NULL PRIMARY KEY,
    nombod varchar(50) NULL
)
GO

CREATE TABLE invEncabezado (
    coddoc int NOT NULL,
    numinv int NOT NULL,
    numleg int NULL,
    fecdoc datetime NULL,
    fecven datetime NULL,
    rutcte int NULL,
    tipref1 int NULL,
    docref1 int NULL,
    tipref2 int NULL,
    docref2 int NULL,
    tipref3 int NULL,
    docref3 int NULL,
    codmon int NULL,
    monpar decimal(18,6) NULL,
    codbod int NULL,
    boddes int NULL,
    codcen int NULL,
    flgimp varchar(1) NULL,
    glosa varchar(250) NULL,
    gloser varchar(250) NULL,
    subtotal decimal(18,2) NULL DEFAULT 0,
    descuentos decimal(18,2) NULL DEFAULT 0,
    recargos decimal(18,2) NULL DEFAULT 0,
    neto decimal(18,2) NULL DEFAULT 0,
    iva decimal(18,2) NULL DEFAULT 0,
    total decimal(18,2) NULL DEFAULT 0,
    cantidad_total decimal(18,4) NULL DEFAULT 0,
    subtotaladi decimal(18,2) NULL DEFAULT 0,
    descuentosadi decimal(18,2) NULL DEFAULT 0,
    recargosadi decimal(18,2) NULL DEFAULT 0,
    netoadi decimal(18,2) NULL DEFAULT 0,
    ivaadi decimal(18,2) NULL DEFAULT 0,
    totaladi decimal(18,2) NULL DEFAULT 0,
    estado int NULL DEFAULT 0,
    codpag int NULL,
    plapag int NULL,
    codlis int NULL,
    coment varchar(250) NULL,
    codsuc int NULL,
    codcon int NULL,
    conpro int NULL,
    exento decimal(18,2) NULL DEFAULT 0,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL,
    fecmod datetime NULL DEFAULT GETDATE(),
    bodori int NULL,
    desori int NULL,
    tipo int NULL,
    item int NULL,
    cerrado int NULL DEFAULT 0,
    motivoCierre varchar(250) NULL,
    marcaexento int NULL DEFAULT 0,
    PRIMARY KEY (coddoc, numinv)
)
GO

CREATE TABLE invDetalle (
    coddoc int NOT NULL,
    numinv int NOT NULL,
    numlin int NOT NULL,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL,
    fecmod datetime NULL DEFAULT GETDATE(),
    codbod int NULL,
    boddes int NULL,
    codfam varchar(10) NULL,
    codsub varchar(10) NULL,
    codart varchar(20) NULL,
    nomart varchar(100) NULL,
    codbus varchar(30) NULL,
    coduni int NULL,
    cantidad decimal(18,4) NULL DEFAULT 0,
    salcan decimal(18,4) NULL DEFAULT 0,
    unialt int NULL,
    canalt decimal(18,4) NULL DEFAULT 0,
    preuni decimal(18,6) NULL DEFAULT 0,
    pretot decimal(18,2) NULL DEFAULT 0,
    preuniadi decimal(18,6) NULL DEFAULT 0,
    pretotadi decimal(18,2) NULL DEFAULT 0,
    glolin varchar(250) NULL,
    costo decimal(18,6) NULL DEFAULT 0,
    fecent datetime NULL,
    fecdoc datetime NULL,
    numlinorden int NULL,
    PRIMARY KEY (coddoc, numinv, numlin)
)
GO

-- New unit cost of one line of a stock-entry movement (numinv is the movement's unique number).
CREATE PROCEDURE sp_invActualiza_Costo_Entrada
    @numinv int,
    @numlin int,
    @preuni decimal(18,6)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE invDetalle
    SET    preuni = @preuni,
           pretot = cantidad * @preuni
    WHERE  numinv = @numinv AND numlin = @numlin
END
GO

-- Header totals from the lines: subtotal and neto are the sum of pretot, total = neto + iva.
CREATE PROCEDURE sp_invActualiza_Encabezados
AS
BEGIN
    SET NOCOUNT ON
    UPDATE invEncabezado
    SET    subtotal = ISNULL((SELECT SUM(d.pretot) FROM invDetalle d
                              WHERE d.coddoc = invEncabezado.coddoc AND d.numinv = invEncabezado.numinv), 0)
    UPDATE invEncabezado
    SET    neto = subtotal,
           total = subtotal + ISNULL(iva, 0)
END
GO

-- Report templates edited in FrmDiseñadorPesaje ('plantillaPesaje', 'plantillaOrdenFaena').
CREATE TABLE AddFrigFormatos (
    nombre_archivo varchar(50) NOT NULL PRIMARY KEY,
    archivo varbinary(max) NULL,
    loging varchar(20) NULL,
    fecing datetime NULL,
    logmod varchar(20) NULL,
    fecmod datetime NULL
)
GO

-- Animal movements (entry parts): header and one line per animal.
CREATE TABLE addFrigMovAnimalEnc (
    correlativo bigint NOT NULL PRIMARY KEY,
    destino bigint NULL,
    rut bigint NULL,
    sucursal bigint NULL,
    contacto varchar(20) NULL,
    fechaingreso datetime NULL,
    tipoorigen bigint NULL,
    origen bigint NULL,
    comuna bigint NULL,
    ciudad varchar(50) NULL,
    irecepcion varchar(50) NULL,
    guiafactura varchar(50) NULL,
    guialibretrans varchar(50) NULL,
    tiporeferencia bigint NULL,
    observaciones varchar(250) NULL,
    marca varchar(50) NULL,
    corral varchar(50) NULL,
    parteentrada bigint NULL,
    estado bigint NULL,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL,
    fecmod datetime NULL
)
GO

CREATE TABLE addFrigMovAnimalDetalle (
    idcorrelativo bigint NOT NULL,
    linea bigint NOT NULL,
    tipoanimal bigint NULL,
    codigoinicial varchar(50) NULL,
    kgsinicial decimal(18,2) NULL,
    precioinicial decimal(18,2) NULL,
    totalinicial decimal(18,2) NULL,
    codigointerno varchar(50) NULL,
    kgsizquierdo decimal(18,2) NULL,
    kgsderecho decimal(18,2) NULL,
    kgstotal decimal(18,2) NULL,
    categoria bigint NULL,
    clase bigint NULL,
    certificacion varchar(50) NULL,
    tipodocizquierdo bigint NULL,
    docizquierdo bigint NULL,
    tipodocderecho bigint NULL,
    docderecho bigint NULL,
    tipodoctotal bigint NULL,
    doctotal bigint NULL,
    tiposaneamiento bigint NULL,
    docsaneamiento bigint NULL,
    saneamiento bigint NULL,
    decomiso bigint NULL,
    obsingreso varchar(250) NULL,
    obsproceso varchar(250) NULL,
    numeroFaena int NULL,
    fechafaena datetime NULL,
    loging varchar(20) NULL,
    fecing datetime NULL,
    logmod varchar(20) NULL,
    fecmod datetime NULL,
    PRIMARY KEY (idcorrelativo, linea)
)
GO

CREATE TABLE addFrigOrdenFaenamiento (
    numeroOrden int NOT NULL PRIMARY KEY,
    fechaOrden datetime NULL,
    loging varchar(20) NULL,
    feching datetime NULL,
    logmod varchar(20) NULL,
    fechmod datetime NULL
)
GO

-- Company data for the templates, from the companies registered in Peldarex.
CREATE PROCEDURE sp_AddFrigPlantilla_Empresa
    @rutempresa varchar(20)
AS
BEGIN
    SELECT empresa, rutemp, digemp, diremp, ciudad, comuna, fonemp1, emaemp, giremp
    FROM Peldarex..Empresas
    WHERE rutemp = @rutempresa
END
GO

-- Weighing template: the movement @filtro with its animals.
CREATE PROCEDURE sp_AddFrigPlantillaPesaje
    @filtro bigint,
    @diseño int
AS
BEGIN
    SELECT E.correlativo, E.rut, E.fechaingreso, E.guiafactura, E.guialibretrans, E.marca, E.corral,
           D.linea, D.tipoanimal, D.codigoinicial, D.codigointerno, D.kgsizquierdo, D.kgsderecho, D.kgstotal, D.fechafaena
    FROM addFrigMovAnimalEnc E
    INNER JOIN addFrigMovAnimalDetalle D ON D.idcorrelativo = E.correlativo
    WHERE E.correlativo = @filtro
    ORDER BY D.linea
END
GO

-- Slaughter order template: the animals of order @filtro, then the order's date.
CREATE PROCEDURE sp_AddFrigPlantillaOrden
    @filtro int,
    @diseño int
AS
BEGIN
    SELECT O.numeroOrden, D.idcorrelativo, D.linea, D.tipoanimal, D.codigointerno, D.kgsizquierdo, D.kgsderecho, D.kgstotal, D.fechafaena
    FROM addFrigOrdenFaenamiento O
    INNER JOIN addFrigMovAnimalDetalle D ON D.numeroFaena = O.numeroOrden
    WHERE O.numeroOrden = @filtro
    ORDER BY D.idcorrelativo, D.linea

    SELECT numeroOrden, fechaOrden
    FROM addFrigOrdenFaenamiento
    WHERE numeroOrden = @filtro
END
GO

-- Sales document types; grudoc 10 is the sales group.
CREATE TABLE venDocumentos (
    coddoc int NOT NULL PRIMARY KEY,
    grudoc int NOT NULL,
    nomdoc varchar(50) NOT NULL,
    codsii int NOT NULL
)
GO
INSERT INTO venDocumentos (coddoc, grudoc, nomdoc, codsii) VALUES (1, 10, 'FACTURA ELECTRONICA', 33)
INSERT INTO venDocumentos (coddoc, grudoc, nomdoc, codsii) VALUES (2, 10, 'FACTURA EXENTA ELECTRONICA', 34)
INSERT INTO venDocumentos (coddoc, grudoc, nomdoc, codsii) VALUES (3, 10, 'GUIA DE DESPACHO ELECTRONICA', 52)
INSERT INTO venDocumentos (coddoc, grudoc, nomdoc, codsii) VALUES (4, 10, 'NOTA DE DEBITO ELECTRONICA', 56)
INSERT INTO venDocumentos (coddoc, grudoc, nomdoc, codsii) VALUES (5, 10, 'NOTA DE CREDITO ELECTRONICA', 61)
GO

-- Sales document headers.
CREATE TABLE venEncabezado (
    grudoc int NOT NULL,
    coddoc int NOT NULL,
    numinv int NOT NULL,
    codsii int NULL,
    numleg int NULL,
    fecdoc datetime NULL,
    fecven datetime NULL,
    rutcte int NULL,
    tipref1 int NULL, docref1 int NULL, fecref1 datetime NULL,
    tipref2 int NULL, docref2 int NULL, fecref2 datetime NULL,
    tipref3 int NULL, docref3 int NULL, fecref3 datetime NULL,
    codmon int NULL,
    monpar decimal(18,4) NULL,
    codbod int NULL,
    boddes int NULL,
    codcen int NULL,
    flgimp char(1) NULL,
    glosa varchar(250) NULL,
    gloser varchar(250) NULL,
    subtotal decimal(18,2) NULL,
    descuentos decimal(18,2) NULL,
    recargos decimal(18,2) NULL,
    neto decimal(18,2) NULL,
    iva decimal(18,2) NULL,
    total decimal(18,2) NULL,
    subtotaladi decimal(18,2) NULL,
    descuentosadi decimal(18,2) NULL,
    recargosadi decimal(18,2) NULL,
    netoadi decimal(18,2) NULL,
    ivaadi decimal(18,2) NULL,
    totaladi decimal(18,2) NULL,
    codpag int NULL,
    plapag int NULL,
    codlis int NULL,
    codloc int NULL,
    codcon int NULL,
    codsuc int NULL,
    exento decimal(18,2) NULL,
    codven int NULL,
    estado int NULL,
    pattra varchar(20) NULL,
    ruttra int NULL,
    digtra char(1) NULL,
    dirdes varchar(100) NULL,
    regdes varchar(50) NULL,
    ciudes varchar(50) NULL,
    comdes varchar(50) NULL,
    coment varchar(250) NULL,
    motivo int NULL,
    codana int NULL,
    loging varchar(20) NULL,
    fecing datetime NULL,
    logmod varchar(20) NULL,
    fecmod datetime NULL,
    PRIMARY KEY (grudoc, coddoc, numinv)
)
GO

-- Customer and supplier accounts.
CREATE TABLE conCtacte (
    rutcte int NOT NULL PRIMARY KEY,
    digcte varchar(1) NULL,
    nomcte varchar(100) NULL,
    girocte varchar(100) NULL,
    dircte varchar(100) NULL,
    comcte varchar(50) NULL,
    ciucte varchar(50) NULL,
    fonocte varchar(20) NULL,
    emacte varchar(100) NULL,
    codpag int NULL,
    plapag int NULL,
    codlis int NULL,
    codven int NULL,
    retenedor int NULL DEFAULT 0,
    estado int NULL DEFAULT 0
)
GO

-- Articles, found by their search code codbus.
CREATE TABLE InvArticulos (
    codbus varchar(30) NOT NULL PRIMARY KEY,
    codfam varchar(10) NULL,
    codsub varchar(10) NULL,
    codart varchar(20) NULL,
    nomart varchar(100) NULL,
    coduni int NULL,
    precio decimal(18,6) NULL DEFAULT 0,
    costo decimal(18,6) NULL DEFAULT 0,
    imp_adi int NULL DEFAULT 0,
    exento int NULL DEFAULT 0,
    controlstock int NULL DEFAULT 1
)
GO

-- The company's branches.
CREATE TABLE priSucursales (
    codsuc int NOT NULL PRIMARY KEY,
    nomsuc varchar(50) NULL
)
GO
INSERT INTO priSucursales (codsuc, nomsuc) VALUES (1, 'CASA MATRIZ')
GO

-- Animal movements: farms and fairs, regions and communes, ODEPA prices.

-- Master data and price lists.
-- Cost centres.
CREATE TABLE CentroCosto (
    codcen int NOT NULL PRIMARY KEY,
    nomcen varchar(50) NOT NULL DEFAULT '',
    coment varchar(250) NOT NULL DEFAULT ''
)
GO
INSERT INTO CentroCosto (codcen, nomcen, coment) VALUES (1, 'FAENA', '')
GO

-- Payment terms: candia days, tippag 0 cash / 1 credit.
CREATE TABLE CondicionPago (
    codpag int NOT NULL PRIMARY KEY,
    nompag varchar(50) NULL,
    candia int NULL DEFAULT 0,
    tippag int NULL DEFAULT 0,
    coment varchar(250) NULL,
    loging varchar(20) NULL,
    fecing datetime NULL,
    logmod varchar(20) NULL,
    fecmod datetime NULL
)
GO
INSERT INTO CondicionPago (codpag, nompag, candia, tippag, coment) VALUES (1, 'CONTADO', 0, 0, '')
INSERT INTO CondicionPago (codpag, nompag, candia, tippag, coment) VALUES (2, 'CREDITO 30 DIAS', 30, 1, '')
GO

-- Currencies; mandec 'S' when amounts carry decimals.
CREATE TABLE conMonedas (
    codmon int NOT NULL PRIMARY KEY,
    nommon varchar(30) NOT NULL DEFAULT '',
    sigmon varchar(5) NOT NULL DEFAULT '',
    mandec varchar(1) NOT NULL DEFAULT 'N'
)
GO
INSERT INTO conMonedas (codmon, nommon, sigmon, mandec) VALUES (1, 'PESO', '$', 'N')
INSERT INTO conMonedas (codmon, nommon, sigmon, mandec) VALUES (2, 'DOLAR', 'US$', 'S')
GO

-- Exchange rate of a currency on a date.
CREATE TABLE conParidades (
    codmon int NOT NULL,
    fecpar date NOT NULL,
    monpar decimal(18,4) NULL DEFAULT 0,
    loging varchar(20) NULL,
    fecing datetime NULL,
    logmod varchar(20) NULL,
    fecmod datetime NULL,
    PRIMARY KEY (codmon, fecpar)
)
GO

-- Business units (documents keep theirs in codcen).
CREATE TABLE conUnidadNegocio (
    idUniNeg int NOT NULL PRIMARY KEY,
    descripcion varchar(50) NOT NULL DEFAULT '',
    comentario varchar(250) NOT NULL DEFAULT '',
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL
)
GO
INSERT INTO conUnidadNegocio (idUniNeg, descripcion, comentario) VALUES (1, 'FRIGORIFICO', '')
GO

-- Sales taxes; valor is a percentage, kept as the text the user typed.
CREATE TABLE VenImpuestos (
    codigo int NOT NULL PRIMARY KEY,
    descripcion varchar(50) NULL,
    valor varchar(10) NULL
)
GO
INSERT INTO VenImpuestos (codigo, descripcion, valor) VALUES (14, 'IVA', '19')
INSERT INTO VenImpuestos (codigo, descripcion, valor) VALUES (18, 'IVA ANTICIPADO CARNE', '5')
GO

-- Price lists: header and one price per article.
CREATE TABLE VenListaEncabezado (
    codlis int NOT NULL PRIMARY KEY,
    nomlis varchar(50) NULL,
    fecini datetime NULL,
    fecfin datetime NULL
)
GO

CREATE TABLE VenListaDetalle (
    codlis int NOT NULL,
    codbus varchar(30) NOT NULL,
    prelis int NULL DEFAULT 0,
    coment varchar(50) NULL,
    PRIMARY KEY (codlis, codbus)
)
GO

-- Range price lists: per article up to seven brackets, rfN the last quantity priced at valorN.
CREATE TABLE VenListaEncabezadoRango (
    codlis int NOT NULL PRIMARY KEY,
    nomlis varchar(50) NULL,
    fecini datetime NULL,
    fecfin datetime NULL
)
GO

CREATE TABLE VenListaDetalleRango (
    codlis int NOT NULL,
    codbus varchar(30) NOT NULL,
    rf1 int NULL DEFAULT 0, valor1 decimal(18,2) NULL DEFAULT 0,
    rf2 int NULL DEFAULT 0, valor2 decimal(18,2) NULL DEFAULT 0,
    rf3 int NULL DEFAULT 0, valor3 decimal(18,2) NULL DEFAULT 0,
    rf4 int NULL DEFAULT 0, valor4 decimal(18,2) NULL DEFAULT 0,
    rf5 int NULL DEFAULT 0, valor5 decimal(18,2) NULL DEFAULT 0,
    rf6 int NULL DEFAULT 0, valor6 decimal(18,2) NULL DEFAULT 0,
    rf7 int NULL DEFAULT 0, valor7 decimal(18,2) NULL DEFAULT 0,
    PRIMARY KEY (codlis, codbus)
)
GO
INSERT INTO VenListaEncabezadoRango (codlis, nomlis, fecini, fecfin) VALUES (1, 'LISTA GENERAL', '01-01-2026', '31-12-2030')
GO

-- Price of an article in a range list for a quantity: the first bracket whose rf reaches it (brackets start above 0); none past the last.
CREATE PROCEDURE sp_venPreciorango
    @codlis int,
    @codbus varchar(30),
    @cantidad decimal(18,2)
AS
BEGIN
    SELECT CASE WHEN @cantidad <= rf1 THEN valor1 WHEN @cantidad <= rf2 THEN valor2 WHEN @cantidad <= rf3 THEN valor3
                WHEN @cantidad <= rf4 THEN valor4 WHEN @cantidad <= rf5 THEN valor5 WHEN @cantidad <= rf6 THEN valor6
                ELSE valor7 END AS Precio
    FROM VenListaDetalleRango
    WHERE codlis = @codlis AND codbus = @codbus AND @cantidad > 0
      AND (@cantidad <= rf1 OR @cantidad <= rf2 OR @cantidad <= rf3 OR @cantidad <= rf4 OR @cantidad <= rf5 OR @cantidad <= rf6 OR @cantidad <= rf7)
END
GO

-- Product families; a family is in use while an article belongs to it.
CREATE TABLE InvFamilia (
    codfam varchar(10) NOT NULL PRIMARY KEY,
    nomfam varchar(50) NULL,
    facturable int NOT NULL DEFAULT 1,
    controlstock int NOT NULL DEFAULT 1,
    exento int NOT NULL DEFAULT 0,
    materiaprima int NULL DEFAULT 0,
    productoterminado int NULL DEFAULT 0
)
GO

CREATE PROCEDURE sp_InvBusca_Familia
    @codfam varchar(10)
AS
BEGIN
    SELECT codbus, nomart FROM InvArticulos WHERE codfam = @codfam
END
GO

-- How many sales, quote and inventory documents name a business unit.
CREATE PROCEDURE sp_conUnidadNegocio_uso
    @idUniNeg int
AS
BEGIN
    SELECT (SELECT COUNT(*) FROM venEncabezado WHERE codcen = @idUniNeg) AS TOTVEN,
           (SELECT COUNT(*) FROM CotNotaPedido WHERE codcen = @idUniNeg) AS TOTCOT,
           (SELECT COUNT(*) FROM invEncabezado WHERE codcen = @idUniNeg) AS TOTINV
END
GO

-- Sales premises and who is in charge of each.
CREATE TABLE Locales (
    codloc int NOT NULL PRIMARY KEY,
    nomloc varchar(50) NOT NULL DEFAULT '',
    emaloc varchar(50) NOT NULL DEFAULT ''
)
GO

CREATE PROCEDURE sp_Local_Sel
    @codloc int
AS
BEGIN
    SELECT codloc, nomloc, emaloc FROM Locales WHERE codloc = @codloc
END
GO

CREATE PROCEDURE sp_Local_Ins
    @codloc int,
    @nomloc varchar(50),
    @emaloc varchar(50)
AS
BEGIN
    INSERT INTO Locales (codloc, nomloc, emaloc) VALUES (@codloc, @nomloc, @emaloc)
END
GO

CREATE PROCEDURE sp_Local_Up
    @codloc int,
    @nomloc varchar(50),
    @emaloc varchar(50)
AS
BEGIN
    UPDATE Locales SET nomloc = @nomloc, emaloc = @emaloc WHERE codloc = @codloc
END
GO

-- Price list procedures (ClsListaPrecio, Cls_ListaPrecio).
CREATE PROCEDURE Sp_VenListaEncabezado_Sel
    @codlis int
AS
BEGIN
    SELECT codlis, nomlis, fecini, fecfin FROM VenListaEncabezado WHERE codlis = @codlis
END
GO

CREATE PROCEDURE Sp_VenListaEncabezadoRango_Sel
    @codlis int
AS
BEGIN
    SELECT codlis, nomlis, fecini, fecfin FROM VenListaEncabezadoRango WHERE codlis = @codlis
END
GO

CREATE PROCEDURE Sp_VenListaDetalle_Sel
    @codlis int,
    @codbus varchar(30)
AS
BEGIN
    SELECT d.codlis, d.codbus, a.nomart, d.prelis
    FROM VenListaDetalle d LEFT JOIN InvArticulos a ON a.codbus = d.codbus
    WHERE d.codlis = @codlis AND d.codbus = @codbus
END
GO

CREATE PROCEDURE Sp_VenActualiza_Precio
    @codlis int,
    @codbus varchar(30),
    @prelis int
AS
BEGIN
    UPDATE VenListaDetalle SET prelis = @prelis WHERE codlis = @codlis AND codbus = @codbus
END
GO

CREATE PROCEDURE Sp_venListaEncabezado_Ins
    @codlis int,
    @nomlis varchar(50),
    @fecini datetime,
    @fecfin datetime
AS
BEGIN
    IF EXISTS (SELECT codlis FROM VenListaEncabezado WHERE codlis = @codlis)
        UPDATE VenListaEncabezado SET nomlis = @nomlis, fecini = @fecini, fecfin = @fecfin WHERE codlis = @codlis
    ELSE
        INSERT INTO VenListaEncabezado (codlis, nomlis, fecini, fecfin) VALUES (@codlis, @nomlis, @fecini, @fecfin)
END
GO

CREATE PROCEDURE Sp_venListaEncabezadoRango_Ins
    @codlis int,
    @nomlis varchar(50),
    @fecini datetime,
    @fecfin datetime
AS
BEGIN
    IF EXISTS (SELECT codlis FROM VenListaEncabezadoRango WHERE codlis = @codlis)
        UPDATE VenListaEncabezadoRango SET nomlis = @nomlis, fecini = @fecini, fecfin = @fecfin WHERE codlis = @codlis
    ELSE
        INSERT INTO VenListaEncabezadoRango (codlis, nomlis, fecini, fecfin) VALUES (@codlis, @nomlis, @fecini, @fecfin)
END
GO

CREATE PROCEDURE Sp_VenListaDetalle_Ins
    @codlis int,
    @codbus varchar(30),
    @prelis int,
    @coment varchar(50)
AS
BEGIN
    IF EXISTS (SELECT codlis FROM VenListaDetalle WHERE codlis = @codlis AND codbus = @codbus)
        UPDATE VenListaDetalle SET prelis = @prelis, coment = @coment WHERE codlis = @codlis AND codbus = @codbus
    ELSE
        INSERT INTO VenListaDetalle (codlis, codbus, prelis, coment) VALUES (@codlis, @codbus, @prelis, @coment)
END
GO

CREATE PROCEDURE Sp_VenListaDetalleRango_Ins
    @codlis int,
    @codbus varchar(30),
    @rf1 int, @valor1 decimal(18,2),
    @rf2 int, @valor2 decimal(18,2),
    @rf3 int, @valor3 decimal(18,2),
    @rf4 int, @valor4 decimal(18,2),
    @rf5 int, @valor5 decimal(18,2),
    @rf6 int, @valor6 decimal(18,2),
    @rf7 int, @valor7 decimal(18,2)
AS
BEGIN
    DELETE VenListaDetalleRango WHERE codlis = @codlis AND codbus = @codbus
    INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1, rf2, valor2, rf3, valor3, rf4, valor4, rf5, valor5, rf6, valor6, rf7, valor7)
    VALUES (@codlis, @codbus, @rf1, @valor1, @rf2, @valor2, @rf3, @valor3, @rf4, @valor4, @rf5, @valor5, @rf6, @valor6, @rf7, @valor7)
END
GO

CREATE PROCEDURE Sp_VenListaEncabezado_Del
    @codlis int
AS
BEGIN
    DELETE VenListaDetalle WHERE codlis = @codlis
    DELETE VenListaEncabezado WHERE codlis = @codlis
END
GO

CREATE PROCEDURE Sp_ListaEncabezado_Ins
    @codlis int,
    @nomlis varchar(50),
    @fecini datetime,
    @fecfin datetime
AS
BEGIN
    INSERT INTO VenListaEncabezado (codlis, nomlis, fecini, fecfin) VALUES (@codlis, @nomlis, @fecini, @fecfin)
END
GO

CREATE PROCEDURE Sp_ListaEncabezado_Up
    @codlis int,
    @nomlis varchar(50),
    @fecini datetime,
    @fecfin datetime
AS
BEGIN
    UPDATE VenListaEncabezado SET nomlis = @nomlis, fecini = @fecini, fecfin = @fecfin WHERE codlis = @codlis
END
GO

CREATE PROCEDURE Sp_ListaDetalle_Del
    @codlis int,
    @codbus varchar(30)
AS
BEGIN
    DELETE VenListaDetalle WHERE codlis = @codlis AND codbus = @codbus
END
GO

-- Users live in the shared catalog.
CREATE SYNONYM Usuarios FOR Peldarex.dbo.Usuarios
GO

-- Systems each user is authorized for in each company (sistema & login, company, login).
CREATE TABLE AutSistemas (
    sistema varchar(50) NOT NULL,
    rutempresa varchar(20) NOT NULL,
    login varchar(20) NOT NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    PRIMARY KEY (sistema, rutempresa)
)
GO

CREATE PROCEDURE sp_AutSistemas
    @sistema varchar(50),
    @rutempresa varchar(20),
    @login varchar(20)
AS
BEGIN
    IF NOT EXISTS (SELECT sistema FROM AutSistemas WHERE sistema = @sistema AND rutempresa = @rutempresa)
        INSERT INTO AutSistemas (sistema, rutempresa, login) VALUES (@sistema, @rutempresa, @login)
END
GO

-- Inventory documents, stock and periods.

-- Sales documents and order notes.

-- Invoicing movements: sales parameters, salespeople, customers' branches and addresses.

-- Reports.
-- Company data of the report headers, from the companies registered in Peldarex.
CREATE PROCEDURE sp_Registro_Sel
    @rutempresa varchar(20)
AS
BEGIN
    SELECT 0 AS idcomuna, empresa, rutemp, digemp, diremp, 0 AS regemp, ciudad, fonemp1, '' AS faxemp1, emaemp, giremp, comuna AS Comuna
    FROM Peldarex..Empresas
    WHERE rutemp = @rutempresa
END
GO

-- Sales book: the sales documents dated from @fechai to @fechaf, of the business units
-- (codcen) @codunidesde to @codunihasta, or of every unit when @codunidesde is 0.
CREATE PROCEDURE sp_conLibro_Venta
    @fechai datetime,
    @fechaf datetime,
    @codunidesde int,
    @codunihasta int
AS
BEGIN
    SELECT E.codsii AS tipo_documento, D.nomdoc AS alias_doc, D.nomdoc, 'VENTAS' AS libro, E.numinv AS num_documento, E.fecdoc AS fecha_ing,
           E.rutcte, C.digcte, C.nomcte, E.neto AS Neto, E.exento AS Exento, E.subtotal AS Subtotal, E.iva AS Iva, E.total AS Total
    FROM venEncabezado E
    INNER JOIN venDocumentos D ON D.coddoc = E.coddoc
    LEFT JOIN conCtacte C ON C.rutcte = E.rutcte
    WHERE E.grudoc = 10 AND CONVERT(date, E.fecdoc) BETWEEN @fechai AND @fechaf
      AND (@codunidesde = 0 OR E.codcen BETWEEN @codunidesde AND @codunihasta)
    ORDER BY E.fecdoc, E.coddoc, E.numinv
END
GO

-- Slaughter report: every animal slaughtered from @fechai to @fechaf with its movement, owner,
-- origin and documents, ordered by animal type for the report's summary per type.
CREATE PROCEDURE sp_addFrigInformeFaena
    @fechai datetime,
    @fechaf datetime
AS
BEGIN
    SELECT D.idcorrelativo AS correlativo, D.linea, D.tipoanimal, D.codigoinicial, D.codigointerno, D.kgsizquierdo AS kgsIzquierdo, D.kgsderecho,
           D.kgstotal, D.categoria, D.clase, D.certificacion, D.fechafaena, D.tipodocizquierdo, D.docizquierdo, D.tipodocderecho, D.docderecho,
           D.tipodoctotal, D.doctotal, D.obsproceso, E.tipoorigen, E.destino, E.guiafactura, E.guialibretrans, E.irecepcion, C.nomcte,
           CONVERT(varchar, E.rut) + '-' + ISNULL(C.digcte, '') AS rut_completo, P.descripcion AS desorigen
    FROM addFrigMovAnimalDetalle D
    INNER JOIN addFrigMovAnimalEnc E ON E.correlativo = D.idcorrelativo
    LEFT JOIN conCtacte C ON C.rutcte = E.rut
    LEFT JOIN addFrigPrediosFerias P ON P.tipo = E.tipoorigen AND P.codigo = E.origen
    WHERE CONVERT(date, D.fechafaena) BETWEEN @fechai AND @fechaf
    ORDER BY D.tipoanimal, D.fechafaena, D.idcorrelativo, D.linea
END
GO

-- Intake report by origin (SAG): one row per movement received from @fechai to @fechaf with its
-- head count per class (cattle by clase; sheep, lambs, horses and pigs by tipoanimal) and the
-- totals per species.
CREATE PROCEDURE sp_addFrigInformeFaenaSag
    @fechai datetime,
    @fechaf datetime
AS
BEGIN
    SELECT E.correlativo, E.tipoorigen, P.descripcion AS Predio_lugar, E.guialibretrans AS GuiaL_transito, M.descripcion AS Comuna,
           C.rutcte, C.digcte, E.guiafactura, E.irecepcion,
           SUM(CASE WHEN D.tipoanimal = 1 AND D.clase IN (2, 4, 8) THEN 1 ELSE 0 END) AS Nov,
           SUM(CASE WHEN D.tipoanimal = 1 AND D.clase IN (3, 7, 9, 10) THEN 1 ELSE 0 END) AS Vac,
           SUM(CASE WHEN D.tipoanimal = 1 AND D.clase = 11 THEN 1 ELSE 0 END) AS Bue,
           SUM(CASE WHEN D.tipoanimal = 1 AND D.clase IN (5, 6, 12, 13) THEN 1 ELSE 0 END) AS Tor,
           SUM(CASE WHEN D.tipoanimal = 1 AND D.clase = 1 THEN 1 ELSE 0 END) AS Vaq,
           SUM(CASE WHEN D.tipoanimal = 1 AND D.clase IN (14, 15) THEN 1 ELSE 0 END) AS Ter,
           SUM(CASE WHEN D.tipoanimal = 4 THEN 1 ELSE 0 END) AS Ovi,
           SUM(CASE WHEN D.tipoanimal IN (5, 6) THEN 1 ELSE 0 END) AS Equ,
           SUM(CASE WHEN D.tipoanimal = 2 THEN 1 ELSE 0 END) AS Por,
           0 AS Cap,
           SUM(CASE WHEN D.tipoanimal = 3 THEN 1 ELSE 0 END) AS Cor,
           SUM(CASE WHEN D.tipoanimal = 1 THEN 1 ELSE 0 END) AS TotBov,
           SUM(CASE WHEN D.tipoanimal IN (5, 6) THEN 1 ELSE 0 END) AS TotEqu,
           SUM(CASE WHEN D.tipoanimal = 2 THEN 1 ELSE 0 END) AS TotPor,
           SUM(CASE WHEN D.tipoanimal IN (3, 4) THEN 1 ELSE 0 END) AS TotCor
    FROM addFrigMovAnimalEnc E
    INNER JOIN addFrigMovAnimalDetalle D ON D.idcorrelativo = E.correlativo
    LEFT JOIN conCtacte C ON C.rutcte = E.rut
    LEFT JOIN addFrigPrediosFerias P ON P.tipo = E.tipoorigen AND P.codigo = E.origen
    LEFT JOIN priComuna M ON M.idComuna = E.comuna
    WHERE CONVERT(date, E.fechaingreso) BETWEEN @fechai AND @fechaf
    GROUP BY E.correlativo, E.tipoorigen, P.descripcion, E.guialibretrans, M.descripcion, C.rutcte, C.digcte, E.guiafactura, E.irecepcion
    ORDER BY E.correlativo
END
GO

