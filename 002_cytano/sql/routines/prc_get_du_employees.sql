-- frmDuDarbuotojai (payroll employees): employees not deleted with position, phone, birth date,
-- their worker category (atl_norm, latest atl_norm_gal row with their darid) and hourly rate (their
-- own rate when above 0, else the category's latest rate), and their pay category
-- (dar.kategorija) with its rates from kategoriju_ikainiai.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_du_employees //
CREATE PROCEDURE prc_get_du_employees()
BEGIN
  SELECT d.darid,
    TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS darbuotojas,
    IFNULL(p.par_pav, '') AS pareigos,
    IFNULL(d.d_tel, '') AS telefonas,
    d.d_gim_data AS gimimo_data,
    IFNULL(n.p_pav, '') AS kategorija,
    IF(IFNULL(g.ga_no, 0) > 0, g.ga_no,
       (SELECT c.ga_no FROM atl_norm_gal c WHERE c.nid = g.nid AND c.darid IS NULL AND c.data_nuo <= NOW()
        ORDER BY c.data_nuo DESC, c.id DESC LIMIT 1)) AS valandinis,
    IFNULL(d.kategorija, '') AS du_kategorija,
    k.Bazinis AS bazinis,
    k.Normatyvinis AS normatyvinis,
    k.Ekstra AS ekstra,
    k.Virsvalandziai AS virsvalandziai
  FROM dar d
  LEFT JOIN par p ON p.par = d.par
  LEFT JOIN atl_norm_gal g ON g.id = (SELECT g2.id FROM atl_norm_gal g2 WHERE g2.darid = d.darid AND g2.data_nuo <= NOW()
                                      ORDER BY g2.data_nuo DESC, g2.id DESC LIMIT 1)
  LEFT JOIN atl_norm n ON n.id = g.nid
  LEFT JOIN kategoriju_ikainiai k ON k.Kategorija = d.kategorija
  WHERE d.del_date IS NULL
  ORDER BY darbuotojas, d.darid;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_get_du_employees';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_get_du_employees', '0', 'darid', 'Darbuotojo id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'darbuotojas', 'Darbuotojas', 0, 1, '', 1, 1, 1, 1, 0),
  ('prc_get_du_employees', '0', 'pareigos', 'Pareigos', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'telefonas', 'Telefonas', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'gimimo_data', 'Gimimo data', 0, 4, '#', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'kategorija', 'Kategorija', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'valandinis', 'Valandinis įkainis', 0, 6, '0.00', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'du_kategorija', 'DU kategorija', 0, 7, '', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'bazinis', 'Bazinis', 0, 8, '0.00', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'normatyvinis', 'Normatyvinis', 0, 9, '0.00', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'ekstra', 'Ekstra', 0, 10, '0.00', 0, 1, 1, 0, 0),
  ('prc_get_du_employees', '0', 'virsvalandziai', 'Viršvalandžiai', 0, 11, '0.00', 0, 1, 1, 0, 0);
