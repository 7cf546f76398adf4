-- Intrastat arrivals (frmIntrastatArrivals): the lines of receipt documents (p_receive '1', scn.scntip
-- 'P') and of returns from buyers (p_return '1', 'GP'), not deleted, dated p_date_from..p_date_to
-- by document date (p_sign '1') or operation date (p_sign '0', scnopdat, else scndat). Filters
-- (each empty or -1: none): warehouse p_warehouse_id, catalogue groups p_group_id_list (goods_v.pgs_id,
-- ',' or p_delim separated), partner countries p_countries_codes_list and product types
-- p_product_type_list (goods_v.tipas), both p_delim separated, the reporting company's code or VAT
-- code p_company_code (the company of the document's warehouse, sandeliai.im_id, else the main
-- company), partner p_adrid, document number fragment p_doc_no. p_round '1': values in whole
-- units. Net mass = quantity * goods_v.neto; the supplementary quantity is the quantity where the
-- product has a supplementary unit. Country of origin: p_pajam '1' the sending partner's country;
-- otherwise the product's (goods_v.kilm_salis), the partner's where that is empty. 23 columns,
-- the line id first (field list below; the invoiced value is column 21).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_intrastat_import //
CREATE PROCEDURE prc_intrastat_import(IN p_sign VARCHAR(5), IN p_date_from VARCHAR(30), IN p_date_to VARCHAR(30),
  IN p_warehouse_id VARCHAR(20), IN p_group_id_list TEXT, IN p_countries_codes_list TEXT, IN p_receive VARCHAR(5),
  IN p_return VARCHAR(5), IN p_product_type_list TEXT, IN p_company_code VARCHAR(50), IN p_delim VARCHAR(5),
  IN p_adrid VARCHAR(20), IN p_doc_no VARCHAR(50), IN p_round VARCHAR(5), IN p_pajam VARCHAR(5))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_date_from);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_date_to);
  DECLARE v_delim VARCHAR(5) DEFAULT IF(IFNULL(p_delim, '') = '', '.', p_delim);
  DECLARE v_groups TEXT DEFAULT REPLACE(REPLACE(REPLACE(TRIM(IFNULL(p_group_id_list, '')), v_delim, ','), ';', ','), ' ', '');
  DECLARE v_countries TEXT DEFAULT UPPER(REPLACE(REPLACE(TRIM(IFNULL(p_countries_codes_list, '')), v_delim, ','), ' ', ''));
  DECLARE v_types TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_product_type_list, '')), v_delim, ','), ' ', '');
  DECLARE v_round INT DEFAULT IF(TRIM(IFNULL(p_round, '')) = '1', 0, 2);
  DECLARE v_main INT DEFAULT NULL;
  SELECT im_id INTO v_main FROM imones ORDER BY pagr DESC, im_id LIMIT 1;

  SELECT d.scdid AS id,
         n.scndat AS dok_data,
         IFNULL(n.scnnr, '') AS dok_nr,
         IFNULL(r.adrorg, '') AS kontrahentas,
         IFNULL(r.adrpvmk, '') AS kontrahento_pvm_kodas,
         IFNULL(NULLIF(TRIM(g.g_kodas), ''), CAST(k.prid AS CHAR)) AS prekes_kodas,
         COALESCE(NULLIF(TRIM(d.pr_pvd), ''), z.pr_pavad, '') AS `Prekes pavadinimas`,
         IFNULL(g.kpn_kodas, '') AS `Prekes KPN kodas`,
         IFNULL(gd.description, IFNULL(g.tipas, '')) AS prekes_tipas,
         IFNULL(g.gvnt, '') AS mato_vnt,
         ROUND(d.scdkiek, 3) AS kiekis,
         IFNULL(g.pap_vnt, '') AS `Prekes papildomas mato vnt.`,
         ROUND(IF(TRIM(IFNULL(g.pap_vnt, '')) <> '', d.scdkiek, 0), 3) AS `Prekes kiekis papildomu mato vnt.`,
         ROUND(d.scdkiek * IFNULL(g.neto, 0), 3) AS `Prekes mase neto kg`,
         UPPER(IFNULL(r.sal_kodas, '')) AS `Salis siunteja`,
         UPPER(IF(TRIM(IFNULL(p_pajam, '')) = '1', IFNULL(r.sal_kodas, ''),
                  IFNULL(NULLIF(TRIM(g.kilm_salis), ''), IFNULL(r.sal_kodas, '')))) AS `Prekes kilmes salis`,
         IFNULL(n.sandoris, '') AS `Sandoris`,
         IFNULL(n.transp_rusis, '') AS `Transporto rusis`,
         IFNULL(n.prist_salygos, '') AS `Pristatymo salygos`,
         IFNULL(s.apskritis, '') AS `Prekes apskritis`,
         IFNULL(NULLIF(v.valkod, ''), 'EUR') AS valiuta,
         ROUND(d.sckcen / 10000, v_round) AS `Prekes fakturine verte`,
         ROUND(d.sckcen / 10000, v_round) AS `Prekes statistine verte`
  FROM scd d
  JOIN scn n ON n.scnid = d.scnid
  LEFT JOIN sck k ON k.sckid = d.sckid
  LEFT JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  LEFT JOIN guides gd ON gd.attr = 'PT' AND CAST(gd.code AS CHAR) = TRIM(g.tipas)
  LEFT JOIN refadr r ON r.adrid = n.adrid
  LEFT JOIN sandeliai s ON s.paid = n.paid
  LEFT JOIN val v ON v.valid = n.valid
  LEFT JOIN imones c ON c.im_id = COALESCE(s.im_id, v_main)
  WHERE n.del_date IS NULL
    AND ((TRIM(IFNULL(p_receive, '')) = '1' AND n.scntip = 'P') OR (TRIM(IFNULL(p_return, '')) = '1' AND n.scntip = 'GP'))
    AND (v_from IS NULL OR IF(TRIM(IFNULL(p_sign, '')) = '0', COALESCE(n.scnopdat, n.scndat), n.scndat) >= v_from)
    AND (v_to IS NULL OR IF(TRIM(IFNULL(p_sign, '')) = '0', COALESCE(n.scnopdat, n.scndat), n.scndat) <= v_to)
    AND (IFNULL(TRIM(p_warehouse_id), '') IN ('', '-1') OR n.paid = TRIM(p_warehouse_id))
    AND (v_groups = '' OR FIND_IN_SET(CAST(g.pgs_id AS CHAR), v_groups) > 0)
    AND (v_countries = '' OR FIND_IN_SET(UPPER(TRIM(r.sal_kodas)), v_countries) > 0)
    AND (v_types = '' OR FIND_IN_SET(TRIM(g.tipas), v_types) > 0)
    AND (IFNULL(TRIM(p_company_code), '') = '' OR TRIM(p_company_code) IN (TRIM(c.pimkod_c), TRIM(c.pvmkod_c)))
    AND (IFNULL(TRIM(p_adrid), '') IN ('', '-1') OR n.adrid = TRIM(p_adrid))
    AND (IFNULL(TRIM(p_doc_no), '') = '' OR n.scnnr LIKE CONCAT('%', TRIM(p_doc_no), '%'))
  ORDER BY n.scndat, n.scnnr, d.scdid;
