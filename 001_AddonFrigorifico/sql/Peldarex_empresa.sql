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
    parteentrada bigint NULL DEFAULT 0,
    estado bigint NULL DEFAULT 0,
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
    codsii int NOT NULL,
    afecto char(1) NOT NULL DEFAULT 'T',
    lineas_detalle int NOT NULL DEFAULT 60,
    largo_glosadet int NOT NULL DEFAULT 250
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
    tipref4 int NULL, docref4 int NULL, fecref4 datetime NULL,
    tipref5 int NULL, docref5 int NULL, fecref5 datetime NULL,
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
    poriva decimal(5,2) NULL,
    totimpadi decimal(18,2) NULL,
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
    retenedor int NULL DEFAULT 0
)
GO

-- Articles, found by their search code codbus.
CREATE TABLE InvArticulos (
    codbus varchar(30) NOT NULL PRIMARY KEY,
    codbar varchar(30) NULL,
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
-- Condemnation counts of a movement, one counter per organ (FrmMovimiento.DgvDeco).
CREATE TABLE addFrigDeco (
    idcorrelativo bigint NOT NULL PRIMARY KEY,
    cabeza bigint NULL DEFAULT 0,
    corazon bigint NULL DEFAULT 0,
    higado bigint NULL DEFAULT 0,
    guata bigint NULL DEFAULT 0,
    tripa bigint NULL DEFAULT 0,
    bazo bigint NULL DEFAULT 0,
    riñon bigint NULL DEFAULT 0,
    patas bigint NULL DEFAULT 0,
    lengua bigint NULL DEFAULT 0,
    lonco bigint NULL DEFAULT 0,
    librillo bigint NULL DEFAULT 0,
    potolin bigint NULL DEFAULT 0,
    chunchul bigint NULL DEFAULT 0,
    otro bigint NULL DEFAULT 0,
    loging varchar(20) NULL,
    fecing datetime NULL,
    logmod varchar(20) NULL,
    fecmod datetime NULL
)
GO

-- Farms (tipo 1) and fairs (tipo 2), one line per grid row of FrmPrediosFerias.
CREATE TABLE addFrigPrediosFerias (
    tipo int NOT NULL,
    linea int NOT NULL,
    codigo int NULL,
    descripcion varchar(100) NULL,
    comuna int NULL,
    ciudad varchar(50) NULL,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL,
    fecmod datetime NULL,
    PRIMARY KEY (tipo, linea)
)
GO

-- ODEPA reference price per animal type and category (FrmMovimiento.tablaodepa).
CREATE TABLE addFrigOdepa (
    tipoanimal int NOT NULL,
    categoria int NOT NULL,
    precio decimal(18,2) NULL,
    PRIMARY KEY (tipoanimal, categoria)
)
GO

CREATE TABLE priRegion (
    idRegion int NOT NULL PRIMARY KEY,
    descripcion varchar(100) NULL
)
GO

CREATE TABLE priComuna (
    idComuna int NOT NULL PRIMARY KEY,
    descripcion varchar(100) NULL,
    idRegion int NULL
)
GO
INSERT INTO priRegion (idRegion, descripcion) VALUES (1, 'TARAPACÁ')
INSERT INTO priRegion (idRegion, descripcion) VALUES (2, 'ANTOFAGASTA')
INSERT INTO priRegion (idRegion, descripcion) VALUES (3, 'ATACAMA')
INSERT INTO priRegion (idRegion, descripcion) VALUES (4, 'COQUIMBO')
INSERT INTO priRegion (idRegion, descripcion) VALUES (5, 'VALPARAÍSO')
INSERT INTO priRegion (idRegion, descripcion) VALUES (6, 'LIBERTADOR GENERAL BERNARDO O''HIGGINS')
INSERT INTO priRegion (idRegion, descripcion) VALUES (7, 'MAULE')
INSERT INTO priRegion (idRegion, descripcion) VALUES (8, 'BIOBÍO')
INSERT INTO priRegion (idRegion, descripcion) VALUES (9, 'LA ARAUCANÍA')
INSERT INTO priRegion (idRegion, descripcion) VALUES (10, 'LOS LAGOS')
INSERT INTO priRegion (idRegion, descripcion) VALUES (11, 'AYSÉN')
INSERT INTO priRegion (idRegion, descripcion) VALUES (12, 'MAGALLANES')
INSERT INTO priRegion (idRegion, descripcion) VALUES (13, 'METROPOLITANA')
INSERT INTO priRegion (idRegion, descripcion) VALUES (14, 'LOS RÍOS')
INSERT INTO priRegion (idRegion, descripcion) VALUES (15, 'ARICA Y PARINACOTA')
INSERT INTO priRegion (idRegion, descripcion) VALUES (16, 'ÑUBLE')
GO
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (1101, 'Iquique', 1)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (1107, 'Alto Hospicio', 1)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (2101, 'Antofagasta', 2)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (2201, 'Calama', 2)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (3101, 'Copiapó', 3)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (3301, 'Vallenar', 3)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (4101, 'La Serena', 4)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (4102, 'Coquimbo', 4)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (4301, 'Ovalle', 4)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (5101, 'Valparaíso', 5)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (5109, 'Viña del Mar', 5)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (5501, 'Quillota', 5)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (5701, 'San Felipe', 5)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (6101, 'Rancagua', 6)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (6301, 'San Fernando', 6)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (7101, 'Talca', 7)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (7201, 'Cauquenes', 7)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (7301, 'Curicó', 7)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (7401, 'Linares', 7)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (8101, 'Concepción', 8)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (8301, 'Los Ángeles', 8)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (9101, 'Temuco', 9)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (9201, 'Angol', 9)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (9211, 'Victoria', 9)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (10101, 'Puerto Montt', 10)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (10109, 'Puerto Varas', 10)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (10201, 'Castro', 10)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (10301, 'Osorno', 10)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (11101, 'Coyhaique', 11)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (12101, 'Punta Arenas', 12)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (12401, 'Natales', 12)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (13101, 'Santiago', 13)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (13201, 'Puente Alto', 13)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (13401, 'San Bernardo', 13)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (13501, 'Melipilla', 13)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (14101, 'Valdivia', 14)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (14201, 'La Unión', 14)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (15101, 'Arica', 15)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (16101, 'Chillán', 16)
INSERT INTO priComuna (idComuna, descripcion, idRegion) VALUES (16301, 'San Carlos', 16)
GO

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
           (SELECT COUNT(*) FROM CotNotaPedido c WHERE EXISTS (SELECT numlin FROM CotNotaPedido_Detalle d
                WHERE d.coddoc = c.coddoc AND d.numdoc = c.numdoc AND d.codcen = @idUniNeg)) AS TOTCOT,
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
CREATE TABLE InvBodega (
    codbod int NOT NULL PRIMARY KEY,
    nombod varchar(50) NULL
)
GO
INSERT INTO InvBodega (codbod, nombod) VALUES (1, 'BODEGA PRINCIPAL')
INSERT INTO InvBodega (codbod, nombod) VALUES (2, 'CAMARA DE FRIO')
GO

-- Stock of each article (codbus) in each warehouse, moved by the inventory and sales document lines.
CREATE TABLE InvStock (
    codbod int NOT NULL,
    codbus varchar(30) NOT NULL,
    stock decimal(18,4) NULL DEFAULT 0,
    PRIMARY KEY (codbod, codbus)
)
GO

-- Inventory settings: one row.
CREATE TABLE InvParametros (
    larfam varchar(10) NULL,
    larsub varchar(10) NULL,
    larart varchar(10) NULL,
    manejaitem int NULL,
    conventa int NULL,
    moniva int NULL,
    cenxdetalle int NULL,
    modfecha int NULL,
    validaoc int NULL,
    año int NULL,
    fecha varchar(10) NULL,
    coment varchar(250) NULL,
    version varchar(20) NULL,
    firma1nombre varchar(100) NULL,
    firma1cargo varchar(100) NULL,
    firma1email varchar(100) NULL,
    firma2nombre varchar(100) NULL,
    firma2cargo varchar(100) NULL,
    firma2email varchar(100) NULL,
    cuerpomailOC varchar(2000) NULL,
    ctaexistencia varchar(20) NULL
)
GO
INSERT INTO InvParametros (larfam, larsub, larart, manejaitem, conventa, moniva, cenxdetalle, modfecha, validaoc, año, fecha, coment, version, firma1nombre, firma1cargo, firma1email, firma2nombre, firma2cargo, firma2email, cuerpomailOC, ctaexistencia)
VALUES ('2', '2', '4', 0, 0, 19, 0, 1, 0, 2026, '01-01-2026', '', '1.0', '', '', '', '', '', '', '', '')
GO

-- Months of each year (1 = open).
CREATE TABLE InvPeriodos (
    año int NOT NULL PRIMARY KEY,
    mes01 int NULL, mes02 int NULL, mes03 int NULL, mes04 int NULL, mes05 int NULL, mes06 int NULL,
    mes07 int NULL, mes08 int NULL, mes09 int NULL, mes10 int NULL, mes11 int NULL, mes12 int NULL,
    loging varchar(20) NULL,
    fecing datetime NULL,
    logmod varchar(20) NULL,
    fecmod datetime NULL
)
GO
INSERT INTO InvPeriodos (año, mes01, mes02, mes03, mes04, mes05, mes06, mes07, mes08, mes09, mes10, mes11, mes12, loging, fecing)
VALUES (2026, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 'ADMIN', GETDATE())
GO

-- Moves the stock by the lines of document (@coddoc, @numinv) (line @numlin, or all lines when 0):
-- @signo times the quantity in the line's warehouse and, for a transfer (@traspaso = 1), the opposite in boddes.
CREATE PROCEDURE sp_InvMueve_Stock
    @coddoc int,
    @numinv int,
    @numlin int,
    @signo int,
    @traspaso int = 0
AS
BEGIN
    INSERT INTO InvStock (codbod, codbus, stock)
    SELECT DISTINCT d.codbod, d.codbus, 0 FROM invDetalle d
    WHERE d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0)
      AND NOT EXISTS (SELECT 1 FROM InvStock s WHERE s.codbod = d.codbod AND s.codbus = d.codbus)
    UPDATE InvStock
    SET    stock = stock + @signo * (SELECT SUM(d.cantidad) FROM invDetalle d
                                     WHERE d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0)
                                       AND d.codbod = InvStock.codbod AND d.codbus = InvStock.codbus)
    WHERE  EXISTS (SELECT 1 FROM invDetalle d WHERE d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0)
                     AND d.codbod = InvStock.codbod AND d.codbus = InvStock.codbus)
    IF @traspaso = 1
    BEGIN
        INSERT INTO InvStock (codbod, codbus, stock)
        SELECT DISTINCT d.boddes, d.codbus, 0 FROM invDetalle d
        WHERE d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0)
          AND NOT EXISTS (SELECT 1 FROM InvStock s WHERE s.codbod = d.boddes AND s.codbus = d.codbus)
        UPDATE InvStock
        SET    stock = stock - @signo * (SELECT SUM(d.cantidad) FROM invDetalle d
                                         WHERE d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0)
                                           AND d.boddes = InvStock.codbod AND d.codbus = InvStock.codbus)
        WHERE  EXISTS (SELECT 1 FROM invDetalle d WHERE d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0)
                         AND d.boddes = InvStock.codbod AND d.codbus = InvStock.codbus)
    END
