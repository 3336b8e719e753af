-- Base de datos de certificados, en el dialecto de PostgreSQL (la recibe el sustituto de SQL Server).
-- El orden de las columnas importa: las formas leen por ordinal e insertan con VALUES posicionales.

CREATE TABLE CerCer (
    CerCer_Cve    varchar(20) PRIMARY KEY,
    CerCer_Nom    varchar(80),
    CerCer_FecAlt timestamp,
    CerCer_Gpo    varchar(3),
    CerCer_Ema    varchar(80),
    CerCer_Vec    varchar(100),
    CerCer_Imp    numeric(12,2),
    CerCer_Nip    varchar(4)
);

CREATE TABLE CerCdx (
    CerCdx_Cve    varchar(20),
    CerCdx_Fec    timestamp,
    CerCdx_Suc    varchar(3),
    CerCdx_Cta    varchar(6),
    CerCdx_Caj    varchar(4),
    CerCdx_Fol    varchar(6),
    CerCdx_Car    numeric(12,2),
    CerCdx_Abo    numeric(12,2),
    CerCdx_StaMan varchar(1),
    CerCdx_Con    serial PRIMARY KEY
);

CREATE TABLE CerGpo (
    CerGpo_Cve varchar(3) PRIMARY KEY,
    CerGpo_Des varchar(50)
);

CREATE TABLE CerPrm (
    CerPrm_Cve    varchar(4) PRIMARY KEY,
    CerPrm_Emp    varchar(80),
    CerPrm_Lic    varchar(6),
    CerPrm_SvrSmtp varchar(80),
    CerPrm_PtoSmtp varchar(5),
    CerPrm_SegSmtp varchar(1),
    CerPrm_DeEmi  varchar(80),
    CerPrm_PswEmi varchar(80),
    CerPrm_Copia  varchar(80),
    CerPrm_Width  integer,
    CerPrm_Height integer,
    CerPrm_Vec    varchar(100),
    CerPrm_Gpo    varchar(3)
);

CREATE TABLE CerSeg (
    CerSeg_Fec timestamp,
    CerSeg_Usu varchar(10),
    CerSeg_Nom varchar(80),
    CerSeg_Tip varchar(1),
    CerSeg_Act varchar(200)
);

CREATE TABLE CerFol (
    CerFol_Fol serial PRIMARY KEY,
    CerFol_Fec timestamp DEFAULT now()
);

-- Siguiente folio de certificado: inserta un renglón y devuelve su número
CREATE SCHEMA dbo;
CREATE FUNCTION dbo.sp_FolioCer() RETURNS integer AS
    'INSERT INTO CerFol DEFAULT VALUES RETURNING CerFol_Fol' LANGUAGE sql;

CREATE VIEW vwCer AS
    SELECT CerCer_Cve AS "aCve", CerCer_Nom AS "aNom", CerCer_Cve AS "aOrd" FROM CerCer;

CREATE VIEW vwCdx AS
    SELECT d.CerCdx_Cve AS "aCve", c.CerCer_Gpo AS "aCat", c.CerCer_Nom AS "aNom", c.CerCer_FecAlt AS "aFecAlt",
           d.CerCdx_Fec AS "aFec", d.CerCdx_Suc AS "aSuc", d.CerCdx_Cta AS "aCta", d.CerCdx_Caj AS "aCaj",
           d.CerCdx_Fol AS "aFol", d.CerCdx_Car AS "aCar", d.CerCdx_Abo AS "aAbo", d.CerCdx_StaMan AS "aStaMan",
           d.CerCdx_Con AS "aCon", 0 AS "aDias"
    FROM CerCdx d LEFT JOIN CerCer c ON c.CerCer_Cve = d.CerCdx_Cve
    ORDER BY d.CerCdx_Con;

CREATE VIEW vwGpo AS
    SELECT CerGpo_Cve AS "aCve", CerGpo_Des AS "aDes" FROM CerGpo ORDER BY CerGpo_Cve;

-- Renglones de una instalación nueva
INSERT INTO CerPrm VALUES ('0001', 'EMPRESA DE PRUEBA', '123456', '127.0.0.1', '2525', '1',
    'certificados@localhost', '', '', 1280, 1024, repeat('0', 100), NULL);
INSERT INTO CerGpo VALUES ('000', 'GRUPO 000');
