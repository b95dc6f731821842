-- BDAvt: the tables and views the sales-report menu (002) reads and writes, in plain SQL for SQL Server and PostgreSQL.
-- The INSERTs give no column list, so each table's columns follow its INSERT's VALUES order.
-- Column names are the table name, "_" and three letters from the variable the INSERT passes.
-- Dates are the 'yyyyMMdd' strings the code writes; amounts DECIMAL(12,2), quantities DECIMAL(12,3).

-- Sales lines (Grabar_Plus, Grabar_Plu1, Grabar_PluAnt): the item's Ptr is the Rcd of its account.
CREATE TABLE AvtPlus (
    AvtPlus_Plu VARCHAR(10), AvtPlus_Hor VARCHAR(10), AvtPlus_Fec VARCHAR(8), AvtPlus_Pos VARCHAR(10),
    AvtPlus_Cta VARCHAR(10), AvtPlus_Not VARCHAR(10), AvtPlus_Qty VARCHAR(10), AvtPlus_Vod VARCHAR(10),
    AvtPlus_Noc VARCHAR(40), AvtPlus_Can DECIMAL(12,3), AvtPlus_Imp DECIMAL(12,2), AvtPlus_Des DECIMAL(12,2),
    AvtPlus_Mea VARCHAR(10), AvtPlus_Meo VARCHAR(10), AvtPlus_Loc VARCHAR(10), AvtPlus_Ger VARCHAR(10),
    AvtPlus_Pro DECIMAL(12,2), AvtPlus_Rcd VARCHAR(10), AvtPlus_Ptr VARCHAR(10), AvtPlus_Nol VARCHAR(40),
    AvtPlus_Gte VARCHAR(10));

CREATE TABLE AvtPlu (
    AvtPlu_Plu VARCHAR(10), AvtPlu_Hor VARCHAR(10), AvtPlu_Fec VARCHAR(8), AvtPlu_Pos VARCHAR(10),
    AvtPlu_Cta VARCHAR(10), AvtPlu_Not VARCHAR(10), AvtPlu_Qty VARCHAR(10), AvtPlu_Vod VARCHAR(10),
    AvtPlu_Noc VARCHAR(40), AvtPlu_Can DECIMAL(12,3), AvtPlu_Imp DECIMAL(12,2), AvtPlu_Des DECIMAL(12,2),
    AvtPlu_Mea VARCHAR(10), AvtPlu_Meo VARCHAR(10), AvtPlu_Loc VARCHAR(10), AvtPlu_Ger VARCHAR(10),
    AvtPlu_Pro DECIMAL(12,2), AvtPlu_Rcd VARCHAR(10), AvtPlu_Ptr VARCHAR(10), AvtPlu_Nol VARCHAR(40),
    AvtPlu_Gte VARCHAR(10));

CREATE TABLE AvtAnt (
    AvtAnt_Plu VARCHAR(10), AvtAnt_Hor VARCHAR(10), AvtAnt_Fec VARCHAR(8), AvtAnt_Pos VARCHAR(10),
    AvtAnt_Cta VARCHAR(10), AvtAnt_Not VARCHAR(10), AvtAnt_Qty VARCHAR(10), AvtAnt_Vod VARCHAR(10),
    AvtAnt_Noc VARCHAR(40), AvtAnt_Can DECIMAL(12,3), AvtAnt_Imp DECIMAL(12,2), AvtAnt_Des DECIMAL(12,2),
    AvtAnt_Mea VARCHAR(10), AvtAnt_Meo VARCHAR(10), AvtAnt_Loc VARCHAR(10), AvtAnt_Ger VARCHAR(10),
    AvtAnt_Pro DECIMAL(12,2), AvtAnt_Rcd VARCHAR(10), AvtAnt_Ptr VARCHAR(10), AvtAnt_Nol VARCHAR(40),
    AvtAnt_Gte VARCHAR(10));

CREATE TABLE AvtVod (
    AvtVod_Plu VARCHAR(10), AvtVod_Hor VARCHAR(10), AvtVod_Fec VARCHAR(8), AvtVod_Pos VARCHAR(10),
    AvtVod_Cta VARCHAR(10), AvtVod_Not VARCHAR(10), AvtVod_Qty VARCHAR(10), AvtVod_Vod VARCHAR(10),
    AvtVod_Noc VARCHAR(40), AvtVod_Can DECIMAL(12,3), AvtVod_Imp DECIMAL(12,2), AvtVod_Des DECIMAL(12,2),
    AvtVod_Mea VARCHAR(10), AvtVod_Meo VARCHAR(10), AvtVod_Loc VARCHAR(10), AvtVod_Ger VARCHAR(10),
    AvtVod_Pro DECIMAL(12,2), AvtVod_Rcd VARCHAR(10), AvtVod_Ptr VARCHAR(10), AvtVod_Nol VARCHAR(40),
    AvtVod_Spl VARCHAR(10), AvtVod_Mot VARCHAR(10));

