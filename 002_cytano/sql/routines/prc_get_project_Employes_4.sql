-- FrmPersonnelProjectPlanning "more info" and templates: the employees planned for the project
-- (order p_uzid) that pass the form's filters (departure from/to, work start from/to, work end
-- from/to, departure town, transport, trip number; '' / -1 = any). Columns by position: c0 darid,
-- c1 uzid (hidden), c2 employee, c3..c11 personal, work and departure data, c12/c13 business trip
-- period, c14..c16 accommodation, c17..c19 ticket, route and time of the trip.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_project_Employes_4 //
CREATE PROCEDURE prc_get_project_Employes_4(IN p_uzid VARCHAR(20),
  IN p_dep_from VARCHAR(40), IN p_dep_to VARCHAR(40), IN p_ws_from VARCHAR(40), IN p_ws_to VARCHAR(40),
  IN p_we_from VARCHAR(40), IN p_we_to VARCHAR(40), IN p_city VARCHAR(100), IN p_trans VARCHAR(100), IN p_reis VARCHAR(50))
BEGIN
  CALL prc_proj_darb_fill(IF(IFNULL(TRIM(p_uzid), '') IN ('', '-1'), '0', p_uzid), '', p_dep_from, p_dep_to, '', '', '', '',
    p_ws_from, p_ws_to, p_we_from, p_we_to, p_city, p_trans, p_reis, '');
  SELECT x.darid, x.uzid, x.darbuotojas AS `Darbuotojas`, x.d_gim_data AS `Gimimo data`, x.pareigos AS `Pareigos`,
    x.telefonas AS `Telefonas`, x.darbo_pradzia AS `Darbo pradžia`, x.darbo_pabaiga AS `Darbo pabaiga`,
    x.isvykimo_data AS `Išvykimas`, x.miestas AS `Išvykimo miestas`, x.transportas AS `Transportas`,
    x.reiso_nr AS `Reiso Nr.`, x.kom_pradzia AS `Komandiruotės pradžia`, x.kom_pabaiga AS `Komandiruotės pabaiga`,
    x.apgyv_vieta AS `Apgyvendinimo vieta`, x.apgyv_adresas AS `Apgyvendinimo adresas`,
    x.apgyv_tel AS `Apgyvendinimo telefonas`, x.bilieto_nr AS `Bilieto Nr.`, x.marsrutas AS `Maršrutas`,
    x.reiso_laikas AS `Reiso laikas`
  FROM tmp_proj_darb x
  ORDER BY x.darbuotojas, x.id;
END //
DELIMITER ;
