-- The operations of the workflow (child groups of the catalogue group OVES) as one text, so the
-- operations form can tell when they changed → res ("id:name;id:name…", '' when none).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_operation_workflow_structure //
CREATE PROCEDURE prc_get_operation_workflow_structure()
BEGIN
  SELECT IFNULL(GROUP_CONCAT(CONCAT(c.pgs_id, ':', c.pavad) ORDER BY c.eil_nr, c.pgs_id SEPARATOR ';'), '') AS res
  FROM pg_seima c
  JOIN pg_seima o ON o.pgs_id = c.parent_id AND o.kodas = 'OVES' AND o.del_date IS NULL
  WHERE c.del_date IS NULL;
END //
DELIMITER ;