CREATE TABLE AvtSpl (
    AvtSpl_Plu VARCHAR(10), AvtSpl_Hor VARCHAR(10), AvtSpl_Fec VARCHAR(8), AvtSpl_Pos VARCHAR(10),
    AvtSpl_Cta VARCHAR(10), AvtSpl_Not VARCHAR(10), AvtSpl_Qty VARCHAR(10), AvtSpl_Vod VARCHAR(10),
    AvtSpl_Noc VARCHAR(40), AvtSpl_Can DECIMAL(12,3), AvtSpl_Imp DECIMAL(12,2), AvtSpl_Des DECIMAL(12,2),
    AvtSpl_Mea VARCHAR(10), AvtSpl_Meo VARCHAR(10), AvtSpl_Loc VARCHAR(10), AvtSpl_Ger VARCHAR(10),
    AvtSpl_Pro DECIMAL(12,2), AvtSpl_Rcd VARCHAR(10), AvtSpl_Ptr VARCHAR(10), AvtSpl_Nol VARCHAR(40),
    AvtSpl_Gte VARCHAR(10), AvtSpl_Spl VARCHAR(10));

CREATE TABLE AvtPlt (
    AvtPlt_Plu VARCHAR(10), AvtPlt_Hor VARCHAR(10), AvtPlt_Fec VARCHAR(8), AvtPlt_Pos VARCHAR(10),
    AvtPlt_Cta VARCHAR(10), AvtPlt_Ct2 VARCHAR(10), AvtPlt_Mea VARCHAR(10), AvtPlt_Meo VARCHAR(10),
    AvtPlt_Not VARCHAR(10), AvtPlt_Qty VARCHAR(10), AvtPlt_Can DECIMAL(12,3), AvtPlt_Imp DECIMAL(12,2),
    AvtPlt_Loc VARCHAR(10), AvtPlt_Rcd VARCHAR(10), AvtPlt_Ptr VARCHAR(10));

-- Accounts (Grabar_Plu0). AvtCta_Reg holds strRcd, the account's own record key: its items carry
-- it as AvtPlus_Ptr/AvtAnt_Ptr, which Actualiza_Cargo matches. The last value is always 1.
CREATE TABLE AvtCta (
    AvtCta_Hor VARCHAR(10), AvtCta_Fec VARCHAR(8), AvtCta_Pos VARCHAR(10), AvtCta_Cta VARCHAR(10),
    AvtCta_Not VARCHAR(10), AvtCta_Per INT, AvtCta_Nma VARCHAR(40), AvtCta_Mea VARCHAR(10),
    AvtCta_Met VARCHAR(10), AvtCta_Cla VARCHAR(10), AvtCta_Car DECIMAL(12,2), AvtCta_Iva DECIMAL(12,2),
    AvtCta_Cob DECIMAL(12,2), AvtCta_Cam DECIMAL(12,2), AvtCta_Cli VARCHAR(10), AvtCta_Pen VARCHAR(10),
    AvtCta_Caj VARCHAR(10), AvtCta_Fol VARCHAR(10), AvtCta_Loc VARCHAR(10), AvtCta_Hco VARCHAR(10),
    AvtCta_Reg VARCHAR(10), AvtCta_Ptr VARCHAR(10), AvtCta_Trf VARCHAR(10), AvtCta_Ct2 VARCHAR(10),
    AvtCta_Sta SMALLINT);

