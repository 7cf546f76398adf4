-- Subject and recipients of the e-mail to consignor p_adrid (frmSendMailSoldConsignGoods):
-- consignors_subject = parameter tbSubject (default 'Parduotos konsignacinės prekės') and the
-- seller (parameter tbSellerName, else the main company); consignor_emails_to = the consignor's
-- e-mail (refadr.adremail) with its leader's (cbUseLeaderEmail = 1) and responsible person's
-- (cbUseResponsiblePersonEmail = 1) ones, '; '-joined; the leader's or responsible person's when
-- there is no other. Parameters are read for employee p_darid. No such consignor: no row.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_consignor_email_attributes //
CREATE PROCEDURE prc_get_consignor_email_attributes(IN p_adrid VARCHAR(20), IN p_darid VARCHAR(20), IN p_computer VARCHAR(100))
BEGIN
  DECLARE v_subject TEXT DEFAULT IFNULL(NULLIF(TRIM(fnc_get_parameter_value('tbSubject', p_darid)), ''), 'Parduotos konsignacinės prekės');
  DECLARE v_seller TEXT DEFAULT NULLIF(TRIM(fnc_get_parameter_value('tbSellerName', p_darid)), '');
  DECLARE v_leader VARCHAR(10) DEFAULT TRIM(IFNULL(fnc_get_parameter_value('cbUseLeaderEmail', p_darid), ''));
  DECLARE v_resp VARCHAR(10) DEFAULT TRIM(IFNULL(fnc_get_parameter_value('cbUseResponsiblePersonEmail', p_darid), ''));
  IF v_seller IS NULL THEN
    SELECT NULLIF(TRIM(pnam_c), '') INTO v_seller FROM imones ORDER BY pagr DESC, im_id LIMIT 1;
  END IF;
  SELECT CONCAT(v_subject, IF(v_seller IS NULL, '', CONCAT(' - ', v_seller))) AS consignors_subject,
         IFNULL(NULLIF(CONCAT_WS('; ', NULLIF(TRIM(r.adremail), ''),
                                 IF(v_leader = '1', NULLIF(TRIM(r.vad_email), ''), NULL),
                                 IF(v_resp = '1', NULLIF(TRIM(r.atsak_email), ''), NULL)), ''),
                IFNULL(CONCAT_WS('; ', NULLIF(TRIM(r.vad_email), ''), NULLIF(TRIM(r.atsak_email), '')), '')) AS consignor_emails_to
  FROM refadr r
  WHERE r.adrid = NULLIF(TRIM(p_adrid), '');
END //
DELIMITER ;