END
GO

-- Saves one inventory document header (a new one, or over the stored one keeping its creation and closing data).
CREATE PROCEDURE sp_InvGrabar_Encabezado_N
    @coddoc int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,6), @codbod int, @boddes int, @codcen int,
    @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @cantidad_total decimal(18,4),
    @subtotaladi decimal(18,2), @descuentosadi decimal(18,2), @recargosadi decimal(18,2), @netoadi decimal(18,2), @ivaadi decimal(18,2), @totaladi decimal(18,2),
    @estado int, @codpag int, @plapag int, @codlis int, @coment varchar(250), @codsuc int, @codcon int, @conpro int, @exento decimal(18,2),
    @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime, @bodori int, @desori int,
    @tipo int = 0, @marcaexento int = 0, @item int = 0
AS
BEGIN
    DECLARE @cerrado int, @motivo varchar(250)
    SET @cerrado = ISNULL((SELECT cerrado FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv), 0)
    SET @motivo = (SELECT motivoCierre FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv)
    SET @loging = ISNULL((SELECT loging FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv), @loging)
    SET @fecing = ISNULL((SELECT fecing FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv), @fecing)
    DELETE invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv
    INSERT INTO invEncabezado (coddoc, numinv, numleg, fecdoc, fecven, rutcte, tipref1, docref1, tipref2, docref2, tipref3, docref3,
        codmon, monpar, codbod, boddes, codcen, flgimp, glosa, gloser, subtotal, descuentos, recargos, neto, iva, total, cantidad_total,
        subtotaladi, descuentosadi, recargosadi, netoadi, ivaadi, totaladi, estado, codpag, plapag, codlis, coment, codsuc, codcon, conpro,
        exento, loging, fecing, logmod, fecmod, bodori, desori, tipo, item, cerrado, motivoCierre, marcaexento)
    VALUES (@coddoc, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @tipref2, @docref2, @tipref3, @docref3,
        @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser, @subtotal, @descuentos, @recargos, @neto, @iva, @total, @cantidad_total,
        @subtotaladi, @descuentosadi, @recargosadi, @netoadi, @ivaadi, @totaladi, @estado, @codpag, @plapag, @codlis, @coment, @codsuc, @codcon, @conpro,
        @exento, @loging, @fecing, @logmod, @fecmod, @bodori, @desori, @tipo, @item, @cerrado, @motivo, @marcaexento)
END
GO

-- Purchase orders: the N header without its tail.
CREATE PROCEDURE sp_InvGrabar_Encabezado_OC
    @coddoc int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,6), @codbod int, @boddes int, @codcen int,
    @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @cantidad_total decimal(18,4),
    @subtotaladi decimal(18,2), @descuentosadi decimal(18,2), @recargosadi decimal(18,2), @netoadi decimal(18,2), @ivaadi decimal(18,2), @totaladi decimal(18,2),
    @estado int, @codpag int, @plapag int, @codlis int, @coment varchar(250), @codsuc int, @codcon int, @conpro int, @exento decimal(18,2),
    @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime, @bodori int, @desori int
AS
    EXEC sp_InvGrabar_Encabezado_N @coddoc, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @tipref2, @docref2, @tipref3, @docref3,
        @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser, @subtotal, @descuentos, @recargos, @neto, @iva, @total, @cantidad_total,
        @subtotaladi, @descuentosadi, @recargosadi, @netoadi, @ivaadi, @totaladi, @estado, @codpag, @plapag, @codlis, @coment, @codsuc, @codcon, @conpro,
        @exento, @loging, @fecing, @logmod, @fecmod, @bodori, @desori
GO

-- Entries (tail: tipo): the N header without the additional-tax totals.
CREATE PROCEDURE sp_InvGrabar_Encabezado_A
    @coddoc int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,6), @codbod int, @boddes int, @codcen int,
    @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @cantidad_total decimal(18,4),
    @estado int, @codpag int, @plapag int, @codlis int, @coment varchar(250), @codsuc int, @codcon int, @conpro int, @exento decimal(18,2),
    @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime, @bodori int, @desori int,
    @tipo int = 0