END //
DELIMITER ;
DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_intrastat_import';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_intrastat_import', '0', 'id', 'Eilutės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'dok_data', 'Dokumento data', 0, 1, '#', 0, 1, 1, 1, 0),
  ('prc_intrastat_import', '0', 'dok_nr', 'Dokumento Nr.', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'kontrahentas', 'Kontrahentas', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'kontrahento_pvm_kodas', 'Kontrahento PVM kodas', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'prekes_kodas', 'Prekės kodas', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Prekes pavadinimas', 'Prekės pavadinimas', 0, 6, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Prekes KPN kodas', 'KN kodas', 0, 7, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'prekes_tipas', 'Prekės tipas', 0, 8, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'mato_vnt', 'Mato vnt.', 0, 9, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'kiekis', 'Kiekis', 0, 10, '0.000', 0, 1, 1, 2, 0),
  ('prc_intrastat_import', '0', 'Prekes papildomas mato vnt.', 'Papildomas mato vnt.', 0, 11, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Prekes kiekis papildomu mato vnt.', 'Kiekis papildomais mato vnt.', 0, 12, '0.000', 0, 1, 1, 2, 0),
  ('prc_intrastat_import', '0', 'Prekes mase neto kg', 'Masė neto, kg', 0, 13, '0.000', 0, 1, 1, 2, 0),
  ('prc_intrastat_import', '0', 'Salis siunteja', 'Šalis siuntėja', 0, 14, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Prekes kilmes salis', 'Kilmės šalis', 0, 15, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Sandoris', 'Sandorio pobūdis', 0, 16, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Transporto rusis', 'Transporto rūšis', 0, 17, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Pristatymo salygos', 'Pristatymo sąlygos', 0, 18, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Prekes apskritis', 'Apskritis', 0, 19, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'valiuta', 'Valiuta', 0, 20, '', 0, 1, 1, 0, 0),
  ('prc_intrastat_import', '0', 'Prekes fakturine verte', 'Fakturinė vertė', 0, 21, '0.00', 1, 1, 1, 2, 0),
  ('prc_intrastat_import', '0', 'Prekes statistine verte', 'Statistinė vertė', 0, 22, '0.00', 0, 1, 1, 2, 0);
