-- Sold consigned goods not yet reported to their consignor (frmConsignGoods): lines of sale
-- documents (scn.scntip 'S', not deleted) from consigned stock cards (sck.konsign = 1) dated
-- p_date_from..p_date_to (empty: open end), of consignor p_consignor_adrid and warehouse
-- p_warehouse_paid (-1, 0 or empty: all), whose line is in no consignor e-mail yet
-- (tbl_sold_cons_goods). cost: the card's unit cost; cost_sum = sold_quantity * cost.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_sold_consign_goods //
CREATE PROCEDURE prc_get_sold_consign_goods(IN p_date_from VARCHAR(30), IN p_date_to VARCHAR(30),
  IN p_consignor_adrid VARCHAR(20), IN p_warehouse_paid VARCHAR(20))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_date_from);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_date_to);
  SELECT n.scnid, d.scdid, d.sckid,
         IFNULL(NULLIF(TRIM(g.g_kodas), ''), CAST(k.prid AS CHAR)) AS product_code,
         IFNULL(g.tiek_kodas, '') AS add_code,
         COALESCE(NULLIF(TRIM(d.pr_pvd), ''), z.pr_pavad, '') AS product_title,
         IFNULL(g.gvnt, '') AS unit,
         d.scdkiek AS sold_quantity,
         IFNULL(NULLIF(v.valkod, ''), 'EUR') AS currency_code,
         ROUND(k.sckkaina / 10000, 4) AS cost,
         ROUND(d.scdkiek * k.sckkaina / 10000, 2) AS cost_sum,
         IFNULL(n.scnnr, '') AS get_document_number,
         n.scndat AS sold_date
  FROM scd d
  JOIN scn n ON n.scnid = d.scnid
  JOIN sck k ON k.sckid = d.sckid
  LEFT JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  LEFT JOIN val v ON v.valid = n.valid
  WHERE n.del_date IS NULL AND n.scntip = 'S' AND k.konsign = 1
    AND (v_from IS NULL OR n.scndat >= v_from)
    AND (v_to IS NULL OR n.scndat <= v_to)
    AND (IFNULL(TRIM(p_consignor_adrid), '') IN ('', '-1', '0') OR k.adrid = TRIM(p_consignor_adrid))
    AND (IFNULL(TRIM(p_warehouse_paid), '') IN ('', '-1', '0') OR n.paid = TRIM(p_warehouse_paid))
    AND NOT EXISTS (SELECT 1 FROM tbl_sold_cons_goods t WHERE t.scdid = d.scdid)
  ORDER BY n.scndat, n.scnnr, d.scdid;
END //
DELIMITER ;
DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_get_sold_consign_goods';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_get_sold_consign_goods', '0', 'scnid', 'Dokumento id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'scdid', 'Eilutės id', 1, 1, '0', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'sckid', 'Kortelės id', 1, 2, '0', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'product_code', 'Prekės kodas', 0, 3, '', 0, 1, 1, 1, 0),
  ('prc_get_sold_consign_goods', '0', 'add_code', 'Tiekėjo kodas', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'product_title', 'Pavadinimas', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'unit', 'Mato vnt.', 0, 6, '', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'sold_quantity', 'Parduotas kiekis', 0, 7, '0.000', 0, 1, 1, 2, 0),
  ('prc_get_sold_consign_goods', '0', 'currency_code', 'Valiuta', 0, 8, '', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'cost', 'Savikaina', 0, 9, '0.0000', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'cost_sum', 'Savikainų suma', 0, 10, '0.00', 1, 1, 1, 2, 0),
  ('prc_get_sold_consign_goods', '0', 'get_document_number', 'Dokumento Nr.', 0, 11, '', 0, 1, 1, 0, 0),
  ('prc_get_sold_consign_goods', '0', 'sold_date', 'Pardavimo data', 0, 12, '#', 0, 1, 1, 0, 0);