AS
    EXEC sp_InvGrabar_Encabezado_N @coddoc, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @tipref2, @docref2, @tipref3, @docref3,
        @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser, @subtotal, @descuentos, @recargos, @neto, @iva, @total, @cantidad_total,
        0, 0, 0, 0, 0, 0, @estado, @codpag, @plapag, @codlis, @coment, @codsuc, @codcon, @conpro,
        @exento, @loging, @fecing, @logmod, @fecmod, @bodori, @desori, @tipo, 0
GO

-- Exits (tail: item): the N header without the additional-tax totals.
CREATE PROCEDURE sp_InvGrabar_Encabezado_R
    @coddoc int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,6), @codbod int, @boddes int, @codcen int,
    @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @cantidad_total decimal(18,4),
    @estado int, @codpag int, @plapag int, @codlis int, @coment varchar(250), @codsuc int, @codcon int, @conpro int, @exento decimal(18,2),
    @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime, @bodori int, @desori int,
    @item int = 0
AS
    EXEC sp_InvGrabar_Encabezado_N @coddoc, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @tipref2, @docref2, @tipref3, @docref3,
        @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser, @subtotal, @descuentos, @recargos, @neto, @iva, @total, @cantidad_total,
        0, 0, 0, 0, 0, 0, @estado, @codpag, @plapag, @codlis, @coment, @codsuc, @codcon, @conpro,
        @exento, @loging, @fecing, @logmod, @fecmod, @bodori, @desori, 0, 0, @item
GO

-- Transfers (no tail): the N header without the additional-tax totals.
CREATE PROCEDURE sp_InvGrabar_Encabezado_T
    @coddoc int, @numinv int, @numleg int, @fecdoc datetime, @fecven datetime, @rutcte int,
    @tipref1 int, @docref1 int, @tipref2 int, @docref2 int, @tipref3 int, @docref3 int,
    @codmon int, @monpar decimal(18,6), @codbod int, @boddes int, @codcen int,
    @flgimp varchar(1), @glosa varchar(250), @gloser varchar(250),
    @subtotal decimal(18,2), @descuentos decimal(18,2), @recargos decimal(18,2), @neto decimal(18,2), @iva decimal(18,2), @total decimal(18,2),
    @cantidad_total decimal(18,4),
    @estado int, @codpag int, @plapag int, @codlis int, @coment varchar(250), @codsuc int, @codcon int, @conpro int, @exento decimal(18,2),
    @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime, @bodori int, @desori int
AS
    EXEC sp_InvGrabar_Encabezado_N @coddoc, @numinv, @numleg, @fecdoc, @fecven, @rutcte, @tipref1, @docref1, @tipref2, @docref2, @tipref3, @docref3,
        @codmon, @monpar, @codbod, @boddes, @codcen, @flgimp, @glosa, @gloser, @subtotal, @descuentos, @recargos, @neto, @iva, @total, @cantidad_total,
        0, 0, 0, 0, 0, 0, @estado, @codpag, @plapag, @codlis, @coment, @codsuc, @codcon, @conpro,
        @exento, @loging, @fecing, @logmod, @fecmod, @bodori, @desori, 0, 0
GO

-- Saves one inventory document line; the N lines move no stock. The stored line of that number, if any,
-- gives its stock back first. @signo/@traspaso are the stock rule of the A, R and T procedures that call this.
CREATE PROCEDURE sp_InvGrabar_Detalle_N
    @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2), @preuniadi decimal(18,6), @pretotadi decimal(18,2),
    @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6), @fecent datetime, @fecdoc datetime, @numlinorden int,
    @signo int = 0, @traspaso int = 0
AS
BEGIN
    IF @signo <> 0
        EXEC sp_InvMueve_Stock @coddoc, @numinv, @numlin, -@signo, @traspaso
    DELETE invDetalle WHERE coddoc = @coddoc AND numinv = @numinv AND numlin = @numlin
    INSERT INTO invDetalle (coddoc, numinv, numlin, loging, fecing, logmod, fecmod, codbod, boddes, codfam, codsub, codart, nomart, codbus,
        coduni, cantidad, salcan, unialt, canalt, preuni, pretot, preuniadi, pretotadi, glolin, costo, fecent, fecdoc, numlinorden)
    VALUES (@coddoc, @numinv, @numlin, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @codfam, @codsub, @codart, @nomart, @codbus,
        @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, @preuniadi, @pretotadi, @glolin, @costo, @fecent, @fecdoc, @numlinorden)
    IF @signo <> 0
        EXEC sp_InvMueve_Stock @coddoc, @numinv, @numlin, @signo, @traspaso
END
GO

-- Entries: the quantity goes into the warehouse.
CREATE PROCEDURE sp_InvGrabar_Detalle_A
    @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2),
    @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6), @fecent datetime, @fecdoc datetime, @numlinorden int
AS
    EXEC sp_InvGrabar_Detalle_N @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub, @codart, @nomart,
        @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, 0, 0,
        @codbod2, @boddes2, @glolin, @costo, @fecent, @fecdoc, @numlinorden, 1, 0
GO

-- Exits: the quantity leaves the warehouse.
CREATE PROCEDURE sp_InvGrabar_Detalle_R
    @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2),
    @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6), @fecent datetime, @fecdoc datetime, @numlinorden int
AS
    EXEC sp_InvGrabar_Detalle_N @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub, @codart, @nomart,
        @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, 0, 0,
        @codbod2, @boddes2, @glolin, @costo, @fecent, @fecdoc, @numlinorden, -1, 0
GO

-- Transfers: the quantity goes from codbod to boddes.
CREATE PROCEDURE sp_InvGrabar_Detalle_T
    @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2),
    @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6), @fecent datetime, @fecdoc datetime, @numlinorden int
AS
    EXEC sp_InvGrabar_Detalle_N @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub, @codart, @nomart,
        @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, 0, 0,
        @codbod2, @boddes2, @glolin, @costo, @fecent, @fecdoc, @numlinorden, -1, 1
GO

-- Deletes a document's lines; the N documents give no stock back. @tipo_anu: 0 deletes the header too,
-- 1 voids it (header kept with estado 2), 2 deletes only the lines (to save them again).
CREATE PROCEDURE sp_InvBorrar_Documento_N
    @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0,
    @signo int = 0, @traspaso int = 0
AS
BEGIN
    IF @signo <> 0
        EXEC sp_InvMueve_Stock @coddoc, @numinv, 0, @signo, @traspaso
    DELETE invDetalle WHERE coddoc = @coddoc AND numinv = @numinv
    IF @tipo_anu = 0
        DELETE invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv
    IF @tipo_anu = 1
        UPDATE invEncabezado SET estado = 2 WHERE coddoc = @coddoc AND numinv = @numinv
END
GO

-- Deleting an exit puts its quantities back into the warehouse.
CREATE PROCEDURE sp_InvBorrar_Documento_A
    @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0
AS
    EXEC sp_InvBorrar_Documento_N @coddoc, @numinv, @codbod, @boddes, @tipo_anu, 1, 0
GO

-- Deleting an entry takes its quantities out of the warehouse.
CREATE PROCEDURE sp_InvBorrar_Documento_R
    @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0
AS
    EXEC sp_InvBorrar_Documento_N @coddoc, @numinv, @codbod, @boddes, @tipo_anu, -1, 0
GO

-- Deleting a transfer moves its quantities back from boddes to codbod.
CREATE PROCEDURE sp_InvBorrar_Documento_T
    @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0
