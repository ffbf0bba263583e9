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
