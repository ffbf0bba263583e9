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