AS
    EXEC sp_InvBorrar_Documento_N @coddoc, @numinv, @codbod, @boddes, @tipo_anu, 1, 1
GO

CREATE PROCEDURE sp_InvEncabezado_Sel
    @coddoc int,
    @numinv int
AS
    SELECT * FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv
GO

CREATE PROCEDURE sp_InvEncabezado_SelOrden
    @coddoc int,
    @numinv int,
    @rutcte int = 0
AS
    SELECT * FROM invEncabezado WHERE coddoc = @coddoc AND numinv = @numinv AND (rutcte = @rutcte OR @rutcte = 0)
GO

-- The highest number stored for the document type (0 when none).
CREATE PROCEDURE sp_InvUltimo_Docto
    @coddoc int
AS
    SELECT ISNULL(MAX(numinv), 0) AS numinv FROM invEncabezado WHERE coddoc = @coddoc
GO

-- Stock of an article in a warehouse.
CREATE PROCEDURE sp_InvSaldo_Art_Bodega
    @codbod int,
    @codbus varchar(30)
AS
    SELECT stock AS saltot FROM InvStock WHERE codbod = @codbod AND codbus = @codbus
GO

-- Quantity still pending of an article in production order @docref.
CREATE PROCEDURE sp_InvSaldo_Art_Orden
    @docref int,
    @codbus varchar(30)
AS
    SELECT salcan FROM invDetalle WHERE coddoc = 6 AND numinv = @docref AND codbus = @codbus ORDER BY numlin
GO

-- A line received against an order (@coddoc 6 or 8, number @docref) lowers the order line's pending quantity.
CREATE PROCEDURE sp_invActualiza_Salcan
    @coddoc int,
    @docref int,
    @codbus varchar(30),
    @cantidad decimal(18,4),
    @numlinorden int = 0
AS
    UPDATE invDetalle SET salcan = salcan - @cantidad
    WHERE coddoc = @coddoc AND numinv = @docref AND codbus = @codbus AND (numlin = @numlinorden OR @numlinorden = 0)
GO

-- Price of an article: the last one the account @rutcte was given for it, else the article's list price.
CREATE PROCEDURE sp_InvBuscaPrecio
    @codbus varchar(30),
    @rutcte int = 0
AS
    IF @rutcte <> 0 AND EXISTS (SELECT 1 FROM invDetalle d INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
                                WHERE d.codbus = @codbus AND e.rutcte = @rutcte)
        SELECT TOP 1 d.preuni FROM invDetalle d INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
        WHERE d.codbus = @codbus AND e.rutcte = @rutcte ORDER BY e.fecdoc DESC, e.numinv DESC
    ELSE
        SELECT precio AS preuni FROM InvArticulos WHERE codbus = @codbus
GO

-- The document that consumed request (coddoc 8) @numsol.
CREATE PROCEDURE sp_InvBuscaSolicitudenConsumo
    @numsol int
AS
    SELECT numinv FROM invEncabezado
    WHERE coddoc <> 8 AND ((tipref1 = 8 AND docref1 = @numsol) OR (tipref2 = 8 AND docref2 = @numsol) OR (tipref3 = 8 AND docref3 = @numsol))
GO

-- The request (coddoc 8) made for order note @numdoc.
CREATE PROCEDURE sp_invBuscaPedidoenSolicitud
    @numdoc int
AS
    SELECT numinv FROM invEncabezado WHERE coddoc = 8 AND (docref1 = @numdoc OR docref2 = @numdoc OR docref3 = @numdoc)
GO

-- Print mark of an inventory document.
CREATE PROCEDURE sp_VenMarca_Impreso
    @coddoc int,
    @grudoc int,
    @numinv int,
    @flgimp varchar(1)
AS
    UPDATE invEncabezado SET flgimp = @flgimp WHERE coddoc = @coddoc AND numinv = @numinv
GO

-- An inventory document with its account, as the signed document shows it.
CREATE PROCEDURE sp_Vendocumento_signature_enc
    @coddoc int,
    @grudoc int,
    @numinv int
AS
    SELECT @coddoc AS codsii, e.fecdoc, e.codpag, e.fecven, e.rutcte, c.digcte, c.nomcte, c.girocte AS gircte, c.dircte AS dirsuc,
           e.subtotal, e.exento, e.descuentos, e.total, e.iva, e.coment,
           e.tipref1, e.docref1, NULL AS fecref1, e.tipref2, e.docref2, NULL AS fecref2, e.tipref3, e.docref3, NULL AS fecref3,
           0 AS motivo, (SELECT moniva FROM InvParametros) AS maniva, e.neto
    FROM invEncabezado e LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    WHERE e.coddoc = @coddoc AND e.numinv = @numinv
GO

-- Sales documents and order notes.
-- Sales document lines. signo is the stock each unit of the line moved in codbod (1 in, -1 out, 0 none).
CREATE TABLE venDetalle (
    grudoc int NOT NULL,
    coddoc int NOT NULL,
    numinv int NOT NULL,
    numlin int NOT NULL,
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
    codbod int NULL,
    boddes int NULL,
    glolin varchar(250) NULL,
    costo decimal(18,6) NULL DEFAULT 0,
    fecent datetime NULL,
    fecdoc datetime NULL,
    numlinorden int NULL,
    porcdescuento decimal(18,4) NULL DEFAULT 0,
    descuento decimal(18,2) NULL DEFAULT 0,
    porcadicional decimal(18,4) NULL DEFAULT 0,
    adicional decimal(18,2) NULL DEFAULT 0,
    codcen int NULL,
    codana int NULL,
    tip_adicional int NULL,
    codloc int NULL,
    preunibruto decimal(18,6) NULL DEFAULT 0,
    np int NULL,
    saldoGral decimal(18,4) NULL,
    stockGral decimal(18,4) NULL,
    fechacosto datetime NULL,
    costoBodega decimal(18,6) NULL,
    stockBodega decimal(18,4) NULL,
    idlinea varchar(50) NULL,
    imp_base decimal(18,2) NULL,
    imp_variable decimal(18,2) NULL,
    signo int NULL DEFAULT 0,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL,
    fecmod datetime NULL DEFAULT GETDATE(),
    PRIMARY KEY (grudoc, coddoc, numinv, numlin)
)
GO

-- Moves the stock by what the lines of a sales document moved (line @numlin, or all when 0): @factor 1 applies it, -1 gives it back.
CREATE PROCEDURE sp_VenMueve_Stock
    @grudoc int,
    @coddoc int,
    @numinv int,
    @numlin int,
    @factor int
AS
BEGIN
    INSERT INTO InvStock (codbod, codbus, stock)
    SELECT DISTINCT d.codbod, d.codbus, 0 FROM venDetalle d
    WHERE d.grudoc = @grudoc AND d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0) AND d.signo <> 0
      AND NOT EXISTS (SELECT 1 FROM InvStock s WHERE s.codbod = d.codbod AND s.codbus = d.codbus)
    UPDATE InvStock
    SET    stock = stock + @factor * (SELECT SUM(d.signo * d.cantidad) FROM venDetalle d
                                      WHERE d.grudoc = @grudoc AND d.coddoc = @coddoc AND d.numinv = @numinv AND (d.numlin = @numlin OR @numlin = 0)
                                        AND d.codbod = InvStock.codbod AND d.codbus = InvStock.codbus)
    WHERE  EXISTS (SELECT 1 FROM venDetalle d WHERE d.grudoc = @grudoc AND d.coddoc = @coddoc AND d.numinv = @numinv
                     AND (d.numlin = @numlin OR @numlin = 0) AND d.signo <> 0 AND d.codbod = InvStock.codbod AND d.codbus = InvStock.codbus)
