-- Activity documents (FormDocuments: orders uz with uzpoz 'D', not deleted) created or given a
-- file on or after p_date ('yyyy-M-d'). One row per document and file (a document without a file
-- shows once, did 0). → uzid, did, eiles_nr, doc_nr, doc_cat (dok_list.dtip), doc_name, workers
-- (uz_add.papild_darid, "12;7;"), ikelta (upload time), filename, filepath (name on the FTP
-- server), pastaba.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_documents //
CREATE PROCEDURE prc_get_documents(IN p_date VARCHAR(30))
BEGIN
  DECLARE v_date DATE DEFAULT IFNULL(fnc_parse_date(p_date), '1000-01-01');
  SELECT u.uzid, IFNULL(l.did, 0) AS did, IFNULL(u.eil_nr, 0) AS eiles_nr, IFNULL(u.uz_nr, '') AS doc_nr,
         IFNULL(l.dtip, 0) AS doc_cat, IFNULL(u.uz_objektas, '') AS doc_name, IFNULL(a.papild_darid, '') AS workers,
         l.pdata AS ikelta, IFNULL(l.pavad, '') AS filename, IFNULL(l.failas, '') AS filepath, IFNULL(u.pastaba, '') AS pastaba
  FROM uz u
  LEFT JOIN dok_list l ON l.uzid = u.uzid
  LEFT JOIN uz_add a ON a.uzid = u.uzid
  WHERE u.uzpoz = 'D' AND u.del_date IS NULL
    AND (DATE(u.uzdat) >= v_date OR DATE(l.pdata) >= v_date)
  ORDER BY u.eil_nr, u.uzid, l.did;
END //
DELIMITER ;
