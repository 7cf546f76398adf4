-- Products: code prid, name through pr_zodynas.pr_id, kind tipas, unit gvnt.
-- Intrastat: kpn_kodas (CN8 code), pap_vnt (supplementary unit), kilm_salis (country of origin);
-- tiek_kodas: the supplier's code of the product. Packaging weight of a unit = bruto - neto.
-- g_kodas: product code shown; tipas: 2 labour (works), 3 machinery, others material (frmBuilding);
-- grupe: tool/machine group (mech_grupes); pgs_id: catalogue group (pg_seima); gsavik cost and
-- gkaina / gkaina_d1..d3 / gkaina_int catalogue prices (with VAT).
CREATE TABLE IF NOT EXISTS goods_v (
  prid INT AUTO_INCREMENT PRIMARY KEY,
  pr_id INT NULL,
  tipas VARCHAR(10) NULL,
  gvnt VARCHAR(20) NULL,
  neto DECIMAL(15,4) NULL,
  bruto DECIMAL(15,4) NULL,
  turis DECIMAL(15,4) NULL,
  pakavimas VARCHAR(50) NULL,
  pak_kiekis DECIMAL(15,4) NULL,
  gamintojas INT NULL,
  g_kodas VARCHAR(50) NULL,
  grupe INT NULL,
  gsavik DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_d1 DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_d2 DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_d3 DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_int DECIMAL(15,4) NOT NULL DEFAULT 0,
  pgs_id INT NULL,
  kpn_kodas VARCHAR(20) NULL,
  pap_vnt VARCHAR(10) NULL,
  kilm_salis VARCHAR(5) NULL,
  tiek_kodas VARCHAR(50) NULL
) DEFAULT CHARSET=utf8mb4;