END
GO

-- Saves one sales line ("=": no stock moved). A stored line of that number gives its stock back first;
-- @saltarstock = 1 (a document made from a dispatch guide) moves none. @signo is the rule of the A and R procedures.
CREATE PROCEDURE sp_VenGrabar_Detalle_N
    @grudoc int, @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2), @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6),
    @fecent datetime, @fecdoc datetime, @numlinorden int,
    @porcdescuento decimal(18,4) = 0, @descuento decimal(18,2) = 0, @porcadicional decimal(18,4) = 0, @adicional decimal(18,2) = 0,
    @codcen int = 0, @codana int = 0, @tip_adicional int = 0, @saltarstock int = 0, @codloc int = 0, @preunibruto decimal(18,6) = 0,
    @np int = 0, @saldoGral decimal(18,4) = 0, @stockGral decimal(18,4) = 0, @fechacosto datetime = NULL, @costoBodega decimal(18,6) = 0,
    @stockBodega decimal(18,4) = 0, @idlinea varchar(50) = '', @imp_base decimal(18,2) = 0, @imp_variable decimal(18,2) = 0,
    @signo int = 0
AS
BEGIN
    IF @saltarstock = 1
        SET @signo = 0
    EXEC sp_VenMueve_Stock @grudoc, @coddoc, @numinv, @numlin, -1
    DELETE venDetalle WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv AND numlin = @numlin
    INSERT INTO venDetalle (grudoc, coddoc, numinv, numlin, codfam, codsub, codart, nomart, codbus, coduni, cantidad, salcan, unialt, canalt,
        preuni, pretot, codbod, boddes, glolin, costo, fecent, fecdoc, numlinorden, porcdescuento, descuento, porcadicional, adicional,
        codcen, codana, tip_adicional, codloc, preunibruto, np, saldoGral, stockGral, fechacosto, costoBodega, stockBodega, idlinea,
        imp_base, imp_variable, signo, loging, fecing, logmod, fecmod)
    VALUES (@grudoc, @coddoc, @numinv, @numlin, @codfam, @codsub, @codart, @nomart, @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt,
        @preuni, @pretot, @codbod, @boddes, @glolin, @costo, @fecent, @fecdoc, @numlinorden, @porcdescuento, @descuento, @porcadicional, @adicional,
        @codcen, @codana, @tip_adicional, @codloc, @preunibruto, @np, @saldoGral, @stockGral, @fechacosto, @costoBodega, @stockBodega, @idlinea,
        @imp_base, @imp_variable, @signo, @loging, @fecing, @logmod, @fecmod)
    EXEC sp_VenMueve_Stock @grudoc, @coddoc, @numinv, @numlin, 1
END
GO

-- "+": the quantity goes into the warehouse.
CREATE PROCEDURE sp_VenGrabar_Detalle_A
    @grudoc int, @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2), @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6),
    @fecent datetime, @fecdoc datetime, @numlinorden int,
    @porcdescuento decimal(18,4), @descuento decimal(18,2), @porcadicional decimal(18,4), @adicional decimal(18,2),
    @codcen int, @codana int, @tip_adicional int, @saltarstock int, @codloc int, @preunibruto decimal(18,6),
    @np int, @saldoGral decimal(18,4), @stockGral decimal(18,4), @fechacosto datetime, @costoBodega decimal(18,6),
    @stockBodega decimal(18,4), @idlinea varchar(50), @imp_base decimal(18,2), @imp_variable decimal(18,2)
AS
    EXEC sp_VenGrabar_Detalle_N @grudoc, @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub,
        @codart, @nomart, @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, @codbod2, @boddes2, @glolin, @costo,
        @fecent, @fecdoc, @numlinorden, @porcdescuento, @descuento, @porcadicional, @adicional, @codcen, @codana, @tip_adicional,
        @saltarstock, @codloc, @preunibruto, @np, @saldoGral, @stockGral, @fechacosto, @costoBodega, @stockBodega, @idlinea,
        @imp_base, @imp_variable, 1
GO

-- The same line saved by ClsDetDoc (its first 29 arguments).
CREATE PROCEDURE sp_Grabar_Detalle_A
    @grudoc int, @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2), @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6),
    @fecent datetime, @fecdoc datetime, @numlinorden int
AS
    EXEC sp_VenGrabar_Detalle_N @grudoc, @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub,
        @codart, @nomart, @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, @codbod2, @boddes2, @glolin, @costo,
        @fecent, @fecdoc, @numlinorden, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, NULL, 0, 0, '', 0, 0, 1
GO

-- Any other operation (a sale): the quantity leaves the warehouse.
CREATE PROCEDURE sp_VenGrabar_Detalle_R
    @grudoc int, @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2), @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6),
    @fecent datetime, @fecdoc datetime, @numlinorden int,
    @porcdescuento decimal(18,4), @descuento decimal(18,2), @porcadicional decimal(18,4), @adicional decimal(18,2),
    @codcen int, @codana int, @tip_adicional int, @saltarstock int, @codloc int, @preunibruto decimal(18,6),
    @np int, @saldoGral decimal(18,4), @stockGral decimal(18,4), @fechacosto datetime, @costoBodega decimal(18,6),
    @stockBodega decimal(18,4), @idlinea varchar(50), @imp_base decimal(18,2), @imp_variable decimal(18,2)
AS
    EXEC sp_VenGrabar_Detalle_N @grudoc, @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub,
        @codart, @nomart, @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, @codbod2, @boddes2, @glolin, @costo,
        @fecent, @fecdoc, @numlinorden, @porcdescuento, @descuento, @porcadicional, @adicional, @codcen, @codana, @tip_adicional,
        @saltarstock, @codloc, @preunibruto, @np, @saldoGral, @stockGral, @fechacosto, @costoBodega, @stockBodega, @idlinea,
        @imp_base, @imp_variable, -1
GO

-- The same line saved by ClsDetDoc (its first 29 arguments).
CREATE PROCEDURE sp_Grabar_Detalle_R
    @grudoc int, @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2), @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6),
    @fecent datetime, @fecdoc datetime, @numlinorden int
AS
    EXEC sp_VenGrabar_Detalle_N @grudoc, @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub,
        @codart, @nomart, @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, @codbod2, @boddes2, @glolin, @costo,
        @fecent, @fecdoc, @numlinorden, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, NULL, 0, 0, '', 0, 0, -1
GO

CREATE PROCEDURE sp_Grabar_Detalle_N
    @grudoc int, @coddoc int, @numinv int, @loging varchar(20), @fecing datetime, @logmod varchar(20), @fecmod datetime,
    @codbod int, @boddes int, @numlin int, @codfam varchar(10), @codsub varchar(10), @codart varchar(20), @nomart varchar(100),
    @codbus varchar(30), @coduni int, @cantidad decimal(18,4), @salcan decimal(18,4), @unialt int, @canalt decimal(18,4),
    @preuni decimal(18,6), @pretot decimal(18,2), @codbod2 int, @boddes2 int, @glolin varchar(250), @costo decimal(18,6),
    @fecent datetime, @fecdoc datetime, @numlinorden int
AS
    EXEC sp_VenGrabar_Detalle_N @grudoc, @coddoc, @numinv, @loging, @fecing, @logmod, @fecmod, @codbod, @boddes, @numlin, @codfam, @codsub,
        @codart, @nomart, @codbus, @coduni, @cantidad, @salcan, @unialt, @canalt, @preuni, @pretot, @codbod2, @boddes2, @glolin, @costo,
        @fecent, @fecdoc, @numlinorden
GO