-- Transferred accounts (Grabar_Plu0t).
CREATE TABLE AvtTrf (
    AvtTrf_Hor VARCHAR(10), AvtTrf_Fec VARCHAR(8), AvtTrf_Pos VARCHAR(10), AvtTrf_Cta VARCHAR(10),
    AvtTrf_Not VARCHAR(10), AvtTrf_Per INT, AvtTrf_Nma VARCHAR(40), AvtTrf_Mea VARCHAR(10),
    AvtTrf_Meo VARCHAR(10), AvtTrf_Cla VARCHAR(10), AvtTrf_Car DECIMAL(12,2), AvtTrf_Iva DECIMAL(12,2),
    AvtTrf_Cob DECIMAL(12,2), AvtTrf_Cam DECIMAL(12,2), AvtTrf_Cli VARCHAR(10), AvtTrf_Pen VARCHAR(10),
    AvtTrf_Caj VARCHAR(10), AvtTrf_Fol VARCHAR(10), AvtTrf_Loc VARCHAR(10), AvtTrf_Hco VARCHAR(10),
    AvtTrf_Rcd VARCHAR(10), AvtTrf_Ptr VARCHAR(10), AvtTrf_Trf VARCHAR(10), AvtTrf_Ct2 VARCHAR(10),
    AvtTrf_Imp DECIMAL(12,2));

-- Payment lines (Grabar_Ant0, Grabar_Ant1, Grabar_Ant9).
CREATE TABLE AvtAn0 (
    AvtAn0_Cta VARCHAR(10), AvtAn0_Hor VARCHAR(10), AvtAn0_Plu VARCHAR(10), AvtAn0_Noc VARCHAR(40),
    AvtAn0_Imp DECIMAL(12,2), AvtAn0_Mea VARCHAR(10), AvtAn0_Meo VARCHAR(10), AvtAn0_Ptr VARCHAR(10),
    AvtAn0_Rcd VARCHAR(10), AvtAn0_Loc VARCHAR(10));

CREATE TABLE AvtAn1 (
    AvtAn1_Cta VARCHAR(10), AvtAn1_Hor VARCHAR(10), AvtAn1_Plu VARCHAR(10), AvtAn1_Des VARCHAR(40),
    AvtAn1_Mea VARCHAR(10), AvtAn1_Meo VARCHAR(10), AvtAn1_Ptr VARCHAR(10), AvtAn1_Rcd VARCHAR(10),
    AvtAn1_Loc VARCHAR(10));

CREATE TABLE AvtAn9 (
    AvtAn9_Cta VARCHAR(10), AvtAn9_Hor VARCHAR(10), AvtAn9_Plu VARCHAR(10), AvtAn9_Noc VARCHAR(40),
    AvtAn9_Imp DECIMAL(12,2), AvtAn9_Mea VARCHAR(10), AvtAn9_Meo VARCHAR(10), AvtAn9_Ptr VARCHAR(10),
    AvtAn9_Rcd VARCHAR(10), AvtAn9_Loc VARCHAR(10), AvtAn9_Cua VARCHAR(10));

-- The day's lines as read (Grabar_Or1) and the account headers (Grabar_AvtOrd).
CREATE TABLE AvtOr1 (AvtOr1_Rcd VARCHAR(10), AvtOr1_Lin VARCHAR(512));

CREATE TABLE AvtOrd (
    AvtOrd_Rcd VARCHAR(10), AvtOrd_Mea VARCHAR(10), AvtOrd_Meo VARCHAR(10), AvtOrd_Ct2 VARCHAR(10),
    AvtOrd_Cta VARCHAR(10), AvtOrd_Imp DECIMAL(12,2), AvtOrd_Pt1 VARCHAR(10), AvtOrd_Pt2 VARCHAR(10),
    AvtOrd_Sta VARCHAR(10));

-- Time clock (Grabar_Eys).
CREATE TABLE AvtEys (
    AvtEys_Num VARCHAR(10), AvtEys_Pue VARCHAR(10), AvtEys_Fen VARCHAR(8), AvtEys_Fsa VARCHAR(8),
    AvtEys_Hen VARCHAR(10), AvtEys_Hsa VARCHAR(10), AvtEys_Htr VARCHAR(10), AvtEys_Rcd VARCHAR(10));

-- Catalogue (Alta_AvtPlu, Alta_CatPlu), employees (Grabar_Emp) and clients (Grabar_Cli).
CREATE TABLE AvtCat (
    AvtCat_Plu VARCHAR(10), AvtCat_Nom VARCHAR(40), AvtCat_Nco VARCHAR(40), AvtCat_Pr1 DECIMAL(12,2),
    AvtCat_Pr2 DECIMAL(12,2), AvtCat_Pr3 DECIMAL(12,2), AvtCat_Vac VARCHAR(10), AvtCat_Dep VARCHAR(10));

CREATE TABLE AvtCpc (
    AvtCpc_Plu VARCHAR(10), AvtCpc_Nom VARCHAR(40), AvtCpc_Nco VARCHAR(40), AvtCpc_Pr1 DECIMAL(12,2),
    AvtCpc_Pr2 DECIMAL(12,2), AvtCpc_Pr3 DECIMAL(12,2), AvtCpc_Vac VARCHAR(10));

