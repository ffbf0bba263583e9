-- Shared catalog Peldarex (T-SQL).

-- The companies registered in the ERP.
CREATE TABLE Empresas (
    rutemp int NOT NULL PRIMARY KEY,
    digemp char(1) NULL,
    empresa varchar(100) NULL,
    diremp varchar(100) NULL,
    ciudad varchar(50) NULL,
    comuna varchar(50) NULL,
    fonemp1 varchar(20) NULL,
    emaemp varchar(100) NULL,
    giremp varchar(100) NULL
)
GO

-- The ERP's users, shared by every company catalog (each reaches this table as Usuarios).
CREATE TABLE Usuarios (
    login varchar(20) NOT NULL PRIMARY KEY,
    nombre varchar(50) NULL,
    clave varchar(50) NULL,
    cargo varchar(50) NULL,
    admin varchar(1) NULL DEFAULT 'N',
    perfilVen varchar(10) NULL,
    perfilInv varchar(10) NULL,
    perfilCon varchar(10) NULL,
    perfilFin varchar(10) NULL,
    perfilPro varchar(10) NULL,
    perfilRem varchar(10) NULL
)
GO
INSERT INTO Usuarios (login, nombre, clave, cargo, admin) VALUES ('ADMIN', 'ADMINISTRADOR', '', 'ADMINISTRADOR', 'S')
GO
