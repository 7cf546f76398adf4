-- Projects: proj_pavad (c0), customer (c1), proj_id (c2). p_adrid: customer (uz.adrid_g), -1/0 =
-- all; p_active '1': only active orders (uz.akt = 1), else all; p_filter: part of the project name,
-- '' = any. Deleted orders left out.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_projects //
CREATE PROCEDURE prc_get_projects(IN p_adrid VARCHAR(20), IN p_active VARCHAR(5), IN p_filter VARCHAR(255))
BEGIN
  SELECT p.proj_pavad, IFNULL(u.username, '') AS customer, p.proj_id
  FROM uz_proj p
  JOIN uz ON uz.uzid = p.uzid
  LEFT JOIN uzsakovai u ON u.adrid = uz.adrid_g
  WHERE uz.del_date IS NULL
    AND (IFNULL(TRIM(p_adrid), '') IN ('', '-1', '0') OR uz.adrid_g = TRIM(p_adrid))
    AND (IFNULL(TRIM(p_active), '') <> '1' OR uz.akt = 1)
    AND (IFNULL(TRIM(p_filter), '') = '' OR p.proj_pavad LIKE CONCAT('%', TRIM(p_filter), '%'))
  ORDER BY p.proj_pavad, p.proj_id;
END //
DELIMITER ;