CREATE TABLE AvtEmp (AvtEmp_Cve VARCHAR(10), AvtEmp_Nol VARCHAR(40), AvtEmp_Noc VARCHAR(40), AvtEmp_Aut VARCHAR(10));

CREATE TABLE AvtEmpX (AvtEmpX_Cve VARCHAR(10));

CREATE TABLE AvtCli (
    AvtCli_Cve VARCHAR(10), AvtCli_Nol VARCHAR(40), AvtCli_Dom VARCHAR(40), AvtCli_Col VARCHAR(40),
    AvtCli_Ciu VARCHAR(40));

-- Commissions (Grabar_Cms) and waiters' commissions (Grabar_CmsMro).
CREATE TABLE AvtCms (
    AvtCms_Pl1 VARCHAR(10), AvtCms_Nc1 VARCHAR(40), AvtCms_Nl1 VARCHAR(40), AvtCms_Pl2 VARCHAR(10),
    AvtCms_Nc2 VARCHAR(40), AvtCms_Nl2 VARCHAR(40), AvtCms_Can DECIMAL(12,3), AvtCms_Imp DECIMAL(12,2),
    AvtCms_Cms DECIMAL(12,2), AvtCms_Cta VARCHAR(10), AvtCms_Pos VARCHAR(10), AvtCms_Fec VARCHAR(8),
    AvtCms_Hor VARCHAR(10), AvtCms_Not VARCHAR(10));

-- AvtCmsMro_Con is the row key Actualizar_Bono updates by; the 16-value INSERT leaves it to its
-- default. No automatic-key form is common to both: this is PostgreSQL's; SQL Server: INT IDENTITY(1,1).
CREATE TABLE AvtCmsMro (
    AvtCmsMro_Pl1 VARCHAR(10), AvtCmsMro_Nc1 VARCHAR(40), AvtCmsMro_Nl1 VARCHAR(40), AvtCmsMro_Pl2 VARCHAR(10),
    AvtCmsMro_Nc2 VARCHAR(40), AvtCmsMro_Nl2 VARCHAR(40), AvtCmsMro_Can DECIMAL(12,3), AvtCmsMro_Imp DECIMAL(12,2),
    AvtCmsMro_Cms DECIMAL(12,2), AvtCmsMro_Cta VARCHAR(10), AvtCmsMro_Pos VARCHAR(10), AvtCmsMro_Fec VARCHAR(8),
    AvtCmsMro_Hor VARCHAR(10), AvtCmsMro_Not VARCHAR(10), AvtCmsMro_Bon DECIMAL(12,2), AvtCmsMro_Ptr VARCHAR(10),
    AvtCmsMro_Con SERIAL);

-- One row per AvtCmsMro row (Actualizar_Bono).
CREATE VIEW vwCmsMro AS
SELECT AvtCmsMro_Con AS aCon, AvtCmsMro_Pl1 AS aPlu1, AvtCmsMro_Nc1 AS aNoc1, AvtCmsMro_Nl1 AS aNol1,
    AvtCmsMro_Pl2 AS aPlu2, AvtCmsMro_Nc2 AS aNoc2, AvtCmsMro_Nl2 AS aNol2, AvtCmsMro_Can AS aCan,
    AvtCmsMro_Imp AS aImp, AvtCmsMro_Cms AS aCms, AvtCmsMro_Cta AS aCta, AvtCmsMro_Pos AS aPos,
    AvtCmsMro_Fec AS aFec, AvtCmsMro_Hor AS aHor, AvtCmsMro_Not AS aNot, AvtCmsMro_Bon AS aBon,
    AvtCmsMro_Ptr AS aPtr
FROM AvtCmsMro;

-- One row per waiter (Grabar_Comisiones): bonus amounts, sales total, commissions.
CREATE VIEW vwCmsMro2 AS
SELECT AvtCmsMro_Pl2 AS aPlu2, MAX(AvtCmsMro_Nc2) AS aNoc2, MAX(AvtCmsMro_Nl2) AS aNol2,
    SUM(AvtCmsMro_Bon) AS aBon, SUM(AvtCmsMro_Imp) AS aPre, SUM(AvtCmsMro_Cms) AS aCmsMro
FROM AvtCmsMro
GROUP BY AvtCmsMro_Pl2;
