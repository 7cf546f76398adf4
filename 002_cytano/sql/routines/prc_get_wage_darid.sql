-- Every employee (deleted ones too, since past work may name them) with the category they are in
-- now and their hourly rate (FormWages) → darid, darbuotojas, kategorija, uzmokestis. The category
-- is the latest atl_norm_gal row of the employee (tip 'K' norms); the rate is that row's ga_no when
-- above 0, else the category's latest general rate (darid NULL).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_wage_darid //
CREATE PROCEDURE prc_get_wage_darid()
BEGIN
  SELECT d.darid, TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS darbuotojas,
         IFNULL(n.p_pav, '') AS kategorija,
         IFNULL(IF(e.ga_no > 0, e.ga_no,
                   (SELECT c.ga_no FROM atl_norm_gal c WHERE c.nid = e.nid AND c.darid IS NULL AND c.data_nuo <= NOW()
                    ORDER BY c.data_nuo DESC, c.id DESC LIMIT 1)), 0) AS uzmokestis
  FROM dar d
  LEFT JOIN atl_norm_gal e ON e.id = (SELECT x.id FROM atl_norm_gal x JOIN atl_norm xn ON xn.id = x.nid AND xn.tip = 'K'
                                      WHERE x.darid = d.darid AND x.data_nuo <= NOW()
                                      ORDER BY x.data_nuo DESC, x.id DESC LIMIT 1)
  LEFT JOIN atl_norm n ON n.id = e.nid
  ORDER BY darbuotojas, d.darid;
END //
DELIMITER ;
