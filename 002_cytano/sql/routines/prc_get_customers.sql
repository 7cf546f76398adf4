-- Customers for filter lists: adrid, username (c0 value, c1 text). Deleted partners left out.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_customers //
CREATE PROCEDURE prc_get_customers()
BEGIN
  SELECT u.adrid, u.username
  FROM uzsakovai u
  LEFT JOIN refadr r ON r.adrid = u.adrid
  WHERE r.del_date IS NULL
  ORDER BY u.username, u.adrid;
END //
DELIMITER ;
