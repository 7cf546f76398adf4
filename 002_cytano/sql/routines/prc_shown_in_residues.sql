-- Which balances the residuals movements report shows: kodas, str. The report receives the
-- position of the chosen row (1 = first), 0 for all; prc_residuals_movements_report reads the
-- positions in this order.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_shown_in_residues //
CREATE PROCEDURE prc_shown_in_residues()
BEGIN
  SELECT 1 AS kodas, 'Tik nenuliniai likučiai' AS str
  UNION ALL SELECT 2, 'Tik teigiami likučiai'
  UNION ALL SELECT 3, 'Tik neigiami likučiai'
  UNION ALL SELECT 4, 'Tik nuliniai likučiai';
END //
DELIMITER ;
