-- Meeting plan (frmMeetingPlanReport): meetings (crm_susitikimai, not deleted) between two dates
-- ('yyyy/MM/dd' or 'yyyy-MM-dd' text). Filters, -1 = any: p_adrid the employee (dar.darid),
-- p_customer the customer (adrid), p_action the task (veiksmas_id), p_importance the customer's
-- importance (uzsakovai.mz_id), p_town the town's name as typed, p_region_id_list region ids
-- (raj_id of the meeting's town) separated by p_delim.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_meeting_plan //
CREATE PROCEDURE prc_get_meeting_plan(
  IN p_begin_date VARCHAR(20), IN p_end_date VARCHAR(20), IN p_adrid VARCHAR(20), IN p_customer VARCHAR(20),
  IN p_action VARCHAR(20), IN p_importance VARCHAR(20), IN p_town VARCHAR(100),
  IN p_region_id_list TEXT, IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_from DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_begin_date), '/', '-'), '.', '-'));
  DECLARE v_to DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_end_date), '/', '-'), '.', '-'));
  DECLARE v_regions TEXT DEFAULT REPLACE(REPLACE(IFNULL(TRIM(p_region_id_list), ''), IF(IFNULL(p_delim, '') = '', ',', p_delim), ','), ' ', '');

  SELECT m.sus_id,
         DATE(m.sus_data) AS meeting_date,
         DATE_FORMAT(m.sus_data, '%H:%i') AS meeting_time,
         TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS employee,
         IFNULL(u.username, IFNULL(r.adrorg, '')) AS customer,
         IFNULL(z.svarba, '') AS importance,
         IFNULL(v.veiksmas, '') AS task,
         IFNULL(t.miestas, '') AS town,
         IFNULL(rj.raj_pavad, '') AS region,
         IFNULL(m.pastaba, '') AS note
  FROM crm_susitikimai m
  LEFT JOIN dar d ON d.darid = m.darid
  LEFT JOIN uzsakovai u ON u.adrid = m.adrid
  LEFT JOIN refadr r ON r.adrid = m.adrid
  LEFT JOIN zod_svarba z ON z.mz_id = u.mz_id
  LEFT JOIN zod_veiksmai v ON v.veiksmas_id = m.veiksmas_id
  LEFT JOIN zod_miestai t ON t.id = m.miestas_id
  LEFT JOIN salis_rajonai rj ON rj.raj_id = t.raj_id
  WHERE m.del_date IS NULL
    AND DATE(m.sus_data) BETWEEN v_from AND v_to
    AND (IFNULL(TRIM(p_adrid), '') IN ('', '-1', '0') OR m.darid = TRIM(p_adrid))
    AND (IFNULL(TRIM(p_customer), '') IN ('', '-1', '0') OR m.adrid = TRIM(p_customer))
    AND (IFNULL(TRIM(p_action), '') IN ('', '-1', '0') OR m.veiksmas_id = TRIM(p_action))
    AND (IFNULL(TRIM(p_importance), '') IN ('', '-1', '0') OR u.mz_id = TRIM(p_importance))
    AND (IFNULL(TRIM(p_town), '') IN ('', '-1') OR LOWER(TRIM(t.miestas)) = LOWER(TRIM(p_town)))
    AND (v_regions IN ('', '-1') OR FIND_IN_SET(CAST(t.raj_id AS CHAR), v_regions) > 0)
  ORDER BY m.sus_data, m.sus_id;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_get_meeting_plan';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
('prc_get_meeting_plan', '0', 'sus_id', 'Susitikimo ID', 1, 0, '0', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'meeting_date', 'Data', 0, 1, '#', 0, 1, 1, 1, 0),
('prc_get_meeting_plan', '0', 'meeting_time', 'Laikas', 0, 2, '', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'employee', 'Darbuotojas', 0, 3, '', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'customer', 'Klientas', 0, 4, '', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'importance', 'Kliento svarbumas', 0, 5, '', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'task', 'Darbas', 0, 6, '', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'town', 'Miestas', 0, 7, '', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'region', 'Regionas', 0, 8, '', 0, 1, 1, 0, 0),
('prc_get_meeting_plan', '0', 'note', 'Pastabos', 0, 9, '', 0, 1, 1, 0, 0);
