-- The documents behind one cell of the packages report: lines of product p_prid in documents dated
-- p_begin_date..p_end_date (not deleted), received (p_received '1': 'P', 'GP') or dispatched
-- (p_dispatched '1': 'S', 'GT'), with partners in Lithuania (p_country '0'), other European Union
-- countries ('1') or elsewhere ('2'), as prc_received_dispatched_packages_report splits them.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_package_documents //
CREATE PROCEDURE prc_get_package_documents(IN p_prid VARCHAR(20), IN p_country VARCHAR(5), IN p_received VARCHAR(5),
  IN p_dispatched VARCHAR(5), IN p_begin_date VARCHAR(30), IN p_end_date VARCHAR(30))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_begin_date);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_end_date);
  SELECT n.scnid,
         n.scndat AS document_date,
         IFNULL(n.scnnr, '') AS document_number,
         CASE n.scntip WHEN 'P' THEN 'Pajamavimas' WHEN 'GP' THEN 'Grąžinimas iš pirkėjo'
                       WHEN 'S' THEN 'Pardavimas' WHEN 'GT' THEN 'Grąžinimas tiekėjui' END AS document_kind,
         IFNULL(r.adrorg, '') AS partner,
         UPPER(IFNULL(NULLIF(TRIM(r.sal_kodas), ''), 'LT')) AS country,
         ROUND(d.scdkiek, 3) AS quantity,
         ROUND(d.scdkiek * GREATEST(IFNULL(g.bruto, 0) - IFNULL(g.neto, 0), 0), 3) AS package_weight
  FROM scd d
  JOIN scn n ON n.scnid = d.scnid
  JOIN sck k ON k.sckid = d.sckid
  JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN refadr r ON r.adrid = n.adrid
  LEFT JOIN salis s ON s.sal_kodas = r.sal_kodas
  WHERE n.del_date IS NULL
    AND k.prid = TRIM(p_prid)
    AND ((TRIM(IFNULL(p_received, '')) = '1' AND n.scntip IN ('P', 'GP'))
         OR (TRIM(IFNULL(p_dispatched, '')) = '1' AND n.scntip IN ('S', 'GT')))
    AND TRIM(IFNULL(p_country, '')) = CASE WHEN UPPER(TRIM(IFNULL(r.sal_kodas, ''))) IN ('', 'LT') THEN '0'
                                           WHEN LOWER(TRIM(IFNULL(s.unions, ''))) = 'eu' THEN '1'
                                           ELSE '2' END
    AND (v_from IS NULL OR n.scndat >= v_from)
    AND (v_to IS NULL OR n.scndat <= v_to)
  ORDER BY n.scndat, n.scnnr, d.scdid;
END //
DELIMITER ;
DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_get_package_documents';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_get_package_documents', '0', 'scnid', 'Dokumento id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_get_package_documents', '0', 'document_date', 'Dokumento data', 0, 1, '#', 0, 1, 1, 1, 0),
  ('prc_get_package_documents', '0', 'document_number', 'Dokumento Nr.', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_get_package_documents', '0', 'document_kind', 'Dokumento rūšis', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_get_package_documents', '0', 'partner', 'Kontrahentas', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_get_package_documents', '0', 'country', 'Šalis', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_get_package_documents', '0', 'quantity', 'Kiekis', 0, 6, '0.000', 0, 1, 1, 2, 0),
  ('prc_get_package_documents', '0', 'package_weight', 'Pakuočių svoris, kg', 0, 7, '0.000', 1, 1, 1, 2, 0);
