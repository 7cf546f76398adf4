-- FrmPersonnelProjectPlanningARCHYVAS (the older planning window): employees planned for
-- projects, one row per project and employee. Arguments: customer (-1 = any), departure from/to,
-- project start from/to, project end from/to, employee's work start from/to and end from/to
-- ('' = no bound), project number. Columns by position: c0 uzid, c1 proj_id, c2 adrid (hidden),
-- c3 project number, c4 customer, c5 project, ..., c13 employee, c14..c22 employee and trip data.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_Rental_reservations_report //
CREATE PROCEDURE prc_Rental_reservations_report(IN p_uz VARCHAR(255),
  IN p_dep_from VARCHAR(40), IN p_dep_to VARCHAR(40), IN p_ps_from VARCHAR(40), IN p_ps_to VARCHAR(40),
  IN p_pe_from VARCHAR(40), IN p_pe_to VARCHAR(40), IN p_ws_from VARCHAR(40), IN p_ws_to VARCHAR(40),
  IN p_we_from VARCHAR(40), IN p_we_to VARCHAR(40), IN p_proj VARCHAR(100))
BEGIN
  CALL prc_proj_darb_fill('', p_uz, p_dep_from, p_dep_to, p_ps_from, p_ps_to, p_pe_from, p_pe_to,
    p_ws_from, p_ws_to, p_we_from, p_we_to, '', '', '', p_proj);
  SELECT x.uzid, x.proj_id, x.adrid, x.proj_nr AS `Projekto Nr.`, x.klientas AS `Užsakovas`,
    x.projektas AS `Projektas`, x.proj_ppra AS `Projekto pradžia`, x.proj_ppab AS `Projekto pabaiga`,
    x.atsakingas AS `Atsakingas`, x.verte AS `Projekto kaina`, x.miestas AS `Išvykimo miestas`,
    x.transportas AS `Transportas`, x.reiso_nr AS `Reiso Nr.`, x.darbuotojas AS `Darbuotojas`,
    x.d_gim_data AS `Gimimo data`, x.pareigos AS `Pareigos`, x.telefonas AS `Telefonas`,
    x.isvykimo_data AS `Išvykimas`, x.darbo_pradzia AS `Darbo pradžia`, x.darbo_pabaiga AS `Darbo pabaiga`,
    x.kom_pradzia AS `Komandiruotės pradžia`, x.apgyv_vieta AS `Apgyvendinimo vieta`,
    x.apgyv_adresas AS `Apgyvendinimo adresas`
  FROM tmp_proj_darb x
  ORDER BY x.proj_ppra, x.uzid, x.darbuotojas, x.id;
END //
DELIMITER ;
