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
    retenedor int NULL DEFAULT 0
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

-- Inventory documents, stock and periods.

-- Sales documents and order notes.

-- Invoicing movements: sales parameters, salespeople, customers' branches and addresses.

-- Reports.

