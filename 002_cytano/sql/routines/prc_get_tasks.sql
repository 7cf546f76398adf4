-- CRM tasks: veiksmas_id, task.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_tasks //
CREATE PROCEDURE prc_get_tasks()
BEGIN
  SELECT v.veiksmas_id, v.veiksmas AS task FROM zod_veiksmai v ORDER BY v.veiksmas, v.veiksmas_id;
END //
DELIMITER ;
