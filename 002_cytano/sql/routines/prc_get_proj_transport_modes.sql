-- Transport modes for the personnel planning filter: id, name.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_proj_transport_modes //
CREATE PROCEDURE prc_get_proj_transport_modes()
BEGIN
  SELECT t.id, t.pavad FROM proj_transportas t ORDER BY t.pavad, t.id;
END //
DELIMITER ;
