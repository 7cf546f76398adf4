-- FrmPersonnelProjectPlanning: employees planned for projects, one row per project and employee
-- (c0 the order uzid, hidden). Arguments in the form's order, all as text: customer (-1 = any),
-- departure from/to, project start from/to, project end from/to, employee's work start from/to
-- and end from/to ('' = no bound), departure town, transport (-1 = any), trip number, project
-- number ('' = any). See prc_proj_darb_fill.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_Rental_reservations_project_report //
CREATE PROCEDURE prc_Rental_reservations_project_report(IN p_uz VARCHAR(255),
  IN p_dep_from VARCHAR(40), IN p_dep_to VARCHAR(40), IN p_ps_from VARCHAR(40), IN p_ps_to VARCHAR(40),
  IN p_pe_from VARCHAR(40), IN p_pe_to VARCHAR(40), IN p_ws_from VARCHAR(40), IN p_ws_to VARCHAR(40),
  IN p_we_from VARCHAR(40), IN p_we_to VARCHAR(40), IN p_city VARCHAR(100), IN p_trans VARCHAR(100),
  IN p_reis VARCHAR(50), IN p_proj VARCHAR(100))
BEGIN
  CALL prc_proj_darb_fill('', p_uz, p_dep_from, p_dep_to, p_ps_from, p_ps_to, p_pe_from, p_pe_to,
    p_ws_from, p_ws_to, p_we_from, p_we_to, p_city, p_trans, p_reis, p_proj);
  SELECT x.uzid, x.proj_nr AS `Projekto Nr.`, x.klientas AS `Užsakovas`, x.projektas AS `Projektas`,
    x.proj_ppra AS `Projekto pradžia`, x.proj_ppab AS `Projekto pabaiga`, x.atsakingas AS `Atsakingas`,
    x.kl_adresas AS `Užsakovo adresas`, x.objektas AS `Objektas`, x.verte AS `Projekto kaina`,
    x.isvykimo_data AS `Išvykimas`, x.miestas AS `Išvykimo miestas`, x.transportas AS `Transportas`,
    x.darbuotojas AS `Darbuotojas`, x.darbo_pradzia AS `Darbo pradžia`, x.darbo_pabaiga AS `Darbo pabaiga`,
    x.reiso_nr AS `Reiso Nr.`
  FROM tmp_proj_darb x
  ORDER BY x.proj_ppra, x.uzid, x.darbuotojas, x.id;
END //
DELIMITER ;
