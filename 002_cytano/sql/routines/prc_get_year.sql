-- Years to choose for the rent reports: the years of rent acts and invoices, and the current year.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_year //
CREATE PROCEDURE prc_get_year()
BEGIN
  SELECT CAST(y AS CHAR) AS metai FROM (
    SELECT YEAR(akt_data) AS y FROM nuomos_aktai WHERE del_date IS NULL
    UNION SELECT metai FROM nuomos_saskaitos WHERE del_date IS NULL
    UNION SELECT YEAR(CURDATE())
  ) x
  ORDER BY y;
END //
DELIMITER ;
