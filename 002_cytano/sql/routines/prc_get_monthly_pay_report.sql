-- frmMenMok (monthly pay report and payslips) for the month p_year / p_month: per employee the
-- days and hours worked on projects (proj_valandos: per day from the first arrival to the last
-- leaving, both rounded to the nearest hour, less one hour break, as frmDUTabelis counts them),
-- the pay (hours x hourly rate: the employee's month rate from proj_atlyg for the project, else
-- for any project, else their worker-category rate (atl_norm_gal), else the base rate of the
-- project's pay category, else of their own, from kategoriju_ikainiai), the taxes withheld
-- (du_nustat_mokesc rates valid in the month: GPM, VSD, PSD and all together) and the net pay.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_monthly_pay_report //
CREATE PROCEDURE prc_get_monthly_pay_report(IN p_year VARCHAR(10), IN p_month VARCHAR(10))
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_to DATE DEFAULT LAST_DAY(v_from);
  DECLARE v_gpm, v_vsd, v_psd, v_all DECIMAL(9,4);
  DROP TEMPORARY TABLE IF EXISTS tmp_du_tax;
  CREATE TEMPORARY TABLE tmp_du_tax AS
  SELECT m.kodas, m.procentas FROM du_nustat_mokesc m
  WHERE m.id = (SELECT m2.id FROM du_nustat_mokesc m2 WHERE m2.kodas = m.kodas AND m2.galioja_nuo <= v_to
                ORDER BY m2.galioja_nuo DESC, m2.id DESC LIMIT 1);
  SELECT IFNULL(SUM(IF(kodas = 'GPM', procentas, 0)), 0), IFNULL(SUM(IF(kodas = 'VSD', procentas, 0)), 0),
         IFNULL(SUM(IF(kodas = 'PSD', procentas, 0)), 0), IFNULL(SUM(procentas), 0)
    INTO v_gpm, v_vsd, v_psd, v_all FROM tmp_du_tax;
  SELECT z.darid,
    TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS darbuotojas,
    IFNULL(pa.par_pav, '') AS pareigos,
    z.dienos, z.valandos,
    IF(z.valandos > 0, ROUND(z.suma / z.valandos, 2), 0) AS vid_ikainis,
    z.suma AS priskaiciuota,
    ROUND(z.suma * v_gpm / 100, 2) AS gpm,
    ROUND(z.suma * v_vsd / 100, 2) AS vsd,
    ROUND(z.suma * v_psd / 100, 2) AS psd,
    ROUND(z.suma * v_all / 100, 2) AS isskaitos,
    z.suma - ROUND(z.suma * v_all / 100, 2) AS ismoketi
  FROM (
    SELECT h.darid, COUNT(DISTINCT h.dat) AS dienos, SUM(h.val) AS valandos,
      ROUND(SUM(h.val * COALESCE(
        (SELECT a.valandinis FROM proj_atlyg a WHERE a.darid = h.darid AND a.metai = YEAR(v_from) AND a.menuo = MONTH(v_from)
           AND (a.proj_id = h.proj_id OR a.proj_id IS NULL) ORDER BY a.proj_id IS NULL, a.id DESC LIMIT 1),
        (SELECT IF(g.ga_no > 0, g.ga_no,
                   (SELECT c.ga_no FROM atl_norm_gal c WHERE c.nid = g.nid AND c.darid IS NULL AND c.data_nuo <= v_to
                    ORDER BY c.data_nuo DESC, c.id DESC LIMIT 1))
           FROM atl_norm_gal g WHERE g.darid = h.darid AND g.data_nuo <= v_to ORDER BY g.data_nuo DESC, g.id DESC LIMIT 1),
        (SELECT k.Bazinis FROM uz_proj p JOIN kategoriju_ikainiai k ON k.Kategorija = p.kategorija WHERE p.proj_id = h.proj_id),
        (SELECT k.Bazinis FROM dar d2 JOIN kategoriju_ikainiai k ON k.Kategorija = d2.kategorija WHERE d2.darid = h.darid),
        0)), 2) AS suma
    FROM (
      SELECT v.darid, v.proj_id, v.dat,
        GREATEST(0, HOUR(ADDTIME(MAX(v.iki), '00:30:00')) - HOUR(ADDTIME(MIN(v.nuo), '00:30:00')) - 1) AS val
      FROM proj_valandos v
      WHERE v.dat BETWEEN v_from AND v_to
      GROUP BY v.darid, v.proj_id, v.dat
      HAVING MIN(v.nuo) IS NOT NULL AND MAX(v.iki) IS NOT NULL
    ) h
    GROUP BY h.darid
  ) z
  JOIN dar d ON d.darid = z.darid
  LEFT JOIN par pa ON pa.par = d.par
  ORDER BY darbuotojas, z.darid;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_get_monthly_pay_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_get_monthly_pay_report', '0', 'darid', 'Darbuotojo id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_get_monthly_pay_report', '0', 'darbuotojas', 'Darbuotojas', 0, 1, '', 1, 1, 1, 1, 0),
  ('prc_get_monthly_pay_report', '0', 'pareigos', 'Pareigos', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_get_monthly_pay_report', '0', 'dienos', 'Dirbta dienų', 0, 3, '0', 0, 1, 1, 2, 0),
  ('prc_get_monthly_pay_report', '0', 'valandos', 'Dirbta valandų', 0, 4, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_monthly_pay_report', '0', 'vid_ikainis', 'Vid. valandinis įkainis', 0, 5, '0.00', 0, 1, 1, 0, 0),
  ('prc_get_monthly_pay_report', '0', 'priskaiciuota', 'Priskaičiuota', 0, 6, '0.00', 1, 1, 1, 2, 0),
  ('prc_get_monthly_pay_report', '0', 'gpm', 'GPM', 0, 7, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_monthly_pay_report', '0', 'vsd', 'VSD', 0, 8, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_monthly_pay_report', '0', 'psd', 'PSD', 0, 9, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_monthly_pay_report', '0', 'isskaitos', 'Išskaitos iš viso', 0, 10, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_monthly_pay_report', '0', 'ismoketi', 'Išmokėti', 0, 11, '0.00', 1, 1, 1, 2, 0);
