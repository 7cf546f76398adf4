-- The letters of the old single-byte Lithuanian encoding (stored as À, Æ, Ë, È, Á, Ø, Û, Ð, Þ and
-- their small forms) shown as Lithuanian letters; the SQL twin of CharsConversions.Charc_swli.
DELIMITER //
DROP FUNCTION IF EXISTS ifnc_swli //
CREATE FUNCTION ifnc_swli(p_text TEXT) RETURNS TEXT CHARSET utf8mb4
DETERMINISTIC
BEGIN
  DECLARE s TEXT CHARSET utf8mb4;
  SET s = p_text;
  SET s = REPLACE(REPLACE(s, 'À', 'Ą'), 'à', 'ą');
  SET s = REPLACE(REPLACE(s, 'Æ', 'Ę'), 'æ', 'ę');
  SET s = REPLACE(REPLACE(s, 'Ë', 'Ė'), 'ë', 'ė');
  SET s = REPLACE(REPLACE(s, 'È', 'Č'), 'è', 'č');
  SET s = REPLACE(REPLACE(s, 'Á', 'Į'), 'á', 'į');
  SET s = REPLACE(REPLACE(s, 'Ø', 'Ų'), 'ø', 'ų');
  SET s = REPLACE(REPLACE(s, 'Û', 'Ū'), 'û', 'ū');
  SET s = REPLACE(REPLACE(s, 'Ð', 'Š'), 'ð', 'š');
  SET s = REPLACE(REPLACE(s, 'Þ', 'Ž'), 'þ', 'ž');
  RETURN s;
END //
DELIMITER ;