-- Deletes a sales document's lines, giving back the stock they moved (none when @saltarstock = 1).
-- @tipo_anu: 0 deletes the header too; 1 voids the document (lines and header kept, header estado 2); 2 deletes only the lines.
CREATE PROCEDURE sp_VenBorrar_Documento_N
    @grudoc int, @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0, @saltarstock int = 0
AS
BEGIN
    IF @saltarstock = 0
        EXEC sp_VenMueve_Stock @grudoc, @coddoc, @numinv, 0, -1
    IF @tipo_anu = 1
    BEGIN
        UPDATE venDetalle SET signo = 0 WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv
        UPDATE venEncabezado SET estado = 2 WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv
    END
    ELSE
        DELETE venDetalle WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv
    IF @tipo_anu = 0
        DELETE venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv
END
GO

CREATE PROCEDURE sp_VenBorrar_Documento_A
    @grudoc int, @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0, @saltarstock int = 0
AS
    EXEC sp_VenBorrar_Documento_N @grudoc, @coddoc, @numinv, @codbod, @boddes, @tipo_anu, @saltarstock
GO

CREATE PROCEDURE sp_VenBorrar_Documento_R
    @grudoc int, @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0, @saltarstock int = 0
AS
    EXEC sp_VenBorrar_Documento_N @grudoc, @coddoc, @numinv, @codbod, @boddes, @tipo_anu, @saltarstock
GO

CREATE PROCEDURE sp_VenAnular_Documento
    @grudoc int, @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 1, @saltarstock int = 0
AS
    EXEC sp_VenBorrar_Documento_N @grudoc, @coddoc, @numinv, @codbod, @boddes, @tipo_anu, @saltarstock
GO

CREATE PROCEDURE sp_Borrar_Documento_N
    @grudoc int, @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0
AS
    EXEC sp_VenBorrar_Documento_N @grudoc, @coddoc, @numinv, @codbod, @boddes, @tipo_anu, 0
GO

CREATE PROCEDURE sp_Borrar_Documento_A
    @grudoc int, @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0
AS
    EXEC sp_VenBorrar_Documento_N @grudoc, @coddoc, @numinv, @codbod, @boddes, @tipo_anu, 0
GO

CREATE PROCEDURE sp_Borrar_Documento_R
    @grudoc int, @coddoc int, @numinv int, @codbod int = 0, @boddes int = 0, @tipo_anu int = 0
AS
    EXEC sp_VenBorrar_Documento_N @grudoc, @coddoc, @numinv, @codbod, @boddes, @tipo_anu, 0
GO

CREATE PROCEDURE sp_Saldo_Art_Bodega
    @codbod int,
    @codbus varchar(30)
AS
    SELECT stock AS saltot FROM InvStock WHERE codbod = @codbod AND codbus = @codbus
GO

-- The highest number stored for the sales document type (0 when none).
CREATE PROCEDURE sp_venUltimo_Docto
    @coddoc int,
    @grudoc int
AS
    SELECT ISNULL(MAX(numinv), 0) AS numinv FROM venEncabezado WHERE coddoc = @coddoc AND grudoc = @grudoc
GO

-- Print mark of a sales document ('S' printed, '' not).
CREATE PROCEDURE sp_Marca_Impreso
    @coddoc int,
    @grudoc int,
    @numinv int,
    @flgimp varchar(1) = 'S'
AS
    UPDATE venEncabezado SET flgimp = @flgimp WHERE coddoc = @coddoc AND grudoc = @grudoc AND numinv = @numinv
GO

-- Quotes (coddoc 1) and order notes (coddoc 2): header, with the main article.
CREATE TABLE CotNotaPedido (
    coddoc int NOT NULL,
    numdoc int NOT NULL,
    cotizacion int NULL DEFAULT 0,
    fecha_ingreso datetime NULL,
    orden_compra varchar(50) NULL,
    cliente int NULL,
    sucursal int NULL,
    contacto int NULL,
    dir_des varchar(100) NULL,
    plazo_entrega varchar(50) NULL,
    vendedor int NULL,
    analisis int NULL,
    comentarios varchar(250) NULL,
    cod_articulo varchar(30) NULL,
    cantidad decimal(18,4) NULL DEFAULT 0,
    moneda int NULL,
    tasa decimal(18,4) NULL,
    precio decimal(18,6) NULL DEFAULT 0,
    costo decimal(18,6) NULL DEFAULT 0,
    forma_pago int NULL,
    cantidad_dias int NULL,
    listaprecio int NULL,
    descuento decimal(18,4) NULL DEFAULT 0,
    poriva decimal(18,4) NULL DEFAULT 0,
    estado int NULL DEFAULT 0,
    impreso varchar(1) NULL,
    fecha_validez datetime NULL,
    codloc int NULL,
    codbod int NULL,
    com_des varchar(50) NULL,
    ciu_des varchar(50) NULL,
    exento int NULL DEFAULT 0,
    mon_iva decimal(18,2) NULL DEFAULT 0,
    mon_exento decimal(18,2) NULL DEFAULT 0,
    totimpadi decimal(18,2) NULL DEFAULT 0,
    fecha_termino datetime NULL,
    Motivo varchar(250) NULL,
    tipoVenta int NULL DEFAULT 0,
    desde_Cotizacion int NULL DEFAULT 0,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE(),
    logmod varchar(20) NULL,
    fecmod datetime NULL DEFAULT GETDATE(),
    PRIMARY KEY (coddoc, numdoc)
)
GO

CREATE TABLE CotNotaPedido_Detalle (
    coddoc int NOT NULL,
    numdoc int NOT NULL,
    numlin int NOT NULL,
    cod_articulo varchar(30) NULL,
    cantidad decimal(18,4) NULL DEFAULT 0,
    precio decimal(18,6) NULL DEFAULT 0,
    porcdescuento decimal(18,4) NULL DEFAULT 0,
    descuento decimal(18,2) NULL DEFAULT 0,
    prelis decimal(18,6) NULL DEFAULT 0,
    glosa varchar(250) NULL,
    canalt decimal(18,4) NULL DEFAULT 0,
    porcadicional decimal(18,4) NULL DEFAULT 0,
    adicional decimal(18,2) NULL DEFAULT 0,
    codcen int NULL,
    codana int NULL,
    tip_adicional int NULL,
    fechaentrega datetime NULL,
    fechatermino datetime NULL,
    dirdes varchar(100) NULL,
    nomart varchar(100) NULL,
    PRIMARY KEY (coddoc, numdoc, numlin)
)
GO

-- What each document (Tip_ref = its SII code, Num_ref = its number) delivered of an order note's article.
CREATE TABLE cotReferencias (
    Num_NP int NOT NULL,
    Cod_bus varchar(30) NOT NULL,
    Tip_ref int NOT NULL,
    Num_ref int NOT NULL,
    Cantidad decimal(18,4) NULL DEFAULT 0,
    Fecha_Entrega datetime NULL,
    Dirdes varchar(100) NULL,
    loging varchar(20) NULL,
    fecing datetime NULL DEFAULT GETDATE()
)
GO

-- Texts of the printed quote: one row.
CREATE TABLE cotParametros (
    coment varchar(250) NULL,
    nombre_iso_cot varchar(50) NULL,
    version_iso_cot varchar(20) NULL,
    ultactualizacion varchar(20) NULL
)
GO
INSERT INTO cotParametros (coment, nombre_iso_cot, version_iso_cot, ultactualizacion) VALUES ('', 'COTIZACION', '1', '01-01-2026')
GO

