-- One level of the catalogue tree (pg_seima): the child groups of p_parent_id as id, text,
-- has_children ('1' when the group has children of its own). Under the root (p_parent_id =
-- p_root_id) the top-level groups (parent_id NULL or 0) come too, so a catalogue without a root
-- row (root id -1) still shows.
DELIMITER //
DROP PROCEDURE IF EXISTS prod_prc_lines_tree //
CREATE PROCEDURE prod_prc_lines_tree(IN p_root_id INT, IN p_parent_id INT)
BEGIN
  SELECT g.pgs_id AS id,
         IF(TRIM(g.pavad) <> '', g.pavad, g.kodas) AS text,
         IF(EXISTS (SELECT 1 FROM pg_seima c
                    WHERE c.parent_id = g.pgs_id AND c.pgs_id <> g.pgs_id AND c.del_date IS NULL), '1', '0') AS has_children
  FROM pg_seima g
  WHERE g.del_date IS NULL
    AND g.pgs_id <> p_parent_id
    AND g.pgs_id <> p_root_id
    AND (g.parent_id = p_parent_id
         OR (p_parent_id = p_root_id AND IFNULL(g.parent_id, 0) IN (0, -1)))
  ORDER BY g.eil_nr, g.pavad, g.pgs_id;
END //
DELIMITER ;
