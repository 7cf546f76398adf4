-- Core objects every part reads: the report field dictionary and the per-user parameters.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_fields_in_dataset_from_sp //
CREATE PROCEDURE prc_get_fields_in_dataset_from_sp(IN p_sp_name VARCHAR(100), IN p_ds_id VARCHAR(10))
BEGIN
  SELECT col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col
  FROM tbl_fields_in_datasets_from_sp
  WHERE sp_name = p_sp_name AND ds_id = IF(IFNULL(p_ds_id, '') = '', '0', p_ds_id)
  ORDER BY id;
END //

-- Reads a parameter (p_value 'NULL'): the user's and computer's own value first, then the
-- user's, then the global one. Any other p_value stores it for that user and computer.
DROP PROCEDURE IF EXISTS acc_prc_parameters //
CREATE PROCEDURE acc_prc_parameters(IN p_code VARCHAR(100), IN p_darid VARCHAR(20), IN p_computer VARCHAR(100), IN p_value TEXT)
BEGIN
  IF p_value = 'NULL' THEN
    SELECT par_value FROM acc_tbl_parameters
    WHERE code = p_code AND darid IN (IFNULL(p_darid, ''), '') AND computer IN (IFNULL(p_computer, ''), '')
    ORDER BY (darid <> '') + (computer <> '') DESC LIMIT 1;
  ELSE
    INSERT INTO acc_tbl_parameters (code, darid, computer, par_value)
    VALUES (p_code, IFNULL(p_darid, ''), IFNULL(p_computer, ''), p_value)
    ON DUPLICATE KEY UPDATE par_value = VALUES(par_value);
    SELECT par_value FROM acc_tbl_parameters WHERE code = p_code AND darid = IFNULL(p_darid, '') AND computer = IFNULL(p_computer, '');
  END IF;
END //
DELIMITER ;