-- A quote or order note with each of its lines and the quantity still to deliver (saldo).
-- @cliente and @estado filter when not 0; the other arguments are not used.
CREATE PROCEDURE sp_CotNotaPedido_Sel
    @coddoc int, @numdoc int, @cliente int = 0, @p4 int = 0, @p5 int = 0, @p6 varchar(20) = '', @p7 int = 0, @estado int = 0
AS
    SELECT n.*, l.numlin, l.cod_articulo AS cod_articulo_lin, l.cantidad AS cantidad_lin, l.precio AS precio_lin, l.nomart,
           l.cantidad - ISNULL((SELECT SUM(r.Cantidad) FROM cotReferencias r WHERE r.Num_NP = n.numdoc AND r.Cod_bus = l.cod_articulo), 0) AS saldo
    FROM CotNotaPedido n LEFT JOIN CotNotaPedido_Detalle l ON l.coddoc = n.coddoc AND l.numdoc = n.numdoc
    WHERE n.coddoc = @coddoc AND n.numdoc = @numdoc AND (n.cliente = @cliente OR @cliente = 0) AND (n.estado = @estado OR @estado = 0)
    ORDER BY l.numlin
GO

-- Saves a quote or order note header (a new one, or over the stored one keeping its creation data and print mark).
CREATE PROCEDURE sp_CotGraba_NotaPedido
    @coddoc int, @numdoc int, @cotizacion int, @fecha_ingreso datetime, @orden_compra varchar(50), @cliente int, @sucursal int,
    @contacto int, @dir_des varchar(100), @plazo_entrega varchar(50), @vendedor int, @analisis int, @comentarios varchar(250),
    @cod_articulo varchar(30), @cantidad decimal(18,4), @moneda int, @tasa decimal(18,4), @precio decimal(18,6), @forma_pago int,
    @cantidad_dias int, @listaprecio int, @descuento decimal(18,4), @poriva decimal(18,4), @estado int, @fecha_validez datetime,
    @login varchar(20), @codloc int, @costo decimal(18,6), @codbod int, @com_des varchar(50), @ciu_des varchar(50), @exento int,
    @mon_iva decimal(18,2), @mon_exento decimal(18,2), @totimpadi decimal(18,2), @fecha_termino datetime, @tipoVenta int, @desde_cotizacion int
AS
BEGIN
    DECLARE @loging varchar(20), @fecing datetime, @impreso varchar(1), @motivo varchar(250)
    SET @loging = ISNULL((SELECT loging FROM CotNotaPedido WHERE coddoc = @coddoc AND numdoc = @numdoc), @login)
    SET @fecing = ISNULL((SELECT fecing FROM CotNotaPedido WHERE coddoc = @coddoc AND numdoc = @numdoc), GETDATE())
    SET @impreso = ISNULL((SELECT impreso FROM CotNotaPedido WHERE coddoc = @coddoc AND numdoc = @numdoc), '')
    SET @motivo = ISNULL((SELECT Motivo FROM CotNotaPedido WHERE coddoc = @coddoc AND numdoc = @numdoc), '')
    DELETE CotNotaPedido WHERE coddoc = @coddoc AND numdoc = @numdoc
    INSERT INTO CotNotaPedido (coddoc, numdoc, cotizacion, fecha_ingreso, orden_compra, cliente, sucursal, contacto, dir_des, plazo_entrega,
        vendedor, analisis, comentarios, cod_articulo, cantidad, moneda, tasa, precio, costo, forma_pago, cantidad_dias, listaprecio,
        descuento, poriva, estado, impreso, fecha_validez, codloc, codbod, com_des, ciu_des, exento, mon_iva, mon_exento, totimpadi,
        fecha_termino, Motivo, tipoVenta, desde_Cotizacion, loging, fecing, logmod, fecmod)
    VALUES (@coddoc, @numdoc, @cotizacion, @fecha_ingreso, @orden_compra, @cliente, @sucursal, @contacto, @dir_des, @plazo_entrega,
        @vendedor, @analisis, @comentarios, @cod_articulo, @cantidad, @moneda, @tasa, @precio, @costo, @forma_pago, @cantidad_dias, @listaprecio,
        @descuento, @poriva, @estado, @impreso, @fecha_validez, @codloc, @codbod, @com_des, @ciu_des, @exento, @mon_iva, @mon_exento, @totimpadi,
        @fecha_termino, @motivo, @tipoVenta, @desde_cotizacion, @loging, @fecing, @login, GETDATE())
END
GO

CREATE PROCEDURE sp_CotGraba_NotaPedido_Detalle
    @coddoc int, @numdoc int, @numlin int, @cod_articulo varchar(30), @cantidad decimal(18,4), @precio decimal(18,6),
    @porcdescuento decimal(18,4), @descuento decimal(18,2), @prelis decimal(18,6), @glosa varchar(250), @canalt decimal(18,4),
    @porcadicional decimal(18,4), @adicional decimal(18,2), @codcen int, @codana int, @tip_adicional int,
    @fechaentrega datetime, @fechatermino datetime, @dirdes varchar(100), @nomart varchar(100)
AS
BEGIN
    DELETE CotNotaPedido_Detalle WHERE coddoc = @coddoc AND numdoc = @numdoc AND numlin = @numlin
    INSERT INTO CotNotaPedido_Detalle (coddoc, numdoc, numlin, cod_articulo, cantidad, precio, porcdescuento, descuento, prelis, glosa, canalt,
        porcadicional, adicional, codcen, codana, tip_adicional, fechaentrega, fechatermino, dirdes, nomart)
    VALUES (@coddoc, @numdoc, @numlin, @cod_articulo, @cantidad, @precio, @porcdescuento, @descuento, @prelis, @glosa, @canalt,
        @porcadicional, @adicional, @codcen, @codana, @tip_adicional, @fechaentrega, @fechatermino, @dirdes, @nomart)
END
GO

-- @tipo_eliminacion 1 deletes only the lines (to save them again); otherwise the whole document.
CREATE PROCEDURE sp_CotNotaPedido_Del
    @coddoc int, @numdoc int, @login varchar(20), @tipo_eliminacion int = 0
AS
BEGIN
    DELETE CotNotaPedido_Detalle WHERE coddoc = @coddoc AND numdoc = @numdoc
    IF @tipo_eliminacion <> 1
        DELETE CotNotaPedido WHERE coddoc = @coddoc AND numdoc = @numdoc
END
GO

CREATE PROCEDURE sp_CotMarca_Impreso
    @coddoc int, @numdoc int, @impreso varchar(1)
AS
    UPDATE CotNotaPedido SET impreso = @impreso WHERE coddoc = @coddoc AND numdoc = @numdoc
GO

-- The highest number stored for quotes or order notes (0 when none).
CREATE PROCEDURE sp_CotUltimo_Docto
    @coddoc int
AS
    SELECT ISNULL(MAX(numdoc), 0) AS numdoc FROM CotNotaPedido WHERE coddoc = @coddoc
GO

CREATE PROCEDURE sp_CotGraba_Estado
    @coddoc int, @numdoc int, @estado int
AS
    UPDATE CotNotaPedido SET estado = @estado WHERE coddoc = @coddoc AND numdoc = @numdoc
GO

-- What document (@tip_ref, @num_ref) delivers of order note @numdoc's article; saved again, it replaces the quantity.
CREATE PROCEDURE sp_cotGraba_Referencia
    @numdoc int, @cod_articulo varchar(30), @tip_ref int, @num_ref int, @cantidad decimal(18,4),
    @fechaentrega datetime, @dirdes varchar(100), @login varchar(20)
AS
BEGIN
    DELETE cotReferencias WHERE Num_NP = @numdoc AND Cod_bus = @cod_articulo AND Tip_ref = @tip_ref AND Num_ref = @num_ref
    INSERT INTO cotReferencias (Num_NP, Cod_bus, Tip_ref, Num_ref, Cantidad, Fecha_Entrega, Dirdes, loging)
    VALUES (@numdoc, @cod_articulo, @tip_ref, @num_ref, @cantidad, @fechaentrega, @dirdes, @login)
