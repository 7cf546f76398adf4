-- Reservations of tools and machines not deleted (FormMechGraph) → tnid, uzid (the project's
-- order), prid, nuo_dat, iki_dat, spalva (the project's colour, uz_proj.spalva), Vykdytojas / darid
-- (the employee responsible for the project, uz.darid), Uzsakovas / u_darid (who made the
-- reservation, turuz_nuom.darid), nuoma (1 rented).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_nuoma //
CREATE PROCEDURE prc_get_nuoma()
BEGIN
  SELECT n.tnid, n.uzid, n.prid, n.nuo_dat, n.iki_dat,
         IFNULL((SELECT MAX(p.spalva) FROM uz_proj p WHERE p.uzid = n.uzid), 0) AS spalva,
         TRIM(CONCAT(IFNULL(v.d_pav, ''), ' ', IFNULL(v.d_var, ''))) AS Vykdytojas, IFNULL(u.darid, 0) AS darid,
         TRIM(CONCAT(IFNULL(o.d_pav, ''), ' ', IFNULL(o.d_var, ''))) AS Uzsakovas, IFNULL(n.darid, 0) AS u_darid,
         n.nuoma
  FROM turuz_nuom n
  LEFT JOIN uz u ON u.uzid = n.uzid
  LEFT JOIN dar v ON v.darid = u.darid
  LEFT JOIN dar o ON o.darid = n.darid
  WHERE n.del_date IS NULL AND n.nuo_dat IS NOT NULL AND n.iki_dat IS NOT NULL
  ORDER BY n.nuo_dat, n.tnid;
END //
DELIMITER ;
