-- Chart of accounts: Code, Name.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_balance_sheet //
CREATE PROCEDURE prc_get_balance_sheet()
BEGIN
  SELECT s.sask_kodas AS Code, s.pavad AS Name FROM bu_saskaitos s ORDER BY s.sask_kodas;
END //
DELIMITER ;