END
GO

CREATE PROCEDURE sp_VenInsertReferencias
    @coddoc int, @numdoc int, @cod_articulo varchar(30), @cantidad decimal(18,4), @tip_ref int, @num_ref int, @login varchar(20)
AS
    EXEC sp_cotGraba_Referencia @numdoc, @cod_articulo, @tip_ref, @num_ref, @cantidad, NULL, '', @login
GO

-- State of order note @numdoc from what its documents delivered: 2 partly delivered, 3 all delivered; otherwise unchanged.
CREATE PROCEDURE sp_cotActualiza_EstadoNP
    @numdoc int
AS
BEGIN
    DECLARE @entregado decimal(18,4), @pendiente decimal(18,4)
    SET @entregado = ISNULL((SELECT SUM(Cantidad) FROM cotReferencias WHERE Num_NP = @numdoc), 0)
    SET @pendiente = ISNULL((SELECT SUM(l.cantidad - ISNULL((SELECT SUM(r.Cantidad) FROM cotReferencias r
                                                             WHERE r.Num_NP = l.numdoc AND r.Cod_bus = l.cod_articulo), 0))
                             FROM CotNotaPedido_Detalle l WHERE l.coddoc = 2 AND l.numdoc = @numdoc), 0)
    IF @entregado > 0 AND @pendiente > 0
        UPDATE CotNotaPedido SET estado = 2 WHERE coddoc = 2 AND numdoc = @numdoc
    IF @entregado > 0 AND @pendiente <= 0
        UPDATE CotNotaPedido SET estado = 3 WHERE coddoc = 2 AND numdoc = @numdoc
    SELECT estado FROM CotNotaPedido WHERE coddoc = 2 AND numdoc = @numdoc
END
GO

CREATE PROCEDURE sp_cotPlantilla_Empresa
    @rutempresa int
AS
    SELECT empresa, rutemp, digemp, diremp, ciudad, comuna, fonemp1, emaemp, giremp FROM Peldarex..Empresas WHERE rutemp = @rutempresa
GO

-- Printed quote or order note: its header with the customer, then its lines.
CREATE PROCEDURE sp_cotPlantillaCotizacion
    @tipo int, @numcot int, @diseño int = 0
AS
BEGIN
    SELECT n.*, c.digcte, c.nomcte, c.dircte, c.girocte FROM CotNotaPedido n LEFT JOIN conCtacte c ON c.rutcte = n.cliente
    WHERE n.coddoc = @tipo AND n.numdoc = @numcot
    SELECT * FROM CotNotaPedido_Detalle WHERE coddoc = @tipo AND numdoc = @numcot ORDER BY numlin
END
GO

-- Invoicing movements: sales parameters, salespeople, customers' branches and addresses.
-- Sales parameters (one row): VAT rate, highest global discount percentage, document type proposed.
CREATE TABLE venParametros (
    moniva decimal(5,2) NOT NULL DEFAULT 19,
    Max_desc_global int NOT NULL DEFAULT 0,
    default_docto int NOT NULL DEFAULT 1
)
GO
INSERT INTO venParametros (moniva, Max_desc_global, default_docto) VALUES (19, 10, 1)
GO

-- The add-on's parameters (one row): the article of an invoice's certification line.
CREATE TABLE addFrigParametros (
    codbuscert varchar(30) NOT NULL
)
GO
INSERT INTO addFrigParametros (codbuscert) VALUES ('CERT')
GO

-- Animal types and the article each is invoiced as.
CREATE TABLE addFrigTipoAnimal (
    tipoanimal int NOT NULL PRIMARY KEY,
    descripcion varchar(30) NOT NULL,
    codbus varchar(30) NOT NULL
)
GO
INSERT INTO addFrigTipoAnimal (tipoanimal, descripcion, codbus) VALUES (1, 'BOVINO', 'BOV')
INSERT INTO addFrigTipoAnimal (tipoanimal, descripcion, codbus) VALUES (2, 'PORCINO', 'POR')
INSERT INTO addFrigTipoAnimal (tipoanimal, descripcion, codbus) VALUES (3, 'CORDERO', 'COR')
INSERT INTO addFrigTipoAnimal (tipoanimal, descripcion, codbus) VALUES (4, 'OVEJA', 'OVE')
INSERT INTO addFrigTipoAnimal (tipoanimal, descripcion, codbus) VALUES (5, 'EQUINO', 'EQU')
INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni) VALUES ('BOV', '', '', 'BOV', 'CARNE BOVINO', 1)
INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni) VALUES ('POR', '', '', 'POR', 'CARNE PORCINO', 1)
INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni) VALUES ('COR', '', '', 'COR', 'CARNE CORDERO', 1)
INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni) VALUES ('OVE', '', '', 'OVE', 'CARNE OVEJA', 1)
INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni) VALUES ('EQU', '', '', 'EQU', 'CARNE EQUINO', 1)
INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni) VALUES ('CERT', '', '', 'CERT', 'CERTIFICACION', 1)
GO
-- Their prices in the general range list: per kilo, and per animal for the certification.
INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (1, 'BOV', 999999, 2500)
INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (1, 'POR', 999999, 1800)
INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (1, 'COR', 999999, 3500)
INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (1, 'OVE', 999999, 2200)
INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (1, 'EQU', 999999, 1500)
INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (1, 'CERT', 999999, 3000)
GO

-- What the document types carry: afecto 'T' when amounts carry VAT, most lines, longest line text.
UPDATE venDocumentos SET afecto = 'N' WHERE codsii = 34
GO

-- Payment terms offered on sales documents.
CREATE TABLE VenCondicionPago (
    codpag int NOT NULL PRIMARY KEY,
    nompag varchar(50) NOT NULL
)
GO
INSERT INTO VenCondicionPago (codpag, nompag) VALUES (1, 'CONTADO')
INSERT INTO VenCondicionPago (codpag, nompag) VALUES (2, 'CREDITO 30 DIAS')
GO

-- Analysis codes; tipoAnalisis 1 are the sales ones.
CREATE TABLE conAnalisis (
    codigoAnalisis int NOT NULL PRIMARY KEY,
    descripcion varchar(50) NOT NULL,
    tipoAnalisis int NOT NULL
)
GO
INSERT INTO conAnalisis (codigoAnalisis, descripcion, tipoAnalisis) VALUES (1, 'VENTAS', 1)
GO

-- Salespeople.
CREATE TABLE venVendedores (
    codven int NOT NULL PRIMARY KEY,
    nomven varchar(50) NOT NULL
)
GO
INSERT INTO venVendedores (codven, nomven) VALUES (1, 'OFICINA')
GO

-- Customers' branches, each with its dispatch address.
CREATE TABLE conCtacteSucursal (
    rutcte int NOT NULL,
    codsuc int NOT NULL,
    nomsuc varchar(50) NOT NULL,
    dirdes varchar(100) NOT NULL DEFAULT '',
    comdes varchar(50) NOT NULL DEFAULT '',
    ciudes varchar(50) NOT NULL DEFAULT '',
    PRIMARY KEY (rutcte, codsuc)
)
GO

-- Concepts listed by FrmPrediosFerias, by type.
CREATE TABLE remConceptos (
    idConcepto int NOT NULL PRIMARY KEY,
    descripcion varchar(50) NOT NULL,
    tipoConcepto varchar(10) NOT NULL DEFAULT ''
)
GO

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

